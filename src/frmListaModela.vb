''' <summary>
''' Declares a public class that defines no fields, properties or methods here.
''' </summary>
Public Class frmListaModela

End Class
