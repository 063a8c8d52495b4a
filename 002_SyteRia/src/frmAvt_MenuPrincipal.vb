' Holds the state of a Windows Forms main window as instance fields: SQL Server connections,
' groups of ADO.NET adapters, datasets, commands, readers, views and query strings, working
' strings and numbers, and the menu, timers, status bar panels and picture boxes it raises events
' from. Fields declared with New are created when the form is constructed, before any of its
' events run. Every other reference field stays Nothing until code assigns it. Each form instance
' has its own copy of these fields, which any method of the class can read and overwrite.
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This form is constructed together with the main window, which also builds its controls, but
    ''' it is not shown here.
    ''' </summary>
    Dim frmMsgConecSql As New SyteRia.frmAvt_MsgConectSql
    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned, and calling a member before then
    ''' throws NullReferenceException.
    ''' </summary>
    Dim claExhibeLogo As claseExhibeLogo
    Dim claLicMacAdr As New claseMacAdr
    Dim claLicMacAdrVista As New claseMacAdrVista
    Dim claLeerSSkey As New claseLeerSSkey
    Dim frmAcceso As frmAvt_Acceso
    Dim claValFormatoFecha As New claseValidarFormatoFecha
    Dim claLicsServidor As claseLicsServidor
    Dim InstalaLicencia As New claseInstalaLicencia
    Dim claVersionAut As claseVersionAutorizada
    ''' <summary>
    ''' Unlike the two updater objects declared after it, this one and the next are not created
    ''' here, so they must be assigned before use.
    ''' </summary>
    Dim ActualizaSsDat As dllActualizaSsDat.claActSsDat
    Dim ActualizaSskey As dllActualizaSsKey.claActSsKey
    Dim ActualizaBDAvt As New dllActualizaBDAvt.claActBDAvt
    Dim InstServSierra As New dllInstServSierra.claInstServSierra
    ''' <summary>
    ''' Created without a connection string, so ConnectionString must be set before Open; opening it
    ''' as it stands throws InvalidOperationException.
    ''' </summary>
    Dim cnnBDOpe As New SqlClient.SqlConnection
    ''' <summary>
    ''' Not created here, so unlike cnnBDOpe it is Nothing until a connection is assigned.
    ''' </summary>
    Dim cnnBDPdv As SqlClient.SqlConnection
    Dim cnnBDAvt As New System.Data.SqlClient.SqlConnection
    Dim cnnBDAvtPag As System.Data.SqlClient.SqlConnection
    Dim cnnBDAvtMoc As New System.Data.SqlClient.SqlConnection
    Dim cnnBDAvtLoc As New System.Data.SqlClient.SqlConnection
    Dim cnnBDCnt As System.Data.SqlClient.SqlConnection
    Dim cnnBDEmp As System.Data.SqlClient.SqlConnection
    Dim strcnnBDOpe As String

    ''' <summary>
    ''' From here on, each block shares a name suffix and groups an adapter, dataset, command,
    ''' reader, query text, view and table. Reusing one block for a second query overwrites what the
    ''' previous query left there.
    ''' </summary>
    Dim cnnBDOpeCdx As SqlClient.SqlConnection
    Dim dapCiudades As SqlClient.SqlDataAdapter
    Dim dasCiudades As DataSet
    Dim cmdCiudades As SqlClient.SqlCommand
    Dim strCiudades As String
    Dim windir As String
    Dim strBDOpe As String
    Dim strDir As String

    Dim dapIns As SqlClient.SqlDataAdapter
    Dim dasIns As DataSet
    Dim cmdIns As SqlClient.SqlCommand
    Dim darIns As SqlClient.SqlDataReader
    Dim strIns As String
    Dim davIns As DataView
    Dim datIns As DataTable

    Dim dapEmp As SqlClient.SqlDataAdapter
    Dim darEmp As SqlClient.SqlDataReader
    Dim dasEmp As DataSet
    Dim cmdEmp As SqlClient.SqlCommand
    Dim strEmp As String
    Dim davEmp As DataView
    Dim datEmp As DataTable

    Dim dapPdv As SqlClient.SqlDataAdapter
    Dim darPdv As SqlClient.SqlDataReader
    Dim dasPdv As DataSet
    Dim cmdPdv As SqlClient.SqlCommand
    Dim strPdv As String
    Dim davPdv As DataView
    Dim datPdv As DataTable

    ''' <summary>
    ''' The adapter exists from construction but has no SelectCommand, so Fill throws until a
    ''' command is attached.
    ''' </summary>
    Dim dapLoc As New SqlClient.SqlDataAdapter
    Dim dasLoc As DataSet
    Dim cmdLoc As SqlClient.SqlCommand
    Dim strLoc As String
    Dim davLoc As DataView
    Dim datLoc As DataTable
    Dim darLoc As SqlClient.SqlDataReader

    Dim dapPag As SqlClient.SqlDataAdapter
    Dim dasPag As DataSet
    Dim cmdPag As SqlClient.SqlCommand
    Dim strPag As String
    Dim davPag As DataView
    Dim darPag As SqlClient.SqlDataReader
    Dim datPag As DataTable

    Dim dapCnt As SqlClient.SqlDataAdapter
    Dim darCnt As SqlClient.SqlDataReader
    Dim cmdCnt As SqlClient.SqlCommand

    ''' <summary>
    ''' Like dapLoc, created empty, so a SelectCommand must be set before Fill.
    ''' </summary>
    Dim dapAvt As New SqlClient.SqlDataAdapter
    Dim dasAvt As DataSet
    Dim darAvt As SqlClient.SqlDataReader
    Dim cmdAvt As SqlClient.SqlCommand
    Dim davAvt As DataView
    Dim strAvt As String

    Dim dapCdx As SqlClient.SqlDataAdapter
    Dim dasCdx As DataSet
    Dim cmdCdx As SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As DataView
    Dim datCdx As DataTable

    Dim dapRec As SqlClient.SqlDataAdapter
    Dim dasRec As DataSet
    Dim cmdRec As SqlClient.SqlCommand
    Dim strRec As String
    Dim davRec As DataView
    Dim datRec As DataTable
    Dim darRec As SqlClient.SqlDataReader


    Dim dapBas As SqlClient.SqlDataAdapter
    Dim dasBas As DataSet
    Dim cmdBas As SqlClient.SqlCommand
    Dim darBas As SqlClient.SqlDataReader
    Dim strBas As String
    Dim davBas As DataView
    Dim datBas As DataTable
    Dim dapPlu As SqlClient.SqlDataAdapter
    Dim dasPlu As DataSet
    Dim cmdPlu As SqlClient.SqlCommand
    Dim darPlu As SqlClient.SqlDataReader
    Dim strPlu As String
    Dim davPlu As DataView
    Dim datPlu As DataTable



    Dim dapParametros As SqlClient.SqlDataAdapter
    Dim dasParametros As DataSet
    Dim darParametros As SqlClient.SqlDataReader
    Dim cmdParametros As SqlClient.SqlCommand
    Dim strParametros As String
    
    Dim dapPrm As SqlClient.SqlDataAdapter
    Dim dasPrm As DataSet
    Dim darPrm As SqlClient.SqlDataReader
    Dim cmdPrm As SqlClient.SqlCommand
    Dim strPrm As String
    Dim strPrmReg As String

    Dim dapOpciones As SqlClient.SqlDataAdapter
    Dim dasOpciones As DataSet
    Dim strOpciones As String
    Dim strNombre As String
    Dim strVectorOpciones As String

    ''' <summary>
    ''' Created at construction with no connection string, like the other connections declared with
    ''' New.
    ''' </summary>
    Dim cnnBDSEG As New SqlClient.SqlConnection
    Dim dapAnos As SqlClient.SqlDataAdapter
    Dim dasAnos As DataSet
    Dim darTemp As SqlClient.SqlDataReader
    Dim strAnos As String
    Dim cmdAnos As SqlClient.SqlCommand
    Dim strClaveAnos As String

    Dim dapVersion As SqlClient.SqlDataAdapter
    Dim dasVersion As DataSet
    Dim cmdVersion As SqlClient.SqlCommand
    Dim darVersion As SqlClient.SqlDataReader
    Dim strVersion As String

    Dim strVector As String
    Dim strVectorZero As String
    ''' <summary>
    ''' Integer fields start at 0 and keep their last value between calls, so a counter must be
    ''' reset before it is reused.
    ''' </summary>
    Dim intVer As Integer
    Dim intKont As Integer

    Dim strDatos As String
    Dim cmdDatos As SqlClient.SqlCommand
    Dim dapDatos As SqlClient.SqlDataAdapter

    Dim intIr As Integer
    Dim intJr As Integer
    Dim intSegundos As Integer

    Dim strRota As String
    Dim bolExisteRegistro As Boolean
    Dim bolAutorizaLicencia As Boolean
    Dim bolAutorizafecha As Boolean
    Dim bolErrLicPc As Boolean

    Dim strClaveLicencia As String
    Dim strVectorAnos As String
    Dim strUsuarioSistema As String

    Dim strManual As String
    ''' <summary>
    ''' Despite the str prefix, this field holds a RegistroLicencia value, not a String. The next
    ''' field likewise holds a LicenciaTemporal.
    ''' </summary>
    Dim strRegistroLicencia As RegistroLicencia
    Dim strLicenciaTemporal As LicenciaTemporal

    Dim strLicencia As String
    Dim strLicenciaSS As String
    Dim strNombreFiscalSS As String
    Dim strCodigoSS As String
    Dim strClaveSS As String
    Dim strAutorizacionesSS As String
    Dim strStatusPruebaSS As String
    Dim strFechaPruebaSS As String
    Dim strNumeroAutSS As String
    Dim strNumeroStaSS As String

    Dim dr1 As DataRow
    Dim dr2 As DataRow

    Dim strClaveRec As String
    Dim strClaveBas As String

    Dim strFiltro As String
    Dim strFilRad As String
    Dim strPath As String

    ''' <summary>
    ''' Decimal fields start at 0. Decimal arithmetic is base-10, so a value such as 0.1 is stored
    ''' exactly and sums of such values do not pick up binary rounding error.
    ''' </summary>
    Dim decPmi As Decimal
    Dim decPreVta As Decimal
    Dim decPorCto1 As Decimal
    Dim decPorCto2 As Decimal
    Dim decCtoRec As Decimal
    Dim decPde As Decimal
    Dim decCtoBas As Decimal
    Dim decCto As Decimal
    Dim decFr As Decimal
    Dim decCtoMap As Decimal
    Dim decCtoMao As Decimal
    Dim decCtoEqu As Decimal
    Dim decCtoDir As Decimal
    Dim decManInt As Decimal
    Dim decUsoHer As Decimal
    Dim decCtoInd As Decimal
    Dim decCtoUni As Decimal
    Dim intJ As Integer
    Dim intI As Integer
    Dim intOpc As Integer
    Dim intMaxOpc As Integer

    ''' <summary>
    ''' Declared WithEvents, so Handles clauses bind to whatever menu is assigned here. Assigning a
    ''' new menu moves those handlers to it.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim sizes it. ReDim without
    ''' Preserve discards any menu items already stored.
    ''' </summary>
    Dim ctrlMenu() As System.Windows.Forms.MenuItem
    Dim strClave As String
    Dim strClaveCnt As String
    Dim intAA As Integer
    ''' <summary>
    ''' With no As clause the field is typed Object, which compiles only with Option Strict Off.
    ''' Values put in it are boxed, and calls on it are late-bound.
    ''' </summary>
    Dim Respuesta
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' directly, but a long handler blocks the window.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Nothing until a process is assigned, for example by Process.Start.
    ''' </summary>
    Dim proLoc As System.Diagnostics.Process
    Dim strUrl As String
    Dim strPathFs As String
    Dim strDirSie As String
    Dim strDirUti As String
    Dim strCarpReport As String
    Dim strDirAtw As String

    Dim strPF As String
    Dim strPathWget As String
    Dim str1 As String
    Dim str2 As String
    Dim strPathCalc As String
    Dim strOrder As String
    Dim strPosb As String
    Dim strPosbxxx As String
    Dim strSales As String
    Dim strBKmmddaaaa As String
    Dim strBKmmddaa As String
    Dim strPposb As String
    Dim strRpt As String
    Dim strClavePrm As String
    Dim strRegistro As String
    Dim strServidor As String

    ''' <summary>
    ''' Despite the Reg prefix, this is a RegistroServidor value; strRegTem, RegCarpeta and RegPosb2
    ''' below likewise hold the types named in their declarations.
    ''' </summary>
    Dim RegSvr As RegistroServidor
    Dim bolExisteLicPc As Boolean
    Dim bolSsl As Boolean

    Dim strSelCarp As String
    Dim strPathPos As String
    Dim strPathTrfOpe As String
    Dim strPathBdriveZBack As String
    Dim strPathBdriveZBack2 As String
    Dim strClaveInt As String

    Dim proProc As System.Diagnostics.Process
    Dim intRec As Integer
    Dim bolExisteRec As Boolean
    Dim bolError As Boolean
    Dim bolInter As Boolean
    Dim bolEmail As Boolean

    Dim intK As Integer
    Dim intLinea As Integer
    Dim intReg As Integer
    Dim intMax As Integer
    Dim intRep As Integer
    Dim intEmp As Integer
    ''' <summary>
    ''' A string array that stays Nothing until assigned, for example from String.Split; indexing it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Dim strSupT As String()
    Dim strPathOrder As String


    Dim strPluToCsv As String
    Dim strOrder1 As String
    Dim strNumPlu As String
    Dim strNomPlu As String
    Dim strNcoPlu As String
    Dim staCnx As String
    Dim decPr1Plu As Decimal
    Dim decPr2Plu As Decimal
    Dim decPr3Plu As Decimal

    Dim strSistema As String
    Dim strArchivo As String
    Dim strMensaje As String


    Dim strArch As String
    Dim strTem As String
    Dim strPath1 As String
    Dim strRepPos As String

    Dim strRegTem As RegistroTem

    Dim strTip2 As String
    Dim strTipDat As String

    Dim RegCarpeta As CARPETA
    Dim strPathDocs As String
    Dim intSel As Integer
    Dim intR As Integer
    Dim strLinea As String
    Dim strPathAtw As String

    Dim strReporte As String
    Dim strArgumentos As String
    Dim strEmail1 As String

    Dim strKey As String
    Dim strVerSft As String
    Dim decPre As Decimal
    Dim decCob As Decimal
    Dim decDsc As Decimal
    Dim strVerSO As String

    Dim RegPosb2 As POSB2

    Dim ExisteCarpeta As Boolean
    Dim strDirUtiSs As String
    Dim claValUtiKeyDoc As New claseValidaUtiKeyDoc

    ''' <summary>
    ''' Created at construction, so the EncDecMD5 instance is available as soon as the form exists.
    ''' </summary>
    Dim FuncCls As New EncDecMD5
    Dim strNomSvr As String
    Dim strPathSsDat As String
    ''' <summary>
    ''' A StreamReader keeps its file open until Close or Dispose. The StreamWriter below buffers
    ''' its output, so text reaches the file only after Flush, Close or Dispose.
    ''' </summary>
    Dim objStreamReader As IO.StreamReader
    ''' <summary>
    ''' Untyped, so it is Object, like objEncriptado; whatever is assigned is held without
    ''' conversion, and member calls are late-bound.
    ''' </summary>
    Dim objDesencriptado
    Dim objStreamWriter As IO.StreamWriter
    Dim objEncriptado

    ''' <summary>
    ''' Not created here, and the connection string for it is held separately in strCnnBDAut.
    ''' </summary>
    Dim cnnBDAut As System.Data.SqlClient.SqlConnection
    Dim strCnnBDAut As String

    ''' <summary>
    ''' These three helpers are created at construction, unlike claExhibeLogo and claLicsServidor,
    ''' which must be assigned first.
    ''' </summary>
    Dim claLic As New claseLicenciamiento
    Dim claManUsu As New claseManualUsuario
    Dim claLeerLicmacAdr As New claseLeerLicMacAdr

    Dim dapLic As SqlClient.SqlDataAdapter
    Dim cmdLic As SqlClient.SqlCommand
    Dim darLic As SqlClient.SqlDataReader
    Dim strLic As String
    Dim strAutSs As String
    Dim strActSft As String
    Dim strFue As String
    Dim strDes As String
    Dim strDoc As String
    Dim strSft As String
    Dim strCnx As String
    Dim strEmail As String
    Dim strFecVta As String
    Dim strVecPdv As String
    Dim strMsgLog As String
    Dim strSvrSql As String
    Dim strBanco As String
    Dim strRfc As String
    Dim strSvrSqlCnx As String
    Dim decMax As Decimal
    Dim decMonMax As Decimal
    Dim decTc As Decimal
    Dim decDls As Decimal
    Dim decCanDlsRec As Decimal
    Dim decTotVtaMn As Decimal

    Dim strNomUsr As String
    Dim strPswUsr As String

    Dim strFec As String
    Dim strCaj As String
    Dim strFol As String
    Dim strCodCom As String
    Dim strNomCaj As String
    Dim strNocEmp As String
    Dim strPdf As String
    Dim strNumEmp As String
    Dim strVecEmp As String
    Dim strVecRep As String
    Dim strFecVal As String
    Dim strFechag As String
    Dim strHorag As String
    Dim intSsl As Integer
    Dim intUsr As Integer
    Dim intCnxOpe As Integer


    Dim strCveEco As String
    Dim strEnt As String
    Dim strID As String
    Dim strRuta As String
    Dim strFechaVta As String
    Dim strSiNo As String
    
    ''' <summary>
    ''' A Date field defaults to Date.MinValue rather than Nothing, so an unassigned value cannot be
    ''' told apart from that date without a separate flag.
    ''' </summary>
    Dim datFecVal As Date

    Dim strSis As String
    Dim bolExisteUso As Boolean
    Dim bolMmet2 As Boolean
    Dim strLinea2 As String
    Dim strLicBd As String
    ''' <summary>
    ''' Same default as datFecVal: Date.MinValue until assigned.
    ''' </summary>
    Dim datFecUsr As Date
    
   
    ''' <summary>
    ''' Holds the components, such as timers and tooltips, that are added to it so they are disposed
    ''' with it; it stays Nothing until created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Timer1 and Timer2 are separate timers, so each raises its own Tick with its own interval.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A StatusBar displays the panels that follow only when ShowPanels is True; otherwise it shows
    ''' just its Text.
    ''' </summary>
    Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
    Friend WithEvents sbpNumeroEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNumeroUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Conexion As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpServidorAutorizado As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpLicenciaPc As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Three separate picture boxes, each of which can show its own image.
    ''' </summary>
    Friend WithEvents PicSierra As System.Windows.Forms.PictureBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents PicLogoF As System.Windows.Forms.PictureBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' These three labels are declared WithEvents, so handlers with Handles clauses can attach to
    ''' them like the other controls.
    ''' </summary>
    Friend WithEvents lblVta As System.Windows.Forms.Label
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents lblNomLoc As System.Windows.Forms.Label
End Class
