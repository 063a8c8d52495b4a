Imports System.Net.Sockets

' Servidor SMTP local para las pruebas de correo: acepta cualquier usuario y guarda el texto de cada mensaje.
Public Class SmtpSink
    Implements IDisposable
    ''' <summary>
    ''' Port 0 lets the system pick a free loopback port; Puerto reads the chosen one back from the
    ''' listener after Start.
    ''' </summary>
    ReadOnly lst As New TcpListener(Net.IPAddress.Loopback, 0)
    ''' <summary>
    ''' Filled by the background thread while tests read it, so every access, here and in callers,
    ''' goes through SyncLock on this list.
    ''' </summary>
    Public ReadOnly Mensajes As New List(Of String)

    Public Sub New()
        lst.Start()
        ' A background thread does not keep the test process alive while it blocks in
        ' AcceptTcpClient.
        Dim hilo As New Threading.Thread(AddressOf Atender) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public ReadOnly Property Puerto As Integer
        Get
            Return CType(lst.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    ''' <summary>
    ''' Serves one client at a time, answering each command line until QUIT or end of stream, then
    ''' accepts the next. Any exception, including the one AcceptTcpClient throws after Dispose
    ''' stops the listener, ends the loop silently.
    ''' </summary>
    Sub Atender()
        Try
            While True
                Using cli = lst.AcceptTcpClient(), red = cli.GetStream(), lee As New StreamReader(red), esc As New StreamWriter(red) With {.AutoFlush = True, .NewLine = vbCrLf}
                    esc.WriteLine("220 sink")
                    Dim strLinea = lee.ReadLine()
                    While strLinea IsNot Nothing
                        Dim strCmd = strLinea.ToUpperInvariant()
                        If strCmd.StartsWith("EHLO") Then
                            ' "250-" marks a continued reply and "250 " the last line; advertising
                            ' AUTH lets the mail client log in.
                            esc.WriteLine("250-sink") : esc.WriteLine("250 AUTH PLAIN LOGIN")
                        ElseIf strCmd.StartsWith("AUTH LOGIN") Then
                            ' Sends both LOGIN prompts and reads each answer without checking it,
                            ' so any user and password are accepted.
                            esc.WriteLine("334 VXNlcm5hbWU6") : lee.ReadLine() : esc.WriteLine("334 UGFzc3dvcmQ6") : lee.ReadLine() : esc.WriteLine("235 ok")
                        ElseIf strCmd.StartsWith("AUTH") Then
                            esc.WriteLine("235 ok")
                        ElseIf strCmd = "DATA" Then
                            esc.WriteLine("354 go")
                            Dim sb As New Text.StringBuilder, strDato = lee.ReadLine()
                            While strDato <> "."
                                sb.AppendLine(strDato) : strDato = lee.ReadLine()
                            End While
                            SyncLock Mensajes
                                Mensajes.Add(sb.ToString())
                            End SyncLock
                            esc.WriteLine("250 ok")
                        ElseIf strCmd = "QUIT" Then
                            esc.WriteLine("221 bye") : Exit While
                        Else
                            ' Every other command, such as MAIL FROM or RCPT TO, gets 250 so the
                            ' client keeps going.
                            esc.WriteLine("250 ok")
                        End If
                        strLinea = lee.ReadLine()
                    End While
                End Using
            End While
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener makes the pending AcceptTcpClient throw, which ends Atender.
        lst.Stop()
    End Sub
End Class
