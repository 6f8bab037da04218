''' <summary>
''' Declares a form class with no fields or handlers of its own.
''' </summary>
Public Class frmZebra

End Class
