''' <summary>
''' Declares a class that defines no members, so adds no behavior.
''' </summary>
Public Class frmStopeTrošarina

End Class
