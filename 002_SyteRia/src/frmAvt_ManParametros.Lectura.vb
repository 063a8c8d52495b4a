' Loads one parameter row from AvtPrm and the matching location row from AvtLoc into shared
' module-level variables, then shows them on the form as checkboxes and text boxes. The load
' handler runs the steps in a fixed order: Leer_Parametros fills the variables, which calls
' Leer_Loc partway through. Exhibe_parametros then reads them, and Verifica_botones reads the
' label that Exhibe_parametros sets. Two packed strings carry most settings: modVecAvt holds one
' "1"/other character per option, and modVecTit holds ten 10-character slots. Actualiza_datos runs
' whatever SQL text is already in strDatos. Closing the form merges modRfc0 into modCiu0.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows

Partial Public Class frmAvt_ManParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The call order below matters: Exhibe_parametros needs the values read by Leer_Parametros,
    ''' and Verifica_botones tests lblNumLoc, which Exhibe_parametros fills.
    ''' </summary>
    Private Sub frmAvt_ManParametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim m As Boolean = True

        ' Stores the Program Files path in strPF: on an AMD64 processor architecture it takes the
        ' 32-bit (x86) folder, otherwise the default one.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        Leer_Parametros()

        Exhibe_parametros()

        Verifica_botones()

        Autoriza_botones()

        ' Records the location number as it stands after loading, including the "000" default
        ' Leer_Parametros assigns when column 8 cannot be read.
        strNumLocAnt = modNumLoc

        ' This runs after Exhibe_parametros, so for location "000" it overrides flag position 9
        ' and leaves backup off and locked.
        If modNumLoc = "000" Then
            chkBak.Checked = False
            chkBak.Enabled = False
        Else
            chkBak.Enabled = True
        End If

        ' Runs after Verifica_botones, so an unauthorized system keeps Transfer disabled even when
        ' a location number is shown.
        If mSistemaAutorizado = False Then
            TransferirToolStripButton.Enabled = False
        End If


        ''asg.4.0
        If Mid(modVecAvt, 14, 1) = "1" Then   ''modvec 
            ' Position 14 of modVecAvt also drives chkLocPos in Exhibe_parametros. If modVecAvt
            ' has fewer than 14 characters, Mid returns an empty string and both buttons end up
            ' disabled.
            AltaTerminalToolStripButton.Enabled = True
            AltaLocPosToolStripButton.Enabled = True
        Else
            AltaTerminalToolStripButton.Enabled = False
            AltaLocPosToolStripButton.Enabled = False
        End If


        strBDSku = "Sku"
        ' Connection string for the Sku catalog on the same server; POOLING=FALSE makes each open
        ' use its own physical connection.
        strcnnBDSku = "Data Source=" + modSvrSql + ";User ID=sa;Password=" + modPswSql + ";Initial Catalog=" + strBDSku + ";POOLING=FALSE"

        ' chkLocLoc can be edited only while chkVtaInt (flag position 10) is unchecked.
        Select Case chkVtaInt.Checked
            Case False
                chkLocLoc.Enabled = True
            Case m
                chkLocLoc.Enabled = False
        End Select

        ''redimencionar
        Dim objeto1 As New claseResizeForm
        objeto1.ResizeForm(Me, mWidht, mHeight)

        CenterToScreen()

        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()

        ' The logo and icon assignments are guarded separately, so a failure in one still lets the
        ' other and the rest of the load complete.
        Try
            PicLogo.Image = oLogo.clase_picLogo1c
        Catch exc As Exception
        End Try
        Try
            Icon = oLogo.clase_icon
        Catch exc As Exception
        End Try

    End Sub

    Private Sub frmAvt_ManParametros_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Appends the RFC to the city with three spaces; e.g. "CITY " and "X1" become "CITY   X1".
        ' modRfc0 is then cleared, so a later close adds only the spaces.
        modCiu0 = modCiu0.Trim + "   " + modRfc0.Trim
        modRfc0 = ""

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere; it opens the location dialog
    ''' modally.
    ''' </summary>
    Private Sub btnLoc2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim vFrmAltaLoc As New frmAvt_AltaLoc
        vFrmAltaLoc.ShowDialog()

    End Sub

    Private Sub Verifica_botones()
        If Len(lblNumLoc.Text.Trim) > 0 Then
            TransferirToolStripButton.Enabled = True
        Else
            TransferirToolStripButton.Enabled = False
        End If
        ' btnLoc ends up enabled in both branches, whatever davLoc.Count is.
        If davLoc.Count > 0 Then
            btnLoc.Enabled = True
        Else
            btnLoc.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the AvtLoc row for modNumLoc by column ordinal. The five address fields are reset
    ''' first, so a missing row leaves them empty. mVecSup, mEma, mCC and mPropInc are not reset and
    ''' keep earlier values when no row is found. Each column read has its own Try, so a NULL or
    ''' non-string column falls back to a default instead of aborting the rest.
    ''' </summary>
    Private Sub Leer_Loc()

        Try

            bolExisteRegistro = False


            modEmp2 = ""
            modDom2 = ""
            modCol2 = ""
            modCiu2 = ""
            modRfc2 = ""

            ' Uses its own connection object, separate from cnnBDAvt, because Leer_Parametros
            ' still has its reader open when it calls this method.
            cnnBDAvtLoc.ConnectionString = modstrcnnBDAvt
            cnnBDAvtLoc.Open()

            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = " + PreparaStr(modNumLoc)

            cmdLoc = New SqlClient.SqlCommand(strLoc, cnnBDAvtLoc)

            ' The adapter only receives a SELECT command; the values come from darLoc below.
            dapLoc.SelectCommand = New SqlClient.SqlCommand(strLoc, cnnBDAvtLoc)
            darLoc = cmdLoc.ExecuteReader

            ' Only the first matching row is used.
            If darLoc.HasRows Then
                If darLoc.Read Then

                    Try
                        modEmp2 = darLoc.GetString(3).Trim
                    Catch ex1 As Exception
                        modEmp2 = ""
                    End Try
                    Try
                        modDom2 = darLoc.GetString(4).Trim
                    Catch ex1 As Exception
                        modDom2 = ""
                    End Try
                    Try
                        modCol2 = darLoc.GetString(5).Trim
                    Catch ex1 As Exception
                        modCol2 = ""
                    End Try
                    Try
                        modCiu2 = darLoc.GetString(6).Trim
                    Catch ex1 As Exception
                        modCiu2 = ""
                    End Try
                    Try
                        modRfc2 = darLoc.GetString(7).Trim
                    Catch ex1 As Exception
                        modRfc2 = ""
                    End Try

                    ''20080216
                    Try
                        ' Not trimmed, unlike the other fields; it defaults to eight "0"
                        ' characters.
                        mVecSup = darLoc.GetString(10)
                    Catch ex1 As Exception
                        mVecSup = "00000000"
                    End Try

                    Try
                        mEma = darLoc.GetString(12).Trim
                    Catch ex1 As Exception
                        mEma = ""
                    End Try

                    Try
                        mCC = darLoc.GetString(13).Trim
                    Catch ex1 As Exception
                        mCC = ""
                    End Try

                    Try
                        mPropInc = darLoc.GetString(17).Trim
                    Catch ex1 As Exception
                        mPropInc = ""
                    End Try

                    ' This flag is shared with Leer_Parametros, which sets it to True again after
                    ' this call. After loading, it therefore reflects the parameter row rather
                    ' than the location row.
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            ' The command, adapter, reader and connection are released whether or not the read
            ' succeeded; the connection string is assigned again at the start of each call.
            If cmdLoc IsNot Nothing Then cmdLoc.Dispose()
            dapLoc.Dispose()
            If darLoc IsNot Nothing Then darLoc.Close()
            cnnBDAvtLoc.Close()
            cnnBDAvtLoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the AvtPrm row keyed by strClavePrm by column ordinal. Every field falls back to a
    ''' default when its column is NULL or of another type. The company name modEmp0 comes from the
    ''' location row, not from this table.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try

            bolExisteRegistro = False

            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = " + PreparaStr(strClavePrm)

            cmdAvt = New SqlClient.SqlCommand(strPrm, cnnBDAvt)

            dapAvt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader

            If darAvt.HasRows Then
                If darAvt.Read Then


                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex4 As Exception
                        modVecAvt = ""
                    End Try

                    Try
                        ' Kept untrimmed. The default "000" is what the load handler tests to lock
                        ' the backup option.
                        modNumLoc = darAvt.GetString(8)
                    Catch ex4 As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9).Trim
                    Catch ex4 As Exception
                        modNomLoc = ""
                    End Try

                    Try
                        modUrl = darAvt.GetString(10).Trim
                    Catch ex4 As Exception
                        modUrl = ""
                    End Try
                    Try
                        ' The same value goes into both strVecSup and modVecSup, and both are
                        ' cleared together on failure.
                        strVecSup = darAvt.GetString(11)
                        modVecSup = strVecSup
                    Catch ex4 As Exception
                        strVecSup = ""
                        modVecSup = ""
                    End Try

                    Try
                        modVecTit = darAvt.GetString(12)
                    Catch ex4 As Exception
                        modVecTit = ""
                    End Try

                    ' Must come after column 8 is read, because Leer_Loc filters by modNumLoc.
                    Leer_Loc()

                    modEmp0 = modEmp2

                    Try
                        modDom0 = darAvt.GetString(2)
                    Catch ex4 As Exception
                        modDom0 = ""
                    End Try
                    Try
                        modCol0 = darAvt.GetString(3)
                    Catch ex4 As Exception
                        modCol0 = ""
                    End Try
                    Try
                        modCiu0 = darAvt.GetString(4)
                    Catch ex4 As Exception
                        modCiu0 = ""
                    End Try
                    Try
                        modRfc0 = darAvt.GetString(5)
                    Catch ex4 As Exception
                        modRfc0 = ""
                    End Try

                    Try
                        ' Columns 14 and 16 are read as decimals, while 15 and 17 are strings
                        ' converted with CDec. A value that fails conversion under the current
                        ' culture yields 0.
                        modDecIvaLoc = darAvt.GetDecimal(14)
                    Catch ex2 As Exception
                        modDecIvaLoc = 0
                    End Try

                    Try
                        modIvaLoc = CDec(darAvt.GetString(15).Trim)
                    Catch ex2 As Exception
                        modIvaLoc = CDec("0")
                    End Try


                    Try
                        modDecIvaPc = darAvt.GetDecimal(16)
                    Catch ex2 As Exception
                        modDecIvaPc = 0
                    End Try

                    Try
                        modIvaPc = CDec(darAvt.GetString(17).Trim)
                    Catch ex2 As Exception
                        modIvaPc = CDec("0")
                    End Try


                    Try
                        mUrlSku = (darAvt.GetString(26)).Trim
                    Catch ex As Exception
                        mUrlSku = ""
                    End Try
                    ' txtUrl is also set from mUrlSku in Exhibe_parametros.
                    txtUrl.Text = mUrlSku


                    ' mOrdSup holds one character per box txtS1..txtS8. The default puts "0" in
                    ' each box; a shorter string leaves the boxes past its end empty, because Mid
                    ' returns an empty string beyond the length.
                    Try
                        mOrdSup = darAvt.GetString(27).Trim
                    Catch ex3 As Exception
                        mOrdSup = "00000000"
                    End Try
                    Try
                        CType(txtS1, TextBox).Text = Mid(mOrdSup, 1, 1)
                        CType(txtS2, TextBox).Text = Mid(mOrdSup, 2, 1)
                        CType(txtS3, TextBox).Text = Mid(mOrdSup, 3, 1)
                        CType(txtS4, TextBox).Text = Mid(mOrdSup, 4, 1)
                        CType(txtS5, TextBox).Text = Mid(mOrdSup, 5, 1)
                        CType(txtS6, TextBox).Text = Mid(mOrdSup, 6, 1)
                        CType(txtS7, TextBox).Text = Mid(mOrdSup, 7, 1)
                        CType(txtS8, TextBox).Text = Mid(mOrdSup, 8, 1)
                    Catch ex3 As Exception

                    End Try

                    ' Set only when a row was actually read; an exception or no row leaves it
                    ' False.
                    bolExisteRegistro = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Always closed and disposed, including after an error.
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Character n (1-based) of modVecAvt checks its box only when it is "1"; any other character,
    ''' or a string too short to reach n, unchecks it. Positions 2 to 32 are mapped here, and
    ''' position 1 is not read. E.g. "0110" checks chkExhRepSNC and chkSNCnote and unchecks
    ''' chkSNCword.
    ''' </summary>
    Private Sub Exhibe_parametros()

        ''modvecavt
        If Mid(modVecAvt, 2, 1) = "1" Then
            chkExhRepSNC.Checked = True
        Else
            chkExhRepSNC.Checked = False
        End If


        If Mid(modVecAvt, 3, 1) = "1" Then
            chkSNCnote.Checked = True
        Else
            chkSNCnote.Checked = False
        End If

        If Mid(modVecAvt, 4, 1) = "1" Then
            chkSNCword.Checked = True
        Else
            chkSNCword.Checked = False
        End If

        If Mid(modVecAvt, 5, 1) = "1" Then
            chkEnc.Checked = True
        Else
            chkEnc.Checked = False
        End If

        If Mid(modVecAvt, 6, 1) = "1" Then
            chkImp.Checked = True
        Else
            chkImp.Checked = False
        End If

        If Mid(modVecAvt, 7, 1) = "1" Then
            chkHp.Checked = True
        Else
            chkHp.Checked = False
        End If

        If Mid(modVecAvt, 8, 1) = "1" Then
            chkNoSales.Checked = True
        Else
            chkNoSales.Checked = False
        End If

        If Mid(modVecAvt, 9, 1) = "1" Then
            ' The load handler may force this off afterwards when the location is "000".
            chkBak.Checked = True
        Else
            chkBak.Checked = False
        End If

        If Mid(modVecAvt, 10, 1) = "1" Then
            ' Its state decides, in the load handler, whether chkLocLoc can be edited.
            chkVtaInt.Checked = True
        Else
            chkVtaInt.Checked = False
        End If


        If Mid(modVecAvt, 11, 1) = "1" Then
            chkVtaEmpImp.Checked = True
        Else
            chkVtaEmpImp.Checked = False
        End If

        If Mid(modVecAvt, 12, 1) = "1" Then
            chkVtaEmpEma.Checked = True
        Else
            chkVtaEmpEma.Checked = False
        End If

        If Mid(modVecAvt, 13, 1) = "1" Then
            chkNoValCert.Checked = True
        Else
            chkNoValCert.Checked = False
        End If

        ' Same flag position that enables the terminal and location registration buttons on load.
        If Mid(modVecAvt, 14, 1) = "1" Then
            chkLocPos.Checked = True
        Else
            chkLocPos.Checked = False
        End If

        If Mid(modVecAvt, 15, 1) = "1" Then
            chkNoCarZro.Checked = True
        Else
            chkNoCarZro.Checked = False
        End If

        If Mid(modVecAvt, 16, 1) = "1" Then
            chkInterno.Checked = True
        Else
            chkInterno.Checked = False
        End If

        If Mid(modVecAvt, 17, 1) = "1" Then
            chkRepVtaEmp.Checked = True
        Else
            chkRepVtaEmp.Checked = False
        End If

        If Mid(modVecAvt, 18, 1) = "1" Then
            chkNoExhEfeNet.Checked = True
        Else
            chkNoExhEfeNet.Checked = False
        End If

        If Mid(modVecAvt, 19, 1) = "1" Then
            chkEntSalImp.Checked = True
        Else
            chkEntSalImp.Checked = False
        End If

        If Mid(modVecAvt, 20, 1) = "1" Then
            chkEntSalEma.Checked = True
        Else
            chkEntSalEma.Checked = False
        End If

        If Mid(modVecAvt, 21, 1) = "1" Then
            chkDsc.Checked = True
        Else
            chkDsc.Checked = False
        End If

        If Mid(modVecAvt, 22, 1) = "1" Then
            chkPdv.Checked = True
        Else
            chkPdv.Checked = False
        End If

        If Mid(modVecAvt, 23, 1) = "1" Then
            chkNoCamb.Checked = True
        Else
            chkNoCamb.Checked = False
        End If

        If Mid(modVecAvt, 24, 1) = "1" Then
            chkOrd.Checked = True
        Else
            chkOrd.Checked = False
        End If

        If Mid(modVecAvt, 25, 1) = "1" Then
            chkFec.Checked = True
        Else
            chkFec.Checked = False
        End If

        If Mid(modVecAvt, 26, 1) = "1" Then
            chkEfeEys.Checked = True
        Else
            chkEfeEys.Checked = False
        End If

        If Mid(modVecAvt, 27, 1) = "1" Then
            chkRepSnc.Checked = True
        Else
            chkRepSnc.Checked = False
        End If

        If Mid(modVecAvt, 28, 1) = "1" Then
            chkNoPlu888.Checked = True
        Else
            chkNoPlu888.Checked = False
        End If

        If Mid(modVecAvt, 29, 1) = "1" Then
            chkLocLoc.Checked = True
        Else
            chkLocLoc.Checked = False
        End If

        If Mid(modVecAvt, 30, 1) = "1" Then
            chkAcuTip1.Checked = True
        Else
            chkAcuTip1.Checked = False
        End If

        If Mid(modVecAvt, 31, 1) = "1" Then
            chkEng.Checked = True
        Else
            chkEng.Checked = False
        End If

        ''0008
        If Mid(modVecAvt, 32, 1) = "1" Then
            chkActLoc.Checked = True
        Else
            chkActLoc.Checked = False
        End If

        lblNumLoc.Text = modNumLoc
        lblNombreLoc.Text = modNomLoc
        txtUrl.Text = mUrlSku

        ' Runs last, after the label and URL fields are filled.
        Exhibe_Pagos()  ''instruccion final  en exhibir parametros
    End Sub

    ''' <summary>
    ''' Executes the SQL in strDatos, which the caller must set before calling. The error text is
    ''' built from the Err object, and the connection is closed but not disposed.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            MessageBox.Show("Error al actualizar datos:" + CStr(Err.Number) + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub

    ''' <summary>
    ''' modVecTit is split into fixed 10-character slots, slot k starting at 10(k-1)+1: characters
    ''' 1-10 go to txt91, 11-20 to txt92, and so on up to 91-100 for txtProp. Each slot is trimmed,
    ''' and slots past the end of a shorter string come out empty.
    ''' </summary>
    Private Sub Exhibe_Pagos()
        CType(txt91, TextBox).Text = Mid(modVecTit, 1, 10).Trim
        CType(txt92, TextBox).Text = Mid(modVecTit, 11, 10).Trim
        CType(txt93, TextBox).Text = Mid(modVecTit, 21, 10).Trim
        CType(txt94, TextBox).Text = Mid(modVecTit, 31, 10).Trim
        CType(txt95, TextBox).Text = Mid(modVecTit, 41, 10).Trim
        CType(txt96, TextBox).Text = Mid(modVecTit, 51, 10).Trim
        CType(txt97, TextBox).Text = Mid(modVecTit, 61, 10).Trim
        CType(txt98, TextBox).Text = Mid(modVecTit, 71, 10).Trim
        CType(txt99, TextBox).Text = Mid(modVecTit, 81, 10).Trim
        CType(txtProp, TextBox).Text = Mid(modVecTit, 91, 10).Trim
    End Sub


End Class
