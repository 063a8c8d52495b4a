' Sets up the main menu form's startup and housekeeping work. It reads the AvtPrm parameter row
' into module-level settings, builds and tests connection strings for the BDSeg, BDAvt and BDCnt
' catalogs, fills the ctrlMenu array with menu items, and saves a value to a random-access file.
' Two timers animate the logo: Timer2 counts ticks and periodically enables Timer1. Timer1 then
' redraws PicLogoF's image into PicLogo, rotated one more degree on each tick, until it has made a
' full turn. Leer_Parametros and the connection tests read connection strings that Define_conexion
' builds.
Imports System.Data.SqlClient

Namespace RepVtaEmp
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the AvtPrm row whose AvtPrm_Cve equals strClave into module fields, and sets
    ''' bolExisteRegistro to True only when a row was read. Columns are taken by ordinal (7 to 25),
    ''' so the column order of AvtPrm must stay as it is. Each read sits in its own Try, so a NULL
    ''' or wrongly typed column falls back to a default for that field alone and the rest still
    ''' load. Any other failure is shown in a message box.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            ' If(CObj(strClave), DBNull.Value) sends a database NULL when the variable is Nothing.
            ' Every parameter in this class follows the same pattern.
            cmdAvt.Parameters.AddWithValue("@Cve", If(CObj(strClave), DBNull.Value))
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand.Parameters.AddWithValue("@Cve", If(CObj(strClave), DBNull.Value))
            darAvt = cmdAvt.ExecuteReader

            ' Only the first matching row is used; any further rows are ignored.
            If darAvt.HasRows() Then
                If darAvt.Read() Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
                        ' GetString throws on a NULL column, and that is what routes each field to
                        ' its default, here a run of 30 zero characters.
                        modVecAvt = StrDup(30, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch ex As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9)
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10)
                    Catch ex As Exception
                        modPathUrl = ""
                    End Try
                    Try
                        modVecSup = darAvt.GetString(11)
                    Catch ex As Exception
                        modVecSup = ""
                    End Try
                    Try
                        modVecTit = darAvt.GetString(12)
                    Catch ex As Exception
                        modVecTit = ""
                    End Try
                    Try
                        modDatVenta = darAvt.GetDateTime(13)
                    Catch ex As Exception
                        ' A missing sale date falls back to today, with the time part cleared.
                        modDatVenta = Today.Date
                    End Try
                    Leer_Loc()
                    ' Joins the two values with three spaces, e.g. "City " and " ABC" become "City
                    ' ABC", then empties modRfc0, so later code finds both values in modCiu0 only.
                    modCiu0 = modCiu0.Trim & "   " & modRfc0.Trim
                    modRfc0 = ""
                    Try
                        modDecIvaLoc = darAvt.GetDecimal(14)
                    Catch ex As Exception
                        modDecIvaLoc = 0
                    End Try
                    Try
                        modIvaLoc = (darAvt.GetString(15)).Trim
                    Catch ex As Exception
                        modIvaLoc = "0"
                    End Try
                    Try
                        modDecIvaPc = darAvt.GetDecimal(16)
                    Catch ex As Exception
                        modDecIvaPc = 0
                    End Try
                    Try
                        modIvaPc = (darAvt.GetString(17)).Trim
                    Catch ex As Exception
                        modIvaPc = "0"
                    End Try

                    Try
                        mSvrSmtp = darAvt.GetString(18).Trim
                    Catch ex As Exception
                        ' The mail settings keep string defaults when their column cannot be read;
                        ' the security flag falls back to "0" and the port to "587".
                        mSvrSmtp = "smtp.live.com"
                    End Try

                    Try
                        mCveSmtp = darAvt.GetString(19).Trim
                    Catch ex As Exception
                        mCveSmtp = ""
                    End Try
                    Try
                        mSegSmtp = darAvt.GetString(20).Trim
                    Catch ex As Exception
                        mSegSmtp = "0"
                    End Try
                    Try
                        mPtoSmtp = darAvt.GetString(21).Trim
                    Catch ex As Exception
                        mPtoSmtp = "587"
                    End Try

                    Try
                        mDeEmi = darAvt.GetString(22).Trim
                    Catch ex As Exception
                        mDeEmi = ""
                    End Try
                    Try
                        mPswEmi = darAvt.GetString(23).Trim
                    Catch ex As Exception
                        mPswEmi = ""
                    End Try
                    Try
                        mAsuEmi = darAvt.GetString(24).Trim
                    Catch ex As Exception
                        mAsuEmi = ""
                    End Try
                    Try
                        mMsgEmi = darAvt.GetString(25).Trim
                    Catch ex As Exception
                        mMsgEmi = ""
                    End Try

                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleanup runs whether or not a row was found. The reader is closed before its
            ' connection, and the connection is disposed, which is why each routine sets
            ' ConnectionString again before Open.
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws PicLogoF's image rotated by intIr degrees into PicLogo, then advances intIr by one.
    ''' After the 360th degree Timer1 stops and intIr returns to 1, so one run of Timer1 is one full
    ''' turn. The angle passes through strRota as text, and Single.Parse turns it back into a
    ''' number.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim bmOriginal As Bitmap, bmTransformado As Bitmap
        Dim ptsImage() As Point
        Dim fltAngulo, fltSin, fltCos As Single, fltXcent, fltYcent As Single

        Dim nx As Single, ny As Single, xmin As Single, ymin As Single
        Dim i As Long
        Dim gr As Graphics
        Dim intAncho, intAlto As Single

        strRota = intIr
        intIr = intIr + 1

        bmOriginal = New Bitmap(PicLogoF.Image)
        intAncho = bmOriginal.Width
        intAlto = bmOriginal.Height

        ' The four corners of the source image, in the order upper-left, upper-right, lower-left,
        ' lower-right.
        ReDim ptsImage(3)
        ptsImage(0) = New Point(0, 0)
        ptsImage(1) = New Point(intAncho, 0)
        ptsImage(2) = New Point(0, intAlto)
        ptsImage(3) = New Point(intAncho, intAlto)

        'Trasladar el origen al centro de la imagen
        fltXcent = intAncho / 2
        fltYcent = intAlto / 2
        For i = 0 To 3
            ' Point holds integers, so the half-size is rounded to whole pixels on assignment; an
            ' odd width leaves the corners off-center by less than a pixel.
            ptsImage(i).X -= fltXcent
            ptsImage(i).Y -= fltYcent
        Next i

        fltAngulo = (Single.Parse(strRota) * Math.PI / 180)
        fltSin = Math.Sin(fltAngulo)
        fltCos = Math.Cos(fltAngulo)

        'Rotar los puntos de las esquinas
        For i = 0 To 3
            nx = ptsImage(i).X
            ny = ptsImage(i).Y
            ' Standard 2-D rotation. E.g. at 90 degrees sin is 1 and cos is 0, so for a 100x50
            ' image the corners (-50,-25), (50,-25), (-50,25), (50,25) become (-25,50), (-25,-50),
            ' (25,50), (25,-50).
            ptsImage(i).X = nx * fltCos + ny * fltSin
            ptsImage(i).Y = -nx * fltSin + ny * fltCos
        Next i

        'Encontrar las coordenadas X y Y mínimas
        xmin = ptsImage(0).X
        ymin = ptsImage(0).Y

        For i = 1 To 3
            If xmin > ptsImage(i).X Then xmin = ptsImage(i).X
            If ymin > ptsImage(i).Y Then ymin = ptsImage(i).Y
        Next i

        'Transladar los puntos a coordenadas enteras positivas
        For i = 0 To 3
            ' Continuing the 90-degree example, xmin is -25 and ymin is -50, so the corners become
            ' (0,100), (0,0), (50,100), (50,0). All of them now fit inside a 50x100 target.
            ptsImage(i).X -= xmin
            ptsImage(i).Y -= ymin
        Next i

        ' The corners are symmetric about the center, so minus twice each minimum equals the
        ' rotated bounding box, here 50 by 100 pixels.
        bmTransformado = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))
        gr = Graphics.FromImage(bmTransformado)

        ' DrawImage with a point array takes three points, the destinations of the upper-left,
        ' upper-right and lower-left corners. Shrinking the array keeps exactly those three.
        ReDim Preserve ptsImage(2)
        gr.DrawImage(bmOriginal, ptsImage)
        gr.Dispose()
        bmOriginal.Dispose()
        ' The old PicLogo image is released only after the new one is set. It is never released
        ' when it is PicLogoF's image, which is the source on every tick.
        Dim imgAnterior As Image = PicLogo.Image
        PicLogo.Image = bmTransformado
        If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot PicLogoF.Image Then imgAnterior.Dispose()

        If intIr > 360 Then
            Timer1.Enabled = False
            intIr = 1
        End If

    End Sub

    ''' <summary>
    ''' Counts Timer2 ticks in intJr. When the count reaches intSegundos, Timer1 starts another full
    ''' turn and the count restarts at 1, so after each reset the next turn begins intSegundos - 1
    ''' ticks later.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        intJr = intJr + 1
        If intJr = intSegundos Then
            Timer1.Enabled = True
            intJr = 1
        End If
    End Sub

    ''' <summary>
    ''' Checks that BDSeg can be reached. If cnnBDSEG is not open, it is opened and then closed and
    ''' disposed in Finally before the result goes back, so a success leaves no open connection.
    ''' Returns an empty string on success or when the connection was already open. On failure it
    ''' shows the database name in a message box and returns the exception text. The three optional
    ''' parameters are not read.
    ''' </summary>
    Public Function PruebaConexion_BDSeg(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If (cnnBDSEG.State <> ConnectionState.Open) Then
            Try
                cnnBDSEG.ConnectionString = modstrCnnBDSEG
                cnnBDSEG.Open()
                Return ""

            Catch ex As Exception
                MessageBox.Show("No puede abrir la Base de Datos " & vbCr & cnnBDSEG.Database, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                cnnBDSEG.Close()
                cnnBDSEG.Dispose()
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Same test for BDAvt, except the message box shows the exception text instead of the database
    ''' name.
    ''' </summary>
    Public Function PruebaConexion_BDAvt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If (cnnBDAvt.State <> ConnectionState.Open) Then
            Try
                cnnBDAvt.ConnectionString = modstrcnnBDAvt
                cnnBDAvt.Open()
                Return ""

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                cnnBDAvt.Close()
                cnnBDAvt.Dispose()
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Fills slots 1 to 78 of ctrlMenu with menu items in a fixed order, so each index stands for
    ''' one menu entry. Slot 0 is not set here.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuInsVta
        ctrlMenu(2) = mnuRepEmp
        ctrlMenu(3) = mnuRepLoc
        ctrlMenu(4) = mnuRepPos
        ctrlMenu(5) = mnuRepAudCta
        ctrlMenu(6) = mnuRepAudMro
        ctrlMenu(7) = mnuRepAudCaj
        ctrlMenu(8) = mnuRepAudCan
        ctrlMenu(9) = mnuRepVtaSup
        ctrlMenu(10) = mnuRepVtaCat
        ctrlMenu(11) = mnuRepVtaCaj
        ctrlMenu(12) = mnuRepVtaHor
        ctrlMenu(13) = mnuRepConVta
        ctrlMenu(14) = mnuRepArqTot
        ctrlMenu(15) = mnuRepArqCaj
        ctrlMenu(16) = mnuVtaSupAnu
        ctrlMenu(17) = mnuVtaCatAnu
        ctrlMenu(18) = mnuVtaMroAnu
        ctrlMenu(19) = mnuVtaHorAnu
        ctrlMenu(20) = mnuConVtaAnu
        ctrlMenu(21) = mnuArqCajAnu
        ctrlMenu(22) = mnuArqCajAnu2
        ctrlMenu(23) = mnuCatPre
        ctrlMenu(24) = mnuCatCon
        ctrlMenu(25) = mnuCatPosCon
        ctrlMenu(26) = mnuCatConEnr
        ctrlMenu(27) = mnuCatHorPre
        ctrlMenu(28) = mnuCatHorEmp
        ctrlMenu(29) = mnuCatEntSalEmp
        ctrlMenu(30) = mnuCatConEmp
        ctrlMenu(31) = mnuCatCreAut
        ctrlMenu(32) = mnuVtaEmp
        ctrlMenu(33) = mnuVtaHor
        ctrlMenu(34) = mnuRepClasifContab
        ctrlMenu(35) = mnuVtaHorario
        ctrlMenu(36) = mnuVtaTipo
        ctrlMenu(37) = mnuVtaSup
        ctrlMenu(38) = mnuVtaCat
        ctrlMenu(39) = mnuVtaSub
        ctrlMenu(40) = mnuVtaPlu
        ctrlMenu(41) = mnuRepRanHor
        ctrlMenu(42) = mnuRepConcVta
        ctrlMenu(43) = mnuRepConcVta2
        ctrlMenu(44) = mnuVtaMesAbr
        ctrlMenu(45) = mnuVtaMesOrd
        ctrlMenu(46) = mnuAudCta
        ctrlMenu(47) = mnuAudMes
        ctrlMenu(48) = mnuAudCaj
        ctrlMenu(49) = mnuAudNot
        ctrlMenu(50) = mnuAudCan
        ctrlMenu(51) = mnuAudCanGte
        ctrlMenu(52) = mnuAudPluCan
        ctrlMenu(53) = mnuPagTod
        ctrlMenu(54) = mnuPag91
        ctrlMenu(55) = mnuPag92
        ctrlMenu(56) = mnuPag93
        ctrlMenu(57) = mnuPag94
        ctrlMenu(58) = mnuPag95
        ctrlMenu(59) = mnuPag96
        ctrlMenu(60) = mnuPag97
        ctrlMenu(61) = mnuPag98
        ctrlMenu(62) = mnuPag99
        ctrlMenu(63) = mnuRepCtaDiv
        ctrlMenu(64) = mnuRepPropEmp
        ctrlMenu(65) = mnuRepPropDet
        ctrlMenu(66) = mnuRepTransf
        ctrlMenu(67) = mnuPluTransf
        ctrlMenu(68) = mnuRepCxc
        ctrlMenu(69) = mnuRegEntSal

        ctrlMenu(70) = mnuAnticipos

        ctrlMenu(71) = mnuCatPlu
        ctrlMenu(72) = mnuRepEmpleados

        ctrlMenu(73) = mnuRepCli

        ctrlMenu(74) = mnuManPar
        ctrlMenu(75) = mnuEmail
        ctrlMenu(76) = mnuConSeg
        ctrlMenu(77) = mnuBorSeg
        ctrlMenu(78) = mnuMotCanc
    End Sub

    ''' <summary>
    ''' Builds the BDSeg and BDAvt connection strings from modSvrSql and modPswSql as they stand
    ''' after claLic.Leer_servidor runs. It then shows the connection kind and server name in status
    ''' panels 4 and 5. POOLING=FALSE makes each Close end the physical connection, so the
    ''' open-then-dispose pattern used elsewhere leaves nothing pooled.
    ''' </summary>
    Private Sub Define_conexion()
        Me.claLic.Leer_servidor()

        modstrBDSEG = "BDSeg"
        modstrCnnBDSEG = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDSEG & ";POOLING=FALSE"

        modstrBDAvt = "BDAvt"
        modstrcnnBDAvt = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDAvt & ";POOLING=FALSE"

        Asigna_modCnx()

        sbaPrincipal.Panels(4).Text = strNomSvr
        sbaPrincipal.Panels(5).Text = modSvrSql
    End Sub

    Private Sub Asigna_modCnx()
        ' Maps modAccBD to modCnx and strNomSvr: "010010" gives 0, "010110" gives 1 and "011010"
        ' gives 2. Any other code falls back to 0, the same as the first.
        Select Case modAccBD
            Case "010010"
                modCnx = 0
                strNomSvr = "Local"
            Case "010110"
                modCnx = 1
                strNomSvr = "Red"
            Case "011010"
                modCnx = 2
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"
        End Select
    End Sub

    Private Sub Modifica_LicSvr()
        Me.claLic.Leer_servidor()
        ' The assignment comes after Leer_servidor, so modPswSql ends as modPswSqlNew whatever
        ' Leer_servidor leaves in it.
        modPswSql = modPswSqlNew
    End Sub

    ''' <summary>
    ''' Exceptions are caught and shown, and modPswSqlNew is set back to the current password, so
    ''' the password kept locally matches the server's.
    ''' </summary>
    Private Sub ModificaPasswordSql()
        Try

            cnnBDOpe.ConnectionString = strcnnBDOpe
            cnnBDOpe.Open()

            ' sp_password takes the old password, the new one and the login, in that order. The
            ' values go in as parameters, so a quote inside a password is passed as data.
            strParametros = "EXEC sp_password @Old, @New, @Login"
            cmdParametros = New SqlCommand(strParametros, cnnBDOpe)
            cmdParametros.Parameters.AddWithValue("@Old", If(CObj(modPswSql), DBNull.Value))
            cmdParametros.Parameters.AddWithValue("@New", If(CObj(modPswSqlNew), DBNull.Value))
            cmdParametros.Parameters.AddWithValue("@Login", If(CObj(modSa), DBNull.Value))
            dapParametros.UpdateCommand = New SqlCommand(strParametros, cnnBDSEG)
            cmdParametros.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            modPswSqlNew = modPswSql
        Finally
            dapParametros.Dispose()
            cmdParametros.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the literal text NULL for an empty or all-blank value; otherwise it removes every
    ''' single quote and trims. For example, " d'oro " becomes "doro". A Nothing argument makes Trim
    ''' throw.
    ''' </summary>
    Private Function EliminaComillas(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        Return Replace(strValor, "'", "").Trim
    End Function

    ''' <summary>
    ''' Same test for BDCnt, using modstrcnnBDCnt. Failures come back only as the returned message,
    ''' with no message box.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If (cnnBDCnt.State <> ConnectionState.Open) Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Return ""

            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()

            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' ChDir changes the process working directory to strPathDocs, so a relative name in strTip2
    ''' resolves there. The file is opened for random access with a record length of
    ''' Len(RegCarpeta), and strTipDat is written as record 1, replacing what was there. File number
    ''' 1 must not already be open when this runs.
    ''' </summary>
    Private Sub Grabar_IntSel()
        ChDir(strPathDocs)
        FileOpen(1, strTip2, OpenMode.Random, , , Len(RegCarpeta))
        RegCarpeta.Linea = strTipDat
        FilePut(1, RegCarpeta, 1)
        FileClose(1)
    End Sub
End Class
End Namespace
