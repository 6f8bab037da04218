' Holds the fields and controls of a Windows form, along with its constructor and its Dispose
' override. The constructor builds the designer controls declared as WithEvents fields. Dispose
' releases the designer component container when the form is disposed explicitly. Because Option
' Strict is Off, the many fields typed Object are late bound: whatever value is stored in them at
' run time decides how they behave.
Option Strict Off
Option Explicit On
Imports DataAccessLayer.DataAccess
#Const PROBA = 0
#Const TestNoviPDV = 1
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmWebServisInit
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Each Object field starts as a boxed value whose type comes from its initializer. For
	''' example, tPost holds an Integer 0 and DUGME holds a Boolean False until something else is
	''' assigned. VB runs these initializers after MyBase.New and before InitializeComponent.
	''' </summary>
	Private tPost As Object = 0
	Private DUGME As Object = False
	Private lokalniSQL As Object = 0
	Private ImeServera As Object = ""
	Private IMEMDB As Object = "Cloud"
	''' <summary>
	''' A bound of 5 gives six elements, indexed 0 to 5. Every element stays Nothing until it is
	''' assigned.
	''' </summary>
	Private StrSQLP(5) As String
	Private ImenaTablica(5) As String
	''' <summary>
	''' Both fields have no initializer, so they start as Nothing.
	''' </summary>
	Private KorisniciCM As System.Windows.Forms.CurrencyManager
	Private KorisniciDV As System.Data.DataView
	Private vrm As Object = 0
	''' <summary>
	''' Without an initializer, this Object field holds Nothing rather than a boxed default.
	''' </summary>
	Private tconstr2 As Object
	Private tSMTPServer As Object = ""
	Private tAccountName As Object = ""
	Private tPassword As Object = ""
	Private tFromMail As Object = ""
	Private frmStatusMessage2 As Object
	Private DSucitan As Object = False
	Private SSQLPostavaDodana As Object = False
	''' <summary>
	''' Now is read once, while the form is being constructed. The value stays fixed afterwards and
	''' does not track the clock.
	''' </summary>
	Private tnow As Object = Now
	Private ModulJeAktivan As Object = 0
	Private TFin As Object = 0
	Private TRob As Object = 0
	Private TMlp As Object = 0
	Private TMat As Object = 0
	Private TProiz As Object = 0
	Private TPla As Object = 0
	Private TOsnsr As Object = 0
	Private TSzr As Object = 0
	Private TBlag As Object = 0
	Private TPutn As Object = 0
	Private TKam As Object = 0
	Private TVirm As Object = 0
	Private TKontr As Object = 0
	Private THon As Object = 0
	Private TtkBrojKrsnk As Object = 0
	Private tUkVelicina As Object = 0
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The order is fixed: the base Form is built first, then the field initializers run, and only
	''' then does InitializeComponent create the controls.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' disposing is True only on an explicit Dispose call, so managed components are released
		' only then. The Nothing check covers a form whose container was never created.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base Form releases its own resources on both paths, whether or not disposing is
		' True.
		MyBase.Dispose(disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' WithEvents lets Handles clauses bind event handlers to these fields. Assigning a new control
	''' to a field moves the handlers to that control.
	''' </summary>
	Friend WithEvents btnIzlaz As System.Windows.Forms.Button
	Friend WithEvents rbtDirektno As System.Windows.Forms.RadioButton
	Friend WithEvents rbtPrekoWebServisa As System.Windows.Forms.RadioButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents txtIP_webservisa As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtCrdntLozinka As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txtCrdntKorisnIme As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents btnTestiraj As System.Windows.Forms.Button
	Friend WithEvents pnlDemo3 As System.Windows.Forms.GroupBox
	Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtSQLLoginID As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents pnlDemo As System.Windows.Forms.Panel
	Friend WithEvents lblDemo As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents pnlKorisnik As System.Windows.Forms.Panel
	Friend WithEvents rbtKorisnik As System.Windows.Forms.RadioButton
	Friend WithEvents rbtDemo As System.Windows.Forms.RadioButton
	Friend WithEvents lblDemoPrefiks As System.Windows.Forms.Label
	Friend WithEvents pnlDemo2 As System.Windows.Forms.Panel
	Friend WithEvents btnDemo As System.Windows.Forms.Button
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents chkZapamti As System.Windows.Forms.CheckBox
	Friend WithEvents pnlDemo4 As System.Windows.Forms.Panel
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents txtEmail As System.Windows.Forms.TextBox
	Friend WithEvents btnPotvrdi As System.Windows.Forms.Button
	Friend WithEvents btnTrazi As System.Windows.Forms.Button
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents txtCode As System.Windows.Forms.TextBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	''' <summary>
	''' The DataSet is declared alongside the controls, so it is created through the designer code
	''' rather than by a field initializer.
	''' </summary>
	Friend WithEvents dsKorisnici As System.Data.DataSet
	Friend WithEvents rbtInternetSQL As System.Windows.Forms.RadioButton
	Friend WithEvents lblBrojDana As System.Windows.Forms.Label
	Friend WithEvents lblEmail As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents btnTestWebServis As System.Windows.Forms.Button
	Friend WithEvents lblBrojDana2 As System.Windows.Forms.Label
	Friend WithEvents lblDatumIsteka2 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents lblDatumIsteka As System.Windows.Forms.Label
	Friend WithEvents lblDate As System.Windows.Forms.Label
	Friend WithEvents lblProstor As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents lblMaxProstor As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
#End Region 
End Class
