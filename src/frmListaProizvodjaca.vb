''' <summary>
''' Declares a public class whose body defines no fields, methods or behaviour.
''' </summary>
Public Class frmListaProizvodjaca

End Class
