' Loads up to five class descriptions and five sales-type descriptions for the current location
' from two database views into labels and shared strings. It also copies per-row amounts from an
' already filled dataset into 1-based arrays, resets every on-screen total to a formatted zero,
' and picks which company header fields the report uses from flags in a settings string.
' Exhibe_Tipos and Exhibe_Tipos2 reuse the same connection, adapter, dataset and view fields, so
' each call overwrites what the other left. Ventas_Por_Sup reads davPlu and dasPlu, which must be
' filled before it runs.
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.DateTime
Imports System.Net.Mail
Imports System.IO.Directory
Imports System.Environment
Imports System.Security.Permissions

Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


#Region "Variables"

#End Region
#Region "Funciones del Sistema"

    'Despliega intervalos de Tipos de Ventas
    Private Sub Exhibe_Tipos()
        Try

            cnnBDTip.ConnectionString = modstrcnnBDAvt
            cnnBDTip.Open()

            strTip = "SELECT * FROM vwTipos WHERE aLoc = @aLoc"

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDTip)
            ' An empty location number falls back to "000", so the query always filters by some
            ' location.
            If modNumLoc = "" Then
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", "000")
            Else
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", modNumLoc)
            End If
            dasTip = New DataSet()
            ' The rows land in a table named "tabTip", which both the view below and the loop
            ' after the Try read by that name.
            dapTip.Fill(dasTip, "tabTip")
            datTip = dasTip.Tables("tabTip")

            If dasTip IsNot Nothing Then
                davTip = New DataView()
                ' The default view covers the same rows as the table, so davTip.Count is the row
                ' count the loop below walks.
                davTip = dasTip.Tables("tabTip").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On error the message is shown and the Return skips the label loop, so labels and
            ' class strings keep the values they had before this call.
            Return
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDTip.Close()
            cnnBDTip.Dispose()
        End Try

        ' The five class strings are cleared first so that when fewer than five rows come back,
        ' the unused slots are empty instead of holding values from an earlier call.
        modStrCla1 = ""
        modStrCla2 = ""
        modStrCla3 = ""
        modStrCla4 = ""
        modStrCla5 = ""

        ' Only rows 0 to 4 match a Case; for example, 7 rows fill lblCla1 to lblCla5 from rows 0
        ' to 4 and rows 5 and 6 are ignored. With zero rows the range is 0 To -1 and nothing runs.
        For intI = 0 To davTip.Count - 1
            dr7 = dasTip.Tables("tabTip").Rows(intI)
            Select Case intI
                Case 0
                    Try
                        ' A DBNull or missing aDes makes this assignment throw, and the Catch
                        ' blanks the label so one bad row does not stop the loop.
                        lblCla1.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblCla1.Text = ""
                    End Try
                    ' The shared string is taken from the label after trimming, so it matches the
                    ' displayed text without surrounding spaces.
                    modStrCla1 = CStr(lblCla1.Text).Trim()
                Case 1
                    Try
                        lblCla2.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblCla2.Text = ""
                    End Try
                    modStrCla2 = CStr(lblCla2.Text).Trim()
                Case 2
                    Try
                        lblCla3.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblCla3.Text = ""
                    End Try
                    modStrCla3 = CStr(lblCla3.Text).Trim()
                Case 3
                    Try
                        lblCla4.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblCla4.Text = ""
                    End Try
                    modStrCla4 = lblCla4.Text.Trim()
                Case 4
                    Try
                        lblCla5.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblCla5.Text = ""
                    End Try
                    modStrCla5 = CStr(lblCla5.Text).Trim()
            End Select
        Next
    End Sub

    'Despliega intervalos de Tipos de Ventas
    Private Sub Exhibe_Tipos2()
        Try

            cnnBDTip.ConnectionString = modstrcnnBDAvt
            cnnBDTip.Open()

            ' Same steps as Exhibe_Tipos, but it reads vwVtaTve and fills the lblTip labels and
            ' modStrTip strings instead of the class slots.
            strTip = "SELECT * FROM vwVtaTve WHERE aLoc = @aLoc"

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDTip)
            If modNumLoc = "" Then
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", "000")
            Else
                dapTip.SelectCommand.Parameters.AddWithValue("@aLoc", modNumLoc)
            End If
            dasTip = New DataSet()
            dapTip.Fill(dasTip, "tabTip")
            datTip = dasTip.Tables("tabTip")

            If dasTip IsNot Nothing Then
                davTip = New DataView()
                davTip = dasTip.Tables("tabTip").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDTip.Close()
            cnnBDTip.Dispose()
        End Try

        ' The five type strings are cleared before the loop so that slots with no matching row end
        ' up empty.
        modStrTip1 = ""
        modStrTip2 = ""
        modStrTip3 = ""
        modStrTip4 = ""
        modStrTip5 = ""

        ' As above, rows past index 4 are skipped and an empty result leaves every type string
        ' empty.
        For intI = 0 To davTip.Count - 1
            dr7 = dasTip.Tables("tabTip").Rows(intI)
            Select Case intI
                Case 0
                    Try
                        lblTip1.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblTip1.Text = ""
                    End Try
                    modStrTip1 = CStr(lblTip1.Text).Trim()
                Case 1
                    Try
                        lblTip2.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblTip2.Text = ""
                    End Try
                    modStrTip2 = CStr(lblTip2.Text).Trim()
                Case 2
                    Try
                        lblTip3.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblTip3.Text = ""
                    End Try
                    modStrTip3 = CStr(lblTip3.Text).Trim()
                Case 3
                    Try
                        lblTip4.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblTip4.Text = ""
                    End Try
                    modStrTip4 = lblTip4.Text.Trim()
                Case 4
                    Try
                        lblTip5.Text = dr7.Item("aDes")
                    Catch ex As Exception
                        lblTip5.Text = ""
                    End Try
                    modStrTip5 = CStr(lblTip5.Text).Trim()
            End Select
        Next
    End Sub

    'Calcula ventas por supervisor
    Private Sub Ventas_Por_Sup()
        ' The arrays are used from index 1, so only slots 1 to 8 are reset here and index 0 is
        ' never touched.
        For intI = 1 To 8
            modDecVta(intI) = 0
            modDecVtaNeta(intI) = 0
            modDecCort(intI) = 0
        Next
        ' Row i of tabPlu goes to slot i + 1, so the first row fills slot 1. Any exception for a
        ' row, including an index past an array's upper bound, is swallowed by the outer Catch,
        ' and the remaining rows are still tried.
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    modDecVta(intI + 1) = dr1.Item("aImp")
                Catch ex As Exception
                    ' Assigning Nothing to a numeric slot sets it to zero, so a null or missing
                    ' aImp counts as no sale.
                    modDecVta(intI + 1) = Nothing
                End Try
                Try
                    modDecVtaNeta(intI + 1) = dr1.Item("aTot")
                Catch ex As Exception
                    modDecVtaNeta(intI + 1) = Nothing
                End Try
                Try
                    modDecCort(intI + 1) = dr1.Item("aAju")
                Catch ex As Exception
                    modDecCort(intI + 1) = Nothing
                End Try
            Catch ex As Exception
            End Try
        Next
    End Sub

    'Inicializa variables
    Private Sub Inicializar_Campos()
        ' Amounts are shown as "#,##0.00", which renders 0 as "0.00". Percentages use "##0.0",
        ' giving "0.0", and the two counts below use "##0", giving "0".
        txtTip1.Text = Format(0, "#,##0.00").ToString
        lblPor1.Text = Format(0, "##0.0").ToString
        txtTip2.Text = Format(0, "#,##0.00").ToString
        lblPor2.Text = Format(0, "##0.0").ToString
        txtTip3.Text = Format(0, "#,##0.00").ToString
        lblPor3.Text = Format(0, "##0.0").ToString
        txtTip4.Text = Format(0, "#,##0.00").ToString
        lblPor4.Text = Format(0, "##0.0").ToString
        txtTip5.Text = Format(0, "#,##0.00").ToString
        lblPor5.Text = Format(0, "##0.0").ToString
        lblTotTipCon.Text = Format(0, "#,##0.00").ToString
        txtCla1.Text = Format(0, "#,##0.00").ToString
        lblCor1.Text = Format(0, "#,##0.00").ToString
        lblPco1.Text = Format(0, "##0.0").ToString
        txtCla2.Text = Format(0, "#,##0.00").ToString
        lblCor2.Text = Format(0, "#,##0.00").ToString
        lblPco2.Text = Format(0, "##0.0").ToString
        txtCla3.Text = Format(0, "#,##0.00").ToString
        lblCor3.Text = Format(0, "#,##0.00").ToString
        lblPco3.Text = Format(0, "##0.0").ToString
        txtCla4.Text = Format(0, "#,##0.00").ToString
        lblCor4.Text = Format(0, "#,##0.00").ToString
        lblPco4.Text = Format(0, "##0.0").ToString
        txtCla5.Text = Format(0, "#,##0.00").ToString
        lblCor5.Text = Format(0, "#,##0.00").ToString
        lblPco5.Text = Format(0, "##0.0").ToString
        lblTotClaCon.Text = Format(0, "#,##0.00").ToString
        lblTotCor.Text = Format(0, "#,##0.00").ToString
        lblImp.Text = Format(0, "#,##0.00").ToString
        lblIva.Text = Format(0, "#,##0.00").ToString
        lblTotVta.Text = Format(0, "#,##0.00").ToString
        lblImpAnt.Text = Format(0, "#,##0.00").ToString
        LblTotVenta.Text = Format(0, "#,##0.00").ToString
        lblAju.Text = Format(0, "#,##0.00").ToString
        lblPor.Text = Format(0, "##0.0").ToString
        lblTot.Text = Format(0, "#,##0.00").ToString
        lblCli.Text = Format(0, "##0").ToString
        lblPrmCli.Text = Format(0, "#,##0.00").ToString
        lblCanc.Text = Format(0, "#,##0.00").ToString
        lblCta.Text = Format(0, "##0").ToString
        lblPrmCta.Text = Format(0, "#,##0.00").ToString
        lblDsc.Text = Format(0, "#,##0.00").ToString
        lbl91.Text = Format(0, "#,##0.00").ToString
        lbl92.Text = Format(0, "#,##0.00").ToString
        lblDep.Text = Format(0, "#,##0.00").ToString
        lbl93.Text = Format(0, "#,##0.00").ToString
        lbl94.Text = Format(0, "#,##0.00").ToString
        lbl97.Text = Format(0, "#,##0.00").ToString
        lbl98.Text = Format(0, "#,##0.00").ToString
        lbl99.Text = Format(0, "#,##0.00").ToString
        lblDoc.Text = Format(0, "#,##0.00").ToString
        lblCobNeto.Text = Format(0, "#,##0.00").ToString
        lblEntEfe.Text = Format(0, "#,##0.00").ToString
        lblSalEfe.Text = Format(0, "#,##0.00").ToString
        lblTotEntSal.Text = Format(0, "#,##0.00").ToString
        lblPropInc.Text = Format(0, "#,##0.00").ToString
        lblTotComp.Text = Format(0, "#,##0.00").ToString
        lblCob.Text = Format(0, "#,##0.00").ToString
        lblCamb.Text = Format(0, "#,##0.00").ToString
        lblProp.Text = Format(0, "#,##0.00").ToString
        lblCobNet.Text = Format(0, "#,##0.00").ToString
        lblCobradoNeto.Text = Format(0, "#,##0.00").ToString
        lblCortesias.Text = Format(0, "#,##0.00").ToString
        lblComp.Text = Format(0, "#,##0.00").ToString
        lblVentas.Text = Format(0, "#,##0.00").ToString
        lblComprobado.Text = Format(0, "#,##0.00").ToString
        lblAbierto.Text = Format(0, "#,##0.00").ToString
        lblVentaNeta.Text = Format(0, "#,##0.00").ToString
        lblIvaTotal.Text = Format(0, "#,##0.00").ToString
        lblVentaTotal.Text = Format(0, "#,##0.00").ToString
    End Sub

    'Asigna el encabezado del reporte
    Private Sub Asignar_Encabezado()
        Try
            ' Mid is 1-based, so this reads the 22nd character of the flag string. When it is "1",
            ' company set 0 is used no matter what the 5th character holds.
            If Mid(modVecAvt, 22, 1) = "1" Then
                ' If a source field is Nothing, Trim throws, and the empty Catch leaves this field
                ' and the ones after it with their previous values.
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            Else
                ' Set 1 is chosen only when the 22nd character is not "1" and the 5th is. For
                ' example, 22nd "0" and 5th "1" selects set 1, while any other 5th character falls
                ' back to set 0. Mid returns an empty string on a short flag string, so that case
                ' also falls back to set 0.
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = modEmp1.Trim
                    modDom2 = modDom1.Trim
                    modCol2 = modCol1.Trim
                    modCiu2 = modCiu1.Trim
                    modRfc2 = modRfc1.Trim
                Else
                    modEmp2 = modEmp0.Trim
                    modDom2 = modDom0.Trim
                    modCol2 = modCol0.Trim
                    modCiu2 = modCiu0.Trim
                    modRfc2 = modRfc0.Trim
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

    'Selecciona registros del grid
    Private Sub grdPag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPag.DoubleClick, grdPag.Click
        ' CurrentRowIndex is -1 when the grid has no current row. Otherwise the whole current row
        ' is highlighted on both single and double click.
        If grdPag.CurrentRowIndex <> -1 Then
            grdPag.Select(grdPag.CurrentRowIndex)
        End If
    End Sub

#Region "Acciones de Botones"

    'Imprime reporte
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' The checkbox state becomes mEng = 1 when checked and 0 when not. It is set before
        ' Imprimir_Reporte is called so the flag is in place during printing.
        Select Case chkIng.Checked
            Case False
                mEng = 0
            Case True
                mEng = 1
        End Select
        Imprimir_Reporte()
    End Sub

#End Region

End Class
