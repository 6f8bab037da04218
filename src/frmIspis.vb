''' <summary>
''' Declares the frmIspis form class, which adds no members here.
''' </summary>
Public Class frmIspis

End Class
