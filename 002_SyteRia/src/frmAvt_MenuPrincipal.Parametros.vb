' Drives three parts of the main menu form, each working on variables kept outside these methods.
' Menu permissions come from a string of "1"/"0" flags that Autoriza_Opciones reads position by
' position, while NoAutoriza_Opciones turns off every entry in ctrlMenu. Leer_Parametros loads one
' AvtPrm row, chosen by strClave, into module-level variables, giving each column its own default,
' and calls Leer_Loc partway through while the reader is still open. Two timers animate the logo:
' Timer2 counts ticks and, every intSegundos ticks, starts Timer1, which redraws PicLogoF rotated
' one more degree into PicLogo until a full turn is done.
Imports System.Threading.Thread
Imports System.Data.Odbc
Imports Microsoft.Win32

Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each menu item is tied to one fixed 1-based position in strVectorOpciones and is enabled
    ''' only when that character is exactly "1". Any other character turns the item off, and so does
    ''' a position past the end of the string, because Mid then returns "". For example, a
    ''' 40-character string with "1" at position 40 enables VentasPorPlu but disables every item
    ''' from position 41 onward.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        'Ventas
        If Mid(strVectorOpciones, 1, 1) = "1" Then
            InstalarVentasToolStripMenuItem.Enabled = True
        Else
            InstalarVentasToolStripMenuItem.Enabled = False
        End If
        ' After position 1 the checks jump to 32, so positions 2 to 31 of the flag string are not
        ' read by this method.
        If Mid(strVectorOpciones, 32, 1) = "1" Then
            VentasPorEmpresaToolStripMenuItem.Enabled = True
        Else
            VentasPorEmpresaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 33, 1) = "1" Then
            VentasPorHoraToolStripMenuItem.Enabled = True
        Else
            VentasPorHoraToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 34, 1) = "1" Then
            VentasPorClasificaciónContableToolStripMenuItem.Enabled = True
        Else
            VentasPorClasificaciónContableToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 35, 1) = "1" Then
            VentasPorHorarioToolStripMenuItem.Enabled = True
        Else
            VentasPorHorarioToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 36, 1) = "1" Then
            VentasPorTipoToolStripMenuItem.Enabled = True
        Else
            VentasPorTipoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 37, 1) = "1" Then
            VentasPorSupercategoríaToolStripMenuItem.Enabled = True
        Else
            VentasPorSupercategoríaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 38, 1) = "1" Then
            VentasPorCategoríaToolStripMenuItem.Enabled = True
        Else
            VentasPorCategoríaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 39, 1) = "1" Then
            VentasPorSUbcategoríaToolStripMenuItem.Enabled = True
        Else
            VentasPorSUbcategoríaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 40, 1) = "1" Then
            VentasPorPluToolStripMenuItem.Enabled = True
        Else
            VentasPorPluToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 41, 1) = "1" Then
            PorRangoDeHorasCuentasToolStripMenuItem.Enabled = True
        Else
            PorRangoDeHorasCuentasToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 42, 1) = "1" Then
            PorEmpleadoQueAbreToolStripMenuItem.Enabled = True
        Else
            PorEmpleadoQueAbreToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 43, 1) = "1" Then
            PorEmpleadoQueOrdenaToolStripMenuItem.Enabled = True
        Else
            PorEmpleadoQueOrdenaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 44, 1) = "1" Then
            VentasPorEmpleadoQueAbreToolStripMenuItem.Enabled = True
        Else
            VentasPorEmpleadoQueAbreToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 45, 1) = "1" Then
            VentasPorEmpleadoQueOrdenaToolStripMenuItem.Enabled = True
        Else
            VentasPorEmpleadoQueOrdenaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 46, 1) = "1" Then
            AUditoríaDeCuentasToolStripMenuItem.Enabled = True
        Else
            AUditoríaDeCuentasToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 47, 1) = "1" Then
            AuditoríaPorMeseroToolStripMenuItem.Enabled = True
        Else
            AuditoríaPorMeseroToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 48, 1) = "1" Then
            AuditoríaPorCajeroToolStripMenuItem.Enabled = True
        Else
            AuditoríaPorCajeroToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 49, 1) = "1" Then
            AuditoríaPorNotaToolStripMenuItem.Enabled = True
        Else
            AuditoríaPorNotaToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 50, 1) = "1" Then
            CancelacionesPorMeseroToolStripMenuItem.Enabled = True
        Else
            CancelacionesPorMeseroToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 51, 1) = "1" Then
            CancelacionesPorCajeroToolStripMenuItem.Enabled = True
        Else
            CancelacionesPorCajeroToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 52, 1) = "1" Then
            PlusCanceladosToolStripMenuItem.Enabled = True
        Else
            PlusCanceladosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 53, 1) = "1" Then
            TodasLasformasDePagoToolStripMenuItem.Enabled = True
        Else
            TodasLasformasDePagoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 54, 1) = "1" Then
            EfectivoToolStripMenuItem.Enabled = True
        Else
            EfectivoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 55, 1) = "1" Then
            TarjetasDeCréditoToolStripMenuItem.Enabled = True
        Else
            TarjetasDeCréditoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 56, 1) = "1" Then
            CréditosToolStripMenuItem.Enabled = True
        Else
            CréditosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 57, 1) = "1" Then
            CortesíasYDescuentosToolStripMenuItem.Enabled = True
        Else
            CortesíasYDescuentosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 58, 1) = "1" Then
            CertificadosToolStripMenuItem.Enabled = True
        Else
            CertificadosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 59, 1) = "1" Then
            PuntosToolStripMenuItem.Enabled = True
        Else
            PuntosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 60, 1) = "1" Then
            EntSalEfectivoToolStripMenuItem.Enabled = True
        Else
            EntSalEfectivoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 61, 1) = "1" Then
            CargoACuartosToolStripMenuItem.Enabled = True
        Else
            CargoACuartosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 62, 1) = "1" Then
            ValesYCuponesToolStripMenuItem.Enabled = True
        Else
            ValesYCuponesToolStripMenuItem.Enabled = False
        End If
        ' Positions 63 and 64 are skipped, so the numbering here goes straight from 62 to 65.
        If Mid(strVectorOpciones, 65, 1) = "1" Then
            PropinasResumenToolStripMenuItem.Enabled = True
        Else
            PropinasResumenToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 66, 1) = "1" Then
            PropinasDetalleToolStripMenuItem.Enabled = True
        Else
            PropinasDetalleToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 67, 1) = "1" Then
            TransferenciasDeCuentasToolStripMenuItem.Enabled = True
        Else
            TransferenciasDeCuentasToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 68, 1) = "1" Then
            PlusTransferidosToolStripMenuItem.Enabled = True
        Else
            PlusTransferidosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 69, 1) = "1" Then
            CuentasPorCobrarToolStripMenuItem.Enabled = True
        Else
            CuentasPorCobrarToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 70, 1) = "1" Then
            EntradasYSalidasToolStripMenuItem.Enabled = True
        Else
            EntradasYSalidasToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 71, 1) = "1" Then
            AnticiposToolStripMenuItem.Enabled = True
        Else
            AnticiposToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 72, 1) = "1" Then
            SalidasDeEfectivoToolStripMenuItem.Enabled = True
        Else
            SalidasDeEfectivoToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 73, 1) = "1" Then
            CatálogosDePlusToolStripMenuItem.Enabled = True
        Else
            CatálogosDePlusToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 74, 1) = "1" Then
            CatálogoDeEmpleadosToolStripMenuItem.Enabled = True
        Else
            CatálogoDeEmpleadosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 75, 1) = "1" Then
            CatálogoDeClientesToolStripMenuItem.Enabled = True
        Else
            CatálogoDeClientesToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 76, 1) = "1" Then
            ParámetrosToolStripMenuItem.Enabled = True
        Else
            ParámetrosToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 77, 1) = "1" Then
            AltaDeServidorSmtpEmisorYMToolStripMenuItem.Enabled = True
        Else
            AltaDeServidorSmtpEmisorYMToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 78, 1) = "1" Then
            ConsultarSeguridadToolStripMenuItem.Enabled = True
        Else
            ConsultarSeguridadToolStripMenuItem.Enabled = False
        End If
        If Mid(strVectorOpciones, 79, 1) = "1" Then
            BorrarSeguridadToolStripMenuItem.Enabled = True
        Else
            BorrarSeguridadToolStripMenuItem.Enabled = False
        End If
        ' Position 80 is the highest one read, so the string must be at least 80 characters long
        ' for every item here to be enabled.
        If Mid(strVectorOpciones, 80, 1) = "1" Then
            EnsajeToolStripMenuItem.Enabled = True
        Else
            EnsajeToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Disables ctrlMenu entries 1 through intMaxOpc whatever the flag string holds. An entry at
    ''' index 0, if any, is left alone, and nothing changes when intMaxOpc is below 1.
    ''' </summary>
    Private Sub NoAutoriza_Opciones()
        For intJ = 1 To intMaxOpc
            ctrlMenu(intJ).Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Columns are read by position, from 6 to 27, so the column order of AvtPrm must not change.
    ''' Each read has its own Try, so a NULL or wrongly typed column only falls back to that field's
    ''' default and the rest of the row is still read. bolExisteRegistro starts False and becomes
    ''' True only after the whole row has been read, which lets callers tell whether the key was
    ''' found.
    ''' </summary>
    Private Sub Leer_Parametros()
        'SE LEERÁ EL ARCHIVO DE PARÁMETROS DE LA TABLA AvtPrm
        Try
            bolExisteRegistro = False
            ' The connection string is set again before each open because the Finally block closes
            ' and disposes cnnBDAvt at the end of every call.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            mUrlSku = ""
            ' The row is chosen by strClave, passed through PreparaStr before being joined into
            ' the SQL text.
            strPrm = "SELECT * FROM AvtPrm " & _
                     "WHERE AvtPrm_Cve = " & PreparaStr(strClave)
            cmdAvt = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            ' When no row matches, control drops to Finally. bolExisteRegistro stays False and
            ' mUrlSku stays "", while the other variables keep whatever an earlier call left in
            ' them.
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        ' GetDecimal throws on a NULL column, so the catch makes 1 the value used
                        ' when column 6 is empty.
                        decTc = darAvt.GetDecimal(6)
                    Catch ex As Exception
                        decTc = 1
                    End Try
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
                        ' The default is a string of 100 "0" characters.
                        modVecAvt = StrDup(100, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch ex As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9).Trim
                    Catch ex As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10).Trim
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
                        ' A missing or non-date value in column 13 becomes today's date, with no
                        ' time part.
                        modDatVenta = darAvt.GetDateTime(13)
                    Catch ex As Exception
                        modDatVenta = Today().Date
                    End Try
                    ' Leer_Loc runs between the reads of column 13 and column 14, while darAvt and
                    ' cnnBDAvt are still open.
                    Leer_Loc()
                    modRfc0 = ""
                    Try
                        modDecIvaLoc = darAvt.GetDecimal(14)
                    Catch ex As Exception
                        modDecIvaLoc = 0
                    End Try
                    Try
                        ' Column 15 is read as text and converted with CDec. Text that is empty,
                        ' NULL or not numeric ends in the catch and gives 0.
                        modIvaLoc = CDec(darAvt.GetString(15).Trim)
                    Catch ex As Exception
                        modIvaLoc = CDec("0")
                    End Try
                    Try
                        modDecIvaPc = darAvt.GetDecimal(16)
                    Catch ex As Exception
                        modDecIvaPc = 0
                    End Try
                    Try
                        modIvaPc = CDec(darAvt.GetString(17).Trim)
                    Catch ex As Exception
                        modIvaPc = CDec("0")
                    End Try
                    Try
                        ' The SMTP fields fall back to a fixed server name, a security flag of "0"
                        ' and port "587". All of them stay strings.
                        mSvrSmtp = darAvt.GetString(18).Trim
                    Catch ex As Exception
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
                    Try
                        mUrlSku = darAvt.GetString(26).Trim
                    Catch ex As Exception
                        mUrlSku = ""
                    End Try
                    Try
                        mOrdSup = darAvt.GetString(27).Trim
                    Catch ex As Exception
                        ' When column 27 is missing, the default is eight "0" characters.
                        mOrdSup = "00000000"
                    End Try
                    ' This is the only place the flag becomes True. Exit Sub still runs the
                    ' Finally block, so the connection is closed on this path too.
                    bolExisteRegistro = True
                    Exit Sub
                End If
            End If
        Catch EXCgrl As Exception
            ' Only failures outside the per-column Try blocks end up here, such as opening the
            ' connection or running the query. mMet picks how they are reported: 0 shows a message
            ' box, 1 writes the fixed text in strMsgLog through Grabar_ErrLog, and any other value
            ' reports nothing.
            Select Case mMet
                Case 0 'error
                    MessageBox.Show(EXCgrl.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1 'bitacora
                    strMsgLog = "Error al leer AvtPrm"
                    Call Grabar_ErrLog()
            End Select
        Finally
            ' Finally runs on the normal path, the error path and the Exit Sub path alike. The
            ' IsNot Nothing checks cover a first call where ExecuteReader failed before darAvt was
            ' ever set.
            If cmdAvt IsNot Nothing Then cmdAvt.Dispose()
            If dapAvt IsNot Nothing Then dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each tick draws PicLogoF's image rotated by intIr degrees into PicLogo, so successive ticks
    ''' show 1, 2, … 360 degrees. Every frame starts from the untouched source image, so rounding
    ''' errors do not build up from frame to frame.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The angle passes through strRota as text and is parsed back with Single.Parse. It is
        ' always a whole number of degrees.
        strRota = intIr
        intIr += 1
        ' The source is copied into bmp so that bmp can be disposed after drawing without touching
        ' PicLogoF's own image.
        Dim bmp As New Bitmap(PicLogoF.Image)
        Dim NewBmp As Bitmap
        Dim corners(3) As Point
        Dim wid As Single
        Dim hgt As Single
        Dim hwid As Single
        Dim hhgt As Single
        Dim xmin As Single
        Dim ymin As Single
        Dim g As Graphics
        Dim i As Long
        wid = bmp.Width
        hgt = bmp.Height
        ' The four corners are then moved so the image center sits at the origin. For a 100x60
        ' image they become (-50,-30), (50,-30), (-50,30) and (50,30).
        corners(0) = New Point(0, 0)
        corners(1) = New Point(wid, 0)
        corners(2) = New Point(0, hgt)
        corners(3) = New Point(wid, hgt)
        hwid = wid / 2
        hhgt = hgt / 2
        For i = 0 To 3
            corners(i).X -= hwid
            corners(i).Y -= hhgt
        Next i
        Dim theta As Single = Single.Parse(strRota) * Math.PI / 180.0
        Dim sin_theta As Single = CSng(Math.Sin(theta))
        Dim cos_theta As Single = CSng(Math.Cos(theta))
        Dim X As Single
        Dim Y As Single
        For i = 0 To 3
            X = corners(i).X
            Y = corners(i).Y
            ' This rotates each centered corner by theta. At 90 degrees, with sin 1 and cos 0, the
            ' corner (50,-30) becomes (-30,-50) and (-50,-30) becomes (-30,50).
            corners(i).X = CInt(X * cos_theta + Y * sin_theta)
            corners(i).Y = CInt(-X * sin_theta + Y * cos_theta)
        Next i

        ' The smallest X and Y are found so the corners can be shifted until every coordinate is
        ' zero or more, which places the rotated image inside the new bitmap.
        xmin = corners(0).X
        ymin = corners(0).Y
        For i = 1 To 3
            If xmin > corners(i).X Then xmin = corners(i).X
            If ymin > corners(i).Y Then ymin = corners(i).Y
        Next i
        For i = 0 To 3
            corners(i).X -= xmin
            corners(i).Y -= ymin
        Next i
        ' The corners are symmetric about the origin, so the full width and height are twice the
        ' most negative coordinate. A 100x60 image at 90 degrees has xmin -30 and ymin -50, giving
        ' a 60x100 bitmap; at 45 degrees the box is larger than either side.
        NewBmp = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))
        g = Graphics.FromImage(NewBmp)
        ' DrawImage takes three points, which mark the upper-left, upper-right and lower-left
        ' corners of the target parallelogram. The fourth corner follows from them, so the array
        ' is cut down to indexes 0 to 2.
        ReDim Preserve corners(2)
        g.DrawImage(bmp, corners)
        g.Dispose()
        bmp.Dispose()
        ' The frame being replaced is disposed after the swap, except when it is the same object
        ' as PicLogoF.Image, because the next tick still copies from that image.
        Dim oldImg As Image = PicLogo.Image
        PicLogo.Image = NewBmp
        If oldImg IsNot Nothing AndAlso oldImg IsNot PicLogoF.Image Then oldImg.Dispose()
        ' Once the 360-degree frame has been drawn, intIr reaches 361. The animation then stops
        ' and the angle resets to 1, ready for Timer2 to start it again.
        If intIr > 360 Then
            Timer1.Enabled = False
            intIr = 1
        End If
    End Sub

    ''' <summary>
    ''' Counts Timer2 ticks in intJr and turns Timer1 on when the count equals intSegundos. After
    ''' that intJr restarts at 1, so each later start comes intSegundos - 1 ticks after the previous
    ''' one.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        intJr += 1
        If intJr = intSegundos Then
            Timer1.Enabled = True
            intJr = 1
        End If
    End Sub
End Class
