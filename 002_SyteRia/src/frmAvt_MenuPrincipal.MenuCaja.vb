' Handles the main form's report, security and about menu items, plus helpers that read security
' settings, run SQL commands and work out month data. Most report items store a report code in
' modRep (and sometimes mTipRep) and pass a new query form to Mostrar_Consulta. The
' discount-by-item report instead adjusts the rows of davIns itself, hands them over in
' modDataView and logs the run with Registra_seguridad. The database helpers share the form-level
' connection, command and reader fields, and they take their SQL or lookup key from variables the
' caller must set first. Most failures are routed by mMet: 0 shows a message box, 1 writes to the
' error log through Grabar_ErrLog, and any other value reports nothing.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form

#Region "MNU REPORTES "

#Region "CONSULTAS"
    ''' <summary>
    ''' Three menu items open the same payments query form. Only the modRep value set beforehand
    ''' (22, 23 or 24) tells them apart, and mTipRep is reset to 0 each time.
    ''' </summary>
    Private Sub mnuPag97_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntSalEfectivoToolStripMenuItem.Click
        mTipRep = 0
        modRep = 22
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub
    Private Sub mnuPag98_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargoACuartosToolStripMenuItem.Click
        mTipRep = 0
        modRep = 23
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub
    Private Sub mnuPag99_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValesYCuponesToolStripMenuItem.Click
        mTipRep = 0
        modRep = 24
        Mostrar_Consulta(New frmAvt_ConsultarPagos)
    End Sub
    Private Sub mnuRepCtaDiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The wait cursor stays on while the modal split-account dialog is open and is restored
        ' once ShowDialog returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmAvt_ConSpl As New frmAvt_ConSpl
        frmAvt_ConSpl.ShowDialog()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the discount-by-item audit for the current sales date under report code 78. It edits
    ''' the rows of davIns in place before the print form is shown.
    ''' </summary>
    Private Sub mnuRepDscPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        modRep = 78

        Try
            ' The date is stored as modDatVenta's short date text, the same text that goes into
            ' the log entry below.
            modFecha = modDatVenta.ToShortDateString
            Leer_Dsc()
            ' Each row's aPre, aCob and aDif are converted separately. A value that fails to
            ' convert, such as a DBNull, becomes 0 instead of aborting the report.
            For intI = 0 To davIns.Count - 1
                Try
                    decPre = CDec(davIns.Item(intI)("aPre"))
                Catch eOpc As Exception
                    decPre = 0
                End Try
                Try
                    decCob = CDec(davIns.Item(intI)("aCob"))
                Catch eDev As Exception
                    decCob = 0
                End Try
                Try
                    decDsc = CDec(davIns.Item(intI)("aDif"))
                Catch eDsc As Exception
                    decDsc = 0
                End Try
                'SI EL PLU ES EXCESO DE COBRO SE MANTIENE NEGATIVO
                If Mid(modVecAvt, 21, 1) = "1" Then
                    ' Only when character 21 (1-based) of modVecAvt is "1" does a negative charged
                    ' amount replace the difference. For example, aCob = -15.50 makes aDif -15.50,
                    ' while aCob = 0 or more leaves aDif as read.
                    If decCob < 0 Then
                        davIns.Item(intI)("aDif") = decCob
                    End If
                End If
            Next

            ' The adjusted view is handed to the print form through the shared modDataView before
            ' that form is opened.
            modDataView = davIns

            Dim frmAvt_ImpReportes As New frmAvt_ImpReportes
            frmAvt_ImpReportes.ShowDialog()
            frmAvt_ImpReportes.Dispose()

            ' The security log entry is written only after the report closes. Any exception
            ' earlier in the block skips the log entry and is reported, and the cursor is still
            ' restored.
            strTipo = "R"
            strActividad = "Reporte: Auditoría de descuentos por plu " & modDatVenta.ToShortDateString & "   " & modLoca
            Registra_seguridad()
        Catch eOpc As Exception
            'Informativo
            Select Case mMet
                Case 0
                    MessageBox.Show(eOpc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "" & eOpc.Message.ToString
                    Grabar_ErrLog()
            End Select
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub mnuRepPropEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropinasResumenToolStripMenuItem.Click
        modRep = 58
        Mostrar_Consulta(New frmAvt_ConsultarPropEmp)
    End Sub
    Private Sub mnuRepPropDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropinasDetalleToolStripMenuItem.Click
        modRep = 59
        Mostrar_Consulta(New frmAvt_ConsultarPropDet)
    End Sub
    Private Sub mnuRepTransf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferenciasDeCuentasToolStripMenuItem.Click
        modRep = 60
        Mostrar_Consulta(New frmAvt_ConsultarTransf)
    End Sub
    Private Sub mnuPluTransf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlusTransferidosToolStripMenuItem.Click
        modRep = 64
        Mostrar_Consulta(New frmAvt_ConsultarPlusTransf)
    End Sub
    ''' <summary>
    ''' Opens the same form as the advances item below. Only the modRep value differs: 61 here and
    ''' 69 there.
    ''' </summary>
    Private Sub mnuRepCxc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CuentasPorCobrarToolStripMenuItem.Click
        modRep = 61
        Mostrar_Consulta(New frmAvt_ConsultarAnticipos)
    End Sub
    Private Sub mnuRegEntSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntradasYSalidasToolStripMenuItem.Click
        modRep = 62
        Mostrar_Consulta(New frmAvt_ConsultarEys)
    End Sub
    Private Sub mnuAnticipos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnticiposToolStripMenuItem.Click
        modRep = 69
        Mostrar_Consulta(New frmAvt_ConsultarAnticipos)
    End Sub
    Private Sub mnuSalidas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalidasDeEfectivoToolStripMenuItem.Click
        modRep = 69
        Mostrar_Consulta(New frmAvt_ConsultarSalidas)
    End Sub
    Private Sub mnuCatPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatálogosDePlusToolStripMenuItem.Click
        modRep = 56
        Mostrar_Consulta(New frmAvt_ConsultarCatPlus)
    End Sub
    Private Sub mnuRepEmpleados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatálogoDeEmpleadosToolStripMenuItem.Click
        modRep = 57
        Mostrar_Consulta(New frmAVt_ConsultarEmpleados)
    End Sub
    Private Sub mnuRepCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatálogoDeClientesToolStripMenuItem.Click
        modRep = 63
        Mostrar_Consulta(New frmAvt_ConsultarClientes)
    End Sub
    Private Sub mnuManPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParámetrosToolStripMenuItem.Click
        Mostrar_Consulta(New frmAvt_ManParametros)
    End Sub
#End Region

#Region " SEGURIDAD "
    Private Sub mnuConSeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarSeguridadToolStripMenuItem.Click
        Mostrar_Consulta(New frmAvt_ConsultarSeguridad)
    End Sub
#End Region 'Fin de seguridad 

#Region "BORRAR"
    Private Sub mnuBorSeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarSeguridadToolStripMenuItem.Click
        ' The log is emptied only after the user confirms; the erasure itself is then its first entry.
        If MessageBox.Show("Desea borrar la bitácora de seguridad?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            ' Actualiza_datos runs whatever text is in strDatos, so it must be set first.
            ' Actualiza_datos reports its own errors and does not rethrow, so the entry below is
            ' registered whether or not the DELETE took effect.
            strDatos = "DELETE FROM SegBitacora"
            Actualiza_datos()
            strTipo = "B"
            strActividad = "Baja: Bitácora de seguridad."
            Registra_seguridad()
        End If
    End Sub
#End Region

#Region "ACERCA DE"
    Private Sub mnuAcercaDe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ACercaDeToolStripMenuItem.Click
        Mostrar_Consulta(New frmAvt_Fin)
    End Sub
#End Region 'Fin ACERCA DE

#End Region 'MNU REPORTE 

    ''' <summary>
    ''' Loads the year vector for the key in strClaveAnos from SegAnos. The text in the row's second
    ''' column is copied to both strVectorAnos and modVectorAnos. If no row is found, the message
    ''' uses the legacy Err object, which need not hold a current error.
    ''' </summary>
    Private Sub Leer_VectorAnos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            ' PreparaStr quotes and escapes the key, and a blank key becomes the literal NULL.
            strAnos = "SELECT * FROM SegAnos WHERE SegAnos_Clave = " & PreparaStr(strClaveAnos.ToString)
            cmdDatos = New SqlCommand(strAnos, cnnBDSEG)
            darTemp = cmdDatos.ExecuteReader

            If darTemp.HasRows = True Then
                If darTemp.Read = True Then
                    ' GetString(1) reads the second column by position, so changing the table's
                    ' column order changes what is loaded. A non-string or null value throws and
                    ' lands in the Catch below.
                    strVectorAnos = darTemp.GetString(1)
                    modVectorAnos = strVectorAnos
                Else
                    'Informativo
                    Select Case mMet
                        Case 0
                            MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case 1
                            strMsgLog = "Error al leer vector SegAnos"
                            Grabar_ErrLog()
                    End Select
                End If
            Else
                'Informativo
                Select Case mMet
                    Case 0
                        MessageBox.Show("No existe: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case 1
                        strMsgLog = "Error al leer vector SegAnos"
                        Grabar_ErrLog()
                End Select
            End If
        Catch e As Exception
            'Informativo
            Select Case mMet
                Case 0
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "Error al leer vector SegAnos"
                    Grabar_ErrLog()
            End Select
        Finally
            ' The reader is closed and the connection is closed and disposed on every exit,
            ' including after an error.
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs strDatos as a non-query against the security database. Errors are only reported
    ''' according to mMet, so the caller cannot tell whether the command succeeded.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDSEG)
            cmdDatos.ExecuteNonQuery()
        Catch e As Exception
            'Informativo
            Select Case mMet
                Case 0
                    MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "" & e.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdDatos.Dispose()
            cnnBDSEG.Close()
            cmdDatos.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as Actualiza_datos, but against the operations database (cnnBDOpe with
    ''' modstrcnnBDOpe).
    ''' </summary>
    Private Sub Actualiza_datosOpe()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch e As Exception
            'Informativo
            Select Case mMet
                Case 0
                    MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "" & e.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns text into a SQL literal. Quotes are doubled, the value is trimmed and wrapped in
    ''' single quotes, so "  O'Neil " becomes 'O''Neil'. Blank or all-space input returns the bare
    ''' word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        Dim strRegresa As String
        If strValor.Trim = "" Then
            strRegresa = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            strRegresa = "'" & strValor.Trim & "'"
        End If
        PreparaStr = strRegresa
    End Function
    ''' <summary>
    ''' Builds five image paths by appending a backslash and a fixed file name to modPathImag. No
    ''' file is checked for existence here.
    ''' </summary>
    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag & "\Sierra1x.png"
        modLogoGrande = modPathImag & "\Sierra1.png"
        modLogoSolo = modPathImag & "\Sierra6.jpg"
        modLogoSierra = modPathImag & "\Sierra4.jpg"
        modSierraNet = modPathImag & "\SierraNet.png"
    End Sub

    ''' <summary>
    ''' Sets bolExisteLicPc. When modCnx is 1 it is granted at once. Otherwise, after each licence
    ''' routine fills modLicMacAdr, slots 1 to 10 are compared with mLicPc and the first match ends
    ''' the search.
    ''' </summary>
    Private Sub Leer_mLicPc()
        bolExisteLicPc = False
        If modCnx <> 1 Then
            'LICENCIA PC
            claLicMacAdr.Licencia_MacAdr()
            For intI = 1 To 10
                If modLicMacAdr(intI) = mLicPc Then
                    bolExisteLicPc = True
                    Exit Sub
                End If
            Next
            ' strVerSO is compared as text against "6". Only in that case is the second routine
            ' run and the same ten slots checked again.
            If strVerSO >= "6" Then
                'LICENCIA PC VISTA
                claLicMacAdrVista.Licencia_MacAdrVista()
                For intI = 1 To 10
                    If modLicMacAdr(intI) = mLicPc Then
                        bolExisteLicPc = True
                        Exit Sub
                    End If
                Next
            End If
        Else
            bolExisteLicPc = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the user's name and option vector from SegOpciones for strUsuarioSistema, counts the
    ''' enabled options into intOpc, and always leaves a vector in modOpciones.
    ''' </summary>
    Private Sub Leer_Opciones()
        strNombre = ""
        strVectorOpciones = ""
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            strOpciones = "SELECT * FROM SegOpciones WHERE SegOpciones_ClaveUsuarioSistema = " & PreparaStr(strUsuarioSistema.ToString)
            cmdDatos = New SqlCommand(strOpciones, cnnBDSEG)
            darTemp = cmdDatos.ExecuteReader

            If darTemp.HasRows = True Then
                If darTemp.Read = True Then
                    strNombre = darTemp.GetString(1).Trim
                    strVectorOpciones = darTemp.GetString(2)
                    'sumar autorizaciones
                    intOpc = 0 'cobrar
                    ' Adds up the digit values of the first intMaxOpc characters. For example,
                    ' with intMaxOpc = 4 and "1011…" the result is 1+0+1+1 = 3. Characters that
                    ' are not digits or lie past the end count as 0.
                    For intI = 1 To intMaxOpc
                        intOpc = intOpc + Val(Mid(strVectorOpciones, intI, 1))
                    Next intI
                Else
                    'Informativo
                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                ' With no matching row the count is 0, and strNombre stays empty, so the code
                ' below treats the user as unregistered.
                intOpc = 0
            End If
        Catch e As Exception
            'Informativo
            Select Case mMet
                Case 0
                    MessageBox.Show(e.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1
                    strMsgLog = "" & e.Message.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()
        End Try
        ' An empty name, whether from no row or an error, gives bolExisteRegistro = False and a
        ' vector of 100 "0" characters. A named user with an empty vector also gets the 100 zeros.
        If strNombre = "" Then
            bolExisteRegistro = False
            strVectorOpciones = StrDup(100, "0")
        Else
            bolExisteRegistro = True
            If strVectorOpciones = "" Then
                strVectorOpciones = StrDup(100, "0")
            End If
        End If
        modOpciones = strVectorOpciones
    End Sub

    ''' <summary>
    ''' Maps Val(modMesOpe) to the Spanish month name, so "03" gives "Marzo". Any value outside 1–12
    ''' leaves modNomMes as it was.
    ''' </summary>
    Private Sub Nombre_Mes()
        Select Case Val(modMesOpe)
            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"
        End Select
    End Sub

    ''' <summary>
    ''' Sets modDia to the last day of month Val(modMesOpe) in year modAno. A month outside 1–12
    ''' leaves modDia unchanged.
    ''' </summary>
    Private Sub Calcular_UltDia()
        Select Case Val(modMesOpe)
            Case 1, 3, 5, 7, 8, 10, 12
                modDia = 31
            Case 4, 6, 9, 11
                modDia = 30
            Case 2
                ' Since 1900 is a multiple of 4, this is the same as testing the year itself:
                ' modAno "2024" gives 124 Mod 4 = 0, so 29 days. Every year divisible by 4 gets
                ' 29.
                If (Val(modAno) - 1900) Mod 4 = 0 Then
                    modDia = 29
                Else
                    modDia = 28
                End If
        End Select
    End Sub

End Class
