Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports CrystalDecisions.CrystalReports.Engine
Imports ZipForge
Imports System.Net.NetworkInformation
Imports System.Management

Partial Public Class frmAvt_ManParametros

    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Field initializers in this class run before this body, so they are ready when
    ''' InitializeComponent builds the controls. The controls cannot be used before that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Contained components are released only on an explicit Dispose, not from the finalizer, where
    ''' other managed objects may already be gone. The base call must run in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents chkExhRepSNC As System.Windows.Forms.CheckBox
    Friend WithEvents chkSNCnote As System.Windows.Forms.CheckBox
    Friend WithEvents chkSNCword As System.Windows.Forms.CheckBox
    Friend WithEvents chkImp As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnc As System.Windows.Forms.CheckBox
    Friend WithEvents chkHp As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoSales As System.Windows.Forms.CheckBox
    Friend WithEvents chkVtaInt As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoValCert As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocPos As System.Windows.Forms.CheckBox
    Friend WithEvents AltPos As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkNoCarZro As System.Windows.Forms.CheckBox
    Friend WithEvents chkInterno As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepVtaEmp As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoExhEfeNet As System.Windows.Forms.CheckBox
    Friend WithEvents chkDsc As System.Windows.Forms.CheckBox
    Friend WithEvents chkPdv As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoCamb As System.Windows.Forms.CheckBox
    Friend WithEvents chkFec As System.Windows.Forms.CheckBox
    Friend WithEvents chkEfeEys As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepSnc As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoPlu888 As System.Windows.Forms.CheckBox
#End Region

#Region "Constructor"


    Private claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Without Multiple Active Result Sets, a SqlConnection allows only one open SqlDataReader at a
    ''' time, so readers that must be open together each need their own connection. None of these
    ''' has a connection string yet, and one must be set before Open.
    ''' </summary>
    Private cnnBDAvt As SqlConnection = New SqlConnection 'SC_20130613_INC_1051
    Private cnnBDAvtPag As SqlConnection = New SqlConnection
    Private cnnBDAvtLoc As SqlConnection = New SqlConnection
    Private cnnBDAvtTip As SqlConnection = New SqlConnection
    Private cnnBDAvtTip2 As SqlConnection = New SqlConnection     'SC-20130813_INC_1575
    Private cnnBDSku As SqlConnection = New SqlConnection
    Private cnnBDCli As SqlConnection = New SqlConnection
    Private cmdSku As SqlCommand = New SqlCommand
    ''' <summary>
    ''' These objects live as long as the form. A second Fill through dapSku adds rows to the tables
    ''' already in dasSku unless they are cleared first or have a primary key to merge on.
    ''' </summary>
    Private dasSku As DataSet = New DataSet
    Private dapSku As SqlDataAdapter = New SqlDataAdapter
    Private davSku As DataView = New DataView
    Private datSku As DataTable = New DataTable
    Private strSku As String
    Private dapLoc As New SqlDataAdapter
    Private dasLoc As New DataSet
    Private cmdLoc As New SqlCommand
    Private strLoc As String
    Private davLoc As New DataView
    Private datLoc As New DataTable
    ''' <summary>
    ''' Readers stay Nothing until ExecuteReader assigns them. Each must be closed before its
    ''' connection runs another command.
    ''' </summary>
    Private darLoc As SqlDataReader
    Private dapPag As New SqlDataAdapter
    Private dasPag As New DataSet 'OM_20121220_INC_882
    Private cmdPag As New SqlCommand 'OM_20121220_INC_882
    Private strPag As String 'OM_20121220_INC_882
    Private davPag As New DataView
    Private darPag As SqlDataReader
    Private datPag As New DataTable
    Private dapCli As New SqlDataAdapter
    Private darCli As SqlDataReader
    Private dasCli As New DataSet
    Private cmdCli As New SqlCommand 'OM_20120718_INC_772 Archivos Seleccione
    Private strCli As String 'OM_20120718_INC_772 
    Private davCli As New DataView 'OM_20120718_INC_772 
    Private datCli As New DataTable 'OM_20120718_INC_772 
    Private dapAvt As New SqlDataAdapter 'OM_20120718_INC_772 
    Private dasAvt As New DataSet
    Private darAvt As SqlDataReader
    Private cmdAvt As New SqlCommand 'OM_20120718_INC_772 
    Private davAvt As New DataView
    Private dapTip As New SqlDataAdapter
    Private dasTip As New DataSet
    Private darTip As SqlDataReader
    Private cmdTip As New SqlCommand
    Private strTip As String
    Private davTip As New DataView
    Private datTip As New DataTable
    Private dapTip2 As New SqlDataAdapter
    Private dasTip2 As New DataSet
    Private darTip2 As SqlDataReader
    Private cmdTip2 As New SqlCommand
    Private strTip2 As String
    Private davTip2 As New DataView
    Private datTip2 As New DataTable
    Private strPrm As String
    Private cmdDatos As SqlCommand = New SqlCommand
    Private darDatos As SqlDataReader
    Private strDatos As String
    Private intColor As Integer
    Private intI As Integer
    Private intJ As Integer
    ''' <summary>
    ''' Field initializers run in declaration order, so intMax must stay above ctrlBtnS and
    ''' ctrlLblS. The arrays are sized from its value when the form is built, and changing it later
    ''' does not resize them.
    ''' </summary>
    Private intMax As Integer = 8
    ''' <summary>
    ''' In Visual Basic the number in parentheses is the upper bound. With intMax = 8 each array has
    ''' nine slots, 0 through 8, which is one more than the eight boxes txtS1 to txtS8. Slots stay
    ''' Nothing until code fills them.
    ''' </summary>
    Private ctrlBtnS(intMax) As Control
    Private ctrlLblS(intMax) As Control
    Private strVecRep As String
    Private strVecPrm As String
    Private strSup As String
    Private decIva As Decimal
    ''' <summary>
    ''' Held as text so the leading zeros are kept; as a number it would become 1.
    ''' </summary>
    Private strClavePrm As String = "0001"
    Private bolExisteRegistro As Boolean
    Private bolExisteCli As Boolean
#End Region

#Region "Variables que se declaran con un valor inicial en Designer"
    'Es necesario declararlos aquí
    'NO situar valores iniciales dentro de la función Sub new(Addhandler) 
    'Las variables no serán iniciadas debidamente en la ejecución en tiempo de diseño que se efectúa dentro de la ventana del mismo
    Private strUtiSie As String = "\Utilerias SIERRA"
    Private strLbl As String
    Private strNumLocAnt As String 'HS_20120319_ALFA
    Private strPF As String
    Private strPathWget As String  'HS_20110705_CBL_381 Actualización del Ajuste de Piso desde HTTP 
    Private str1 As String 'HS_20110705_CBL_381 Actualización del Ajuste de Piso desde HTTP  
    Private str2 As String 'HS_20110705_CBL_381 Actualización del Ajuste de Piso desde HTTP  
    Private strManual As String 'HS_20110710_CBL_384 Cambia nombre del manual de la aplicación anterior a la actual
    Private strManualAnt As String  'HS_20110710_CBL_384 Cambia nombre del manual de la aplicación anterior a la actual
    Private strSistema As String  'HS_20110710_CBL_384 Cambia nombre del manual de la aplicación anterior a la actual
    Private strVecSup As String  'HS_20110710_CBL_384 Cambia nombre del manual de la aplicación anterior a la actual
    Private strCve As String 'HS_20111228_INC_684 División de precios
    Private proProc As New Diagnostics.Process 'HS_20111228_INC_684 División de precios
    Private dr1 As DataRow 'HS_20111228_INC_684 División de precios
    Private dr2 As DataRow 'HS_20111228_INC_684 División de precios
    Private modVecTit As String 'SC-20130813_INC_1575 Permitir cambiar títulos del sistema Modular a varios
    'Se declara para poder formar los parámetros qu eviajaran al formulario PARAMETROS_MODULARES.vb
    Private strcnnBDSku As String 'SL_20131212_AGREGAR campo para el cnn String Sku ya que se estara utilizando (FromRef) para realizar el proceso AUtonumerico 
    Private strBDSku As String 'SL_20131212_AGREGAR campo para el cnn String Sku ya que se estara utilizando (FromRef) para realizar el proceso AUtonumerico
    Private strNol As String 'CCG-20121102_INC_1053
    Private intCve As Int32 'CCG-20121102_INC_1053
    Private Respuesta As Object 'CCG-20121102_INC_1053
    ''' <summary>
    ''' One dialog serves the whole life of the form, so its last file name and settings carry over
    ''' between uses.
    ''' </summary>
    Private opfExplorador As New OpenFileDialog 'MI_20140219_Exportar productos 
    Private stmRuta As Stream 'MI_20140219_Exportar productos
    Private strArch As String 'MI_20140219_Exportar productos
    Private strPath As String 'MI_20140219_Exportar productos
    Private strLinea As String 'MI_20140219_Exportar productos
    Private strTxt As String 'MI_20140219_Exportar productos
    ''' <summary>
    ''' Mid(CurDir, 1, 2) takes the first two characters of the working directory when the form is
    ''' created. From "C:\Programas\App" that gives "C:", so the path is "C:\SierraDocs\Dls". A
    ''' later change of working directory does not update it.
    ''' </summary>
    Private strPathDocs As String = Mid(CurDir, 1, 2) & "\SierraDocs\Dls" 'HS_20131212_AGREGAR Declara el path de SierraDocs Dls
    ''' <summary>
    ''' Starts with a backslash so it can be appended straight after a drive prefix such as "C:",
    ''' the same way strPathDocs is built.
    ''' </summary>
    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL" 'HS_20131212_AGREGAR Declara el path de las Utilerias
    ''' <summary>
    ''' File name only, with no folder. It must be joined to a directory before use.
    ''' </summary>
    Private strPluToCsv As String = "PLUtoCSV.csv" 'HS_20131212_AGREGAR Declara el nombre del archivo que se va a generar para carga
    Private strNomUsr As String 'HS_20131212_AGREGAR Variable que recibe el nombre de corta del usuario
    Private strPswUsr As String 'HS_20131212_AGREGAR Variable que recibe la contraseña corta del usuario
    Private strCodCom As String 'HS_20131212_AGREGAR Variable que recibe la contraseña corta del usuario
    Private strFec As String 'HS_20131212_AGREGAR Variable que recibe la fecha
    Private strCaj As String 'HS_20131212_AGREGAR Variable que recibe el número de caja
    Private strFol As String 'HS_20131212_AGREGAR Variable que recibe el número de folio
    ''' <summary>
    ''' Decimal keeps base-ten amounts exact: 0.1 + 0.2 gives 0.3, where Double gives
    ''' 0.30000000000000004.
    ''' </summary>
    Private decDls As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private decCanDlsRec As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private decTotVtaMn As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private decTc As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private decMax As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private decMonMax As Decimal 'SC_20130501_REU_SEGUIMIENTO
    Private claLic As New claseLicenciamiento

#End Region

   
End Class
