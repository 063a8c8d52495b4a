' Loads one sale into the sales tables. The operations database name comes from the license, and a
' test connection to it is made first. A fixed sequence of passes follows, each loading a view
' into davPlu or davCta and writing rows through Actualiza_datos2 and the Grabar_ routines. These
' passes share state only through form-level fields: the readers Leer_Cuenta, Leer_Local and
' Leer_Pos fill strPtr, strLocal, strTPos and the amounts just before each write, so they must run
' in that order for every row. Separate routines recompute the charges of open accounts, check
' that the transferred files exist, and restore or delete the "VA" backups.
Imports System.Data.SqlClient

Partial Public Class frmAvt_InstVenta2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second connection to the AvtPos database string, opened by Abrir_Conexiones. Leer_Pos runs
    ''' its readers on it while cnnBDAvt carries the inserts.
    ''' </summary>
    Private cnnBDAvtPos As New SqlConnection
    ''' <summary>
    ''' Holds the SUM queries of Verificar_IepsCalc and Actualiza_Cargo, so the scalar read stays
    ''' apart from the update sent on cnnBDAvt.
    ''' </summary>
    Private cnnBDSum As New SqlConnection
    ''' <summary>
    ''' Connection that Leer_Ptr reads AvtOrd through; it has to be open before that call.
    ''' </summary>
    Private cnnBDImp As New SqlConnection


    Private cmdImp As SqlCommand
    Private dasImp As DataSet
    Private dapImp As New SqlDataAdapter
    Private davImp As DataView
    Private DarImp As SqlDataReader
    Private datImp As DataTable
    Private strImp As String

    Private dapPos As New SqlDataAdapter
    Private cmdPos As SqlCommand
    Private darPos As SqlDataReader

    Private strPos As String

    Private cmdSum As SqlCommand
    Private strSum As String

    Private dapCta As New SqlDataAdapter
    Private dasCta As New DataSet
    Private strCta As String
    Private davCta As New DataView
    Private datCta As DataTable

    Private intMax As Integer
    Private strMensaje As String
    Private strPosb As String
    Private strPosbxxx As String
    Private strSales As String
    Private strSalesxxx As String
    Private strPluToCsv As String
    Private strOrder1 As String

    Private strB10 As String
    Private strB40 As String
    Private intI As Integer
    Private intK As Integer
    Private strLocal As String
    Private strTPos As String
    Private decImp As Decimal
    Private decCarTem As Decimal
    Private dr1 As DataRow
    Private strPtr As String
    Private dblB10 As Double
    Private dblP1 As Double
    Private dblP2 As Double
    Private dblP3 As Double
    Private dblP4 As Double
    Private strMeo As String
    Private strRegX As String
    Private decCarX As Decimal
    Private decIvaX As Decimal
    ''' <summary>
    ''' Set True by Leer_Pos only when AvtPos has a row for strTPos.
    ''' </summary>
    Private bolExistePos As Boolean

    Private strPtrX As String
    Private strTrfX As String
    Private strHcoX As String
    ''' <summary>
    ''' 1 when the test connection to the operations database opened, 0 when it failed.
    ''' </summary>
    Private intCnxOpe As Integer

    ''' <summary>
    ''' Six characters taken from the license vector, from position 19 on; when this is empty the
    ''' database name falls back to modClaveLicencia.
    ''' </summary>
    Private strLicBd As String

    ''' <summary>
    ''' Shared by Grabar_Lineas, Leer_Cuenta and Verificar_IepsCalc; each of them overwrites these
    ''' four values row by row before writing.
    ''' </summary>
    Private decSubCalc As Decimal
    Private decIvaCalc As Decimal
    Private decIepsCalc As Decimal
    Private decDscCalc As Decimal


    ''' <summary>
    ''' Order matters: each pass reads the fields and tables the earlier ones left.
    ''' Verificar_IepsCalc comes after Alta_Plus, so the AvtPlu lines from that pass are present
    ''' when it sums them.
    ''' </summary>
    Private Sub Registrar_Venta()
        Leer_mVecLic()
        Try
            ' A vector shorter than 19 characters gives "" here, so the license key from
            ' modClaveLicencia is used instead.
            strLicBd = Mid(mVecLic, 19, 6).Trim
        Catch mexc As Exception
            strLicBd = ""
        End Try
        If strLicBd = "" Then
            ' With key K and year Y the catalog is "BDOpe_K_Y".
            modstrBDOpe = "BDOpe_" & modClaveLicencia & "_" & modAno
        Else
            modstrBDOpe = "BDOpe_" & strLicBd & "_" & modAno
        End If
        modstrcnnBDOpe = "Data Source=" & mSvrOpe & _
        ";User ID=sa;Password=" & modPswSql & _
        ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE"
        ' The flag is set before the test so that only a failed open turns it to 0.
        intCnxOpe = 1

        ' A non-empty return is the exception message, so any failure to open counts as no
        ' connection. The sale is still registered.
        If PruebaConexion_BDOpe("", "", "") <> "" Then
            intCnxOpe = 0
        End If

        Actualizar_TiposVta()
        Borrar_Venta()
        Alta_CatalogoPlus()
        Alta_Empleados()
        Alta_Clientes()
        Alta_Cuentas()
        Actualizar_Tc()
        Alta_Plus()
        Verificar_IepsCalc()
        Alta_Pagos()
        Alta_TrfCta()
        Alta_TrfPlu()
        Alta_Eys()
        Alta_EysEfe()

        Cursor.Current = Cursors.Default

    End Sub

    '-------------------------------------------------------------------------------------------------------------------------------------------
    ' Altas de la venta: leen las vistas de BDPdv y graban en BDAvt
    '-------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Leer_mVecLic()
        ' El vector de la licencia lo deja el arranque del sistema; sin él queda vacío y se usa modClaveLicencia
        If mVecLic Is Nothing Then mVecLic = ""
    End Sub

    ''' <summary>
    ''' Returns "" on success or the error text. Because of the Finally, the connection is always
    ''' closed again; it only proves the string works. The three parameters are not used.
    ''' </summary>
    Private Function PruebaConexion_BDOpe(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Delete-then-insert for each (Cve, Loc) pair replaces the row. If the view repeats a pair,
    ''' the last row read is the one kept. The INSERT lists no columns, so its four values follow
    ''' AvtTip's column order.
    ''' </summary>
    Private Sub Actualizar_TiposVta()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwTip "
        Cargar_Plus()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        For intI = 0 To davPlu.Count - 1
            strCve = Campo(davPlu(intI), "aCve")
            strLocal = Campo(davPlu(intI), "aLoc")
            strDatos = "DELETE FROM AvtTip WHERE AvtTip_Cve = @Cve AND AvtTip_Loc = @Loc"
            Actualiza_datos2("@Cve", strCve, "@Loc", strLocal)
            strDatos = "INSERT INTO AvtTip VALUES (@Cve, @Loc, @Cla, @Des)"
            Actualiza_datos2("@Cve", strCve, "@Loc", strLocal, "@Cla", Campo(davPlu(intI), "aCla"), "@Des", Campo(davPlu(intI), "aDes"))
        Next intI
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    ''' <summary>
    ''' Both connections point at the same database string: cnnBDEmp for the employee routines and
    ''' cnnBDAvt for the writes.
    ''' </summary>
    Private Sub Alta_Empleados()
        PBar1.PerformStep()
        Cargar_Emps()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cnnBDEmp.ConnectionString = modstrcnnBDAvt
        cnnBDEmp.Open()
        For intI = 0 To davEmp.Count - 1
            strCve = Campo(davEmp(intI), "aCve")
            strNol = EliminaComillas(Campo(davEmp(intI), "aNom"))
            strNoc = EliminaComillas(Campo(davEmp(intI), "aNomC"))
            strAut = "0"
            strStaCat = "0"
            Leer_Emp()
            ' String comparison, not numeric: "0042" and "5" pass, while "", "0000" and a key
            ' starting with a letter fail. Leer_Emp still runs for rows that are not saved.
            If strCve >= "0001" And strCve <= "9999" Then
                Grabar_Emp()
            End If
        Next intI
        cnnBDEmp.Close()
        cnnBDEmp.Dispose()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    ''' <summary>
    ''' For each account, Leer_Cuenta fills the shared fields and Leer_Local adds the location from
    ''' AvtPos. Then Grabar_Cta writes them. The reader for AvtPos needs Abrir_Conexiones first.
    ''' </summary>
    Private Sub Alta_Cuentas()
        PBar1.PerformStep()
        Cargar_Ctas()
        Abrir_Conexiones()
        For intI = 0 To davCta.Count - 1
            Leer_Cuenta(davCta(intI))
            Leer_Local(davCta(intI))
            Grabar_Cta()
        Next intI
        Cerrar_Conexiones()
    End Sub

    Private Sub Actualizar_Tc()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwPrm "
        Cargar_Plus()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        For intI = 0 To davPlu.Count - 1
            ' Every row updates the same AvtPrm row, keyed by strClavePrm and not by the view row.
            ' With rows Tc 18 and then 19, the stored value ends as 19.
            strDatos = "UPDATE AvtPrm SET AvtPrm_Tc = @Tc WHERE AvtPrm_Cve = @Cve"
            Actualiza_datos2("@Tc", Importe(davPlu(intI), "aTc"), "@Cve", strClavePrm)
        Next intI
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    Private Sub Alta_Plus()
        PBar1.PerformStep()
        Cargar_Ctas()                                                   ' Grabar_Plus toma de las cuentas el cambio de los certificados
        strPlu = "SELECT * FROM vwPlus "
        Cargar_Plus()
        Grabar_Lineas()
    End Sub

    Private Sub Alta_Pagos()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwPag "
        Cargar_Plus()
        Grabar_Lineas()
    End Sub

    Private Sub Alta_EysEfe()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwEfe "
        Cargar_Plus()
        Grabar_Lineas()
    End Sub

    ''' <summary>
    ''' Graba en AvtPlus cada renglón de davPlu, en AvtPlu los que no están cancelados y en AvtVod los cancelados.
    ''' </summary>
    Private Sub Grabar_Lineas()
        ' Each row is read in full into the shared fields first, because Grabar_Plus and then
        ' Grabar_Plu or Grabar_Vod take their values from them. A missing column gives "" or 0.
        Abrir_Conexiones()
        For intI = 0 To davPlu.Count - 1
            strPlux = Campo(davPlu(intI), "aPlu")
            strHor = Campo(davPlu(intI), "aHor")
            strCta = Campo(davPlu(intI), "aCta")
            strNot = Campo(davPlu(intI), "aNot")
            strQty = Campo(davPlu(intI), "aQty")
            strVod = Campo(davPlu(intI), "aVod")
            strNoc = Campo(davPlu(intI), "aNoc")
            strNolPlu = Campo(davPlu(intI), "aNol")
            decCan = Importe(davPlu(intI), "aCan")
            decImp = Importe(davPlu(intI), "aImp")
            decDes = Importe(davPlu(intI), "aDes")
            decPro = Importe(davPlu(intI), "aPro")
            strMea = Campo(davPlu(intI), "aMea")
            strMeo = Campo(davPlu(intI), "aMeo")
            strGer = Campo(davPlu(intI), "aGer")
            ' aCon and aPtr are padded to five digits, so "42" is stored as "00042".
            strRcd = Apuntador(Campo(davPlu(intI), "aCon"))
            strPtr = Apuntador(Campo(davPlu(intI), "aPtr"))
            strGteCanc = Campo(davPlu(intI), "aCancel")
            decDscPlu = Importe(davPlu(intI), "aDscPlu")
            strAutDsc = Campo(davPlu(intI), "aAutDsc")
            strCveSku = Campo(davPlu(intI), "aSku")
            decSubCalc = Importe(davPlu(intI), "aSubCalc")
            decIvaCalc = Importe(davPlu(intI), "aIvaCalc")
            decIepsCalc = Importe(davPlu(intI), "aIepsCalc")
            decDscCalc = Importe(davPlu(intI), "aDscCalc")
            decCto = Importe(davPlu(intI), "aCto")
            Leer_Local(davPlu(intI))
            Grabar_Plus()
            ' Only the exact value "V" takes the void branch; "", "v" or any other mark goes to
            ' Grabar_Plu.
            If strVod <> "V" Then
                Grabar_Plu()
            Else
                Grabar_Vod()
            End If
        Next intI
        Cerrar_Conexiones()
    End Sub

    Private Sub Alta_TrfCta()
        PBar1.PerformStep()
        Cargar_Ctas()
        strPlu = "SELECT * FROM vwTrf "
        Cargar_Plus()
        Abrir_Conexiones()
        For intI = 0 To davPlu.Count - 1
            ' La cuenta transferida con los datos de su cuenta de origen
            For intJ = 0 To davCta.Count - 1
                If Campo(davCta(intJ), "aCon") = Campo(davPlu(intI), "aPtr") Then
                    Leer_Cuenta(davCta(intJ))
                End If
            Next intJ
            ' These overrides come after Leer_Cuenta, so time, waiter, target account and amount
            ' are the transfer's own. strTrf is forced to "A" whatever the origin account held.
            strHor = Campo(davPlu(intI), "aHor")
            strMeo = Campo(davPlu(intI), "aMeo")
            strCt2 = Campo(davPlu(intI), "aCt2")
            strTrf = "A"
            decImp = Importe(davPlu(intI), "aImp")
            Leer_Local(davPlu(intI))
            Grabar_TrfCta()
        Next intI
        Cerrar_Conexiones()
    End Sub

    Private Sub Alta_TrfPlu()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwTrfPlu "
        Cargar_Plus()
        Abrir_Conexiones()
        For intI = 0 To davPlu.Count - 1
            ' Leer_Local runs before the parameter list is built, because @Pos and @Loc take
            ' strTPos and strLocal as it sets them.
            Leer_Local(davPlu(intI))
            ' Thirteen positional values; their order has to match AvtPlt's columns.
            strDatos = "INSERT INTO AvtPlt VALUES (@Hor, @Cta, @Ct2, @Men, @Mre, @Plu, @Pos, @Not, @Can, @Imp, @Ptr, @Rcd, @Loc)"
            Actualiza_datos2("@Hor", Campo(davPlu(intI), "aHor"), "@Cta", Campo(davPlu(intI), "aCta"), "@Ct2", Campo(davPlu(intI), "aCt2"), _
                             "@Men", Campo(davPlu(intI), "aMea"), "@Mre", Campo(davPlu(intI), "aMeo"), "@Plu", Campo(davPlu(intI), "aPlu"), _
                             "@Pos", strTPos, "@Not", Campo(davPlu(intI), "aNot"), "@Can", Importe(davPlu(intI), "aCan"), "@Imp", Importe(davPlu(intI), "aImp"), _
                             "@Ptr", Apuntador(Campo(davPlu(intI), "aPtr")), "@Rcd", Apuntador(Campo(davPlu(intI), "aCon")), "@Loc", strLocal)
        Next intI
        Cerrar_Conexiones()
    End Sub

    Private Sub Alta_Eys()
        PBar1.PerformStep()
        strPlu = "SELECT * FROM vwEys "
        Cargar_Plus()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        For intI = 0 To davPlu.Count - 1
            ' El día es el número de día del año de la venta
            strDatos = "INSERT INTO AvtEys VALUES (@Cve, @Dia, @Pue, @Hen, @Hsa, @Htr, @Loc)"
            ' intDia is padded to three digits: 5 becomes "005", 123 stays "123". The location is
            ' the raw aLoc, without the AvtPos lookup or the range check of Leer_Local.
            Actualiza_datos2("@Cve", Campo(davPlu(intI), "aCve"), "@Dia", Format(intDia, "000"), "@Pue", Campo(davPlu(intI), "aPue"), _
                             "@Hen", Campo(davPlu(intI), "aHen"), "@Hsa", Campo(davPlu(intI), "aHsa"), "@Htr", Campo(davPlu(intI), "aHtr"), "@Loc", Campo(davPlu(intI), "aLoc"))
        Next intI
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    Private Sub Leer_Cuenta(ByVal drvCta As DataRowView)
        ' strRcd and strPtr both get the padded aCon of the account.
        strPtr = Apuntador(Campo(drvCta, "aCon"))
        strRcd = strPtr
        strHor = Campo(drvCta, "aHor")
        strCta = Campo(drvCta, "aCta")
        strNot = Campo(drvCta, "aNot")
        ' CInt rounds to the nearest even integer, so a period of 2.5 becomes 2. A null gives 0.
        intPer = CInt(Importe(drvCta, "aPer"))
        strNma = Campo(drvCta, "aNma")
        strMea = Campo(drvCta, "aMea")
        strMet = Campo(drvCta, "aMet")
        strCla = Campo(drvCta, "aCla")
        decCar = Importe(drvCta, "aCar")
        decIva = Importe(drvCta, "aIva")
        decCob = Importe(drvCta, "aCob")
        decCam = Importe(drvCta, "aCam")
        strCli = Campo(drvCta, "aCli")
        strPen = Campo(drvCta, "aPen")
        strCaj = Campo(drvCta, "aCaj")
        strFol = Campo(drvCta, "aFol")
        strHco = Campo(drvCta, "aHco")
        strTrf = Campo(drvCta, "aTrf")
        strCt2 = Campo(drvCta, "aCt2")
        intTip = CInt(Importe(drvCta, "aTip"))
        decSubCalc = Importe(drvCta, "aSubCalc")
        decIvaCalc = Importe(drvCta, "aIvaCalc")
        decIepsCalc = Importe(drvCta, "aIepsCalc")
        decDscCalc = Importe(drvCta, "aDscCalc")
    End Sub

    ''' <summary>
    ''' La localización del renglón, o la de su terminal en AvtPos; fuera de rango es la 1.
    ''' </summary>
    Private Sub Leer_Local(ByVal drv As DataRowView)
        ' Leer_Pos may replace this with the location stored for the terminal, so the row's aLoc
        ' only stands when AvtPos has no row for it.
        strLocal = Campo(drv, "aLoc")
        strTPos = Campo(drv, "aPos")
        Leer_Pos()
        ' Ordinal string check. "", "V" and lowercase "a" all fall to "1", while "A" and "10" stay
        ' as they are.
        If strLocal < "1" Or strLocal > "U" Then
            strLocal = "1"
        End If
    End Sub

    ''' <summary>
    ''' Any failure, including a column the view does not have, gives "". A DBNull also comes out as
    ''' "".
    ''' </summary>
    Private Function Campo(ByVal drv As DataRowView, ByVal strCol As String) As String
        Try
            Return drv(strCol).ToString.Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' A null, a missing column or text that is not a number all give 0, so such rows are written
    ''' with zero amounts.
    ''' </summary>
    Private Function Importe(ByVal drv As DataRowView, ByVal strCol As String) As Decimal
        Try
            Return CDec(drv(strCol))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' La clave del POS a cinco dígitos, como en Verificar_IepsCalc: 42 es "00042".
    ''' </summary>
    Private Function Apuntador(ByVal strCon As String) As String
        ' Keeps an empty key empty; without this check it would become "00000".
        If strCon = "" Then Return ""
        Return StrDup(5 - Len(strCon), "0") & strCon
    End Function

    ''' <summary>
    ''' Must be paired with Cerrar_Conexiones. Both connections open the same database: one for
    ''' writes, one for the AvtPos readers.
    ''' </summary>
    Private Sub Abrir_Conexiones()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cnnBDAvtPos.ConnectionString = modstrcnnBDAvt
        cnnBDAvtPos.Open()
    End Sub

    Private Sub Cerrar_Conexiones()
        cnnBDAvtPos.Close()
        cnnBDAvtPos.Dispose()
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
    End Sub

    ''' <summary>
    ''' Ejecuta strDatos en cnnBDAvt, ya abierta; los valores de sus @ van en pares nombre, valor.
    ''' </summary>
    Private Sub Actualiza_datos2(ByVal ParamArray prmDatos() As Object)
        ' Runs strDatos on cnnBDAvt, which must already be open. Errors are never rethrown, so a
        ' failing row does not stop the loop that called it.
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            ' Items are taken in pairs (name, value). With an odd count the last item is ignored:
            ' with 5 items only indexes 0 to 3 are used. With no items the SQL runs as written.
            For intP As Integer = 0 To prmDatos.Length - 2 Step 2
                ' AddWithValue takes the SQL type from the value, so Campo results go in as
                ' strings and Importe results as decimals.
                cmdDatos.Parameters.AddWithValue(CStr(prmDatos(intP)), prmDatos(intP + 1))
            Next
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' mMet 0 shows the error, 1 or 2 logs the statement and the exception, and any other
            ' value drops it silently.
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2
                    strMsgLog = "Actualiza_datos2 - " & strDatos & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever is in strDatos with no parameters.
    ''' </summary>
    Private Sub Actualiza_datosEmp()
        Actualiza_datos2()
    End Sub

    ''' <summary>
    ''' Same as Actualiza_datosEmp: strDatos runs with no parameters.
    ''' </summary>
    Private Sub Actualiza_datosCat()
        Actualiza_datos2()
    End Sub

    ''' <summary>
    ''' For each account whose IepsCalc came as 0, it sums the IepsCalc of its AvtPlu lines and
    ''' stores the total in AvtCta. A sum of zero or less, or a failed sum, leaves the account
    ''' unchanged.
    ''' </summary>
    Private Sub Verificar_IepsCalc()
        PBar1.PerformStep()
        Cargar_Ctas()
        cnnBDAvt.ConnectionString = modstrcnnBDAvt
        cnnBDAvt.Open()
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        intK = 0
        For intI = 0 To davCta.Count - 1
            Try
                strPtr = davCta(intI)("aCon").ToString
                ' Unlike Apuntador, a null or empty aCon becomes "00000" here, because "" is
                ' padded too.
                strPtr = StrDup(5 - Len(strPtr), "0") & strPtr
            Catch mexc As Exception
                strPtr = ""
            End Try
            ' Sub, IVA and discount are read into the shared fields, but only decIepsCalc decides
            ' anything in this loop.
            Try
                decSubCalc = CDec(davCta(intI)("aSubCalc"))
            Catch mexc As Exception
                decSubCalc = 0
            End Try
            Try
                decIvaCalc = CDec(davCta(intI)("aIvaCalc"))
            Catch mexc As Exception
                decIvaCalc = 0
            End Try
            Try
                decDscCalc = CDec(davCta(intI)("aDscCalc"))
            Catch mexc As Exception
                decDscCalc = 0
            End Try
            Try
                decIepsCalc = CDec(davCta(intI)("aIepsCalc"))
            Catch mexc As Exception
                decIepsCalc = 0
            End Try

            If decIepsCalc = 0 Then
                ' SUM returns NULL when no line has this pointer, which is taken as 0.
                strSum = "SELECT SUM(AvtPlu_IepsCalc) FROM  AvtPlu WHERE AvtPlu_Ptr = " & PreparaStr(strPtr)
                cmdSum = New SqlCommand(strSum, cnnBDSum)
                Try
                    Dim obj As Object
                    obj = cmdSum.ExecuteScalar()
                    If IsDBNull(obj) Then
                        decIepsCalc = 0
                    Else
                        decIepsCalc = CDec(obj)
                    End If
                Catch mexc As Exception
                    decIepsCalc = 0
                End Try
                If decIepsCalc > 0 Then
                    strAvt = "UPDATE AvtCta SET AvtCta_IepsCalc = " & PreparaStr(decIepsCalc) & " WHERE AvtCta_Ptr = " & PreparaStr(strPtr)
                    ' The command set here is not the one executed; the update goes through
                    ' Actualiza_datos2 on cnnBDAvt with strDatos and no parameters.
                    dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
                    strDatos = strAvt
                    Actualiza_datos2()
                End If
            End If
            ' Counts the rows processed; nothing in this loop reads it.
            intK = intK + 1
        Next intI
        cnnBDAvt.Close()
        cnnBDAvt.Dispose()
        cnnBDSum.Close()
        cnnBDSum.Dispose()
    End Sub


    ''' <summary>
    ''' Needs cnnBDAvtPos open. strLocal is changed only when a row exists, so otherwise it keeps
    ''' the aLoc set by Leer_Local.
    ''' </summary>
    Private Sub Leer_Pos()
        Try
            bolExistePos = False
            strPos = "SELECT * FROM AvtPos WHERE AvtPos_Cve = " & PreparaStr(strTPos)
            cmdPos = New SqlCommand(strPos, cnnBDAvtPos)
            dapPos.SelectCommand = New SqlCommand(strPos, cnnBDAvtPos)
            darPos = cmdPos.ExecuteReader()
            If darPos.HasRows Then
                If darPos.Read Then
                    Try
                        ' The location is the third column of the first matching row. A null or
                        ' non-text value falls to the catch.
                        strLocal = darPos.GetString(2).Trim
                    Catch ex As Exception
                        ' The integer 1 is converted to the string "1".
                        strLocal = 1
                    End Try
                    bolExistePos = True
                End If
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Leer_Pos - " & strPos & " - " + ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdPos.Dispose()
            dapPos.Dispose()
            ' Closing the reader frees the connection for the next Leer_Pos, since a connection
            ' allows only one open reader at a time.
            If darPos IsNot Nothing Then darPos.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Exhibe_Ctas replaces davCta with the AvtCta rows. Each row then takes one progress step and
    ''' may have its charge recomputed.
    ''' </summary>
    Private Sub Reg_CtaAbi()
        Exhibe_Ctas()
        intMax = davCta.Count
        Parametros_ProgressBar()

        If davCta.Count > 0 Then
            For intI = 0 To davCta.Count - 1
                PBar1.PerformStep()
                ' The row index is moved to the grid and then read back, so the view is indexed by
                ' the same number as intI.
                grdCta.CurrentRowIndex = intI

                Try
                    ' A null register key cannot be assigned to a String; it falls to the catch
                    ' and becomes "".
                    strRegX = davCta(grdCta.CurrentRowIndex)("aReg")
                Catch mexc As Exception
                    strRegX = ""
                End Try

                Try
                    decCarX = CDec(davCta(grdCta.CurrentRowIndex)("aCar"))
                Catch mexc As Exception
                    decCarX = 0
                End Try

                Try
                    decIvaX = CDec(davCta(grdCta.CurrentRowIndex)("aIva"))
                Catch mexc As Exception
                    decIvaX = 0
                End Try

                Try
                    strPtrX = davCta(grdCta.CurrentRowIndex)("aPtr")
                Catch mexc As Exception
                    strPtrX = ""
                End Try

                Try
                    strTrfX = davCta(grdCta.CurrentRowIndex)("aTrf")
                Catch mexc As Exception
                    strTrfX = ""
                End Try

                Try
                    strHcoX = davCta(grdCta.CurrentRowIndex)("aHco")
                Catch mexc As Exception
                    strHcoX = ""
                End Try

                ' And binds tighter than Or: (charge 0 and no pointer) or a transfer marked "A".
                ' Charge 150 with transfer "A" is recomputed. Charge 150 with pointer "00042" goes
                ' to the Hco check.
                If decCarX = 0 And strPtrX = "" Or strTrfX = "A" Then
                    Actualiza_Cargo()
                Else
                    Try
                        ' Only an Hco starting with lowercase "t" skips the recompute. An empty
                        ' Hco gives "" here and is recomputed.
                        If Mid(strHcoX, 1, 1) <> "t" Then
                            Actualiza_Cargo()
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next intI
            PBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The new charge is the sum of the account's avtPlus amounts, found by its register key,
    ''' leaving out voided lines and PLUs whose code starts with "9".
    ''' </summary>
    Private Sub Actualiza_Cargo()
        decCarTem = 0
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' Under SQL null logic, NOT with a NULL comparison is never true. So lines whose Vod or
        ' Plu is NULL are also left out of the sum.
        strSum = "SELECT SUM(avtPlus_Imp) FROM avtPlus WHERE avtPlus_Ptr = " & PreparaStr(strRegX) & " AND NOT avtPlus_Vod = " & PreparaStr("V") & " AND NOT substring(AvtPlus_Plu,1,1) = " & PreparaStr("9")
        cmdSum = New SqlCommand(strSum, cnnBDSum)
        Try
            Dim obj As Object
            obj = cmdSum.ExecuteScalar()
            If IsDBNull(obj) Then
                decCarX = 0
            Else
                decCarX = CDec(obj)
            End If
        Catch mexc As Exception
            cnnBDSum.Close()
            cnnBDSum.Dispose()
            Exit Sub
        End Try
        cnnBDSum.Close()
        cnnBDSum.Dispose()
        ' A zero sum deletes the account row, and so does a NULL sum. A failed query leaves the
        ' account row as it is.
        If decCarX = 0 Then
            strAvt = "DELETE FROM avtCta  WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        Else
            strAvt = "UPDATE avtCta SET AvtCta_Car = " & PreparaStr(decCarX) & " WHERE AvtCta_Reg = " & PreparaStr(strRegX)
            dapAvt.UpdateCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Actualiza_datos()
        End If

    End Sub


    ''' <summary>
    ''' The aliases are the column names Reg_CtaAbi reads. Fill brings all rows in before the
    ''' connection closes, so the view stays usable afterwards.
    ''' </summary>
    Private Sub Exhibe_Ctas()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strCta = "SELECT AvtCta_Reg AS aReg, AvtCta_Car AS aCar, AvtCta_Iva AS aIva, AvtCta_Ptr AS aPtr, AvtCta_Hco AS aHco, AvtCta_Trf AS aTrf FROM AvtCta"

            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvt)
            dasCta = New DataSet()
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta IsNot Nothing Then
                davCta = New DataView()
                davCta = dasCta.Tables("tabCta").DefaultView
                grdCta.DataSource = davCta
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Exhibe_Ctas - " & strCta & " - " + ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only the first AvtOrd row for strPtr counts; its third column goes to strMeo. With no row,
    ''' strMeo keeps its previous value.
    ''' </summary>
    Private Sub Leer_Ptr()
        Try
            strImp = "SELECT * FROM AvtOrd WHERE AvtOrd_Rcd = " & PreparaStr(strPtr)
            cmdImp = New SqlCommand(strImp, cnnBDImp)
            dapImp.SelectCommand = New SqlCommand(strImp, cnnBDImp)
            DarImp = cmdImp.ExecuteReader()
            If DarImp.HasRows Then
                If DarImp.Read Then
                    Try
                        strMeo = DarImp.GetString(2)
                    Catch ex As Exception
                        strMeo = ""
                    End Try

                End If
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Leer_Ptr - " & strImp & " - " + ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdImp.Dispose()
            dapImp.Dispose()
            If DarImp IsNot Nothing Then DarImp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sums aImp over the vwOrd rows for strPtr with status "A". Fill opens and closes cnnBDAvt
    ''' itself if it is closed.
    ''' </summary>
    Private Sub Calcular_DecImp()

        Try
            strImp = "SELECT * FROM vwOrd WHERE aPtr = " & PreparaStr(strPtr) & " AND aSta = " & PreparaStr("A")
            dapImp.SelectCommand = New SqlCommand(strImp, cnnBDAvt)
            dasImp = New DataSet()
            dapImp.Fill(dasImp, "tabImp")
            datImp = dasImp.Tables("tabImp")
            If dasImp IsNot Nothing Then
                davImp = New DataView()
                davImp = dasImp.Tables("tabImp").DefaultView
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2
                    strMsgLog = "Calcular_DecImp - " & strImp & " - " + ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapImp.Dispose()
            dasImp.Dispose()
        End Try

        decImp = 0

        ' The view is the table's unsorted default view, so index intK names the same row in both.
        ' A row whose aImp does not convert is reported and left out; the rest still add up.
        For intK = 0 To davImp.Count - 1
            Try

                dr1 = dasImp.Tables("tabImp").Rows(intK)
                decImp = decImp + CDec(dr1("aImp"))


            Catch ex As Exception

                Select Case mMet
                    Case 0
                        MessageBox.Show(ex.Message.ToString)
                    Case 1, 2
                        strMsgLog = "Calcular_DecImp - " + ex.ToString
                        Grabar_ErrLog()
                End Select
            End Try
        Next intK


    End Sub
    ''' <summary>
    ''' Reads the four characters of strB40 as base-40 digits, most significant first, and gives a
    ''' six-digit decimal string.
    ''' </summary>
    Private Sub Convertir_Base40_a_Base10()

        ' Each digit is its character code minus 48, so "0" to "9" give 0 to 9 and later
        ' characters give 10 and up.
        dblP4 = Asc(Mid(strB40, 1, 1)) - 48
        dblP3 = Asc(Mid(strB40, 2, 1)) - 48
        dblP2 = Asc(Mid(strB40, 3, 1)) - 48
        dblP1 = Asc(Mid(strB40, 4, 1)) - 48

        ' "0012" gives 1×40 + 2 = 42, so "000042". "1000" gives 64000, so "064000".
        dblB10 = dblP1 * (40 ^ 0) + dblP2 * (40 ^ 1) + dblP3 * (40 ^ 2) + dblP4 * (40 ^ 3)
        strB10 = dblB10

        Try
            ' A result of more than six digits cannot be padded; it falls to the catch and gives
            ' "".
            strB10 = StrDup(6 - Len(strB10), "0") & strB10
        Catch ex As Exception
            strB10 = ""
        End Try

    End Sub


    ''' <summary>
    ''' The names are resolved against mstrPathAvt. The first missing file stops the check and sets
    ''' the error text.
    ''' </summary>
    Private Function Valida_archivosTransf() As Boolean
        strMensaje = "Archivos transferidos correctamente..."
        ChDir(mstrPathAvt)

        If Dir(strOrder1, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPosb, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPosbxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strSales, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strSalesxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivos..."
            Return False
        End If
        If Dir(strPluToCsv, FileAttribute.Normal) = "" Then
            strMensaje = "Error al transferir archivo..."
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Unlike Valida_archivosTransf, strPluToCsv is not checked here, and each message names the
    ''' missing file.
    ''' </summary>
    Private Function Valida_archivosTrfAvt() As Boolean
        strMensaje = "Archivos instalados correctamente..."
        ChDir(mstrPathAvt)

        If Dir(strOrder1, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strOrder1
            Return False
        End If
        If Dir(strPosb, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strPosb
            Return False
        End If
        If Dir(strPosbxxx, FileAttribute.Normal) = "" Then
            strMensaje = "Error al instalar venta..." & strPosbxxx
            Return False
        End If

        ' The two sales files are required only when the eighth character of modVecAvt is "0".
        If Mid(modVecAvt, 8, 1) = "0" Then
            If Dir(strSales, FileAttribute.Normal) = "" Then
                strMensaje = "Error al instalar venta..." & strSales
                Return False
            End If
            If Dir(strSalesxxx, FileAttribute.Normal) = "" Then
                strMensaje = "Error al instalar venta..." & strSalesxxx
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Each "VA" backup overwrites its current file on its own. A missing backup leaves that file
    ''' unchanged, and the backups are deleted afterwards, so a restore can run only once. A backup
    ''' that exists but could not be copied back keeps every backup, so the restore can run again.
    ''' </summary>
    Private Sub Restaura_ventaAnterior()
        ' Becomes True only when a copy fails while its backup is still present.
        Dim bolErrRestaura As Boolean = False
        ChDir(mstrPathAvt)

        Try
            FileCopy("VA" & strPosb, strPosb)
        Catch ex As Exception
            If Dir("VA" & strPosb, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        Try
            FileCopy("VA" & strPosbxxx, strPosbxxx)
        Catch ex As Exception
            If Dir("VA" & strPosbxxx, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        Try
            FileCopy("VA" & strSales, strSales)
        Catch ex As Exception
            If Dir("VA" & strSales, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        Try
            FileCopy("VA" & strSalesxxx, strSalesxxx)
        Catch ex As Exception
            If Dir("VA" & strSalesxxx, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        Try
            FileCopy("VA" & strOrder1, strOrder1)
        Catch ex As Exception
            If Dir("VA" & strOrder1, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        Try
            FileCopy("VA" & strPluToCsv, strPluToCsv)
        Catch ex As Exception
            If Dir("VA" & strPluToCsv, FileAttribute.Normal) <> "" Then bolErrRestaura = True
        End Try

        If Not bolErrRestaura Then Borra_archivosVentaAnterior()

    End Sub

    ''' <summary>
    ''' Each delete stands alone, so a missing backup or a failed delete does not stop the others.
    ''' </summary>
    Private Sub Borra_archivosVentaAnterior()
        ChDir(mstrPathAvt)

        Try
            Kill("VA" & strPosb)
        Catch ex As Exception
        End Try

        Try
            Kill("VA" & strPosbxxx)
        Catch ex As Exception
        End Try

        Try
            Kill("VA" & strSales)
        Catch ex As Exception
        End Try

        Try
            Kill("VA" & strSalesxxx)
        Catch ex As Exception
        End Try

        Try
            Kill("VA" & strOrder1)
        Catch ex As Exception
        End Try

        Try
            Kill("VA" & strPluToCsv)
        Catch ex As Exception
        End Try

    End Sub


End Class
