''' <summary>
''' Declares a public class that defines no members or behavior of its own.
''' </summary>
Public Class frmListaBoja

End Class
