' Stand-in for TrfHtp.exe, the HTTP download utility the install runs when the day's backup is not in the
' sales folder, which can't be had here. Like wget, "TrfHtp.exe URL" saves the file the URL names into the
' current folder under its own name; it exits with 1 when the download fails.
Module TrfHtp
    Function Main(args As String()) As Integer
        Try
            Dim uri As New Uri(args(0))
            Using cliente As New Net.WebClient
                cliente.DownloadFile(uri, Path.Combine(Directory.GetCurrentDirectory(), Path.GetFileName(uri.LocalPath)))
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
    End Function
End Module
