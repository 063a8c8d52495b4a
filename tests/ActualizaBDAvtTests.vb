Imports System.Data.SqlClient

' La biblioteca 003 actualiza BDAvt (cargada del esquema) a través del sustituto de SQL Server.
<Collection("SqlServer")>
Public Class ActualizaBDAvtTests
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    Shared Function Esquema(nombre As String) As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs from the test binary folder until some parent holds 002_SyteRia\sql; if no parent
        ' does, d becomes Nothing at the root and d.FullName throws.
        While Not Directory.Exists(Path.Combine(d.FullName, "002_SyteRia", "sql"))
            d = d.Parent
        End While
        Return File.ReadAllText(Path.Combine(d.FullName, "002_SyteRia", "sql", nombre))
    End Function

    Function Valor(cs As String, sql As String) As Object
        Using c As New SqlConnection(cs)
            c.Open()
            ' ExecuteScalar returns the first column of the first row, so SELECT * on AvtVersion
            ' yields only that table's first column.
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub AutVerAvt_AplicaCadaPasoUnaVez()
        ' The catalog built by fx.NewCatalog from the BDAvt.sql script backs the connection string
        ' that every call below uses.
        Dim cs = fx.ConnectionString(fx.NewCatalog(Esquema("BDAvt.sql")))
        Dim cla As New dllActualizaBDAvt.claActBDAvt
        Assert.Equal("False", cla.AutVerAvt(cs))
        ' Trim drops any trailing padding, so only the 37 ones have to match.
        Assert.Equal(New String("1"c, 37), CStr(Valor(cs, "SELECT * FROM AvtVersion")).Trim())
        ' The count is kept so that the second run can be checked against this first result, not
        ' only against 9.
        Dim intMotivos = CInt(Valor(cs, "SELECT COUNT(*) FROM vwMoc"))
        Assert.Equal(9, intMotivos)
        ' Columna agregada y tabla creada por los pasos responden consultas.
        Assert.Equal(0, CInt(Valor(cs, "SELECT COUNT(AvtLoc_SelCarVen) FROM AvtLoc WHERE AvtLoc_SelCarVen = 'x'")))
        Assert.Equal(0, CInt(Valor(cs, "SELECT COUNT(*) FROM vwVod")))
        ' Una segunda corrida no repite ningún paso.
        Assert.Equal("False", New dllActualizaBDAvt.claActBDAvt().AutVerAvt(cs))
        Assert.Equal(intMotivos, CInt(Valor(cs, "SELECT COUNT(*) FROM vwMoc")))
    End Sub
End Class
