' Holds the state of a Windows Forms form: a constructor and Dispose override, WithEvents
' references to labels, group boxes, buttons, radio buttons, picture boxes and custom text box
' controls, and instance fields for data access. The data fields come in repeating groups, each
' made of a SqlConnection, SqlCommand, SqlDataAdapter, DataSet, DataView, DataTable and a query
' string. All are built when the form instance is built and live as long as the form. Control
' fields stay Nothing until InitializeComponent assigns them, so the constructor must run that
' call before any control is touched.
Imports System.Data.SqlClient
Imports ZipForge

Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base Form constructor runs first, then InitializeComponent. Field initializers declared
    ''' below, such as the New connections and frmCatalogoLoc, run right after MyBase.New and before
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not during finalization. components
        ' can be Nothing when no component needed a container, and AndAlso skips the call in that
        ' case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both branches, so the base form releases its own resources even when only
        ' finalizing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach with Handles clauses. Each of these fields is Nothing until
    ''' InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These fields are typed with custom controls from the ControlTextBoxString,
    ''' ControlTextBoxStringNup, ControlTextBoxDecimal and ControlTextBoxEntero libraries rather
    ''' than the plain TextBox used for txtClave.
    ''' </summary>
    Friend WithEvents cStrUrl As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents cstrLoc As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConLoc As System.Windows.Forms.MenuItem
    Friend WithEvents cstrLoc1 As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtDom As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCol As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCiu As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtRfc As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents ctxtIva As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCla5 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCla4 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCla3 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCla2 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCla1 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtTip1 through txtTip5, txtHor1 through txtHor5, txtPlu1 through txtPlu5 and the
    ''' txtHi/txtHf pairs form five numbered rows of parallel fields.
    ''' </summary>
    Friend WithEvents txtTip1 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtTip5 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtTip4 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtTip3 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtTip2 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtHor5 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtHor4 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtHor3 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtHor2 As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtHor1 As ControlTextBoxString.clase_TextBoxString
    ''' <summary>
    ''' The txtPlu, txtHi and txtHf fields use the ControlTextBoxEntero type, while txtTip and
    ''' txtHor use the string type.
    ''' </summary>
    Friend WithEvents txtPlu1 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtPlu2 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtPlu3 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtPlu4 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtPlu5 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHi1 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHf1 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHi2 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHf2 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHi3 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHf3 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHi4 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHf4 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHi5 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents txtHf5 As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents btnOri As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' There are eight numbered label and button pairs, lblS1 to lblS8 and btnS1 to btnS8, matching
    ''' intMax = 8.
    ''' </summary>
    Friend WithEvents lblS8 As System.Windows.Forms.Label
    Friend WithEvents lblS7 As System.Windows.Forms.Label
    Friend WithEvents lblS6 As System.Windows.Forms.Label
    Friend WithEvents lblS5 As System.Windows.Forms.Label
    Friend WithEvents lblS4 As System.Windows.Forms.Label
    Friend WithEvents lblS3 As System.Windows.Forms.Label
    Friend WithEvents lblS2 As System.Windows.Forms.Label
    Friend WithEvents lblS1 As System.Windows.Forms.Label
    Friend WithEvents btnS8 As System.Windows.Forms.Button
    Friend WithEvents btnS7 As System.Windows.Forms.Button
    Friend WithEvents btnS6 As System.Windows.Forms.Button
    Friend WithEvents btnS5 As System.Windows.Forms.Button
    Friend WithEvents btnS4 As System.Windows.Forms.Button
    Friend WithEvents btnS3 As System.Windows.Forms.Button
    Friend WithEvents btnS2 As System.Windows.Forms.Button
    Friend WithEvents btnS1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents rad0 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCC As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtEma As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
#End Region

    ''' <summary>
    ''' Six connections are created with no connection string, so ConnectionString must be set
    ''' before Open succeeds. Separate connections let one stay busy with an open reader while
    ''' another runs a query.
    ''' </summary>
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDAvtTip As New SqlConnection
    Dim cnnBDAvtTip2 As New SqlConnection
    Dim cnnBDTip As New SqlConnection
    Dim cnnBDHor As New SqlConnection
    Dim cnnBDTvt As New SqlConnection

    'variables para sql
    Dim cmdLoc As New SqlCommand
    ''' <summary>
    ''' The Loc group pairs a DataSet with a DataView, and also has a SqlDataReader.
    ''' </summary>
    Dim dasLoc As New DataSet
    Dim dapLoc As New SqlDataAdapter
    Dim davLoc As New DataView
    ''' <summary>
    ''' No New here, so DarLoc stays Nothing until a command's ExecuteReader assigns it. While the
    ''' reader is open, its connection cannot run another command.
    ''' </summary>
    Dim DarLoc As SqlDataReader
    Dim strLoc As String
    Dim strPrm As String

    ''' <summary>
    ''' cmdDatos and strDatos form a command and text pair with no adapter or dataset of their own.
    ''' </summary>
    Dim cmdDatos As New SqlCommand
    Dim strDatos As String


    ''' <summary>
    ''' The Tip, Avt, Tip2, Hor and Tvt groups repeat the same shape: adapter, dataset, command,
    ''' query string, view and table.
    ''' </summary>
    Dim dapTip As New SqlDataAdapter
    Dim dasTip As New DataSet
    Dim cmdTip As New SqlCommand
    Dim strTip As String
    Dim davTip As New DataView
    Dim datTip As New DataTable

    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim cmdAvt As New SqlCommand
    Dim strAvt As String
    Dim davAvt As New DataView
    Dim datAvt As New DataTable

    Dim dapTip2 As New SqlDataAdapter
    Dim dasTip2 As New DataSet
    ''' <summary>
    ''' Like DarLoc, this reader is Nothing until assigned and keeps its connection busy until it is
    ''' closed.
    ''' </summary>
    Dim darTip2 As SqlDataReader
    Dim cmdTip2 As New SqlCommand
    Dim strTip2 As String
    Dim davTip2 As New DataView
    Dim datTip2 As New DataTable

    Dim dapHor As New SqlDataAdapter
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable

    Dim dapTvt As New SqlDataAdapter
    Dim dasTvt As New DataSet
    Dim cmdTvt As New SqlCommand
    Dim strTvt As String
    Dim davTvt As New DataView
    Dim datTvt As New DataTable

    ''' <summary>
    ''' These start at their type defaults: False for the Booleans, 0 for the Integers and Nothing
    ''' for Respuesta and strTemporal.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    Dim intMensaje As Integer
    Dim Respuesta As Object
    Dim bolError As Boolean
    Dim strTemporal As String
    ''' <summary>
    ''' A VB array bound is the upper index, so MsgErr holds 11 entries, indexes 0 to 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim intColor As Integer
    Dim intI As Integer
    Dim intJ As Integer
    ''' <summary>
    ''' Field initializers run in declaration order, so intMax is already 8 when the two arrays
    ''' below are sized.
    ''' </summary>
    Dim intMax As Int32 = 8
    ''' <summary>
    ''' With an upper bound of 8, each array has 9 slots, indexes 0 to 8. That leaves one slot for
    ''' each of btnS1 to btnS8 at indexes 1 to 8, plus index 0.
    ''' </summary>
    Dim ctrlBtnS(intMax) As Control
    Dim ctrlLblS(intMax) As Control
    ''' <summary>
    ''' dr1 is a single DataRow reference and is Nothing until assigned.
    ''' </summary>
    Dim dr1 As DataRow
    ''' <summary>
    ''' A new frmAvt_ConsultaLoc is built every time this form is constructed. Its constructor runs
    ''' then, not when it is first shown.
    ''' </summary>
    Dim frmCatalogoLoc As New frmAvt_ConsultaLoc

    'variables locales
    Dim toolTip As New ToolTip
    ''' <summary>
    ''' The String fields start as Nothing, not as an empty string, until code assigns them.
    ''' </summary>
    Private strNumLoc As String
    Private strFechag As String
    Private strHorag As String
    Private strCve As String
    Private strDesc As String
    Private strVecSup As String
    Private strHoi As String
    Private strHof As String
    Private strPlu As String
    Private strCarp As String
    Private strSelCarp As String
    Private strNomUsr As String
    Private strPswUsr As String
    Private strCodCom As String
    ''' <summary>
    ''' decMonMax starts at 0, the Decimal default.
    ''' </summary>
    Private decMonMax As Decimal
    Private strCveEco As String
    Private strEnt As String
    Private strID As String

End Class
