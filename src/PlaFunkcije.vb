' Declares a module-level DataAccess field with WithEvents, so Handles clauses can bind its
' events.
Imports System.Drawing.Printing
Imports DataAccessLayer
Imports System.Data.SqlClient
Module PlaFunkcije
    Private WithEvents DAcc As DataAccess
End Module
