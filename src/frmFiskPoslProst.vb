' Declares an empty class, importing the printing, Marshal and GCHandle namespaces.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices.GCHandle

Public Class frmFiskPoslProst

End Class
