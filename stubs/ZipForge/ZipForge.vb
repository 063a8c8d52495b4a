' Stand-in for the ZipForge.NET zip component (ComponentAce.Compression.ZipForge), which can't be had here.
' Only the members the install forms call; the work is handed to System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Namespace ComponentAce.Compression.ZipForge
    Public Class ZipForge
        Inherits System.ComponentModel.Component

        Private archivo As ZipArchive
        Public Property FileName As String
        Public Property BaseDir As String

        Public Sub OpenArchive(ByVal mode As FileMode)
            archivo = New ZipArchive(New FileStream(FileName, mode), ZipArchiveMode.Read)
        End Sub

        ' Extracts every entry whose name fits the mask (* and ?, any case) into BaseDir, overwriting;
        ' an entry stored under a folder goes to that folder under BaseDir, which is made when missing.
        Public Sub ExtractFiles(ByVal mask As String)
            For Each entrada As ZipArchiveEntry In archivo.Entries
                If entrada.Name <> "" AndAlso Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(entrada.Name, mask, Microsoft.VisualBasic.CompareMethod.Text) Then
                    Dim destino As String = Path.Combine(BaseDir, entrada.FullName)
                    Directory.CreateDirectory(Path.GetDirectoryName(destino))
                    entrada.ExtractToFile(destino, True)
                End If
            Next
        End Sub

        Public Sub CloseArchive()
            If archivo IsNot Nothing Then archivo.Dispose()
            archivo = Nothing
        End Sub
    End Class
End Namespace
