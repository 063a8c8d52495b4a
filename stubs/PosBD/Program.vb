' Stand-in for the point-of-sale system (SiePdv), which can't be had here: it makes a day's backup as the POS
' leaves it, BK<yyyyMMdd>.zip holding BDPdv\BDPdv<yyyyMMdd>_Data.mdf and _Log.ldf. The .mdf is the SQL Server
' stand-in's own database file (SQLite, made with its loader), so its sp_attach_db can attach it.
' Usage: PosBD <day's sales text file> <folder for the zip>
' Text file, one record a line, fields split by |, # starts a comment:
'   FEC|yyyyMMdd|exchange rate            TIP|key|class|description|location
'   PLU|key|long name|short name|price1|price2|price3[|mod]      EMP|key|long name|short name
'   CLI|key|name|street|district|city
'   CTA|no.|account|hhmm|terminal|sale type|persons|waiter|cashier|class|customer|folio|location
'   LIN|account no.|plu|quantity|hhmm[|V void][|manager]         PAG|account no.|plu 9xxxx|name|amount|tip|hhmm
'   EFE|cash plu 91xxx|EntEfe (in) or SalEfe (out)|amount, negative out|hhmm|cashier|terminal|location
'   TRF|account no.|to account|hhmm|by employee[|plu|quantity]    (a whole account, or one plu's quantity)
'   EYS|employee|post|in hhmm|out hhmm|location
' Line amounts are quantity x price 1; accounts get their charge, VAT (16%), paid, change and tips from them.
Module Program
    ''' <summary>
    ''' Turns the day's text records into SQL text and packs the resulting database into the backup
    ''' zip. TIP, PLU, EMP, CLI, EFE and EYS records become INSERT statements as they are read,
    ''' while CTA, LIN and PAG records are held until all records have been read, so that each
    ''' account's charge, paid and tip totals can be summed before its PdvCta row is written. Q
    ''' doubles single quotes and N rounds to four places in the invariant culture. The statements,
    ''' joined by GO lines, are run by Engine.Load in a temporary folder set as Engine.DataDir, and
    ''' that folder is deleted in Finally, even when loading fails.
    ''' </summary>
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Q(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Function N(d As Decimal) As String
        Return Math.Round(d, 4).ToString(Inv)
    End Function

    Function Main(args As String()) As Integer
        If args.Length < 2 Then Console.Error.WriteLine("Usage: PosBD <sales.txt> <folder>") : Return 2
        Dim recs = File.ReadAllLines(args(0)).Select(Function(l) l.Trim).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split("|"c).Select(Function(x) x.Trim).ToArray).ToList
        Dim fec = recs.First(Function(r) r(0) = "FEC")
        Dim dia = fec(1), tc = Decimal.Parse(fec(2), Inv), sql As New List(Of String)
        Dim precio As New Dictionary(Of String, Decimal), nombre As New Dictionary(Of String, String())
        sql.Add("CREATE TABLE PdvPrm (aFec char(8), aTc decimal(18,4))")
        sql.Add("CREATE TABLE PdvTip (aCve char(4), aCla char(1), aDes char(40), aLoc char(1))")
        sql.Add("CREATE TABLE PdvPlu (aCve char(5), aNomL char(24), aNomC char(12), aPre1 decimal(18,4), aPre2 decimal(18,4), aPre3 decimal(18,4), aMod char(1), aVec char(100))")
        sql.Add("CREATE TABLE PdvEmp (aCve char(4), aNom char(40), aNomC char(12))")
        sql.Add("CREATE TABLE PdvCli (aCve char(8), aNom char(40), aDom char(40), aCol char(40), aCiu char(40))")
        sql.Add("CREATE TABLE PdvCta (aCon int, aCta char(6), aHor char(4), aPos char(2), aNot int, aPer int, aMea char(4), aMet char(4), aCla char(1), aCar decimal(18,4), aIva decimal(18,4), aCob decimal(18,4), aCam decimal(18,4), aPro decimal(18,4), aCli char(8), aCaj char(4), aFol char(6), aLoc char(1), aTrf char(1), aCt2 char(6), aTip int, aSubCalc decimal(18,4), aIvaCalc decimal(18,4), aIepsCalc decimal(18,4), aDscCalc decimal(18,4))")
        sql.Add("CREATE TABLE PdvLin (aCon int, aPtr int, aPlu char(5), aHor char(4), aCta char(6), aPos char(2), aNot char(1), aVod char(1), aNoc char(12), aNol char(24), aCan decimal(18,4), aImp decimal(18,4), aDes decimal(18,4), aPro decimal(18,4), aMea char(4), aMeo char(4), aGer char(4), aLoc char(1), aSubCalc decimal(18,4), aIvaCalc decimal(18,4), aIepsCalc decimal(18,4), aDscCalc decimal(18,4))")
        sql.Add("CREATE TABLE PdvEfe (aCon int, aPlu char(5), aNoc char(12), aImp decimal(18,4), aHor char(4), aMeo char(4), aPos char(2), aLoc char(1))")
        sql.Add("CREATE TABLE PdvTrf (aCon int, aPtr int, aCta char(6), aCt2 char(6), aHor char(4), aPos char(2), aNot int, aMea char(4), aMeo char(4), aPlu char(5), aCan decimal(18,4), aImp decimal(18,4), aLoc char(1))")
        sql.Add("CREATE TABLE PdvEys (aCve char(4), aPue char(4), aHen char(4), aHsa char(4), aHtr char(4), aLoc char(1))")
        For Each v In {"vwPrm AS SELECT * FROM PdvPrm", "vwTip AS SELECT * FROM PdvTip", "vwPlu AS SELECT * FROM PdvPlu", "vwEmp AS SELECT * FROM PdvEmp",
                       "vwCli AS SELECT * FROM PdvCli", "vwCta AS SELECT * FROM PdvCta", "vwEfe AS SELECT * FROM PdvEfe", "vwEys AS SELECT * FROM PdvEys",
                       "vwPlus AS SELECT * FROM PdvLin WHERE SUBSTRING(aPlu, 1, 1) <> '9'", "vwPag AS SELECT * FROM PdvLin WHERE SUBSTRING(aPlu, 1, 1) = '9'",
                       "vwTrf AS SELECT * FROM PdvTrf WHERE aPlu = ''", "vwTrfPlu AS SELECT * FROM PdvTrf WHERE aPlu <> ''"}
            sql.Add("CREATE VIEW " & v)
        Next
        sql.Add($"INSERT INTO PdvPrm VALUES ({Q(dia)}, {N(tc)})")
        Dim ctas As New Dictionary(Of String, String()), lin As New List(Of Object()), efe = 0, trf = 0
        For Each r In recs
            Select Case r(0)
                Case "TIP" : sql.Add($"INSERT INTO PdvTip VALUES ({Q(r(1))}, {Q(r(2))}, {Q(r(3))}, {Q(r(4))})")
                Case "PLU"
                    precio(r(1)) = Decimal.Parse(r(4), Inv) : nombre(r(1)) = {r(2), r(3)}
                    sql.Add($"INSERT INTO PdvPlu VALUES ({Q(r(1))}, {Q(r(2))}, {Q(r(3))}, {r(4)}, {r(5)}, {r(6)}, {Q(If(r.Length > 7, r(7), "0"))}, {Q(New String("0"c, 100))})")
                Case "EMP" : sql.Add($"INSERT INTO PdvEmp VALUES ({Q(r(1))}, {Q(r(2))}, {Q(r(3))})")
                Case "CLI" : sql.Add($"INSERT INTO PdvCli VALUES ({Q(r(1))}, {Q(r(2))}, {Q(r(3))}, {Q(r(4))}, {Q(r(5))})")
                Case "CTA" : ctas(r(1)) = r
                Case "LIN", "PAG" : lin.Add({r})
                Case "EFE"
                    efe += 1
                    sql.Add($"INSERT INTO PdvEfe VALUES ({efe}, {Q(r(1))}, {Q(r(2))}, {r(3)}, {Q(r(4))}, {Q(r(5))}, {Q(r(6))}, {Q(r(7))})")
                Case "EYS"
                    ' Hours worked as hhmm, from the in and out times.
                    Dim m = (CInt(r(4).Substring(0, 2)) * 60 + CInt(r(4).Substring(2))) - (CInt(r(3).Substring(0, 2)) * 60 + CInt(r(3).Substring(2)))
                    sql.Add($"INSERT INTO PdvEys VALUES ({Q(r(1))}, {Q(r(2))}, {Q(r(3))}, {Q(r(4))}, {Q((m \ 60).ToString("00") & (m Mod 60).ToString("00"))}, {Q(r(5))})")
            End Select
        Next
        ' Lines: a sale line is quantity x price 1, VAT included; a payment line carries its amount and tip.
        Dim car As New Dictionary(Of String, Decimal), cob As New Dictionary(Of String, Decimal), pro As New Dictionary(Of String, Decimal), k = 0
        For Each c In ctas.Keys
            car(c) = 0 : cob(c) = 0 : pro(c) = 0
        Next
        For Each o In lin
            Dim r = CType(o(0), String()), c = ctas(r(1)), can As Decimal, imp As Decimal, tip As Decimal = 0, hor As String, vod = "", ger = "", noc As String, nol As String
            k += 1
            If r(0) = "LIN" Then
                can = Decimal.Parse(r(3), Inv) : imp = can * precio(r(2)) : hor = r(4) : noc = nombre(r(2))(1) : nol = nombre(r(2))(0)
                If r.Length > 5 Then vod = r(5)
                If r.Length > 6 Then ger = r(6)
                If vod <> "V" Then car(r(1)) += imp
            Else
                can = 1 : imp = Decimal.Parse(r(4), Inv) : tip = Decimal.Parse(r(5), Inv) : hor = r(6) : noc = r(3) : nol = r(3)
                cob(r(1)) += imp : pro(r(1)) += tip
            End If
            Dim subt = If(r(0) = "LIN", Math.Round(imp / 1.16D, 4), 0D)
            sql.Add($"INSERT INTO PdvLin VALUES ({k}, {CInt(r(1))}, {Q(r(2))}, {Q(hor)}, {Q(c(2))}, {Q(c(4))}, '1', {Q(vod)}, {Q(noc)}, {Q(nol)}, {N(can)}, {N(imp)}, 0, {N(tip)}, {Q(c(7))}, {Q(c(8))}, {Q(ger)}, {Q(c(12))}, {N(subt)}, {N(If(subt = 0, 0, imp - subt))}, 0, 0)")
        Next
        For Each c In ctas.Values
            ' Change is what was paid beyond the charge and the tips.
            Dim subt = Math.Round(car(c(1)) / 1.16D, 4), t = recs.FirstOrDefault(Function(x) x(0) = "TRF" AndAlso x(1) = c(1) AndAlso x.Length < 6)
            sql.Add($"INSERT INTO PdvCta VALUES ({CInt(c(1))}, {Q(c(2))}, {Q(c(3))}, {Q(c(4))}, 1, {CInt(c(6))}, {Q(c(7))}, {Q(c(8))}, {Q(c(9))}, {N(car(c(1)))}, {N(car(c(1)) - subt)}, {N(cob(c(1)))}, {N(cob(c(1)) - car(c(1)) - pro(c(1)))}, {N(pro(c(1)))}, {Q(c(10))}, {Q(c(8))}, {Q(c(11))}, {Q(c(12))}, {Q(If(t Is Nothing, "", "A"))}, {Q(If(t Is Nothing, "", t(2)))}, {CInt(c(5))}, {N(subt)}, {N(car(c(1)) - subt)}, 0, 0)")
        Next
        For Each r In recs.Where(Function(x) x(0) = "TRF")
            Dim c = ctas(r(1)), plu = If(r.Length > 5, r(5), ""), can = If(r.Length > 6, Decimal.Parse(r(6), Inv), 0D)
            trf += 1
            sql.Add($"INSERT INTO PdvTrf VALUES ({trf}, {CInt(r(1))}, {Q(c(2))}, {Q(r(2))}, {Q(r(3))}, {Q(c(4))}, 1, {Q(c(7))}, {Q(r(4))}, {Q(plu)}, {N(can)}, {N(If(plu = "", car(r(1)), can * If(precio.ContainsKey(plu), precio(plu), 0D)))}, {Q(c(12))})")
        Next
        ' The database is made by the SQL Server stand-in's own loader, in a scratch data folder.
        Dim bd = "BDPdv" & dia, tmp = Path.Combine(Path.GetTempPath(), "posbd" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(tmp)
        Try
            Engine.DataDir = tmp
            File.WriteAllText(Path.Combine(tmp, "pdv.sql"), String.Join(Environment.NewLine & "GO" & Environment.NewLine, sql))
            If Not Engine.Load(bd, Path.Combine(tmp, "pdv.sql")) Then Console.Error.WriteLine("Loading " & bd & " failed") : Return 1
            Directory.CreateDirectory(args(1))
            Dim zip = Path.Combine(args(1), "BK" & dia & ".zip")
            If File.Exists(zip) Then File.Delete(zip)
            Using z = ZipFile.Open(zip, ZipArchiveMode.Create)
                z.CreateEntryFromFile(Path.Combine(tmp, bd & ".db"), "BDPdv/" & bd & "_Data.mdf")
                Using w As New StreamWriter(z.CreateEntry("BDPdv/" & bd & "_Log.ldf").Open)
                    w.WriteLine("Log of " & bd & ": the SQLite data file keeps its own journal; this file is only there to attach.")
                End Using
            End Using
            Console.WriteLine(zip)
        Finally
            Directory.Delete(tmp, True)
        End Try
        Return 0
    End Function
End Module
