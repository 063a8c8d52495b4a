' Checks that three installed components exist (the database utilities executable, the license
' authorization executable and the documents image folder) and reports only the first one missing.
' The checks run in a fixed order, so a later component is tested only once the earlier ones are
' found. Depending on mMet, a missing component is shown in an error dialog (0) or appended to a
' log file (1). The shared flag mBolValUtiKeyDoc is set False only when all three are present.
Imports System.IO

Public Class claseValidaUtiKeyDoc
    Private strDirUti As String = "\Utilerias Sierra\Utilerias de Base de Datos SQL\"
    Private strDirKey As String = "\Utilerias SIERRA\Autorizar Licencia\"
    ''' <summary>
    ''' Mid(CurDir, 1, 2) keeps just the drive of the current directory, so with CurDir "D:\App"
    ''' this becomes "D:\SierraDocs\Imag".
    ''' </summary>
    Private strDirDoc As String = Mid(CurDir, 1, 2) & "\SierraDocs\Imag"
    Private strPF As String
    Private strMsgLog As String

    Public Sub New()
    End Sub

    Public Sub ValidarUtiKeyDoc()
        ' When the architecture is AMD64, the x86 Program Files folder becomes the base for the
        ' relative paths in strDirUti and strDirKey; otherwise the plain Program Files folder is
        ' used.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        If File.Exists(strPF & strDirUti & "SieIbd.exe") = False Then
            ' mMet 0 beeps, shows a dialog and sets mBolValUtiKeyDoc True; 1 writes to the log;
            ' any other value reports nothing.
            Select Case mMet
                Case 0
                    Beep()
                    MessageBox.Show("Debe instalar Utilerias de Base de datos SQL" & Chr(13), "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    mBolValUtiKeyDoc = True
                Case 1
                    strMsgLog = "Debe instalar Utilerias de Base de datos SQL"
                    Grabar_ErrLog()
            End Select
        Else
            If File.Exists(strPF & strDirKey & "SieKey.exe") = False Then
                Select Case mMet
                    Case 0
                        Beep()
                        MessageBox.Show("Debe instalar Autorizar Licencia" & Chr(13), "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        mBolValUtiKeyDoc = True
                    Case 1
                        strMsgLog = "Debe instalar Autorizar Licencia"
                        Grabar_ErrLog()
                End Select
            Else
                If Directory.Exists(strDirDoc) = False Then
                    Select Case mMet
                        Case 0
                            Beep()
                            MessageBox.Show("Debe instalar SierraDocs" & Chr(13), "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            mBolValUtiKeyDoc = True
                        Case 1
                            strMsgLog = "Debe instalar SierraDocs"
                            Grabar_ErrLog()
                    End Select
                Else
                    mBolValUtiKeyDoc = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens Bitacora_Avt.log in append mode on the current directory's drive and writes one line
    ''' per call: an uppercased timestamp followed by strMsgLog, which the caller must set first.
    ''' </summary>
    Private Sub Grabar_ErrLog()
        Dim file As System.IO.StreamWriter
        file = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir, 1, 2) & "\SierraDocs\Bitacoras\Bitacora_Avt.log", True)
        file.WriteLine(Format(Now, "dd-MMM-yyyy  HH:mm:ss  ").ToUpper & strMsgLog, False)
        file.Close()
    End Sub

End Class
