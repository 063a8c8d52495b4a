''' <summary>SqlClient (Mono) against the SQL Server stand-in: the TDS exchange, the T-SQL rewrites and SQL Server's result types.</summary>
<Collection("SqlServer")>
Public Class SqlServerStubTests
    ReadOnly fx As SqlServerFixture
    Const Script As String = "CREATE TABLE AvtTst (Tst_Cve char(4) NOT NULL, Tst_Nom varchar(20), Tst_Imp decimal(18,4), Tst_Fec datetime, Tst_Per int, PRIMARY KEY (Tst_Cve))" & vbLf &
        "GO" & vbLf & "INSERT INTO AvtTst VALUES ('A1', 'Uno', '16.50', '20240115', '3')" & vbLf &
        "INSERT INTO AvtTst VALUES ('b2', NULL, 1.25, '20240116', 4)" & vbLf & "GO" & vbLf &
        "CREATE VIEW vwTst AS SELECT TOP (100) PERCENT Tst_Cve AS aCve, SUM(Tst_Imp) AS aImp, 0.0000 AS aAju, COUNT(Tst_Cve) AS aCnt, '-' AS aNom FROM dbo.AvtTst GROUP BY Tst_Cve ORDER BY aCve" & vbLf & "GO" & vbLf

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    Function Open(cat As String, Optional more As String = "") As SqlClient.SqlConnection
        Dim c As New SqlClient.SqlConnection(fx.ConnectionString(cat) & more)
        c.Open()
        Return c
    End Function

    Function Scalar(cat As String, sql As String) As Object
        Using c = Open(cat)
            Return New SqlClient.SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    Function Exec(cat As String, sql As String) As Integer
        Using c = Open(cat)
            Return New SqlClient.SqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Function

    <Fact>
    Public Sub TdsExchange_ParametersNullsErrorsAndLogins()
        Dim cat = fx.NewCatalog(Script)
        Using c = Open(cat)
            Assert.Equal(cat, c.Database)
            Dim cmd As New SqlClient.SqlCommand("SELECT Tst_Nom, Tst_Imp, Tst_Per FROM AvtTst WHERE Tst_Cve = @Cve", c)
            cmd.Parameters.AddWithValue("@Cve", "a1")
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal("Uno", r.GetString(0))
                Assert.Equal(16.5D, r.GetDecimal(1))
                Assert.Equal(3, r.GetInt32(2))
                Assert.False(r.Read())
            End Using
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@Cve", SqlDbType.VarChar).Value = "B2"
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.True(r.IsDBNull(0))
            End Using
            cmd = New SqlClient.SqlCommand("INSERT INTO AvtTst VALUES (@Cve, @Nom, @Imp, @Fec, @Per)", c)
            cmd.Parameters.AddWithValue("@Cve", "C3")
            cmd.Parameters.AddWithValue("@Nom", DBNull.Value)
            cmd.Parameters.AddWithValue("@Imp", 2.125D)
            cmd.Parameters.AddWithValue("@Fec", #2/29/2024#)
            cmd.Parameters.AddWithValue("@Per", 7)
            Assert.Equal(1, cmd.ExecuteNonQuery())
            Dim ex = Assert.Throws(Of SqlClient.SqlException)(Sub() Call New SqlClient.SqlCommand("SELECT * FROM AvtNada", c).ExecuteReader())
            Assert.Equal(208, ex.Number)
        End Using
        Using r = Open(cat)
            Dim cmd As New SqlClient.SqlCommand("SELECT Tst_Imp, Tst_Fec, Tst_Per FROM AvtTst WHERE Tst_Nom IS NULL AND Tst_Cve = 'C3'", r)
            Using d = cmd.ExecuteReader()
                Assert.True(d.Read())
                Assert.Equal(2.125D, d.GetDecimal(0))
                Assert.Equal(#2/29/2024#, d.GetDateTime(1))
                Assert.Equal(7, d.GetInt32(2))
            End Using
        End Using
        For i = 1 To 40
            Assert.Equal(3, Scalar(cat, "SELECT COUNT(*) FROM AvtTst"))
        Next
        Dim lex = Assert.Throws(Of SqlClient.SqlException)(Sub() Open("BDNoExiste", ";ConnectRetryCount=0"))
        Assert.Equal(4060, lex.Number)
        Assert.Equal(1, Scalar("master", "SELECT 1"))
    End Sub

    <Fact>
    Public Sub ResultTypesAndComparisons_AreSqlServers()
        Dim cat = fx.NewCatalog(Script)
        Using c = Open(cat)
            Using r = New SqlClient.SqlCommand("SELECT * FROM vwTst", c).ExecuteReader()
                Assert.Equal("aCve", r.GetName(0))
                Assert.True(r.Read())
                Assert.Equal("A1  ", r.GetString(0))
                Assert.Equal(16.5D, r.GetDecimal(1))
                Assert.Equal(0D, r.GetDecimal(2))
                Assert.Equal(1, r.GetInt32(3))
                Assert.Equal("-", r.GetString(4))
            End Using
            Using r = New SqlClient.SqlCommand("SELECT tst_fec AS aFec, tst_nom AS ANom FROM avttst WHERE TST_CVE = 'a1   '", c).ExecuteReader()
                Assert.Equal("ANom", r.GetName(1))
                Assert.True(r.Read())
                Assert.Equal(#1/15/2024#, r.GetDateTime(0))
                Assert.Equal("Uno", r.GetString(1))
            End Using
        End Using
        Assert.Equal(17.75D, CDec(Scalar(cat, "SELECT SUM(Tst_Imp) FROM AvtTst")))
        Assert.Equal(DBNull.Value, Scalar(cat, "SELECT SUM(Tst_Imp) FROM AvtTst WHERE Tst_Cve = 'zz'"))
        Assert.Equal(1, Scalar(cat, "SELECT COUNT(*) FROM AvtTst WHERE Tst_Per = '4'"))
        Assert.Equal(1, Exec(cat, "UPDATE AvtTst SET Tst_Fec = '20250102', Tst_Imp = '3.5' WHERE Tst_Cve = 'B2'"))
        Assert.Equal(#1/2/2025#, Scalar(cat, "SELECT Tst_Fec FROM AvtTst WHERE Tst_Cve = 'b2'"))
        Assert.Equal(2, Scalar(cat, "SELECT DAY(Tst_Fec) AS aDia FROM AvtTst WHERE Tst_Cve = 'b2'"))
    End Sub

    <Fact>
    Public Sub DdlRewritesAdapterAndAttach_Work()
        Dim cat = fx.NewCatalog(Script)
        Exec(cat, "ALTER TABLE AvtTst ADD Tst_Ptr char(5)")
        Exec(cat, "ALTER TABLE AvtTst ALTER COLUMN Tst_Nom char(40)")
        Exec(cat, "INSERT INTO AvtTst VALUES ('D4', 'Cuatro', '0.5', '20240201', 1, '00042')")
        Assert.Equal(1, Exec(cat, "DELETE AvtTst WHERE Tst_Cve = 'a1'"))
        Exec(cat, "CREATE TABLE AvtCon (AvtCon_Con int PRIMARY KEY IDENTITY, AvtCon_Des char(10))")
        Exec(cat, "INSERT INTO AvtCon VALUES ('x')")
        Exec(cat, "INSERT INTO AvtCon VALUES ('y')")
        Assert.Equal(2, Scalar(cat, "SELECT AvtCon_Con FROM AvtCon WHERE AvtCon_Des = 'Y'"))
        Exec(cat, "DROP VIEW vwTst")
        Exec(cat, "CREATE VIEW vwTst AS SELECT TOP (100) Tst_Cve AS aCve, SUM(Tst_Imp) AS aImp, Tst_Nom AS aNom FROM AvtTst GROUP BY Tst_Cve, Tst_Nom ORDER BY aCve")
        Dim ds As New DataSet
        Using c = Open(cat)
            Call New SqlClient.SqlDataAdapter("SELECT * FROM AvtTst", c).Fill(ds, "tabTst")
            Call New SqlClient.SqlDataAdapter("SELECT aCve, aImp, aNom FROM vwTst", c).Fill(ds, "tabVw")
        End Using
        Dim t = ds.Tables("tabTst")
        Assert.Equal({"Tst_Cve", "Tst_Nom", "Tst_Imp", "Tst_Fec", "Tst_Per", "Tst_Ptr"}, t.Columns.Cast(Of DataColumn).Select(Function(x) x.ColumnName).ToArray)
        Assert.Equal("00042", t.Select("Tst_Cve = 'D4'")(0)("Tst_Ptr"))
        Dim v = ds.Tables("tabVw")
        Assert.Equal(GetType(Decimal), v.Columns("aImp").DataType)
        Assert.Equal(1.75D, CDec(v.Compute("SUM(aImp)", "")))
        Assert.Equal("Cuatro".PadRight(40), v.Select("aCve = 'D4'")(0)("aNom"))
        Dim mdf = Path.Combine(fx.DataDir, "BDPdv1_Data.mdf")
        File.Copy(Path.Combine(fx.DataDir, cat & ".db"), mdf)
        Exec("master", "EXEC sp_attach_db 'BDPdv1', '" & mdf & "', '" & mdf.Replace("Data.mdf", "Log.ldf") & "'")
        Assert.Equal(2, Scalar("BDPdv1", "SELECT COUNT(*) FROM vwTst"))
        Exec("master", "EXEC sp_detach_db 'BDPdv1', 'true'")
        Assert.Equal(4060, Assert.Throws(Of SqlClient.SqlException)(Sub() Open("BDPdv1", ";ConnectRetryCount=0")).Number)
    End Sub
End Class
