''' <summary>
''' Declares an empty public class that adds no behavior of its own.
''' </summary>
Public Class frmVlasnikArtikala

End Class
