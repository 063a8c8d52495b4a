' Stand-in for Microsoft SQL Server: a TDS listener for SqlClient whose catalogs are SQLite files in a data folder.
' Options: --port N (1433), --data DIR (data beside the dll), --load CATALOG=script.sql (repeatable), --exit (load only).
Module Program
    Function Main(args As String()) As Integer
        Dim port = 1433, data = Path.Combine(AppContext.BaseDirectory, "data"), loads As New List(Of String), quit = False, rc = 0
        For k = 0 To args.Length - 1
            Select Case args(k).ToLowerInvariant
                Case "--port" : k += 1 : port = CInt(args(k))
                Case "--data" : k += 1 : data = args(k)
                Case "--load" : k += 1 : loads.Add(args(k))
                Case "--exit" : quit = True
            End Select
        Next
        Directory.CreateDirectory(data)
        Engine.DataDir = Path.GetFullPath(data)
        For Each l In loads
            If Not Engine.Load(l.Substring(0, l.IndexOf("="c)), l.Substring(l.IndexOf("="c) + 1)) Then rc = 1
        Next
        If quit Then Return rc
        Dim ls As New Net.Sockets.TcpListener(Net.IPAddress.Any, port)
        ls.Start()
        Console.WriteLine("SqlServerStub listening on port " & port & ", data " & Engine.DataDir)
        Do
            Dim s As New Session(ls.AcceptTcpClient())
            Dim t As New Threading.Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
