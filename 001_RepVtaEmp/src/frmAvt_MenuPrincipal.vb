Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Namespace RepVtaEmp
    Partial Public Class frmAvt_MenuPrincipal
        Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

        ''' <summary>
        ''' Each helper object below starts as Nothing, so it has to be created before any member is
        ''' called on it, or a NullReferenceException is thrown.
        ''' </summary>
        Private frmMsgConecSql As New frmAvt_MsgConectSql
        ''' <summary>
        ''' Unlike the fields declared with As New, this one has no initializer, so it holds Nothing
        ''' until some code assigns it an instance of claseExhibeLogo.
        ''' </summary>
        Private claExhibeLogo As claseExhibeLogo
        ''' <summary>
        ''' An As New field initializer runs each time a frmAvt_MenuPrincipal is constructed, after
        ''' the base constructor and before the rest of the constructor body. This object therefore
        ''' exists before any event handler of the form can run, and an exception from its
        ''' constructor makes constructing the form fail.
        ''' </summary>
        Private claLicMacAdr As New claseMacAdr
        Private claLicMacAdrVista As New claseMacAdrVista
        Private claLeerSSkey As New claseLeerSSkey
        Private claValFormatoFecha As New claseValidarFormatoFecha
        Private claLicsServidor As claseLicsServidor
        Private InstalaLicencia As New claseInstalaLicencia
        ''' <summary>
        ''' These two fields use types from the dllActualizaSsDat and dllActualizaSsKey namespaces
        ''' and have no initializer, so they stay Nothing until assigned; of the three dll fields
        ''' here, only InstServSierra below is built with the form.
        ''' </summary>
        Private ActualizaSsDat As dllActualizaSsDat.claActSsDat
        Private ActualizaSskey As dllActualizaSsKey.claActSsKey
        Private InstServSierra As New dllInstServSierra.claInstServSierra

        ''' <summary>
        ''' Every connection field starts as Nothing and, once created, closed. By default a
        ''' SqlConnection allows only one open SqlDataReader at a time unless the connection string
        ''' enables MARS. A reader such as darLoc or darCnt therefore has to be closed before its
        ''' connection runs another command.
        ''' </summary>
        Private cnnBDOpe As New SqlClient.SqlConnection
        ''' <summary>
        ''' Calling Open on a SqlConnection that is already open throws InvalidOperationException,
        ''' so code reusing one of these shared connections must check State or close it first. With
        ''' pooling on, Close hands the underlying link back to the pool rather than ending it.
        ''' </summary>
        Private cnnBDAvt As New SqlClient.SqlConnection
        Private cnnBDAvtMoc As New SqlClient.SqlConnection
        Private cnnBDAvtLoc As New SqlClient.SqlConnection
        Private cnnBDCnt As New SqlClient.SqlConnection
        ''' <summary>
        ''' A String field starts as Nothing. Calling an instance method such as .Trim on it before
        ''' assignment throws NullReferenceException, while VB functions such as Len and Trim accept
        ''' Nothing.
        ''' </summary>
        Private strcnnBDOpe As String
        ''' <summary>
        ''' Unlike cnnBDOpe above, this connection has no New, so it is Nothing rather than a closed
        ''' connection until assigned; reading its State before then throws.
        ''' </summary>
        Private cnnBDOpeCdx As SqlClient.SqlConnection
        ''' <summary>
        ''' SqlDataAdapter.Fill opens its SelectCommand's connection when that connection is closed
        ''' and closes it again afterwards, but leaves an already open connection open, so the
        ''' connection ends in the state it started in.
        ''' </summary>
        Private dapCiudades As SqlClient.SqlDataAdapter
        ''' <summary>
        ''' Filling the same DataSet again adds the rows a second time when the target table has no
        ''' primary key; with a primary key, rows with matching key values are updated instead. For
        ''' example, two Fill calls that each return 3 rows into a keyless table leave 6 rows.
        ''' </summary>
        Private dasCiudades As DataSet
        ''' <summary>
        ''' A SqlCommand run directly with ExecuteReader or ExecuteNonQuery needs its connection
        ''' already open, unlike Fill; on a closed connection it throws InvalidOperationException.
        ''' </summary>
        Private cmdCiudades As SqlClient.SqlCommand
        Private strCiudades As String
        Private windir As String
        Private strBDOpe As String
        Private strDir As String
        ''' <summary>
        ''' A new SqlDataAdapter has no SelectCommand, so Fill throws InvalidOperationException
        ''' until SelectCommand is assigned.
        ''' </summary>
        Private dapLoc As New SqlClient.SqlDataAdapter
        ''' <summary>
        ''' Fill with a DataSet and no table name puts the first result set into a table named Table
        ''' and further result sets into Table1, Table2 and so on, unless TableMappings map them
        ''' elsewhere.
        ''' </summary>
        Private dasLoc As DataSet
        Private cmdLoc As SqlClient.SqlCommand
        Private strLoc As String
        ''' <summary>
        ''' A DataView is a live view over its table. Setting its filter or sort never changes or
        ''' copies the table's rows, and rows later added to the table appear in the view when they
        ''' match.
        ''' </summary>
        Private davLoc As DataView
        ''' <summary>
        ''' A DataTable can belong to only one DataSet at a time; adding it to a second DataSet
        ''' throws ArgumentException until it is removed from the first.
        ''' </summary>
        Private datLoc As DataTable
        ''' <summary>
        ''' Read returns False once the rows are used up, and reading a column before the first
        ''' Read, or after Read has returned False, throws InvalidOperationException.
        ''' </summary>
        Private darLoc As SqlClient.SqlDataReader
        Private dapCnt As SqlClient.SqlDataAdapter
        ''' <summary>
        ''' When a reader is opened with CommandBehavior.CloseConnection, closing the reader also
        ''' closes its connection, so the next use of that connection has to open it again.
        ''' </summary>
        Private darCnt As SqlClient.SqlDataReader
        Private cmdCnt As SqlClient.SqlCommand
        Private dapAvt As New SqlClient.SqlDataAdapter
        Private dasAvt As DataSet
        Private darAvt As SqlClient.SqlDataReader
        Private cmdAvt As SqlClient.SqlCommand
        Private davAvt As DataView
        Private strAvt As String
        Private dapCdx As New SqlClient.SqlDataAdapter
        Private dasCdx As DataSet
        Private cmdCdx As SqlClient.SqlCommand
        Private strCdx As String
        ''' <summary>
        ''' DataView.Find and FindRows search only on the columns named in Sort. Calling them while
        ''' Sort is empty throws, and Find returns -1 when no row matches the key.
        ''' </summary>
        Private davCdx As DataView
        ''' <summary>
        ''' DataTable.Select returns an array of the rows that match at the moment of the call.
        ''' Unlike a DataView, that array does not follow later changes to which rows match.
        ''' </summary>
        Private datCdx As DataTable
        Private dapRec As SqlClient.SqlDataAdapter
        Private dasRec As DataSet
        Private cmdRec As SqlClient.SqlCommand
        Private strRec As String
        ''' <summary>
        ''' RowFilter uses DataColumn expression syntax: a text literal goes in single quotes and a
        ''' quote inside it is doubled. For example, the value a'b is written as 'a''b'.
        ''' </summary>
        Private davRec As DataView
        Private datRec As DataTable
        Private darRec As SqlClient.SqlDataReader
        Private dapBas As SqlClient.SqlDataAdapter
        Private dasBas As DataSet
        Private cmdBas As SqlClient.SqlCommand
        Private darBas As SqlClient.SqlDataReader
        Private strBas As String
        Private davBas As DataView
        Private datBas As DataTable
        Private dapIns As SqlClient.SqlDataAdapter
        Private dasIns As DataSet
        Private cmdIns As SqlClient.SqlCommand
        Private darIns As SqlClient.SqlDataReader
        Private strIns As String
        Private davIns As DataView
        Private datIns As DataTable
        Private dapPlu As SqlClient.SqlDataAdapter
        Private dasPlu As DataSet
        Private cmdPlu As SqlClient.SqlCommand
        Private darPlu As SqlClient.SqlDataReader
        Private strPlu As String
        Private davPlu As DataView
        Private datPlu As DataTable
        Private dapParametros As New SqlClient.SqlDataAdapter
        Private dasParametros As DataSet
        Private darParametros As SqlClient.SqlDataReader
        Private cmdParametros As SqlClient.SqlCommand
        Private strParametros As String
        Private dapPrm As SqlClient.SqlDataAdapter
        Private dasPrm As DataSet
        Private darPrm As SqlClient.SqlDataReader
        Private cmdPrm As SqlClient.SqlCommand
        Private strPrm As String
        Private strPrmReg As String
        Private dapOpciones As SqlClient.SqlDataAdapter
        Private dasOpciones As DataSet
        Private strOpciones As String
        Private strNombre As String
        Private strVectorOpciones As String
        ''' <summary>
        ''' This connection is built with the form like cnnBDOpe but is a separate object. A
        ''' transaction or open reader on another connection field does not extend to it.
        ''' </summary>
        Private cnnBDSEG As New SqlClient.SqlConnection
        Private dapAnos As SqlClient.SqlDataAdapter
        Private dasAnos As DataSet
        ''' <summary>
        ''' Closing a SqlDataReader before all rows are read makes the remaining rows be fetched and
        ''' discarded, so on a large result Close can take noticeable time; calling Cancel on the
        ''' command before Close avoids that.
        ''' </summary>
        Private darTemp As SqlClient.SqlDataReader
        Private strAnos As String
        Private cmdAnos As SqlClient.SqlCommand
        Private strClaveAnos As String
        Private dapVersion As New SqlClient.SqlDataAdapter
        Private dasVersion As DataSet
        Private cmdVersion As SqlClient.SqlCommand
        Private darVersion As SqlClient.SqlDataReader
        Private strVersion As String

        Private strVector As String
        Private strVectorZero As String
        Private intVer As Integer
        ''' <summary>
        ''' Under VB's default integer overflow checking, adding 1 to 2147483647 throws
        ''' OverflowException instead of wrapping to a negative value.
        ''' </summary>
        Private intKont As Integer
        Private strDatos As String
        Private cmdDatos As SqlClient.SqlCommand
        Private dapDatos As New SqlClient.SqlDataAdapter
        Private intIr As Integer
        Private intJr As Integer
        Private intSegundos As Integer
        Private strRota As String
        ''' <summary>
        ''' Boolean fields start False and Integer fields start 0 each time a new form is built. Any
        ''' check made before the code assigns them sees those defaults.
        ''' </summary>
        Private bolExisteRegistro As Boolean
        Private bolAutorizaLicencia As Boolean
        Private bolAutorizafecha As Boolean
        Private bolErrLicPc As Boolean

        Private strClaveLicencia As String
        Private strVectorAnos As String
        Private strUsuarioSistema As String
        Private strManual As String
        ''' <summary>
        ''' The declared type is RegistroLicencia, not String, so String functions cannot take this
        ''' field directly, only its members of suitable type.
        ''' </summary>
        Private strRegistroLicencia As RegistroLicencia
        Private strLicenciaTemporal As LicenciaTemporal
        Private strLicencia As String
        Private strLicenciaSS As String
        Private strNombreFiscalSS As String
        Private strCodigoSS As String
        Private strClaveSS As String
        Private strAutorizacionesSS As String
        Private strStatusPruebaSS As String
        Private strFechaPruebaSS As String
        Private strNumeroAutSS As String
        Private strNumeroStaSS As String
        ''' <summary>
        ''' A DataRow belongs to the table that created it. Adding it to another table's Rows throws
        ''' ArgumentException, while ImportRow adds a copy instead.
        ''' </summary>
        Private dr1 As DataRow
        ''' <summary>
        ''' Reading a field of a row whose RowState is Deleted throws
        ''' DeletedRowInaccessibleException unless DataRowVersion.Original is requested.
        ''' </summary>
        Private dr2 As DataRow
        Private strClaveRec As String
        Private strClaveBas As String
        Private strFiltro As String
        Private strFilRad As String
        Private strPath As String
        ''' <summary>
        ''' Decimal keeps base-10 amounts exact. For example, 0.1D + 0.2D equals 0.3D, while the
        ''' same sum in Double does not compare equal to 0.3. Changing these fields to Double would
        ''' alter rounding in results derived from them.
        ''' </summary>
        Private decPmi As Decimal
        Private decPreVta As Decimal
        ''' <summary>
        ''' Math.Round on a Decimal without a MidpointRounding argument rounds halves to the nearest
        ''' even digit: Math.Round(2.5D) is 2, Math.Round(3.5D) is 4, and Math.Round(1.125D, 2) is
        ''' 1.12.
        ''' </summary>
        Private decPorCto1 As Decimal
        Private decPorCto2 As Decimal
        Private decCtoRec As Decimal
        Private decPde As Decimal
        Private decCtoBas As Decimal
        ''' <summary>
        ''' Decimal arithmetic throws OverflowException beyond about 7.9E28 rather than reaching
        ''' Infinity. It keeps at most 28 or 29 significant digits, so 1D / 3D is
        ''' 0.3333333333333333333333333333.
        ''' </summary>
        Private decCto As Decimal
        Private decFr As Decimal
        Private decCtoMap As Decimal
        Private decCtoMao As Decimal
        Private decCtoEqu As Decimal
        Private decCtoDir As Decimal
        Private decManInt As Decimal
        Private decUsoHer As Decimal
        Private decCtoInd As Decimal
        Private decCtoUni As Decimal
        Private intJ As Integer
        Private intI As Integer
        Private intOpc As Integer
        Private intMaxOpc As Integer
        ''' <summary>
        ''' An array declared without bounds stays Nothing until ReDim or an assignment gives it
        ''' elements. Reading its Length or an element before that throws.
        ''' </summary>
        Private ctrlMenu() As MenuItem
        Private strClave As String
        Private strClaveCnt As String
        Private intAA As Integer
        ''' <summary>
        ''' With no As clause this field is typed Object, and such a declaration only compiles while
        ''' Option Strict is Off. Calls on it are resolved at run time.
        ''' </summary>
        Private Respuesta
        ''' <summary>
        ''' A Process object holds an operating system handle. The handle stays held until the
        ''' object is disposed, even after the started program has exited.
        ''' </summary>
        Private proLoc As Process
        Private strUrl As String
        Private strPathFs As String
        Private strDirSie As String
        Private strDirUti As String
        Private strDirUtiSs As String
        Private strCarpReport As String
        Private strDirAtw As String
        Private strPF As String
        Private strPathWget As String
        Private str1 As String
        Private str2 As String
        Private strPathCalc As String
        Private strOrder As String
        Private strPosb As String
        Private strPosbxxx As String
        Private strSales As String
        Private strBKmmddaaaa As String
        Private strBKmmddaa As String
        Private strPposb As String
        Private strRpt As String
        Private strClavePrm As String
        Private strRegistro As String
        Private strServidor As String
        Private RegSvr As RegistroServidor
        Private bolExisteLicPc As Boolean
        Private strSelCarp As String
        Private strPathPos As String
        Private strPathTrfOpe As String
        Private strPathBdriveZBack As String
        Private strPathBdriveZBack2 As String
        Private strClaveInt As String
        ''' <summary>
        ''' Process.Start returns Nothing when it starts no new process, such as when a document is
        ''' handed to a program already running. The result must be checked before WaitForExit or
        ''' HasExited is called on it.
        ''' </summary>
        Private proProc As Process
        Private intRec As Integer
        Private bolExisteRec As Boolean
        Private bolError As Boolean
        Private bolInter As Boolean
        Private bolSsl As Boolean
        Private intK As Integer
        Private intLinea As Integer
        Private intReg As Integer
        Private intMax As Integer
        Private intSsl As Integer
        ''' <summary>
        ''' Same rule as ctrlMenu: this array is Nothing until something assigns it.
        ''' </summary>
        Private strSupT() As String
        Private strPathOrder As String
        Private strPluToCsv As String
        Private strOrder1 As String
        Private strNumPlu As String
        Private strNomPlu As String
        Private strNcoPlu As String
        Private staCnx As String

        Private decPr1Plu As Decimal
        Private decPr2Plu As Decimal
        Private decPr3Plu As Decimal

        Private strSistema As String
        Private strArchivo As String
        Private strMensaje As String
        Private strArch As String
        Private strTem As String
        Private strRegTem As RegistroTem
        Private strTip2 As String
        Private strTipDat As String
        Private RegCarpeta As CARPETA
        Private strPathDocs As String
        Private intSel As Integer
        Private strLinea As String
        Private strPathAtw As String
        Private strReporte As String
        Private strArgumentos As String
        Private strKey As String
        Private strVerSft As String
        Private strVerSO As String
        Private RegPosb2 As POSB2
        ''' <summary>
        ''' A Handles clause only works on a WithEvents field. Assigning a new object to the field
        ''' moves its handlers to that object and detaches them from the old one. Setting the field
        ''' to Nothing leaves no handler attached.
        ''' </summary>
        Friend WithEvents mnuEmail As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepCtaDiv As System.Windows.Forms.MenuItem
        ''' <summary>
        ''' An Image loaded with Image.FromFile keeps its file locked until that Image is disposed,
        ''' and assigning a new Image to a PictureBox does not dispose the previous one.
        ''' </summary>
        Friend WithEvents picNet As System.Windows.Forms.PictureBox

        Friend WithEvents lblVer As System.Windows.Forms.Label
        Private ExisteCarpeta As Boolean
        Private claValUtiKeyDoc As New claseValidaUtiKeyDoc
        Private FuncCls As New EncDecMD5
        Private strNomSvr As String
        Private strPathSsDat As String
        ''' <summary>
        ''' Each stream keeps its file handle open until Close or Dispose. A StreamWriter only
        ''' pushes buffered text to disk on Flush, Close or Dispose, so text written without one of
        ''' these can be lost.
        ''' </summary>
        Private objStreamReader As IO.StreamReader
        ''' <summary>
        ''' Typed Object, so with Option Strict Off a call to a member its run-time object lacks
        ''' throws MissingMemberException only when that call executes.
        ''' </summary>
        Private objDesencriptado As Object
        Private objStreamWriter As IO.StreamWriter
        Private objEncriptado As Object

        Private cnnBDAut As SqlClient.SqlConnection
        Private strCnnBDAut As String
        Private claLic As New claseLicenciamiento
        Private claManUsu As New claseManualUsuario

        Private claLeerLicmacAdr As New claseLeerLicMacAdr
        Private dapLic As System.Data.SqlClient.SqlDataAdapter
        Private cmdLic As System.Data.SqlClient.SqlCommand
        Private darLic As System.Data.SqlClient.SqlDataReader
        Private strLic As String
        Private strAutSs As String
        Private strActSft As String
        Private strFue As String
        Private strDes As String
        Private strDoc As String
        Private strSft As String

        Private strCnx As String
        Private strSvrSqlCnx As String
        Private strNomUsr As String
        Private strPswUsr As String
        Private strCodCom As String
        Private intBco As Integer
        Private decMonMax As Decimal
        Friend WithEvents mnuMotCanc As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem

        'Requerido por el Diseñador de Windows Forms
        Private components As System.ComponentModel.IContainer

        'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
        'Puede modificarse usando el Diseñador de Windows Forms.  
        'No lo modifique con el editor de código.
        Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
        ''' <summary>
        ''' A MenuItem raises no Click while Enabled is False, and setting Visible to False hides it
        ''' together with its submenu items.
        ''' </summary>
        Friend WithEvents mnuAltas As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuReportes As System.Windows.Forms.MenuItem
        Friend WithEvents mnuMantenimiento As System.Windows.Forms.MenuItem
        Friend WithEvents mnuManPar As System.Windows.Forms.MenuItem
        Friend WithEvents mnuConSeg As System.Windows.Forms.MenuItem
        Friend WithEvents mnuBorSeg As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAcercaDe As System.Windows.Forms.MenuItem
        ''' <summary>
        ''' Windows Forms timers raise Tick on the UI thread. A slow Tick handler freezes the
        ''' window, and Tick never fires while Enabled is False.
        ''' </summary>
        Friend WithEvents Timer2 As System.Windows.Forms.Timer
        ''' <summary>
        ''' One ToolTip component serves many controls: SetToolTip stores one text per control, and
        ''' tips show only while Active is True.
        ''' </summary>
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
        ''' <summary>
        ''' Interval is in milliseconds, defaults to 100 and must be at least 1. A Tick handler
        ''' cannot start again while its previous run is still executing, since both run on the UI
        ''' thread, unless the handler pumps messages itself, for example with Application.DoEvents.
        ''' </summary>
        Friend WithEvents Timer1 As System.Windows.Forms.Timer
        ''' <summary>
        ''' A ToolBar raises one ButtonClick event for all of its buttons and passes the clicked
        ''' ToolBarButton in the event arguments. Adding, removing or replacing a button field
        ''' changes what that single handler can receive.
        ''' </summary>
        Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
        ''' <summary>
        ''' A ToolBarButton whose Style is Separator only draws a gap and is not clickable, so it
        ''' never arrives in ButtonClick.
        ''' </summary>
        Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
        Friend WithEvents btbaSep2 As System.Windows.Forms.ToolBarButton
        ''' <summary>
        ''' ButtonClick hands over the clicked button as e.Button. Comparing it with these fields by
        ''' reference keeps working when buttons are reordered, while an index from Buttons.IndexOf
        ''' shifts when a button is inserted before it.
        ''' </summary>
        Friend WithEvents Calculadora As System.Windows.Forms.ToolBarButton
        Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
        Friend WithEvents TomarFotos As System.Windows.Forms.ToolBarButton
        Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
        Friend WithEvents btbaAyuda As System.Windows.Forms.ToolBarButton
        Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
        Friend WithEvents Informacion As System.Windows.Forms.ToolBarButton
        ''' <summary>
        ''' The panels are drawn only while the StatusBar's ShowPanels is True. Otherwise the bar
        ''' shows its own Text and the panel texts are not visible.
        ''' </summary>
        Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
        ''' <summary>
        ''' Panels appear left to right in the order of the StatusBar's Panels collection. A panel's
        ''' text is cut off when it exceeds the panel's Width, unless AutoSize is Contents or
        ''' Spring.
        ''' </summary>
        Friend WithEvents sbpNumeroEmpresa As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbpNombreEmpresa As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbpNumeroUsuario As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbpNombreUsuario As System.Windows.Forms.StatusBarPanel
        Friend WithEvents Conexion As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbpServidorAutorizado As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbpLicenciaPc As System.Windows.Forms.StatusBarPanel
        Friend WithEvents PicSierra As System.Windows.Forms.PictureBox
        Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
        Friend WithEvents PicLogoF As System.Windows.Forms.PictureBox
        Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
        Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepCat As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepCom As System.Windows.Forms.MenuItem
        Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
        Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepEmp As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
        ''' <summary>
        ''' Each ToolBarButton picks its icon by ImageIndex in the ImageList assigned to the
        ''' ToolBar, so reordering or removing images here changes or blanks the icons of buttons
        ''' that point at later positions.
        ''' </summary>
        Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
        Friend WithEvents mnuInsVta As System.Windows.Forms.MenuItem
        Friend WithEvents lblVta As System.Windows.Forms.Label
        Friend WithEvents mnuRepLoc As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepPos As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepAudCta As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepAudMro As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepAudCaj As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepVtaCat As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatPre As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatPosCon As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatConEnr As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatHorPre As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepVtaSup As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatHorEmp As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatEntSalEmp As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatConEmp As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatCon As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaEmp As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaHor As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaSup As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaCat As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaSub As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaPlu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudCta As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudMes As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudCaj As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudNot As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatPlu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudCan As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepAudCan As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRegEntSal As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepVtaCaj As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepArqCaj As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepArqTot As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepVtaHor As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepConVta As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem

        Friend WithEvents mnuVtaSupAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaCatAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaMroAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaHorAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuConVtaAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuArqCajAnu As System.Windows.Forms.MenuItem
        Friend WithEvents mnuArqCajAnu2 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
        Friend WithEvents Instalar As System.Windows.Forms.ToolBarButton
        Friend WithEvents mnuVtaMesAbr As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaMesOrd As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudPluCan As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAudCanGte As System.Windows.Forms.MenuItem
        ''' <summary>
        ''' Each of these menu items is its own WithEvents field, so a handler reacts to one only
        ''' when its Handles clause names that field or AddHandler attaches it; declaring an item
        ''' here adds no behavior by itself.
        ''' </summary>
        Friend WithEvents mnuPagTod As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag91 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag94 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag93 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag95 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag98 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag92 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag97 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag96 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPag99 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
        Friend WithEvents lblLoc As System.Windows.Forms.Label
        ''' <summary>
        ''' A Label shows the character after an ampersand underlined as a mnemonic while
        ''' UseMnemonic is True, so text containing &amp; that is put into these labels is displayed
        ''' altered.
        ''' </summary>
        Friend WithEvents lblNomLoc As System.Windows.Forms.Label
        Friend WithEvents mnuRepClasifContab As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaTipo As System.Windows.Forms.MenuItem
        Friend WithEvents mnuVtaHorario As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepRanHor As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepConcVta As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepConcVta2 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepEmpleados As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepPropEmp As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepPropDet As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepTransf As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepCxc As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRepCli As System.Windows.Forms.MenuItem
        Friend WithEvents mnuCatCreAut As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPluTransf As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAnticipos As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
        ''' <summary>
        ''' A button's place on the toolbar follows its position in the ToolBar's Buttons
        ''' collection, not the order in which these fields are declared.
        ''' </summary>
        Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
        Friend WithEvents Loc As System.Windows.Forms.ToolBarButton

#End Region

    End Class
End Namespace
