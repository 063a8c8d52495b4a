' The programs keep their state in Module1, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the SQL Server stand-in (stubs/SqlServer, built with the tests) on a free port with a temporary
''' data folder, for the tests of the "SqlServer" collection; kills it at the end.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable
    Public ReadOnly Port As Integer, DataDir As String
    ReadOnly dll As String, proc As Diagnostics.Process
    Shared count As Integer

    Public Sub New()
        ' The programs take their drive from the current folder (Mid(CurDir, 1, 2)): the tests run on /C, the
        ' machine's C:, wherever the checkout is.
        Directory.CreateDirectory(InstVentaTests.Unidad) : ChDir(InstVentaTests.Unidad)
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(d.FullName, "stubs", "SqlServer"))
            d = d.Parent
        End While
        dll = Path.Combine(d.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStub.dll")
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        DataDir = Path.Combine(Path.GetTempPath(), "sqlstub" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(DataDir)
        proc = Start("--port " & Port)
        For i = 1 To 300
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Function Start(args As String) As Diagnostics.Process
        Return Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("dotnet", """" & dll & """ --data """ & DataDir & """ " & args) With {.UseShellExecute = False})
    End Function

    Public Function ConnectionString(catalog As String) As String
        Return "Data Source=127.0.0.1," & Port & ";User ID=sa;Password=x;Initial Catalog=" & catalog & ";POOLING=FALSE"
    End Function

    ''' <summary>Loads T-SQL (batches split by GO lines) into a new catalog (named cat, or T1, T2...) and returns its name.</summary>
    Public Function NewCatalog(script As String, Optional cat As String = Nothing) As String
        If cat Is Nothing Then cat = "T" & Threading.Interlocked.Increment(count)
        Dim f = Path.Combine(DataDir, cat & ".sql")
        File.WriteAllText(f, script)
        Dim p = Start("--load " & cat & "=""" & f & """ --exit")
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New InvalidOperationException("Loading " & cat & " failed")
        Return cat
    End Function

    ''' <summary>Runs each statement on the catalog of cs.</summary>
    Public Shared Sub Ejecutar(cs As String, ParamArray sentencias() As String)
        Using c As New SqlClient.SqlConnection(cs)
            c.Open()
            For Each strSql In sentencias
                Call New SqlClient.SqlCommand(strSql, c).ExecuteNonQuery()
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill()
        proc.WaitForExit()
        Try
            Directory.Delete(DataDir, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

<CollectionDefinition("SqlServer")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
