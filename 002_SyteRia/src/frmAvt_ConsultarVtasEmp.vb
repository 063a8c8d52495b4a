' Declares the state of a Windows Forms form: designer-managed controls, two DataGrid views with
' their table styles and text-box column fields, many labels for displayed figures, and
' module-level variables for SQL queries and running totals. Some query-text String fields are
' paired with a SqlDataReader field for reading results, while others stand alone. The SqlClient
' import supplies that reader type. Until other code assigns them, every field keeps its language
' default of Nothing, False or zero, so a total read before it is set yields 0.
Imports System.Data.SqlClient

Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle these controls' events through Handles clauses, and Friend
    ''' makes the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A DataGridTableStyle applies to a DataGrid only when its MappingName matches the grid's
    ''' current table name. The column fields below use the custom DataGridTextBoxColumnNoActiveCell
    ''' type.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cve As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveD As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Url As DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' This is the legacy DataGrid control rather than DataGridView, so its columns are styled
    ''' through DataGridTableStyle objects and not a Columns collection.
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
    ''' <summary>
    ''' This is a second legacy DataGrid, so it likewise takes its column layout from a table style
    ''' whose MappingName matches its bound table.
    ''' </summary>
    Friend WithEvents grdPag As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DataGrid picks the style whose MappingName equals its current table, so a second style
    ''' allows a second column set.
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
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Efectivo As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lbl92 As System.Windows.Forms.Label
    Friend WithEvents lblDep As System.Windows.Forms.Label
    Friend WithEvents lbl91 As System.Windows.Forms.Label
    Friend WithEvents lbl93 As System.Windows.Forms.Label
    Friend WithEvents lbl97 As System.Windows.Forms.Label
    Friend WithEvents lbl98 As System.Windows.Forms.Label
    Friend WithEvents lbl99 As System.Windows.Forms.Label
    Friend WithEvents lblVentaNeta As System.Windows.Forms.Label
    Friend WithEvents lblIvaTotal As System.Windows.Forms.Label
    Friend WithEvents lblVentaTotal As System.Windows.Forms.Label
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblCanc As System.Windows.Forms.Label
    Friend WithEvents lblPrmCli As System.Windows.Forms.Label
    Friend WithEvents lblCli As System.Windows.Forms.Label
    Friend WithEvents lblPorcIva As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox

    'Variables a nivel modulo

    'Varibles para conexion a base de datos

    '//Conexion Locales//
    Private DarLoc As SqlDataReader
    ''' <summary>
    ''' Each query here is held as a String field for the SQL text, and some have a SqlDataReader
    ''' field beside them. A SqlDataReader is forward-only and keeps its connection busy until
    ''' closed. On a connection without multiple active result sets, one reader must be closed
    ''' before the next command executes.
    ''' </summary>
    Private strLoc As String
    '------Fin Conx locales-----//

    '///Consultas//
    Private strSum As String

    Private darPlu As SqlDataReader
    Private strPlu As String

    Private strCdx2 As String
    Private darCdx2 As SqlDataReader

    Private darIns As SqlDataReader
    Private strIns As String

    ''' <summary>
    ''' No SqlDataReader field is declared alongside this string or the following query strings.
    ''' </summary>
    Private strPlu2 As String

    Private strTip As String

    Private strPag As String

    Private strTot As String

    Private strIva As String

    Private darAvt As SqlDataReader
    Private strAvt As String

    Private strCdx As String

    Private strAju As String

    Private strCta As String

    Private darMro As SqlDataReader
    Private strMro As String

    Private darHor As SqlDataReader
    Private strHor As String

    Private darHrs As SqlDataReader
    Private strHrs As String

    ''' <summary>
    ''' In VB a single As clause covers every name in the list, so all seven are DataRow fields that
    ''' start as Nothing.
    ''' </summary>
    Dim dr1, dr2, dr3, dr4, dr5, dr6, dr7 As DataRow

    ''' <summary>
    ''' This holds a frmAvt_ManEnviando instance and stays Nothing until it is assigned, so any
    ''' member access before then throws NullReferenceException.
    ''' </summary>
    Private frmEnviando As frmAvt_ManEnviando

    'Objeto para registrar la seguridad del sistema

    'Variables a nivel modulo
    Dim bolExisteRegistro, bolSsl As Boolean
    ''' <summary>
    ''' All ten names are Integer through the shared As clause, and each starts at 0.
    ''' </summary>
    Dim intI, intJ, intR, intMax, intReg, intK, intLinea, intSsl, intCta, intSup As Integer
    Dim strFilNombre As String
    Dim strClave As String
    Dim strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    ''' <summary>
    ''' Every name in this list is a String, so each starts as Nothing, not an empty string.
    ''' </summary>
    Dim strCve, strPath, strNomMro, strNomHor, strPrm, strVecSup, strFilLoc, strNumLoc, strNom As String
    Dim decTot As Decimal
    Dim decPorc As Decimal
    Dim decImpCat As Decimal
    Dim decImpCta As Decimal
    Dim decAjuCta As Decimal
    Dim decTotAju As Decimal
    Dim decAju As Decimal
    Dim decPorAju As Decimal
    Dim decTotCta As Decimal
    Dim decPor As Decimal
    ''' <summary>
    ''' Decimal is stored in base 10, so money sums stay exact. For example, 0.1D + 0.2D equals
    ''' 0.3D, whereas Double gives 0.30000000000000004.
    ''' </summary>
    Dim decTotCob, decTotProp, decTotCamb, decCobNeto, decVtaTot, decTotComp, decAbi, decTotVtaIva As Decimal
    ''' <summary>
    ''' These fourteen are all Decimal through the shared As clause and start at 0D.
    ''' </summary>
    Dim dec91, dec92, dec93, dec94, dec95, dec96, dec97, dec98, dec99, decDep, decVtaNeta, decTotIva, decSubVenta, decIvaVenta As Decimal
    Dim decTotVenta, decTotDoc, decPrmCli, decCanc, decTotalVenta, decVta, decCort, decTotVtaAnt As Decimal
    Dim decVentaTotal, decCobNet, decTotEntSalEfe, decTotComprobado, decTotTip, decTotClaCon As Decimal
    Dim decTotCor, decPropInc, decCam, decSum As Decimal
    ''' <summary>
    ''' intCli is an Integer, unlike the Decimal accumulators around it, so it only holds whole
    ''' values.
    ''' </summary>
    Dim intCli As Integer

    'Para el Horario
    Dim Dg As DataGridTableStyle

    'Para mensaje de interrupcion de datos
    Dim bolInter, strMensaje As Boolean

    'Para mensaje del envio de correo
    Dim strEmail As Boolean
    ''' <summary>
    ''' strEmailX is a String, while strEmail just above is declared Boolean, as are bolInter and
    ''' strMensaje. The str prefix does not give the type in those cases.
    ''' </summary>
    Dim strEmailX As String

    ''' <summary>
    ''' All four names are String through the shared As clause.
    ''' </summary>
    Dim strSupAli, strSupBeb, strSupOtr, strSupX As String
    Dim strFilAli, strFilBeb, strFilOtr As String

    ''' <summary>
    ''' Both are Decimal and start at 0D.
    ''' </summary>
    Dim dec97191, dec97391 As Decimal
    ''' <summary>
    ''' All eleven names are Decimal through the shared As clause, so each begins at 0D until
    ''' assigned.
    ''' </summary>
    Dim decPrmCta, decImp, decSup, decProp, decVtaCert, decPre, decCob, decDsc, decTip5, decCamb, decDscPlu As Decimal

    'Variables para ciclo
    Dim intC As Integer
End Class
