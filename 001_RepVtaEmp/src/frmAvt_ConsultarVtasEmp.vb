' Declares the state that the other parts of the partial Windows Forms class share: toolbar,
' picture box, group boxes, two DataGrids with table and column styles, and labels for totals. It
' also holds one SqlConnection per query area and, for most areas, a group made of a query string,
' a SqlCommand, a data adapter, a DataSet, a DataView and a DataTable. Beyond these it keeps
' shared DataRow slots, loop counters, flags and many Decimal accumulators. Every member is a
' field, so values persist between method calls and are visible to every method of the class.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Object
Imports System.Data
Imports System.Net.Mail

Namespace RepVtaEmp
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Typed as the IContainer interface and given no initializer, so it stays Nothing until some
    ''' code assigns a container to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents lets event handlers attach through Handles clauses, and the Friend
    ''' modifier opens these controls to any code in the same assembly, not only to this form.
    ''' </summary>
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' These column styles use the type DataGridTextBoxColumnNoActiveCell instead of the stock
    ''' DataGridTextBoxColumn, and each one is a separate WithEvents field.
    ''' </summary>
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' A legacy DataGrid takes its columns from a DataGridTableStyle whose MappingName matches the
    ''' bound table's name, so renaming a source table stops that style from applying.
    ''' </summary>
    Friend WithEvents grdPlu As System.Windows.Forms.DataGrid
    Friend WithEvents ClaveP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cant As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Import As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Porc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblImp As System.Windows.Forms.Label
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents Ajustes As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblAju As System.Windows.Forms.Label
    Friend WithEvents lblCort As System.Windows.Forms.Label
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblPor As System.Windows.Forms.Label
    Friend WithEvents PorAju As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents grdPag As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' A second table style, holding its own set of column styles, for the other grid's data.
    ''' </summary>
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents PluP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ImpP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CanP As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblTotVta As System.Windows.Forms.Label
    Friend WithEvents lblCobNet As System.Windows.Forms.Label
    Friend WithEvents lblAbierto As System.Windows.Forms.Label
    Friend WithEvents lblVentas As System.Windows.Forms.Label
    Friend WithEvents lblComprobado As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCamb As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
#Region " CODIGO GENERADO POR EL DISEÑADOR DE WINDOWS FORMS "

#End Region

#Region " DECLARACION DE OBJETOS DLL TITAN "
    Private claExhibeLogo As claseExhibeLogo

    ''' <summary>
    ''' Each New SqlConnection starts with an empty ConnectionString, and that string must be set
    ''' before Open. Without MARS, an open SqlDataReader keeps its connection busy. Separate
    ''' connections therefore let a reader stay open on one while commands run on another.
    ''' </summary>
    Private cnnBDAvt As New SqlConnection
    Private cnnBDSum As New SqlConnection
    Private cnnBDIva As New SqlConnection
    Private cnnBDPlu2 As New SqlConnection
    Private cnnBDLoc As New SqlConnection
    Private cnnBDTip As New SqlConnection
    Private cnnBDPag As New SqlConnection
    Private cnnBDTot As New SqlConnection
    Private cnnBDAvtCdx As New SqlConnection
    Private cnnBDAvtAju As New SqlConnection
    Private cnnBDAvtCta As New SqlConnection
    Private cnnBDAvtMro As New SqlConnection
    Private cnnBDAvtHor As New SqlConnection
    Private cnnBDAvtHrs As New SqlConnection


    ''' <summary>
    ''' Adapter, DataSet, DataView and DataTable are created when the form object is constructed,
    ''' while the command and reader stay Nothing until assigned. Calling Fill again on the same
    ''' DataSet adds rows to what is already there unless the table is cleared first, or a primary
    ''' key makes Fill update matching rows.
    ''' </summary>
    Private dapIns As New SqlClient.SqlDataAdapter
    Private dasIns As New DataSet
    Private cmdIns As SqlCommand
    Private darIns As SqlClient.SqlDataReader
    Private strIns As String
    ''' <summary>
    ''' A DataView created with New has no Table. It must be given one before sorting, filtering or
    ''' binding through it has any effect.
    ''' </summary>
    Private davIns As New DataView
    Private datIns As New DataTable

    ''' <summary>
    ''' Unlike the other groups, this one has a reader field but no DataTable, so rows come only
    ''' through the reader or the DataSet.
    ''' </summary>
    Private cmdLoc As SqlCommand
    Private dasLoc As New DataSet
    Private dapLoc As New SqlClient.SqlDataAdapter
    Private davLoc As New DataView
    Private DarLoc As SqlClient.SqlDataReader
    Private strLoc As String


    ''' <summary>
    ''' Only a command and its text exist for this area, with no adapter or DataSet to hold results.
    ''' </summary>
    Private cmdSum As SqlCommand
    Private strSum As String


    Private dapPlu As New SqlClient.SqlDataAdapter
    Private dasPlu As New DataSet
    Private cmdPlu As SqlCommand
    Private strPlu As String
    Private davPlu As New DataView
    Private datPlu As New DataTable

    ''' <summary>
    ''' Same group layout as the others, plus a reader. The trailing 2 gives this group its own
    ''' objects, so it can be loaded without clearing dasCdx.
    ''' </summary>
    Private dapCdx2 As New SqlClient.SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private cmdCdx2 As SqlCommand
    Private strCdx2 As String
    Private davCdx2 As New DataView
    Private datCdx2 As New DataTable
    Private darCdx2 As SqlClient.SqlDataReader

    Private dapPlu2 As New SqlClient.SqlDataAdapter
    Private dasPlu2 As New DataSet
    Private cmdPlu2 As SqlCommand
    Private strPlu2 As String
    Private davPlu2 As New DataView
    Private datPlu2 As New DataTable


    Private dapTip As New SqlClient.SqlDataAdapter
    Private dasTip As New DataSet
    Private cmdTip As SqlCommand
    Private strTip As String
    Private davTip As New DataView
    Private datTip As New DataTable


    Private dapPag As New SqlClient.SqlDataAdapter
    Private dasPag As New DataSet
    Private cmdPag As SqlCommand
    Private strPag As String
    Private davPag As New DataView
    Private datPag As New DataTable

    Private dapTot As New SqlClient.SqlDataAdapter
    Private dasTot As New DataSet
    Private cmdTot As SqlCommand
    Private strTot As String
    Private davTot As New DataView
    Private datTot As New DataTable

    ''' <summary>
    ''' Like the Sum area, this one has only a command and its query text.
    ''' </summary>
    Private strIva As String
    Private cmdIva As SqlCommand


    Private dapAvt As New SqlClient.SqlDataAdapter
    Private dasAvt As New DataSet
    Private darAvt As SqlClient.SqlDataReader
    Private cmdAvt As SqlCommand
    Private davAvt As New DataView
    Private strAvt As String

    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable

    Private dapAju As New SqlClient.SqlDataAdapter
    Private dasAju As New DataSet
    Private cmdAju As SqlCommand
    Private strAju As String
    Private davAju As New DataView
    Private datAju As New DataTable

    Private dapCta As New SqlClient.SqlDataAdapter
    Private dasCta As New DataSet
    Private cmdCta As SqlCommand
    Private strCta As String
    Private davCta As New DataView
    Private datCta As New DataTable

    Private dapMro As New SqlClient.SqlDataAdapter
    Private darMro As SqlClient.SqlDataReader
    Private dasMro As New DataSet
    Private cmdMro As SqlCommand
    Private strMro As String
    Private davMro As New DataView
    Private datMro As New DataTable

    Private dapHor As New SqlClient.SqlDataAdapter
    Private darHor As SqlClient.SqlDataReader
    Private dasHor As New DataSet
    Private cmdHor As SqlCommand
    Private strHor As String
    Private davHor As New DataView
    Private datHor As New DataTable

    Private dapHrs As New SqlClient.SqlDataAdapter
    Private darHrs As SqlClient.SqlDataReader
    Private dasHrs As New DataSet
    Private cmdHrs As SqlCommand
    Private strHrs As String
    Private davHrs As New DataView
    Private datHrs As New DataTable


    ''' <summary>
    ''' Other forms and helpers are declared without New, so each is Nothing until code creates it.
    ''' </summary>
    Private frmImp As frmAvt_ImpReportes
    Private frmEnviando As frmAvt_ManEnviando
    Private claRegSeg As claseRegistraSeguridad

#End Region

#Region "Declaracion de Variables"

    Private strClavePrm As String
    ''' <summary>
    ''' A bare file name with no folder, so file APIs resolve it against the process's current
    ''' directory at the moment of use.
    ''' </summary>
    Private strPluToCsv As String = "PLUtoCSV.csv"
    Private strOrder1 As String
    ''' <summary>
    ''' Seven shared DataRow slots. Because they are fields, a row kept here stays referenced after
    ''' the method that set it returns.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow
    Private dr5 As DataRow
    Private dr6 As DataRow
    Private dr7 As DataRow
    ''' <summary>
    ''' Booleans default to False, so this is False until set.
    ''' </summary>
    Private bolExisteRegistro As Boolean
    Private bolSsl As Boolean
    ''' <summary>
    ''' Loop counters and indexes declared as fields, not locals. If a method that uses intI calls
    ''' another method that also uses intI, the outer loop's value is overwritten.
    ''' </summary>
    Private intI As Integer
    Private intJ As Integer
    Private intR As Integer
    Private intMax As Integer
    Private intReg As Integer
    Private intK As Integer
    Private intLinea As Integer
    Private intSsl As Integer
    Private intCta As Integer
    Private intSup As Integer

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Concatenation treats Nothing as
    ''' empty, but calling a member on such a field throws.
    ''' </summary>
    Private strFiltro As String
    Private strFilNombre As String

    Private strClave As String
    Private strClaveX As String
    Private strLinea As String
    Private strNombre As String
    Private strPlu94 As String
    Private strPtr As String

    Private strCve As String
    Private strPath As String

    Private strNomMro As String
    Private strNomHor As String
    Private strPrm As String

    Private strVecSup As String
    Private strFilLoc As String
    Private strNumLoc As String
    Private strNom As String
    ''' <summary>
    ''' Decimal gives exact base-10 arithmetic for sums and percentages. Each accumulator starts at
    ''' 0 only once per form instance, so a second calculation run adds onto the previous result
    ''' unless the field is reset first.
    ''' </summary>
    Private decTotVta As Decimal
    Private decTot As Decimal
    Private decPorc As Decimal

    Private decImpCat As Decimal
    Private decImpCta As Decimal
    Private decAjuCta As Decimal
    Private decTotAju As Decimal
    Private decAju As Decimal
    Private decPorAju As Decimal

    ''' <summary>
    ''' Totals and a percentage value; a percentage worked out by dividing by a total that is still
    ''' 0 raises DivideByZeroException for Decimal.
    ''' </summary>
    Private decTotCta As Decimal
    Private decPor As Decimal

    ''' <summary>
    ''' Collection, change, net and sales totals shown through the lbl labels above. Each is a
    ''' separate field, so every value must be recomputed before it is displayed.
    ''' </summary>
    Private decTotCob As Decimal
    Private decTotProp As Decimal
    Private decTotCamb As Decimal
    Private decCobNeto As Decimal
    Private decVtaTot As Decimal
    Private decTotComp As Decimal
    Private decAbi As Decimal
    Private decTotVtaIva As Decimal
    ''' <summary>
    ''' Nine more Decimal accumulators that, like the rest, start at 0 and keep their values across
    ''' calls.
    ''' </summary>
    Private dec91 As Decimal
    Private dec92 As Decimal
    Private dec93 As Decimal
    Private dec94 As Decimal
    Private dec95 As Decimal
    Private dec96 As Decimal
    Private dec97 As Decimal
    Private dec98 As Decimal
    Private dec99 As Decimal
    Private decDep As Decimal
    Private decVtaNeta As Decimal
    Private decTotIva As Decimal
    Private decSubVenta As Decimal
    Private decIvaVenta As Decimal
    Private decTotVenta As Decimal
    Private decTotDoc As Decimal
    Private decPrmCli As Decimal
    Private decCanc As Decimal
    Private decTotalVenta As Decimal

    Private decVta As Decimal
    Private decCort As Decimal
    Private decTotVtaAnt As Decimal

    Private decVentaTotal As Decimal
    Private decCobNet As Decimal

    ''' <summary>
    ''' Further running totals with the same lifetime rule: set or reset them before reuse.
    ''' </summary>
    Private decTotEntSalEfe As Decimal
    Private decTotComprobado As Decimal
    Private decTotTip As Decimal
    Private decTotClaCon As Decimal
    Private decTotCor As Decimal

    Private decPropInc As Decimal

    Private intCli As Integer

    ''' <summary>
    ''' A standalone table style reference, Nothing until assigned, separate from
    ''' DataGridTableStyle1 and DataGridTableStyle2.
    ''' </summary>
    Private Dg As DataGridTableStyle

    ''' <summary>
    ''' Two flags that default to False.
    ''' </summary>
    Private bLoad As Boolean
    Private bolInter As Boolean
    ''' <summary>
    ''' Both fields are typed Boolean despite their prefix, so they hold only True or False and
    ''' default to False.
    ''' </summary>
    Private strMensaje As Boolean
    Private strEmail As Boolean
    ''' <summary>
    ''' The only String in this trio, Nothing until assigned.
    ''' </summary>
    Private strEmailX As String

    ''' <summary>
    ''' Strings that start as Nothing until assigned.
    ''' </summary>
    Private strSupAli As String
    Private strSupBeb As String
    Private strSupOtr As String
    Private strSupX As String

    Private strFilAli As String
    Private strFilBeb As String
    Private strFilOtr As String

    ''' <summary>
    ''' Two more Decimal accumulators that start at 0.
    ''' </summary>
    Private dec97191 As Decimal
    Private dec97391 As Decimal

    ''' <summary>
    ''' Decimals starting at 0 that keep their value between calls.
    ''' </summary>
    Private decPrmCta As Decimal
    Private decImp As Decimal


    Private decSup As Decimal

    ''' <summary>
    ''' Three Decimals and an Integer counter. All start at zero and, as fields, are shared by every
    ''' method of the class.
    ''' </summary>
    Private decPre As Decimal
    Private decCob As Decimal
    Private decDsc As Decimal
    Private intC As Integer

#End Region



End Class
End Namespace
