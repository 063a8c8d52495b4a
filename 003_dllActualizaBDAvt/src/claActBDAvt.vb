' Upgrades a SQL Server database schema by running up to 37 numbered steps. A text string in table
' AvtVersion records which steps are done: position n holds '1' once step n has been applied.
' AutVerAvt stores the connection string and calls Verifica_Version. For each step,
' Verifica_Version rereads that string through Leer_TablaVersion, runs the step's DDL only while
' its position is not '1', and then writes the string back with the position set. Every statement
' passes through Actualiza_BDAvt, which opens and closes the shared connection around one command
' and records success or failure in bolError. Once the last step is done, Validar_Version counts
' the '1' marks, and that count alone decides the flag AutVerAvt returns.
Imports System.Data.SqlClient

''' <summary>
''' All working state lives in instance fields that every method reads and overwrites (the SQL text,
''' the step string, the error flag and the connections), so a single instance runs one upgrade at a
''' time and the methods depend on being called in the order Verifica_Version uses.
''' </summary>
Public Class claActBDAvt
    '/// Variables
    Dim cnnBDAvt As New SqlConnection()
    ''' <summary>
    ''' Separate connection used only by Alta_Motivos, which keeps it open across its nine inserts
    ''' instead of reopening it for each statement as is done with cnnBDAvt.
    ''' </summary>
    Dim cnnBDAvtMoc As New SqlConnection()
    ''' <summary>
    ''' Gets an InsertCommand assigned in Actualiza_BDAvt and is disposed at the end of each call;
    ''' the statement text itself is executed through cmdVersion.
    ''' </summary>
    Dim dapVersion As New SqlDataAdapter()
    Dim dasVersion As New DataSet
    Dim cmdVersion As New SqlCommand()
    ''' <summary>
    ''' Reader over AvtVersion; only the first column of the first row is consumed by
    ''' Leer_TablaVersion.
    ''' </summary>
    Dim darVersion As SqlDataReader
    ''' <summary>
    ''' strVersion holds the SQL text of the next statement and is reassigned before every
    ''' Actualiza_BDAvt call. strVector is the trimmed step string read from AvtVersion; position n
    ''' is '1' when step n has been recorded as applied.
    ''' </summary>
    Dim strVersion, strVector As String
    Dim dapCdx As New SqlDataAdapter()
    ''' <summary>
    ''' Text of the current AvtMoc insert, built in Alta_Motivos and executed by Actualiza_datosMoc.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand()
    Dim dapDatos As New SqlDataAdapter()
    ''' <summary>
    ''' strPF receives a program files folder path in AutVerAvt; strDes holds the description of the
    ''' motive currently being inserted by Alta_Motivos.
    ''' </summary>
    Dim strPF, strDes As String

    ''' <summary>
    ''' Connection string handed to AutVerAvt and copied into the connection before every open. If
    ''' Verifica_Version is called without AutVerAvt having set it, each open fails and is caught,
    ''' so every step is skipped.
    ''' </summary>
    Dim modstrcnnBDAvt As String
    ''' <summary>
    ''' True after a failed read or statement and False after a successful one; each call overwrites
    ''' it, and Validar_Version finally replaces it with the result of the step count.
    ''' </summary>
    Dim bolError As Boolean
    ''' <summary>
    ''' Number of '1' marks found in strVector by the last Validar_Version run.
    ''' </summary>
    Dim intVer As Integer

    ''' <summary>
    ''' Entry point. It sets the connection string, picks a program files path, runs every pending
    ''' upgrade step and returns the final error flag as text. Through Boolean-to-String conversion
    ''' this is "True" when the step string does not show exactly 37 completed steps and "False"
    ''' otherwise.
    ''' </summary>
    Public Function AutVerAvt(ByVal modstrcnnBDAvtIn As String) As String
        '/// Inicializar propiedades para la conexion a las bases de datos
        modstrcnnBDAvt = modstrcnnBDAvtIn
        ' When a process runs as 64-bit, PROCESSOR_ARCHITECTURE reads "AMD64" and the x86 program
        ' files folder is chosen. For any other value, including "x86" as seen by a 32-bit process
        ' on 64-bit Windows, the plain program files folder is used.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Runs every pending step and ends with Validar_Version, so bolError holds the overall
        ' result when control returns here.
        Verifica_Version()

        ' Implicit conversion turns the Boolean into the string "True" or "False".
        Return bolError
    End Function

    ''' <summary>
    ''' Each block repeats one pattern. It rereads the step string, skips the block if the read
    ''' failed or position n is already '1', runs its DDL statements in order, and then saves the
    ''' string with position n set to '1'. Errors from individual DDL statements are not checked
    ''' between statements, because each Actualiza_BDAvt call overwrites bolError. A step whose bit
    ''' was never saved runs again on the next call, so its statements must tolerate a schema that
    ''' is already partly changed; failures there are absorbed by Actualiza_BDAvt.
    ''' </summary>
    Public Sub Verifica_Version()

        ' Rereading before each step makes the check use the string as stored, not an in-memory
        ' copy; a step whose UPDATE failed still shows as pending on the next run.
        Leer_TablaVersion()
        ' AndAlso skips the Mid test when the read failed. The Mid function returns "" for a
        ' position past the end of the string, so a shorter string treats that step as pending.
        If bolError = False AndAlso Mid(strVector, 1, 1) <> "1" Then
            ' Adds AvtLoc_SelCarVen, which the vwLoc definitions of steps 3, 22, 32 and 33 select,
            ' so this step must stay ahead of them.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_SelCarVen char(1)"
            Actualiza_BDAvt()

            ' The Mid statement replaces one character in place without changing the string's
            ' length; for example "0000" becomes "1000" for step 1.
            Mid(strVector, 1, 1) = "1"
            ' This UPDATE has no WHERE clause, so every row of AvtVersion receives the string,
            ' while Leer_TablaVersion reads back only the first row. PreparaStr wraps the string
            ' in quotes and doubles any apostrophe.
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 2, 1) <> "1" Then
            ' DROP VIEW comes before CREATE VIEW because CREATE fails when the view exists. If the
            ' view is absent, the DROP fails, bolError is set, and the next statement clears it
            ' again.
            strVersion = "DROP VIEW vwVtaMeaLoc"
            Actualiza_BDAvt()
            ' Groups vwPlus18 rows by aMea and aLoc. COUNT(aCta) counts only rows whose aCta is
            ' not NULL. The VB literal '""' reaches SQL as a one-character string holding a double
            ' quote, used as a constant aNom.
            strVersion = "CREATE VIEW vwVtaMeaLoc AS SELECT aMea AS aCve, '""' AS aNom, COUNT(aCta) AS aPlu, SUM(aCan) AS aCan, SUM(aImp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, aLoc FROM vwPlus18 GROUP BY aMea, aLoc "
            Actualiza_BDAvt()

            Mid(strVector, 2, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 3, 1) <> "1" Then
            ' Adds eight AvtPrm columns and two AvtLoc columns in one step. vwLoc is rebuilt last
            ' so that it can select the new AvtLoc_Ema and AvtLoc_CC together with
            ' AvtLoc_SelCarVen from step 1.
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_SvrSmtp char(40)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_CveSmtp char(1)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_SegSmtp char(1)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_PtoSmtp char(5)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_DeEmi char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_PswEmi char(20)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_AsuEmi char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_MsgEmi text"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_CC char(100)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwLoc"
            Actualiza_BDAvt()
            ' vwLoc is redefined in steps 3, 22, 32 and 33. Each definition lists every column of
            ' the one before plus the new ones, so a change has to start from the latest
            ' definition.
            strVersion = "CREATE VIEW vwLoc AS SELECT AvtLoc_Cve AS aCve, AvtLoc_Des AS aDes, AvtLoc_Url AS aUrl, AvtLoc_Emp AS aEmp, AvtLoc_Dom AS aDom, AvtLoc_Col AS aCol, AvtLoc_Ciu AS aCiu, AvtLoc_Rfc AS aRfc, AvtLoc_Iva AS aIva, AvtLoc_Inc AS aInc, AvtLoc_VecSup AS aVec, AvtLoc_SelCarVen AS aSelCar, AvtLoc_Ema AS aEma, AvtLoc_CC AS aCC FROM AvtLoc"
            Actualiza_BDAvt()


            Mid(strVector, 3, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 4, 1) <> "1" Then
            ' vwAudCta is redefined in steps 4, 8, 15, 27 and 36. Each version keeps the earlier
            ' column list and appends new columns, and the constant 0.0000 and '-' columns are
            ' placeholders with fixed values.
            strVersion = "DROP VIEW vwAudCta"
            Actualiza_BDAvt()
            ' LEFT OUTER JOIN keeps every AvtCta row even when no AvtEmp row matches AvtCta_Mea;
            ' in that case aNol and aNoc come back NULL.
            strVersion = "CREATE VIEW vwAudCta AS SELECT AvtCta.AvtCta_Fol AS aFol, AvtCta.AvtCta_Cta AS aCta, AvtCta.AvtCta_Hor AS aHor, AvtCta.AvtCta_Loc AS aLoc, AvtCta.AvtCta_Mea AS aMea, AvtCta.AvtCta_Nma AS aNma, AvtCta.AvtCta_Cla AS aCla, AvtCta.AvtCta_Car AS aCar, AvtCta.AvtCta_Iva AS aIva, 0.0000 AS aPro, AvtCta.AvtCta_Cob AS aCob, AvtCta.AvtCta_Cam AS aCam, 0.0000 AS a91, 0.0000 AS a92, 0.0000 AS a93, 0.0000 AS a94, 0.0000 AS a95, 0.0000 AS a96, 0.0000 AS a97, 0.0000 AS a98, 0.0000 AS a99, 0.0000 AS aAbi, AvtCta.AvtCta_Pos AS aPos, AvtCta.AvtCta_Per AS aPer, AvtCta.AvtCta_Caj AS aCaj, AvtCta.AvtCta_Hco AS aHco, AvtCta.AvtCta_Cli AS aCli, '-' AS aNomCli, AvtEmp.AvtEmp_Nol AS aNol, AvtEmp.AvtEmp_Noc AS aNoc, '-' AS aNom, '-' AS aPosCob, '-' AS aHorCob, AvtCta.AvtCta_Reg AS aRcd, AvtCta.AvtCta_Ptr AS aPtr, AvtCta.AvtCta_Trf AS aTrf, AvtCta.AvtCta_Ct2 AS aCt2, '-' AS aNca, AvtCta.AvtCta_Not AS aNot, 0.00 AS aTot, AvtCta.AvtCta_Fec AS aFec FROM AvtCta LEFT OUTER JOIN AvtEmp ON AvtCta.AvtCta_Mea = AvtEmp.AvtEmp_Cve "
            Actualiza_BDAvt()

            Mid(strVector, 4, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 5, 1) <> "1" Then
            ' The primary key on AvtEmpX_Cve rejects duplicate codes and NULL values.
            strVersion = "CREATE TABLE AvtEmpX (AvtEmpX_Cve char(4) NOT NULL, PRIMARY KEY (AvtEmpX_Cve))"
            Actualiza_BDAvt()

            Mid(strVector, 5, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 6, 1) <> "1" Then
            ' The column is added before both views are recreated, because each new definition
            ' selects AvtVod_Spl.
            strVersion = "ALTER TABLE AvtVod ADD AvtVod_Spl char(1)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwVod"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwVod AS SELECT AvtVod_Plu AS aPlu, SUBSTRING(AvtVod_Plu, 1, 1) AS aSup, SUBSTRING(AvtVod_Plu, 1, 2) AS aCat, SUBSTRING(AvtVod_Plu, 1, 3) AS aSub, AvtVod_Hor AS aHor, AvtVod_Fec AS aFec, AvtVod_Pos AS aPos, AvtVod_Cta AS aCta, AvtVod_Not AS aNot, AvtVod_Qty AS aQty, AvtVod_Vod AS aVod, AvtVod_Noc AS aNoc, AvtVod_Can AS aCan, AvtVod_Imp AS aImp, AvtVod_Des AS aDes, AvtVod_Mea AS aMea, AVtVod_Meo AS aMeo, AvtVod_Loc AS aLoc, AvtVod_Ger AS aGer, AvtVod_Pro AS aPro, '-' AS aNol, '-' AS aNomMro, '-' AS aNomGte, AvtVod_Rcd AS aRcd, AvtVod_Ptr AS aPtr, AvtVod_Spl as aSpl FROM AvtVod"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwPluCanc"
            Actualiza_BDAvt()
            ' AvtVod_Spl is part of the grouping, so rows that differ only in that column are
            ' summed into separate lines.
            strVersion = "CREATE VIEW vwPluCanc AS SELECT AvtVod_Plu AS aPlu, '-' AS aNoc, '-' AS aNol, SUM(AvtVod_Can) AS aCan, SUM(AvtVod_Imp) AS aImp, AvtVod_Rcd AS aRcd, AvtVod_Ptr AS aPtr, AvtVod_Loc AS aLoc, AvtVod_Spl AS aSpl FROM AvtVod GROUP BY AvtVod_Plu, AvtVod_Rcd, AvtVod_Ptr, AvtVod_Loc, AvtVod_Spl"
            Actualiza_BDAvt()

            Mid(strVector, 6, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 7, 1) <> "1" Then
            ' Creates AvtSpl with the AvtVod columns plus AvtSpl_Cancel and AvtSpl_Spl; there is
            ' no primary key, so duplicate rows are accepted.
            strVersion = "CREATE TABLE AvtSpl (AvtSpl_Plu char(5), AvtSpl_Hor char(4), AvtSpl_Fec datetime, AvtSpl_Pos char(2), AvtSpl_Cta char(6), AvtSpl_Not char(1), AvtSpl_Qty char(1), AvtSpl_Vod char(1), AvtSpl_Noc char(12), AvtSpl_Can decimal (18,4), AvtSpl_Imp decimal (18,4), AvtSpl_Des decimal (18,4), AvtSpl_Mea char(4), AvtSpl_Meo char(4), AvtSpl_Loc char(1), AvtSpl_Ger char(4), AvtSpl_Pro decimal (18,4), AvtSpl_Rcd char(5), AvtSpl_Ptr char(5), AvtSpl_Nol char(24), AvtSpl_Cancel char(4), AvtSpl_Spl char(1))"
            Actualiza_BDAvt()
            ' aSup, aCat and aSub are the first one, two and three characters of the code; for
            ' example "12345" gives "1", "12" and "123".
            strVersion = "CREATE VIEW vwSpl AS SELECT AvtSpl_Plu AS aPlu, SUBSTRING(AvtSpl_Plu, 1, 1) AS aSup, SUBSTRING(AvtSpl_Plu, 1, 2) AS aCat, SUBSTRING(AvtSpl_Plu, 1, 3) AS aSub, AvtSpl_Hor AS aHor, AvtSpl_Fec AS aFec, AvtSpl_Pos AS aPos, AvtSpl_Cta AS aCta, AvtSpl_Not AS aNot, AvtSpl_Qty AS aQty, AvtSpl_Vod AS aVod, AvtSpl_Noc AS aNoc, AvtSpl_Can AS aCan, AvtSpl_Imp AS aImp, AvtSpl_Des AS aDes, AvtSpl_Mea AS aMea, AvtSpl_Meo AS aMeo, AvtSpl_Loc AS aLoc, AvtSpl_Ger AS aGer, AvtSpl_Pro AS aPro, '-' AS aNol, '-' AS aNomMro, '-' AS aNomGte, AvtSpl_Rcd AS aRcd, AvtSpl_Ptr AS aPtr, AvtSpl_Cancel as aGteCanc, AvtSpl_Spl as aSpl FROM AvtSpl"
            Actualiza_BDAvt()

            Mid(strVector, 7, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 8, 1) <> "1" Then
            strVersion = "DROP VIEW vwAudCta"
            Actualiza_BDAvt()
            ' Adds aDia, the day of the month of AvtCta_Fec; a date on the 25th gives 25, and a
            ' NULL date gives NULL.
            strVersion = "CREATE VIEW vwAudCta AS SELECT AvtCta.AvtCta_Fol AS aFol, AvtCta.AvtCta_Cta AS aCta, AvtCta.AvtCta_Hor AS aHor, AvtCta.AvtCta_Loc AS aLoc, AvtCta.AvtCta_Mea AS aMea, AvtCta.AvtCta_Nma AS aNma, AvtCta.AvtCta_Cla AS aCla, AvtCta.AvtCta_Car AS aCar, AvtCta.AvtCta_Iva AS aIva, 0.0000 AS aPro, AvtCta.AvtCta_Cob AS aCob, AvtCta.AvtCta_Cam AS aCam, 0.0000 AS a91, 0.0000 AS a92, 0.0000 AS a93, 0.0000 AS a94, 0.0000 AS a95, 0.0000 AS a96, 0.0000 AS a97, 0.0000 AS a98, 0.0000 AS a99, 0.0000 AS aAbi, AvtCta.AvtCta_Pos AS aPos, AvtCta.AvtCta_Per AS aPer, AvtCta.AvtCta_Caj AS aCaj, AvtCta.AvtCta_Hco AS aHco, AvtCta.AvtCta_Cli AS aCli, '-' AS aNomCli, AvtEmp.AvtEmp_Nol AS aNol, AvtEmp.AvtEmp_Noc AS aNoc, '-' AS aNom, '-' AS aPosCob, '-' AS aHorCob, AvtCta.AvtCta_Reg AS aRcd, AvtCta.AvtCta_Ptr AS aPtr, AvtCta.AvtCta_Trf AS aTrf, AvtCta.AvtCta_Ct2 AS aCt2, '-' AS aNca, AvtCta.AvtCta_Not AS aNot, 0.00 AS aTot, AvtCta.AvtCta_Fec AS aFec, DAY(AvtCta.AvtCta_Fec) AS aDia FROM AvtCta LEFT OUTER JOIN AvtEmp ON AvtCta.AvtCta_Mea = AvtEmp.AvtEmp_Cve"
            Actualiza_BDAvt()

            Mid(strVector, 8, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 9, 1) <> "1" Then
            ' AvtOr1 is keyed by a five-character code, with one text line per key; step 18 widens
            ' that line from 126 to 150 characters.
            strVersion = "CREATE TABLE AvtOr1 (AvtOr1_Rcd char(5) NOT NULL, AvtOr1_Lin char(126), PRIMARY KEY (AvtOr1_Rcd))"
            Actualiza_BDAvt()

            Mid(strVector, 9, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 10, 1) <> "1" Then
            ' The AvtLoc_CC1 to AvtLoc_CC3 columns are added here but reach vwLoc only from step
            ' 22 on.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_CC1 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_CC2 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_CC3 char(100)"
            Actualiza_BDAvt()

            Mid(strVector, 10, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 11, 1) <> "1" Then
            ' Step order matters here: AvtMoc must exist before vwMoc, before the vwVod join and
            ' before Alta_Motivos inserts into it.
            strVersion = "CREATE TABLE AvtMoc (AvtMoc_Cve char(1), AvtMoc_Des char(30))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwMoc AS SELECT AvtMoc_Cve AS aCve, AvtMoc_Des AS aDes FROM AvtMoc"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtVod ADD AvtVod_Moc char(1)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwVod"
            Actualiza_BDAvt()
            ' vwVod now joins AvtMoc on the one-character code. aDesMoc is NULL when AvtVod_Moc is
            ' NULL or has no matching AvtMoc row, and the AvtVod rows themselves are always kept.
            strVersion = "CREATE VIEW vwVod AS SELECT AvtVod.AvtVod_Plu AS aPlu, SUBSTRING(AvtVod.AvtVod_Plu, 1, 1) AS aSup, SUBSTRING(AvtVod.AvtVod_Plu, 1, 2) AS aCat, SUBSTRING(AvtVod.AvtVod_Plu, 1, 3) AS aSub, AvtVod.AvtVod_Hor AS aHor, AvtVod.AvtVod_Fec AS aFec, AvtVod.AvtVod_Pos AS aPos, AvtVod.AvtVod_Cta AS aCta, AvtVod.AvtVod_Not AS aNot, AvtVod.AvtVod_Qty AS aQty, AvtVod.AvtVod_Vod AS aVod, AvtVod.AvtVod_Nol AS aNola, AvtVod.AvtVod_Noc AS aNoc, AvtVod.AvtVod_Can AS aCan, AvtVod.AvtVod_Imp AS aImp, AvtVod.AvtVod_Des AS aDes, AvtVod.AvtVod_Mea AS aMea, AvtVod.AVtVod_Meo AS aMeo, AvtVod.AvtVod_Loc AS aLoc, AvtVod.AvtVod_Ger AS aGer, AvtVod.AvtVod_Pro AS aPro, '-' AS aNol, '-' AS aNomMro, '-' AS aNomGte, AvtVod.AvtVod_Rcd AS aRcd, AvtVod.AvtVod_Ptr AS aPtr, AvtVod.AvtVod_Spl AS aSpl, AvtVod.AvtVod_Moc AS aMoc, AvtMoc.AvtMoc_Des AS aDesMoc FROM  AvtVod LEFT OUTER JOIN AvtMoc ON AvtVod.AvtVod_Moc = AvtMoc.AvtMoc_Cve"
            Actualiza_BDAvt()

            '/// Alta de motivos estandar
            Alta_Motivos()

            Mid(strVector, 11, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 12, 1) <> "1" Then
            ' The new AvtAn9_Cua column is exposed as aCua by the recreated vwAn9.
            strVersion = "ALTER TABLE AvtAn9 ADD AvtAn9_Cua char(5)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwAn9"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwAn9 AS SELECT AvtAn9_Cta AS aCta, AvtAn9_Hor AS aHor, AvtAn9_Plu AS aPlu, AvtAn9_Noc AS aNoc, AvtAn9_Imp AS aImp, AvtAn9_Mea AS aMea, AvtAn9_Meo AS aMeo, AvtAn9_Ptr AS aPtr, AvtAn9_Rcd AS aRcd, AvtAn9_Loc AS aLoc, AvtAn9_Cua AS aCua FROM AvtAn9"
            Actualiza_BDAvt()

            Mid(strVector, 12, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 13, 1) <> "1" Then
            ' vwCms lists AvtCms row by row, and vwCms2 totals Can, Pre and Cms per Plu2 and its
            ' two names. For example, two rows for the same Plu2 with Can 1 and 2 give aCan 3.
            strVersion = "CREATE TABLE AvtCms (AvtCms_Plu1 char(5), AvtCms_Nom1c char(12), AvtCms_Nom1l char(24), AvtCms_Plu2 char(5), AvtCms_Nom2c char(12), AvtCms_Nom2l char(24), AvtCms_Can decimal (18,2), AvtCms_Pre decimal (18,2), AvtCms_Cms decimal (18,2), AvtCms_Cta char(6), AvtCms_Pos char(2), AvtCms_Fec datetime, AvtCms_Hor char(4), AvtCms_Not char(1))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwCms AS SELECT AvtCms_Plu1 AS aPlu1, AvtCms_Nom1c AS aNom1c, AvtCms_Nom1l AS aNom1l, AvtCms_Plu2 AS aPlu2, AvtCms_Nom2c AS aNom2c, AvtCms_Nom2l AS aNom2l, AvtCms_Can AS aCan, AvtCms_Pre AS aPre, AvtCms_Cms AS aCms, AvtCms_Cta AS aCta, AvtCms_Pos AS aPos, AvtCms_Fec AS aFec, AvtCms_Hor AS aHor, AvtCms_Not AS aNot FROM AvtCms"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwCms2 AS SELECT AvtCms_Plu2 AS aPlu2, AvtCms_Nom2c AS aNom2c, AvtCms_Nom2l AS aNom2l, SUM(AvtCms_Can) AS aCan, SUM(AvtCms_Pre) AS aPre, SUM(AvtCms_Cms) AS aCms FROM AvtCms GROUP BY AvtCms_Plu2, AvtCms_Nom2c, AvtCms_Nom2l"
            Actualiza_BDAvt()

            Mid(strVector, 13, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 14, 1) <> "1" Then
            ' AvtCmsMro_Con is an IDENTITY primary key, so SQL Server numbers rows itself, by
            ' default starting at 1 and adding 1 per row.
            strVersion = "CREATE TABLE AvtCmsMro (AvtCmsMro_Con int PRIMARY KEY IDENTITY, AvtCmsMro_Plu1 char(5), AvtCmsMro_Nom1c char(12), AvtCmsMro_Nom1l char(24), AvtCmsMro_Plu2 char(4), AvtCmsMro_Nom2c char(12), AvtCmsMro_Nom2l char(24), AvtCmsMro_Can decimal (18,2), AvtCmsMro_Pre decimal (18,2), AvtCmsMro_Cms decimal (18,2), AvtCmsMro_Cta char(6), AvtCmsMro_Pos char(2), AvtCmsMro_Fec datetime, AvtCmsMro_Hor char(4), AvtCmsMro_Not char(1), AvtCmsMro_Bon decimal (18,2), AvtCmsMro_Ptr char(5))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwCmsMro AS SELECT AvtCmsMro_Con AS aCon,AvtCmsMro_Plu1 AS aPlu1, AvtCmsMro_Nom1c AS aNom1c, AvtCmsMro_Nom1l AS aNom1l, AvtCmsMro_Plu2 AS aPlu2, AvtCmsMro_Nom2c AS aNom2c, AvtCmsMro_Nom2l AS aNom2l, AvtCmsMro_Can AS aCan, AvtCmsMro_Pre AS aPre, AvtCmsMro_Cms AS aCmsMro, AvtCmsMro_Cta AS aCta, AvtCmsMro_Pos AS aPos, AvtCmsMro_Fec AS aFec, AvtCmsMro_Hor AS aHor, AvtCmsMro_Not AS aNot, AvtCmsMro_Bon AS aBon, AvtCmsMro_Ptr AS aPtr FROM AvtCmsMro"
            Actualiza_BDAvt()
            ' Totals per Plu2 and names as vwCms2 does, and also sums AvtCmsMro_Bon into aBon; SUM
            ' ignores NULL values.
            strVersion = "CREATE VIEW vwCmsMro2 AS SELECT AvtCmsMro_Plu2 AS aPlu2, AvtCmsMro_Nom2c AS aNom2c, AvtCmsMro_Nom2l AS aNom2l, SUM(AvtCmsMro_Can) AS aCan, SUM(AvtCmsMro_Pre) AS aPre, SUM(AvtCmsMro_Cms) AS aCmsMro, SUM(AvtCmsMro_Bon) AS aBon FROM AvtCmsMro GROUP BY AvtCmsMro_Plu2, AvtCmsMro_Nom2c, AvtCmsMro_Nom2l"
            Actualiza_BDAvt()

            Mid(strVector, 14, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 15, 1) <> "1" Then
            strVersion = "DROP VIEW vwAudCta"
            Actualiza_BDAvt()
            ' Adds aDia as in step 8 plus two constant '-' columns, aTie and aHorIni.
            strVersion = "CREATE VIEW vwAudCta AS SELECT AvtCta.AvtCta_Fol AS aFol, AvtCta.AvtCta_Cta AS aCta, AvtCta.AvtCta_Hor AS aHor, AvtCta.AvtCta_Loc AS aLoc, AvtCta.AvtCta_Mea AS aMea, AvtCta.AvtCta_Nma AS aNma, AvtCta.AvtCta_Cla AS aCla, AvtCta.AvtCta_Car AS aCar, AvtCta.AvtCta_Iva AS aIva, 0.0000 AS aPro, AvtCta.AvtCta_Cob AS aCob, AvtCta.AvtCta_Cam AS aCam, 0.0000 AS a91, 0.0000 AS a92, 0.0000 AS a93, 0.0000 AS a94, 0.0000 AS a95, 0.0000 AS a96, 0.0000 AS a97, 0.0000 AS a98, 0.0000 AS a99, 0.0000 AS aAbi, AvtCta.AvtCta_Pos AS aPos, AvtCta.AvtCta_Per AS aPer, AvtCta.AvtCta_Caj AS aCaj, AvtCta.AvtCta_Hco AS aHco, AvtCta.AvtCta_Cli AS aCli, '-' AS aNomCli, AvtEmp.AvtEmp_Nol AS aNol, AvtEmp.AvtEmp_Noc AS aNoc, '-' AS aNom, '-' AS aPosCob, '-' AS aHorCob, AvtCta.AvtCta_Reg AS aRcd, AvtCta.AvtCta_Ptr AS aPtr, AvtCta.AvtCta_Trf AS aTrf, AvtCta.AvtCta_Ct2 AS aCt2, '-' AS aNca, AvtCta.AvtCta_Not AS aNot, 0.00 AS aTot, AvtCta.AvtCta_Fec AS aFec, DAY(AvtCta.AvtCta_Fec) AS aDia, '-' AS aTie, '-' AS aHorIni FROM  AvtCta LEFT OUTER JOIN AvtEmp ON AvtCta.AvtCta_Mea = AvtEmp.AvtEmp_Cve"
            Actualiza_BDAvt()

            Mid(strVector, 15, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 16, 1) <> "1" Then
            ' AvtLocPos is created here because the vwVtaTotLoc view of step 21 joins it; this
            ' step has to run first.
            strVersion = "CREATE TABLE AvtPos (AvtPos_Cve char(2), AvtPos_Des char(80), AvtPos_Loc char(1), AvtPos_LocDes char(80))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwPos AS SELECT AvtPos_Cve AS aCve, AvtPos_Des AS aDes, AvtPos_Loc AS aLoc, AvtPos_LocDes AS aLocDes FROM AvtPos"
            Actualiza_BDAvt()
            strVersion = "CREATE TABLE AvtLocPos (AvtLocPos_Cve char(1), AvtLocPos_Des char(80))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwLocPos AS SELECT AvtLocPos_Cve AS aCve, AvtLocPos_Des AS aDes FROM AvtLocPos"
            Actualiza_BDAvt()

            Mid(strVector, 16, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 17, 1) <> "1" Then
            ' Widens four AvtCli columns to char(80) one by one; a failure in one does not stop
            ' the others.
            strVersion = "ALTER TABLE AvtCli ALTER COLUMN AvtCli_Nol char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCli ALTER COLUMN AvtCli_Dom char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCli ALTER COLUMN AvtCli_Col char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCli ALTER COLUMN AvtCli_Ciu char(80)"
            Actualiza_BDAvt()

            Mid(strVector, 17, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 18, 1) <> "1" Then
            strVersion = "ALTER TABLE AvtOr1 ALTER COLUMN AvtOr1_Lin char(150)"
            Actualiza_BDAvt()

            Mid(strVector, 18, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 19, 1) <> "1" Then
            ' Adds a single AvtPrm column, AvtPrm_Sku.
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_Sku char(40)"
            Actualiza_BDAvt()

            Mid(strVector, 19, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 20, 1) <> "1" Then
            ' AvtSa0 has no key; vwSalidas adds constant placeholder columns (aDe1 to aDe4, a91,
            ' a92, aTot) around its stored values.
            strVersion = "CREATE TABLE AvtSa0 (AvtSa0_Cta char(6), AvtSa0_Hor char(4), AvtSa0_Plu char(5), AvtSa0_Noc char(12), AvtSa0_Imp decimal (18,2), AvtSa0_Mea char(4), AvtSa0_Meo char(4), AvtSa0_Ptr char(5), AvtSa0_Rcd char(5), AvtSa0_Loc char(1))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwSalidas AS SELECT AvtSa0_Cta AS aCta, AvtSa0_Hor AS aHor, AvtSa0_Plu AS aPlu, AvtSa0_Noc AS aNoc, '-' AS aDe1, '-' AS aDe2, '-' AS aDe3, '-' AS aDe4, AvtSa0_Imp AS aImp, 0.00 AS a91, 0.00 AS a92, 0.00 AS aTot, AvtSa0_Mea AS aMea, AvtSa0_Meo AS aMeo, AvtSa0_Ptr AS aPtr, AvtSa0_Rcd AS aRcd, AvtSa0_Loc AS aLoc FROM AvtSa0"
            Actualiza_BDAvt()

            Mid(strVector, 20, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 21, 1) <> "1" Then
            ' INNER JOIN drops AvtPlu rows whose AvtPlu_Loc has no AvtLocPos entry.
            ' PreparaStr("9") yields '9', so codes starting with 9 are excluded. TOP (100) PERCENT
            ' lets the view definition carry ORDER BY.
            strVersion = "CREATE VIEW vwVtaTotLoc AS SELECT TOP (100) PERCENT AvtPlu.AvtPlu_Loc AS aLoc, AvtLocPos.AvtLocPos_Des AS aNom, SUM(AvtPlu.AvtPlu_Can) AS aCan, SUM(AvtPlu.AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, '-' AS aNoc, SUBSTRING(AvtPlu.AvtPlu_Plu, 1, 1) AS aSup FROM   AvtPlu INNER JOIN AvtLocPos ON AvtPlu.AvtPlu_Loc = AvtLocPos.AvtLocPos_Cve GROUP BY AvtPlu.AvtPlu_Loc, AvtLocPos.AvtLocPos_Des, SUBSTRING(AvtPlu.AvtPlu_Plu, 1, 1) HAVING SUBSTRING(AvtPlu.AvtPlu_Plu, 1, 1) <> " + PreparaStr("9") + " ORDER BY aLoc"
            Actualiza_BDAvt()
            ' Regroups vwVtaTotLoc by location and name, which merges its per-aSup rows. For
            ' example, one location with aImp 100 for aSup "1" and 50 for aSup "2" gives one row
            ' with aImp 150.
            strVersion = "CREATE VIEW vwVtaLoc AS SELECT aLoc, aNom, SUM(aCan) AS aCan, SUM(aImp) AS aImp, SUM(aAju) AS aAju, SUM(aTot) AS aTot, 0.00 AS aPorLoc, 0 AS aCli, 0.00 AS aPrmCli, 0.00 AS aPorCli, 0 AS aCta, 0.00 AS aPrmCta, 0.00 AS aPorCta FROM vwVtaTotLoc GROUP BY aLoc, aNom"
            Actualiza_BDAvt()

            Mid(strVector, 21, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 22, 1) <> "1" Then
            ' vwLoc is rebuilt to expose AvtLoc_PropInc together with the CC1 to CC3 columns from
            ' step 10.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_PropInc char(5)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwLoc"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwLoc AS SELECT AvtLoc_Cve AS aCve, AvtLoc_Des AS aDes, AvtLoc_Url AS aUrl, AvtLoc_Emp AS aEmp, AvtLoc_Dom AS aDom, AvtLoc_Col AS aCol, AvtLoc_Ciu AS aCiu, AvtLoc_Rfc AS aRfc, AvtLoc_Iva AS aIva, AvtLoc_Inc AS aInc, AvtLoc_VecSup AS aVec, AvtLoc_SelCarVen AS aSelCar, AvtLoc_Ema AS aEma, AvtLoc_CC AS aCC, AvtLoc_CC1 AS aCC1, AvtLoc_CC2 AS aCC2, AvtLoc_CC3 AS aCC3, AvtLoc_PropInc AS aPropInc FROM AvtLoc"
            Actualiza_BDAvt()

            Mid(strVector, 22, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 23, 1) <> "1" Then
            strVersion = "CREATE TABLE AvtDsc (AvtDsc_Hor char(5), AvtDsc_Pos char(2), AvtDsc_Cta char(6), AvtDsc_Can decimal (18,2), AvtDsc_Plu char(5), AvtDsc_Des char(30), AvtDsc_Cob decimal (18,2), AvtDsc_Pre decimal (18,2), AvtDsc_Mea char(4), AvtDsc_Meo char(4), AvtDsc_Loc char(1), AvtDsc_Ger char(4))"
            Actualiza_BDAvt()
            ' aDif is computed per row as Pre minus Cob; for example Pre 100 and Cob 80 give 20,
            ' and a NULL in either column gives NULL.
            strVersion = "CREATE VIEW vwDsc AS SELECT AvtDsc_Hor AS aHor, AvtDsc_Pos AS aPos, AvtDsc_Cta AS aCta, AvtDsc_Can AS aCan, AvtDsc_Plu AS aPlu, AvtDsc_Des AS aDes, AvtDsc_Cob AS aCob, AvtDsc_Pre AS aPre, AvtDsc_Pre - AvtDsc_Cob AS aDif, AvtDsc_Mea AS aMea, AvtDsc_Meo AS aMeo, AvtDsc_Loc AS aLoc, AvtDsc_Ger AS aGer FROM AvtDsc"
            Actualiza_BDAvt()

            Mid(strVector, 23, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 24, 1) <> "1" Then
            strVersion = "DROP VIEW vwVtaTotSup"
            Actualiza_BDAvt()
            ' Totals AvtPlu by the first character of the code, excluding '9' through
            ' PreparaStr("9"); aOrd is a constant 0 in every row.
            strVersion = "CREATE VIEW vwVtaTotSup AS SELECT TOP (100) PERCENT SUBSTRING(AvtPlu_Plu, 1, 1) AS aCve, '-' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, '-' AS aNoc, 0 AS aOrd FROM AvtPlu GROUP BY SUBSTRING(AvtPlu_Plu, 1, 1) HAVING (SUBSTRING(AvtPlu_Plu, 1, 1) <> " + PreparaStr("9") + ")ORDER BY aCve"
            Actualiza_BDAvt()
            ' AvtPrm_OrdSup is added after the view, because the view does not select it.
            strVersion = "ALTER TABLE AvtPrm ADD AvtPrm_OrdSup char(8)"
            Actualiza_BDAvt()

            Mid(strVector, 24, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 25, 1) <> "1" Then
            ' AvtVcr has the AvtVod columns from after steps 6 and 11 (Spl and Moc), and vwVcr
            ' joins AvtMoc the same way vwVod does.
            strVersion = "CREATE TABLE AvtVcr (AvtVcr_Plu char(5), AvtVcr_Hor char(4), AvtVcr_Fec datetime, AvtVcr_Pos char(2), AvtVcr_Cta char(6), AvtVcr_Not char(1), AvtVcr_Qty char(1), AvtVcr_Vod char(1), AvtVcr_Noc char(12), AvtVcr_Can decimal (18,4), AvtVcr_Imp decimal (18,4), AvtVcr_Des decimal (18,4), AvtVcr_Mea char(4), AvtVcr_Meo char(4), AvtVcr_Loc char(1), AvtVcr_Ger char(4), AvtVcr_Pro decimal (18,4), AvtVcr_Rcd char(5), AvtVcr_Ptr char(5), AvtVcr_Nol char(24), AvtVcr_Spl char(1), AvtVcr_Moc char(1))"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwVcr AS SELECT AvtVcr.AvtVcr_Plu AS aPlu, SUBSTRING(AvtVcr.AvtVcr_Plu, 1, 1) AS aSup, SUBSTRING(AvtVcr.AvtVcr_Plu, 1, 2) AS aCat, SUBSTRING(AvtVcr.AvtVcr_Plu, 1, 3) AS aSub, AvtVcr.AvtVcr_Hor AS aHor, AvtVcr.AvtVcr_Fec AS aFec, AvtVcr.AvtVcr_Pos AS aPos, AvtVcr.AvtVcr_Cta AS aCta, AvtVcr.AvtVcr_Not AS aNot, AvtVcr.AvtVcr_Qty AS aQty, AvtVcr.AvtVcr_Vod AS aVod, AvtVcr.AvtVcr_Nol AS aNola, AvtVcr.AvtVcr_Noc AS aNoc, AvtVcr.AvtVcr_Can AS aCan, AvtVcr.AvtVcr_Imp AS aImp, AvtVcr.AvtVcr_Des AS aDes, AvtVcr.AvtVcr_Mea AS aMea, AvtVcr.AvtVcr_Meo AS aMeo, AvtVcr.AvtVcr_Loc AS aLoc, AvtVcr.AvtVcr_Ger AS aGer, AvtVcr.AvtVcr_Pro AS aPro, '-' AS aNol, '-' AS aNomMro, '-' AS aNomGte, dbo.AvtVcr.AvtVcr_Rcd AS aRcd, AvtVcr.AvtVcr_Ptr AS aPtr, AvtVcr.AvtVcr_Spl AS aSpl, AvtVcr.AvtVcr_Moc AS aMoc, AvtMoc.AvtMoc_Des AS aDesMoc FROM AvtVcr LEFT OUTER JOIN AvtMoc ON AvtVcr.AvtVcr_Moc = AvtMoc.AvtMoc_Cve"
            Actualiza_BDAvt()

            Mid(strVector, 25, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 26, 1) <> "1" Then
            ' These five AvtLoc columns reach vwLoc in step 32.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Usu char(10)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Psw char(10)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Cod char(10)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Bco int"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Max decimal (18,4)"
            Actualiza_BDAvt()

            Mid(strVector, 26, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 27, 1) <> "1" Then
            ' The column is added before vwCta and vwAudCta are recreated, because both new
            ' definitions select AvtCta_Tip as aTip.
            strVersion = "ALTER TABLE AvtCta ADD AvtCta_Tip int"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwCta"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwCta AS SELECT AvtCta_Hor AS aHor, AvtCta_Fec AS aFec, AvtCta_Pos AS aPos, AvtCta_Cta AS aCta, AvtCta_Not AS aNot, AvtCta_Per AS aPer, AvtCta_Nma AS aNma, AvtCta_Mea AS aMea, AvtCta_Met AS aMet, AvtCta_Cla AS aCla, AvtCta_Car AS aCar, AvtCta_Iva AS aIva, AvtCta_Cob AS aCob, AvtCta_Cam AS aCam, AvtCta_Cli AS aCli, AvtCta_Pen AS aPen, AvtCta_Caj AS aCaj, AvtCta_Fol AS aFol, AvtCta_Loc AS aLoc, AvtCta_Hco AS aHco, AvtCta_Reg AS aRcd, AvtCta_Ptr AS aPtr, AvtCta_Tip AS aTip FROM AvtCta"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwAudCta"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwAudCta AS SELECT AvtCta.AvtCta_Fol AS aFol, AvtCta.AvtCta_Cta AS aCta, AvtCta.AvtCta_Hor AS aHor, AvtCta.AvtCta_Loc AS aLoc, AvtCta.AvtCta_Mea AS aMea, AvtCta.AvtCta_Nma AS aNma, AvtCta.AvtCta_Cla AS aCla, AvtCta.AvtCta_Car AS aCar, AvtCta.AvtCta_Iva AS aIva, 0.0000 AS aPro, AvtCta.AvtCta_Cob AS aCob, AvtCta.AvtCta_Cam AS aCam, 0.0000 AS a91, 0.0000 AS a92, 0.0000 AS a93, 0.0000 AS a94, 0.0000 AS a95, 0.0000 AS a96, 0.0000 AS a97, 0.0000 AS a98, 0.0000 AS a99, 0.0000 AS aAbi, AvtCta.AvtCta_Pos AS aPos, AvtCta.AvtCta_Per AS aPer, AvtCta.AvtCta_Caj AS aCaj, AvtCta.AvtCta_Hco AS aHco, AvtCta.AvtCta_Cli AS aCli, '-' AS aNomCli, AvtEmp.AvtEmp_Nol AS aNol, AvtEmp.AvtEmp_Noc AS aNoc, '-' AS aNom, '-' AS aPosCob, '-' AS aHorCob, AvtCta.AvtCta_Reg AS aRcd, AvtCta.AvtCta_Ptr AS aPtr, AvtCta.AvtCta_Trf AS aTrf, AvtCta.AvtCta_Ct2 AS aCt2, '-' AS aNca, AvtCta.AvtCta_Not AS aNot, 0.00 AS aTot, AvtCta.AvtCta_Fec AS aFec, DAY(AvtCta.AvtCta_Fec) AS aDia, '-' AS aTie, '-' AS aHorIni, AvtCta.AvtCta_Tip AS aTip FROM AvtCta LEFT OUTER JOIN AvtEmp ON AvtCta.AvtCta_Mea = AvtEmp.AvtEmp_Cve"
            Actualiza_BDAvt()

            Mid(strVector, 27, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 28, 1) <> "1" Then
            strVersion = "ALTER TABLE AvtCta ALTER COLUMN AvtCta_Cli char(12)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwVtaMeoLoc"
            Actualiza_BDAvt()
            ' TOP (100) PERCENT keeps every grouped row while allowing the ORDER BY. aCta is the number of
            ' distinct aPlu values, and aPlu is the number of rows with a non-null aCta.
            strVersion = "CREATE VIEW vwVtaMeoLoc AS SELECT TOP (100) PERCENT aMeo AS aCve, '""' AS aNom, COUNT(DISTINCT aPlu) AS aCta, COUNT(aCta) AS aPlu, SUM(aCan) AS aCan, SUM(aImp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, aLoc FROM vwPlus18 GROUP BY aMeo, aLoc ORDER BY aCve"
            Actualiza_BDAvt()

            Mid(strVector, 28, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 29, 1) <> "1" Then
            ' Adds one AvtCat column, AvtCat_Dep.
            strVersion = "ALTER TABLE AvtCat ADD AvtCat_Dep char(4)"
            Actualiza_BDAvt()

            Mid(strVector, 29, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 30, 1) <> "1" Then
            ' Changes the two AvtCpc price columns to decimal(18,4).
            strVersion = "ALTER TABLE AvtCpc ALTER COLUMN AvtCpc_Pr2 decimal (18,4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCpc ALTER COLUMN AvtCpc_Pr3 decimal (18,4)"
            Actualiza_BDAvt()

            Mid(strVector, 30, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 31, 1) <> "1" Then
            ' char(02) is the same type as char(2). AvtVod_Moc becomes two characters wide while
            ' AvtMoc_Cve, which the vwVod join compares it with, keeps the width it was created
            ' with.
            strVersion = "ALTER TABLE AvtVod ALTER COLUMN AvtVod_Moc char(02)"
            Actualiza_BDAvt()

            Mid(strVector, 31, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 32, 1) <> "1" Then
            ' The five extra e-mail columns and the step 26 columns all enter vwLoc in the
            ' definition below.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema1 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema2 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema3 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema4 char(100)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ema5 char(100)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwLoc"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwLoc AS SELECT AvtLoc_Cve AS aCve, AvtLoc_Des AS aDes, AvtLoc_Url AS aUrl, AvtLoc_Emp AS aEmp, AvtLoc_Dom AS aDom, AvtLoc_Col AS aCol, AvtLoc_Ciu AS aCiu, AvtLoc_Rfc AS aRfc, AvtLoc_Iva AS aIva, AvtLoc_Inc AS aInc, AvtLoc_VecSup AS aVec, AvtLoc_SelCarVen AS aSelCar, AvtLoc_Ema AS aEma, AvtLoc_CC AS aCC, AvtLoc_CC1 AS aCC1, AvtLoc_CC2 AS aCC2, AvtLoc_CC3 AS aCC3, AvtLoc_PropInc AS aPropInc, AvtLoc_Usu AS aUsu, AvtLoc_Psw AS aPsw, AvtLoc_Cod AS aCod, AvtLoc_Bco AS aBco, AvtLoc_Max AS aMax, AvtLoc_Ema1 AS aEma1, AvtLoc_Ema2 AS aEma2, AvtLoc_Ema3 AS aEma3, AvtLoc_Ema4 AS aEma4, AvtLoc_Ema5 AS aEma5 FROM AvtLoc"
            Actualiza_BDAvt()

            Mid(strVector, 32, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 33, 1) <> "1" Then
            ' Four more AvtLoc columns; vwLoc is rebuilt again, keeping every column it already
            ' had.
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Emi char(5)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_CveEco char(7)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_Ent char(12)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtLoc ADD AvtLoc_ID char(20)"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwLoc"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwLoc AS SELECT AvtLoc_Cve AS aCve, AvtLoc_Des AS aDes, AvtLoc_Url AS aUrl, AvtLoc_Emp AS aEmp, AvtLoc_Dom AS aDom, AvtLoc_Col AS aCol, AvtLoc_Ciu AS aCiu, AvtLoc_Rfc AS aRfc, AvtLoc_Iva AS aIva, AvtLoc_Inc AS aInc, AvtLoc_VecSup AS aVec, AvtLoc_SelCarVen AS aSelCar, AvtLoc_Ema AS aEma, AvtLoc_CC AS aCC, AvtLoc_CC1 AS aCC1, AvtLoc_CC2 AS aCC2, AvtLoc_CC3 AS aCC3, AvtLoc_PropInc AS aPropInc, AvtLoc_Usu AS aUsu, AvtLoc_Psw AS aPsw, AvtLoc_Cod AS aCod, AvtLoc_Bco AS aBco, AvtLoc_Max AS aMax, AvtLoc_Ema1 AS aEma1, AvtLoc_Ema2 AS aEma2, AvtLoc_Ema3 AS aEma3, AvtLoc_Ema4 AS aEma4, AvtLoc_Ema5 AS aEma5, AvtLoc_Emi AS aEmi, AvtLoc_CveEco AS aCveEco, AvtLoc_Ent AS aEnt, AvtLoc_ID AS aID FROM AvtLoc"
            Actualiza_BDAvt()

            Mid(strVector, 33, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 34, 1) <> "1" Then
            ' The column must exist before vwPag is recreated, because the view groups by it.
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_Camb decimal(18, 4)"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwPag"
            Actualiza_BDAvt()
            ' Keeps only codes whose first two characters are 91, 92, 93, 95, 96, 97, 98 or 99.
            ' AvtPlus_Camb is part of the grouping, so the same code with different Camb values
            ' gives separate rows.
            strVersion = "CREATE VIEW vwPag AS SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, AvtPlus_Loc AS aLoc, AvtPlus_Camb AS aCamb FROM           AvtPlus GROUP BY AvtPlus_Plu, SUBSTRING(AvtPlus_Plu, 1, 2), AvtPlus_Noc, AvtPlus_Loc, AvtPlus_Camb HAVING        (SUBSTRING(AvtPlus_Plu, 1, 2) = '91') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '92') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '93') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '95') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '96') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '97') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '98') OR (SUBSTRING(AvtPlus_Plu, 1, 2) = '99') "
            Actualiza_BDAvt()

            Mid(strVector, 34, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 35, 1) <> "1" Then
            ' Adds three columns to AvtPlu and the same three to AvtPlus, each followed by a
            ' rebuild of the matching view.
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_Camb decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_DscPlu decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_AutDsc char(4)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwPlu"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwPlu AS SELECT AvtPlu_Plu AS Plu, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlu_Plu, 1, 2) AS aCat, SUBSTRING(AvtPlu_Plu, 1, 3) AS aSub, AvtPlu_Hor AS aHor, AvtPlu_Fec AS aFec, AvtPlu_Pos AS aPos, AvtPlu_Cta AS aCta, AvtPlu_Not AS aNot, AvtPlu_Qty AS aQty, AvtPlu_Vod AS aVod, AvtPlu_Noc AS aNoc, AvtPlu_Can AS aCan, AvtPlu_Imp AS aImp, AvtPlu_Des AS aDes, AvtPlu_Mea AS aMea, AvtPlu_Meo AS aMeo, AvtPlu_Loc AS aLoc, AvtPlu_Ger AS aGer, AvtPlu_Pro AS aPro, AvtPlu_Reg AS aRcd, AvtPlu_Ptr AS aPtr, AvtPlu_Nol AS aNol, AvtPlu_Cancel AS aGteCanc, AvtPlu_Camb AS aCamb, AvtPlu_DscPlu AS aDscPlu, AvtPlu_AutDsc AS aAutDsc FROM AvtPlu"
            Actualiza_BDAvt()

            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_DscPlu decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_AutDsc char(4)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwPlus"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwPlus AS SELECT AvtPlus_Plu AS aPlu, AvtPlus_Hor AS aHor, AvtPlus_Fec AS aFec, AvtPlus_Pos AS aPos, AvtPlus_Cta AS aCta, AvtPlus_Not AS aNot, AvtPlus_Qty AS aQty, AvtPlus_Vod AS aVod, AvtPlus_Noc AS aNoc, AvtPlus_Can AS aCan, AvtPlus_Imp AS aImp, AvtPlus_Des AS aDes, AvtPlus_Mea AS aMea, AvtPlus_Meo AS aMeo, AvtPlus_Loc AS aLoc, AvtPlus_Ger AS aGer, AvtPlus_Pro AS aPro, AvtPlus_Reg AS aRcd, AvtPlus_Ptr AS aPtr, SUBSTRING(AvtPlus_Plu, 1, 1) AS aSup, AvtPlus_Nol AS aNol, AvtPlus_Cancel AS aGteCanc, AvtPlus_Camb AS aCamb, AvtPlus_DscPlu AS aDscPlu, AvtPlus_AutDsc AS aAutDsc FROM AvtPlus"
            Actualiza_BDAvt()

            Mid(strVector, 35, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 36, 1) <> "1" Then
            ' Step 36 is the largest. It adds calculated amount columns to AvtCta, AvtPlu and
            ' AvtPlus, widens the name columns and rebuilds every view that reports them. The
            ' order is columns first, views after.
            strVersion = "ALTER TABLE AvtCta ADD AvtCta_SubCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCta ADD AvtCta_IvaCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCta ADD AvtCta_IepsCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCta ADD AvtCta_DscCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwCta"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwCta AS SELECT AvtCta_Hor AS aHor, AvtCta_Fec AS aFec, AvtCta_Pos AS aPos, AvtCta_Cta AS aCta, AvtCta_Not AS aNot, AvtCta_Per AS aPer, AvtCta_Nma AS aNma, AvtCta_Mea AS aMea, AvtCta_Met AS aMet, AvtCta_Cla AS aCla, AvtCta_Car AS aCar, AvtCta_Iva AS aIva, AvtCta_Cob AS aCob, AvtCta_Cam AS aCam, AvtCta_Cli AS aCli, AvtCta_Pen AS aPen, AvtCta_Caj AS aCaj, AvtCta_Fol AS aFol, AvtCta_Loc AS aLoc, AvtCta_Hco AS aHco, AvtCta_Reg AS aRcd, AvtCta_Ptr AS aPtr, AvtCta_Tip AS aTip, AvtCta_Trf AS aTrf, AvtCta_Ct2 AS aCt2, AvtCta_SubCalc AS aSubCalc, AvtCta_IvaCalc AS aIvaCalc, AvtCta_IepsCalc AS aIepsCalc, AvtCta_DscCalc AS aDscCalc FROM AvtCta"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwAudCta"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwAudCta AS SELECT AvtCta.AvtCta_Fol AS aFol, AvtCta.AvtCta_Cta AS aCta, AvtCta.AvtCta_Hor AS aHor, AvtCta.AvtCta_Loc AS aLoc, AvtCta.AvtCta_Mea AS aMea, AvtCta.AvtCta_Nma AS aNma, AvtCta.AvtCta_Cla AS aCla, AvtCta.AvtCta_Car AS aCar, AvtCta.AvtCta_Iva AS aIva, 0.0000 AS aPro, AvtCta.AvtCta_Cob AS aCob, AvtCta.AvtCta_Cam AS aCam, 0.0000 AS a91, 0.0000 AS a92, 0.0000 AS a93, 0.0000 AS a94, 0.0000 AS a95, 0.0000 AS a96, 0.0000 AS a97, 0.0000 AS a98, 0.0000 AS a99, 0.0000 AS aAbi, AvtCta.AvtCta_Pos AS aPos, AvtCta.AvtCta_Per AS aPer, AvtCta.AvtCta_Caj AS aCaj, AvtCta.AvtCta_Hco AS aHco, AvtCta.AvtCta_Cli AS aCli, '-' AS aNomCli, AvtEmp.AvtEmp_Nol AS aNol, AvtEmp.AvtEmp_Noc AS aNoc, '-' AS aNom, '-' AS aPosCob, '-' AS aHorCob, AvtCta.AvtCta_Reg AS aRcd, AvtCta.AvtCta_Ptr AS aPtr, AvtCta.AvtCta_Trf AS aTrf, AvtCta.AvtCta_Ct2 AS aCt2, '-' AS aNca, AvtCta.AvtCta_Not AS aNot, 0.00 AS aTot, AvtCta.AvtCta_Fec AS aFec, DAY(AvtCta.AvtCta_Fec) AS aDia, '-' AS aTie, '-' AS aHorIni, AvtCta.AvtCta_Tip AS aTip, AvtCta.AvtCta_Met AS aMet, AvtCta.AvtCta_Pen AS aPen, AvtCta.AvtCta_SubCalc AS aSubCalc, AvtCta.AvtCta_IvaCalc AS aIvaCalc, AvtCta.AvtCta_IepsCalc AS aIepsCalc, AvtCta.AvtCta_DscCalc AS aDscCalc FROM AvtCta LEFT OUTER JOIN AvtEmp ON AvtCta.AvtCta_Mea = AvtEmp.AvtEmp_Cve"
            Actualiza_BDAvt()


            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_Sku char(20)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_Sku char(20)"
            Actualiza_BDAvt()
            ' Widening to char(150) and char(40) pads stored values with spaces to the new width,
            ' as char columns do.
            strVersion = "ALTER TABLE AvtPlu ALTER COLUMN AvtPlu_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ALTER COLUMN AvtPlu_Noc char(40)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ALTER COLUMN AvtPlus_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ALTER COLUMN AvtPlus_Noc char(40)"
            Actualiza_BDAvt()

            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_SubCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_IvaCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_IepsCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_DscCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlu ADD AvtPlu_Cto decimal(18, 4)"
            Actualiza_BDAvt()

            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_SubCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_IvaCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_IepsCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_DscCalc decimal(18, 4)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtPlus ADD AvtPlus_Cto decimal(18, 4)"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwPlu"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwPlu AS SELECT AvtPlu_Plu AS Plu, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlu_Plu, 1, 2) AS aCat, SUBSTRING(AvtPlu_Plu, 1, 3) AS aSub, AvtPlu_Hor AS aHor, AvtPlu_Fec AS aFec, AvtPlu_Pos AS aPos, AvtPlu_Cta AS aCta, AvtPlu_Not AS aNot, AvtPlu_Qty AS aQty, AvtPlu_Vod AS aVod, AvtPlu_Noc AS aNoc, AvtPlu_Can AS aCan, AvtPlu_Imp AS aImp, AvtPlu_Des AS aDes, AvtPlu_Mea AS aMea, AvtPlu_Meo AS aMeo, AvtPlu_Loc AS aLoc, AvtPlu_Ger AS aGer, AvtPlu_Pro AS aPro, AvtPlu_Reg AS aRcd, AvtPlu_Ptr AS aPtr, AvtPlu_Nol AS aNol, AvtPlu_Cancel AS aGteCanc, AvtPlu_Camb AS aCamb, AvtPlu_DscPlu AS aDscPlu, AvtPlu_AutDsc AS aAutDsc, AvtPlu_Sku AS aSku, AvtPlu.AvtPlu_SubCalc AS aSubCalc, AvtPlu.AvtPlu_IvaCalc AS aIvaCalc, AvtPlu.AvtPlu_IepsCalc AS aIepsCalc, AvtPlu.AvtPlu_DscCalc AS aDscCalc, AvtPlu.AvtPlu_Cto AS aCto, 0.00 AS aDif, 0.00 AS aPor FROM AvtPlu"
            Actualiza_BDAvt()
            strVersion = "DROP VIEW vwPlus"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwPlus AS SELECT AvtPlus_Plu AS aPlu, AvtPlus_Hor AS aHor, AvtPlus_Fec AS aFec, AvtPlus_Pos AS aPos, AvtPlus_Cta AS aCta, AvtPlus_Not AS aNot, AvtPlus_Qty AS aQty, AvtPlus_Vod AS aVod, AvtPlus_Noc AS aNoc, AvtPlus_Can AS aCan, AvtPlus_Imp AS aImp, AvtPlus_Des AS aDes, AvtPlus_Mea AS aMea, AvtPlus_Meo AS aMeo, AvtPlus_Loc AS aLoc, AvtPlus_Ger AS aGer, AvtPlus_Pro AS aPro, AvtPlus_Reg AS aRcd, AvtPlus_Ptr AS aPtr, SUBSTRING(AvtPlus_Plu, 1, 1) AS aSup, AvtPlus_Nol AS aNol, AvtPlus_Cancel AS aGteCanc, AvtPlus_Camb AS aCamb, AvtPlus_DscPlu AS aDscPlu, AvtPlus_AutDsc AS aAutDsc, AvtPlus_Sku AS aSku, AvtPlus.AvtPlus_SubCalc AS aSubCalc, AvtPlus.AvtPlus_IvaCalc AS aIvaCalc, AvtPlus.AvtPlus_IepsCalc AS aIepsCalc, AvtPlus.AvtPlus_DscCalc AS aDscCalc, AvtPlus.AvtPlus_Cto AS aCto, 0.00 AS aDif, 0.00 AS aPor FROM AvtPlus"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwVtaTotPlu"
            Actualiza_BDAvt()
            ' aDif sums SubCalc minus Cto row by row. For example, rows (100, 60) and (50, 20)
            ' give 70. A row where either value is NULL yields NULL and is left out of the SUM.
            strVersion = "CREATE VIEW vwVtaTotPlu AS SELECT SUBSTRING(AvtPlu_Plu, 1, 5) AS aCve, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, '-' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, '-' AS aNoc, SUM(AvtPlu_SubCalc) AS aSubCalc, SUM(AvtPlu_IvaCalc) AS aIvaCalc, SUM(AvtPlu_IepsCalc) AS aIepsCalc, SUM(AvtPlu_DscCalc) AS aDscCalc, SUM(AvtPlu_Cto) AS aCto, SUM(AvtPlu_SubCalc - AvtPlu_Cto) AS aDif, 0.00 AS aPor2 FROM AvtPlu GROUP BY SUBSTRING(AvtPlu_Plu, 1, 1), SUBSTRING(AvtPlu_Plu, 1, 5) HAVING (SUBSTRING(AvtPlu_Plu, 1, 1) <> '9')"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwVtaTotPluLoc"
            Actualiza_BDAvt()
            strVersion = "CREATE VIEW vwVtaTotPluLoc AS SELECT SUBSTRING(AvtPlu_Plu, 1, 5) AS aCve, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, '""' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, AvtPlu_Loc AS aLoc, SUM(AvtPlu_SubCalc) AS aSubCalc, SUM(AvtPlu_IvaCalc) AS aIvaCalc, SUM(AvtPlu_IepsCalc) AS aIepsCalc, SUM(AvtPlu_DscCalc) AS aDscCalc, SUM(AvtPlu_Cto) AS aCto, SUM(AvtPlu_SubCalc - AvtPlu_Cto) AS aDif, 0.00 AS aPor2 FROM AvtPlu GROUP BY SUBSTRING(AvtPlu_Plu, 1, 1), SUBSTRING(AvtPlu_Plu, 1, 5), AvtPlu_Loc HAVING (SUBSTRING(AvtPlu_Plu, 1, 1) <> '9')"
            Actualiza_BDAvt()

            strVersion = "DROP VIEW vwVtaTotSku"
            Actualiza_BDAvt()
            ' Rows with a NULL SKU are removed by the HAVING clause, as are codes starting with
            ' '9'.
            strVersion = "CREATE VIEW vwVtaTotSku AS SELECT AvtPlu_Sku AS aCve, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, '-' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, '-' AS aNoc, SUM(AvtPlu_SubCalc) AS aSubCalc, SUM(AvtPlu_IvaCalc) AS aIvaCalc, SUM(AvtPlu_IepsCalc) AS aIepsCalc, SUM(AvtPlu_DscCalc) AS aDscCalc, SUM(AvtPlu_Cto) AS aCto, SUM(AvtPlu_SubCalc - AvtPlu_Cto) AS aDif, AvtPlu_Sku, 0.00 AS aPor2 FROM AvtPlu GROUP BY AvtPlu_Sku, SUBSTRING(AvtPlu_Plu, 1, 1) HAVING (SUBSTRING(AvtPlu_Plu, 1, 1) <> '9') AND (AvtPlu_Sku IS NOT NULL) "
            Actualiza_BDAvt()

            Mid(strVector, 36, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        Leer_TablaVersion()
        If bolError = False AndAlso Mid(strVector, 37, 1) <> "1" Then
            ' Widens text columns across fifteen existing tables to char(150), char(80) or
            ' char(40) in one step.
            strVersion = "ALTER TABLE AvtAn1 ALTER COLUMN AvtAn1_Des char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtAn0 ALTER COLUMN AvtAn0_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtAn9 ALTER COLUMN AvtAn9_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtAnt ALTER COLUMN AvtAnt_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCat ALTER COLUMN AvtCat_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtCat ALTER COLUMN AvtCat_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtDsc ALTER COLUMN AvtDsc_Des char(40)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtEmp ALTER COLUMN AvtEmp_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtEmp ALTER COLUMN AvtEmp_Noc char(80)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtHro ALTER COLUMN AvtHro_Des char(40)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtSa0 ALTER COLUMN AvtSa0_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtSpl ALTER COLUMN AvtSpl_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtSpl ALTER COLUMN AvtSpl_Nol char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtVod ALTER COLUMN AvtVod_Noc char(150)"
            Actualiza_BDAvt()
            strVersion = "ALTER TABLE AvtVod ALTER COLUMN AvtVod_Nol char(150)"
            Actualiza_BDAvt()

            Mid(strVector, 37, 1) = "1"
            strVersion = "UPDATE AvtVersion SET AvtVersion_Vector = " + PreparaStr(strVector)
            Actualiza_BDAvt()
        End If

        ' Runs after every step, and its result replaces whatever bolError the last statement
        ' left.
        Validar_Version()
    End Sub

    ''' <summary>
    ''' Decides the final error flag from the step string alone, not from the errors of individual
    ''' statements.
    ''' </summary>
    Private Sub Validar_Version()
        Dim intPos As Integer

        ' intVer is a field that keeps its value between calls, so it is reset before counting.
        intVer = 0
        ' Scans 100 positions; past the end of the string Mid returns "", so shorter strings
        ' simply add nothing.
        For intPos = 1 To 100
            If Mid(strVector, intPos, 1) = "1" Then
                intVer = intVer + 1
            End If
        Next

        ' Exactly 37 marks count as up to date. For example, 36 marks (one step not saved) give
        ' True, and 38 marks (an extra '1' past position 37) also give True.
        If intVer <> 37 Then
            bolError = True
        Else
            bolError = False
        End If
    End Sub

    ''' <summary>
    ''' Loads strVector from the first column of the first AvtVersion row. An empty table or any
    ''' exception sets bolError to True, so the calling step is skipped.
    ''' </summary>
    Private Sub Leer_TablaVersion()
        Try
            ' The connection is disposed at the end of every call, so its connection string is set
            ' again before each open.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strVersion = "SELECT * FROM AvtVersion"
            cmdVersion = New SqlCommand(strVersion, cnnBDAvt)
            darVersion = cmdVersion.ExecuteReader()
            If darVersion.HasRows Then
                ' Only the first row is read; any further rows in AvtVersion are ignored.
                If darVersion.Read() Then
                    bolError = False
                    ' GetString needs the first column to hold non-NULL text. A NULL value throws,
                    ' the Catch block sets bolError, and strVector keeps its previous value.
                    strVector = darVersion.GetString(0).Trim
                End If
            Else
                ' An empty AvtVersion table means no step can be checked, so each step is skipped.
                bolError = True
            End If

        Catch ex As Exception
            bolError = True
        Finally
            ' Closing the connection also ends the open reader, so the connection is free for the
            ' next statement.
            cmdVersion.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the text in strVersion as a single non-query statement on a freshly opened connection.
    ''' It records success or failure in bolError and never lets an exception escape, so a failed
    ''' DDL statement does not stop Verifica_Version.
    ''' </summary>
    Private Sub Actualiza_BDAvt()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            ' A new command is built each time because strVersion changes before every call.
            cmdVersion = New SqlCommand(strVersion, cnnBDAvt)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDAvt)
            cmdVersion.ExecuteNonQuery()
            ' Success clears the flag even if an earlier statement in the same step failed.
            bolError = False
        Catch ex As Exception
            bolError = True
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills AvtMoc with nine standard motives whose codes are "1" to "9". It opens cnnBDAvtMoc
    ''' outside any Try, so a failure to open here is not caught in this class and escapes from
    ''' AutVerAvt.
    ''' </summary>
    Private Sub Alta_Motivos()
        Dim intS As Integer

        cnnBDAvtMoc.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMoc.Open()

        ' Codes 1 to 9 each take a single character, matching the char(1) width AvtMoc_Cve is
        ' created with in step 11.
        For intS = 1 To 9
            Select Case intS
                Case 1
                    strDes = "COMIDA FRIA"
                Case 2
                    strDes = "MAL SERVICIO"
                Case 3
                    strDes = "QUEMADO"
                Case 4
                    strDes = "CRUDO"
                Case 5
                    strDes = "TIEMPO DE ESPERA"
                Case 6
                    strDes = "ERROR DE MESERO"
                Case 7
                    strDes = "CUENTA EQUIVOCADA"
                Case 8
                    strDes = "CAMBIO DE MESA"
                Case 9
                    strDes = "NO GUSTO"
            End Select

            Try
                ' With no column list, values fill AvtMoc_Cve then AvtMoc_Des; for intS 3 the text
                ' is INSERT INTO AvtMoc VALUES ('3','QUEMADO').
                strDatos = "INSERT INTO AvtMoc VALUES (" + PreparaStr(intS.ToString) + "," + PreparaStr(strDes) + ")"
                dapDatos.InsertCommand = New SqlCommand(strDatos, cnnBDAvtMoc)
                ' Actualiza_datosMoc builds and executes its own command from strDatos; the
                ' InsertCommand set on dapDatos is not what runs.
                Actualiza_datosMoc()
            Catch ex As Exception
                Exit Try
            Finally
                dapCdx.Dispose()
                ' Beep sounds once per motive, nine times in all.
                Beep()
            End Try
        Next

        ' The connection is closed only after all nine inserts have been tried.
        cnnBDAvtMoc.Close()
        cnnBDAvtMoc.Dispose()
    End Sub

    ''' <summary>
    ''' Executes strDatos on the already open cnnBDAvtMoc. Its empty Catch discards every error, so
    ''' a failed or duplicate insert leaves no trace and does not change bolError.
    ''' </summary>
    Private Sub Actualiza_datosMoc()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvtMoc)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loops on folio numbers typed into an input box. It combines the fixed fol0 prefix, the folio
    ''' and the fixed fecha text, then derives a number from the folio's third to sixth characters.
    ''' It stops after the folio "999999" has been processed.
    ''' </summary>
    Private Sub Calcular_CodBarra()
        Dim resultT As String
        Dim resul1, resul2, resul3, resul4 As Integer
        Dim xorde1, xtotal1 As String
        Dim xorde2, xorde3, xorde4 As String
        ' fol1's starting value only lets the loop begin, because InputBox replaces it before its
        ' first use.
        Dim fol0 As String = "000"
        Dim fol1 As String = "007895"
        Dim fecha As String = "100914"
        Dim posicion As String = ""

        While fol1 <> "999999"
            ' InputBox returns "" when the user cancels.
            fol1 = InputBox("Folio", "")
            xtotal1 = fol0 + fol1 + fecha
            ' Takes the folio's sixth, fifth, fourth and third characters in that order, so resul1
            ' is the last digit of a six-digit folio.
            xorde1 = Mid(fol1, 6, 1)
            xorde2 = Mid(fol1, 5, 1)
            xorde3 = Mid(fol1, 4, 1)
            xorde4 = Mid(fol1, 3, 1)
            ' CInt throws InvalidCastException for a non-digit or an empty string, for example
            ' after a cancelled input box, and nothing here catches it.
            resul1 = CInt(xorde1)
            resul2 = CInt(xorde2)
            resul3 = CInt(xorde3)
            resul4 = CInt(xorde4)
            ' Multiplication binds first, so only the last two factors are multiplied. For the
            ' folio "007895" the digits are 5, 9, 8 and 7, giving 11 + 39 + 69 × 121 = 8399, which
            ' is stored as the text "8399".
            resultT = (2 * resul1 + 1) + (4 * resul2 + 3) + (8 * resul3 + 5) * (16 * resul4 + 9)
            posicion = resultT.ToString.Trim
            xtotal1 = xtotal1 = xtotal1 & posicion
        End While
    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal for the concatenated statements. Blank or all-space text
    ''' becomes the unquoted keyword NULL; anything else has each apostrophe doubled, is trimmed and
    ''' is wrapped in single quotes. A Nothing argument fails at Trim with NullReferenceException.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        ' For example "  " gives NULL, so the column receives a database NULL rather than an empty
        ' string.
        If strValor.Trim = "" Then Return "NULL"
        ' Doubling apostrophes keeps the value inside its quotes; for example a'b becomes 'a''b'.
        strValor = Replace(strValor, "'", "''")
        ' Trim runs after the replace, so only leading and trailing spaces are removed; for
        ' example " 9 " gives '9'.
        Return "'" + strValor.Trim + "'"
    End Function
End Class
