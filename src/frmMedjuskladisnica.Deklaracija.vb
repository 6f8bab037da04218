Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Proizvodnja.DataLayer
Imports Proizvodnja.clsDodjelaPB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports Proizvodnja.clsSnPrimka

Partial Public Class frmMedjuskladisnica

    Inherits System.Windows.Forms.Form

End Class
