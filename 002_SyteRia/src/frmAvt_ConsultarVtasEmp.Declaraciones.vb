' Holds the form's shared state and its constructor and Dispose. The state is a set of SQL
' connections and, for each data area, a command, adapter, DataSet, DataView and usually a
' DataTable, plus a security helper, file names and a load flag. Every field here is created when
' a form instance is built, so other parts of the class can use them without creating their own.
' Declaring the data objects WithEvents lets methods elsewhere in the class handle their events
' with Handles clauses.
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "
    Dim claExhibeLogo As New claseExhibeLogo
    'Conexiones
    Dim cnnBDAvt As New SqlClient.SqlConnection
    ''' <summary>
    ''' Each connection is created closed and with no connection string, so it must be configured
    ''' and opened before any command that uses it can run.
    ''' </summary>
    Dim cnnBDSum As New SqlClient.SqlConnection
    Dim cnnBDIva As New SqlClient.SqlConnection
    Dim cnnBDPlu2 As New SqlClient.SqlConnection
    Dim cnnBDLoc As New SqlClient.SqlConnection
    Dim cnnBDTip As New SqlClient.SqlConnection
    Dim cnnBDPag As New SqlClient.SqlConnection
    Dim cnnBDTot As New SqlClient.SqlConnection
    Dim cnnBDAvtCdx As New SqlClient.SqlConnection
    Dim cnnBDAvtAju As New SqlClient.SqlConnection
    Dim cnnBDAvtCta As New SqlClient.SqlConnection
    Dim cnnBDAvtMro As New SqlClient.SqlConnection
    Dim cnnBDAvtHor As New SqlClient.SqlConnection
    Dim cnnBDAvtHrs As New SqlClient.SqlConnection
    Dim cnnBDAvtPlu As New SqlClient.SqlConnection


    'Comandos Insert
    Friend WithEvents cmdLoc As New SqlClient.SqlCommand
    ''' <summary>
    ''' The New initializers run after MyBase.New and before InitializeComponent, so these objects
    ''' already exist when designer code or event handlers first touch them.
    ''' </summary>
    Friend WithEvents dasLoc As New DataSet
    Friend WithEvents dapLoc As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' A DataView built with no Table shows no rows until its Table is assigned.
    ''' </summary>
    Friend WithEvents davLoc As New DataView

    Friend WithEvents cmdSum As New SqlClient.SqlCommand
    ''' <summary>
    ''' Within each group the adapter, command, DataSet, view and table are separate objects with no
    ''' links between them here; a command must be given a connection and text, and set as the
    ''' adapter's SelectCommand, before Fill can use it.
    ''' </summary>
    Friend WithEvents dapPlu As New SqlClient.SqlDataAdapter
    Friend WithEvents dasPlu As New DataSet
    Friend WithEvents cmdPlu As New SqlClient.SqlCommand
    Friend WithEvents davPlu As New DataView
    Friend WithEvents datPlu As New DataTable

    Friend WithEvents dapCdx2 As New SqlClient.SqlDataAdapter
    Friend WithEvents dasCdx2 As New DataSet
    Friend WithEvents cmdCdx2 As New SqlClient.SqlCommand
    Friend WithEvents davCdx2 As New DataView
    Friend WithEvents datCdx2 As New DataTable

    Friend WithEvents dapIns As New SqlClient.SqlDataAdapter
    Friend WithEvents dasIns As New DataSet
    Friend WithEvents cmdIns As New SqlClient.SqlCommand
    Friend WithEvents davIns As New DataView
    Friend WithEvents datIns As New DataTable

    Friend WithEvents dapPlu2 As New SqlClient.SqlDataAdapter
    Friend WithEvents dasPlu2 As New DataSet
    Friend WithEvents cmdPlu2 As New SqlClient.SqlCommand
    Friend WithEvents davPlu2 As New DataView
    Friend WithEvents datPlu2 As New DataTable

    Friend WithEvents dapTip As New SqlClient.SqlDataAdapter
    Friend WithEvents dasTip As New DataSet
    Friend WithEvents cmdTip As New SqlClient.SqlCommand
    Friend WithEvents davTip As New DataView
    Friend WithEvents datTip As New DataTable

    Friend WithEvents dapPag As New SqlClient.SqlDataAdapter
    Friend WithEvents dasPag As New DataSet
    Friend WithEvents cmdPag As New SqlClient.SqlCommand
    Friend WithEvents davPag As New DataView
    Friend WithEvents datPag As New DataTable

    Friend WithEvents dapTot As New SqlClient.SqlDataAdapter
    Friend WithEvents dasTot As New DataSet
    Friend WithEvents cmdTot As New SqlClient.SqlCommand
    Friend WithEvents davTot As New DataView
    Friend WithEvents datTot As New DataTable

    ''' <summary>
    ''' Unlike the other groups, this command has no adapter, DataSet or view alongside it.
    ''' </summary>
    Friend WithEvents cmdIva As New SqlClient.SqlCommand

    ''' <summary>
    ''' This group and the one with dasLoc declare no DataTable field of their own.
    ''' </summary>
    Friend WithEvents dapAvt As New SqlClient.SqlDataAdapter
    Friend WithEvents dasAvt As New DataSet
    Friend WithEvents cmdAvt As New SqlClient.SqlCommand
    Friend WithEvents davAvt As New DataView

    Friend WithEvents dapCdx As New SqlClient.SqlDataAdapter
    Friend WithEvents dasCdx As New DataSet
    Friend WithEvents cmdCdx As New SqlClient.SqlCommand
    Friend WithEvents davCdx As New DataView
    Friend WithEvents datCdx As New DataTable

    Friend WithEvents dapAju As New SqlClient.SqlDataAdapter
    Friend WithEvents dasAju As New DataSet
    Friend WithEvents cmdAju As New SqlClient.SqlCommand
    Friend WithEvents davAju As New DataView
    Friend WithEvents datAju As New DataTable

    Friend WithEvents dapCta As New SqlClient.SqlDataAdapter
    Friend WithEvents dasCta As New DataSet
    Friend WithEvents cmdCta As New SqlClient.SqlCommand
    Friend WithEvents davCta As New DataView
    Friend WithEvents datCta As New DataTable

    Friend WithEvents dapMro As New SqlClient.SqlDataAdapter
    Friend WithEvents dasMro As New DataSet
    Friend WithEvents cmdMro As New SqlClient.SqlCommand
    Friend WithEvents davMro As New DataView
    Friend WithEvents datMro As New DataTable

    Friend WithEvents dapHor As New SqlClient.SqlDataAdapter
    Friend WithEvents dasHor As New DataSet
    Friend WithEvents cmdHor As New SqlClient.SqlCommand
    Friend WithEvents davHor As New DataView
    Friend WithEvents datHor As New DataTable

    Friend WithEvents dapHrs As New SqlClient.SqlDataAdapter
    Friend WithEvents dasHrs As New DataSet
    Friend WithEvents cmdHrs As New SqlClient.SqlCommand
    Friend WithEvents davHrs As New DataView
    Friend WithEvents datHrs As New DataTable

    Dim claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"

    ''' <summary>
    ''' These names carry no directory, so any file API given them as they stand resolves them
    ''' against the process's current working directory.
    ''' </summary>
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"

    ''' <summary>
    ''' Starts True on every new instance of the form.
    ''' </summary>
    Dim bLoad As Boolean = True

    'Variable de tablas
    Dim ds As DataSet
#End Region

    ''' <summary>
    ''' InitializeComponent must follow MyBase.New so the base Form is built before the designer
    ''' adds controls to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True on an explicit Dispose call and False from the finalizer, where other
    ''' managed objects must not be touched; components may be Nothing when the designer created no
    ''' components.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own resources are released whether or
        ' not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

End Class
