''' <summary>
''' Decides whether the current culture's short date pattern is one the program accepts, and exposes
''' the verdict through bolAutorizaFecha. es-MX requires dd/MM/yyyy, en-US requires MM/dd/yyyy, and
''' any other culture accepts either of the two. When a pattern is rejected, mMet chooses between an
''' error dialog (0) and an appended log line (1); any other value stays silent. ValidaFormatoFecha
''' must run before the property is read, because the flag starts False.
''' </summary>
Public Class claseValidarFormatoFecha
    Private strIdioma As String
    Private strFormatoFecha As String
    Private strMsgLog As String
    Public ReadOnly Property bolAutorizaFecha() As Boolean
        Get
            Return bolAutFecha
        End Get
    End Property
    Private bolAutFecha As Boolean

    Public Sub New()
    End Sub

    Public Sub ValidaFormatoFecha()
        ' Reset on every call so an earlier success cannot survive a later rejection.
        bolAutFecha = False

        strIdioma = System.Globalization.CultureInfo.CurrentCulture.Name
        ' Compared as an exact string, so a pattern such as d/M/yyyy is rejected even though its
        ' field order matches dd/MM/yyyy.
        strFormatoFecha = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        If strIdioma = "es-MX" Then
            If strFormatoFecha = "dd/MM/yyyy" Then
                bolAutFecha = True
            Else
                ' The flag stays False in both branches; only the way the rejection is reported
                ' differs.
                Select Case mMet
                    Case 0
                        MessageBox.Show("Su opción regional es español." & Chr(13) & "El formato de fecha " & strFormatoFecha & ", no es permitido." & Chr(13) _
                                        & "Modifique el formato de fecha corta a: dd/MM/yyyy," & Chr(13) _
                                        & "en configuracion regional y de idioma, para poder operar", _
                                        "Error: Formato de fecha no permitido", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case 1
                        strMsgLog = ("Español: Formato de fecha inválido, modifique el formato de fecha corta a: dd/MM/yyyy")
                        Grabar_ErrLog()
                End Select
            End If
        Else
            If strIdioma = "en-US" Then
                If strFormatoFecha = "MM/dd/yyyy" Then
                    bolAutFecha = True
                Else
                    Select Case mMet
                        Case 0
                            MessageBox.Show("Su opción regional es ingles." & Chr(13) & "El formato de fecha " & strFormatoFecha & ", no es permitido." & Chr(13) _
                                            & "Cambie el formato de fecha corta a: MM/dd/yyyy," & Chr(13) _
                                            & "en configuracion regional y de idioma, para poder operar.", _
                                            "Error: Formato de fecha no permitido", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case 1
                            strMsgLog = ("Inglés: Formato de fecha inválido, cambie el formato de fecha corta a: MM/dd/yyyy")
                            Grabar_ErrLog()
                    End Select
                End If
            Else
                ' Cultures other than es-MX and en-US fall here; a pattern of dd/MM/yyyy is
                ' accepted, while yyyy-MM-dd is rejected.
                If strFormatoFecha = "dd/MM/yyyy" Or strFormatoFecha = "MM/dd/yyyy" Then
                    bolAutFecha = True
                Else
                    Select Case mMet
                        Case 0
                            MessageBox.Show("El formato de fecha " & strFormatoFecha & ", no es permitido." & Chr(13) _
                                            & "Cambie el formato de fecha corta a: dd/MM/yyyy o MM/dd/yyyy," & Chr(13) _
                                            & "en configuracion regional y de idioma, para poder operar.", _
                                            "Error: Formato de fecha no permitido", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case 1
                            strMsgLog = ("Formato de fecha inválido, cambie el formato de fecha corta a: dd/MM/yyyy o MM/dd/yyyy")
                            Grabar_ErrLog()
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same log writer as the validation of installed components: appends an uppercased timestamp
    ''' and strMsgLog to Bitacora_Avt.log under SierraDocs\Bitacoras on the current directory's
    ''' drive, closing the file on each call.
    ''' </summary>
    Private Sub Grabar_ErrLog()
        Dim file As System.IO.StreamWriter
        file = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacoras\Bitacora_Avt.log", True)
        file.WriteLine(Format(Now, "dd-MMM-yyyy  HH:mm:ss  ").ToUpper & strMsgLog, False)
        file.Close()
    End Sub

End Class
