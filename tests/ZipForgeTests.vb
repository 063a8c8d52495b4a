Imports System.IO.Compression

' El componente de zip que usan las formas de instalación extrae por patrón.
Public Class ZipForgeTests
    <Fact>
    Public Sub ExtraePorPatron()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim zip As String = Path.Combine(dir, "BK01012024.zip")
        Using a = ZipFile.Open(zip, ZipArchiveMode.Create)
            For Each n In {"BDPDV.mdf", "BDPDV_log.LDF", "SALES.TXT"}
                Using w As New StreamWriter(a.CreateEntry(n).Open())
                    w.Write(n)
                End Using
            Next
        End Using
        Dim z As New ComponentAce.Compression.ZipForge.ZipForge
        z.FileName = zip
        z.OpenArchive(FileMode.Open)
        z.BaseDir = dir
        z.ExtractFiles("*.MDF")
        z.ExtractFiles("*.LDF")
        z.CloseArchive()
        Assert.Equal("BDPDV.mdf", File.ReadAllText(Path.Combine(dir, "BDPDV.mdf")))
        Assert.True(File.Exists(Path.Combine(dir, "BDPDV_log.LDF")))
        Assert.False(File.Exists(Path.Combine(dir, "SALES.TXT")))
        Directory.Delete(dir, True)
    End Sub
End Class
