''' <summary>
''' Form class with no members, event handlers or state defined here.
''' </summary>
Public Class frmOdredSkl

End Class
