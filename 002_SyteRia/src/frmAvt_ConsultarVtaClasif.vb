' Shows one day's sales grouped into accounting classifications for a location, with quantity,
' amount, adjustment, net total and percentages, and prints them as a table, bar chart or pie
' chart. On load and whenever the location box changes, the classification rows and the per-key
' sales rows are reloaded from SQL Server views. The adjustments from vwPlu94 are then spread over
' the sales rows in proportion to each ticket's accounts. Finally the sales rows are summed into
' up to five classification buckets, which are written back into the classification rows shown in
' the grid. Form fields carry the loaded tables, the shared filter string and the totals between
' methods, so the load order Exhibe_Clasif, Exhibe_grid, Cargar_Grid, Cargar_Clasif must be kept.
' The name box only filters the displayed classification rows and refreshes the footer totals.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class frmAvt_ConsultarVtaClasif
	Inherits System.Windows.Forms.Form
	Dim claExhibeLogo As New claseExhibeLogo
	Dim cnnBDAvt As New SqlConnection
	Dim cnnBDCla As New SqlConnection
	Dim cnnBDLoc As New SqlConnection

	''' <summary>
	''' Exhibe_* and Leer_* open and dispose their connection on each call, while the Mro, Hor and
	''' Cta connections are opened by the calling loop so that the per-row lookups reuse them.
	''' </summary>
	Dim cnnBDAvtCdx As New SqlConnection
	Dim cnnBDAvtAju As New SqlConnection
	Dim cnnBDAvtCta As New SqlConnection
	Dim cnnBDAvtMro As New SqlConnection
	Dim cnnBDAvtHor As New SqlConnection
	Dim cnnBDAvtHrs As New SqlConnection

	Dim cmdLoc As New SqlCommand
	Dim dasLoc As New DataSet
	Dim dapLoc As New SqlDataAdapter
	Dim davLoc As New DataView
	Dim DarLoc As SqlClient.SqlDataReader
	Dim strLoc As String
	Dim dapPlu As New SqlDataAdapter
	Dim dasPlu As New DataSet
	Dim cmdPlu As New SqlCommand
	Dim strPlu As String
	Dim davPlu As New DataView
	Dim datPlu As New DataTable

	Dim dapCla As New SqlDataAdapter
	Dim dasCla As New DataSet
	Dim cmdCla As New SqlCommand
	Dim strCla As String
	Dim davCla As New DataView
	Dim datCla As New DataTable

	Dim dapAvt As New SqlDataAdapter
	Dim dasAvt As New DataSet
	Dim darAvt As SqlClient.SqlDataReader
	Dim cmdAvt As New SqlCommand
	Dim davAvt As New DataView
	Dim strAvt As String

	Dim dapCdx As New SqlDataAdapter
	Dim dasCdx As New DataSet
	Dim cmdCdx As New SqlCommand
	Dim strCdx As String
	Dim davCdx As New DataView
	Dim datCdx As New DataTable

	Dim dapAju As New SqlDataAdapter
	Dim dasAju As New DataSet
	Dim cmdAju As New SqlCommand
	Dim strAju As String
	Dim davAju As New DataView
	Dim datAju As New DataTable

	Dim dapCta As New SqlDataAdapter
	Dim dasCta As New DataSet
	Dim cmdCta As New SqlCommand
	Dim strCta As String
	Dim davCta As New DataView
	Dim datCta As New DataTable

	Dim dapMro As New SqlDataAdapter
	Dim darMro As SqlClient.SqlDataReader
	Dim dasMro As New DataSet
	Dim cmdMro As New SqlCommand
	Dim strMro As String
	Dim davMro As New DataView
	Dim datMro As New DataTable

	Dim dapHor As New SqlDataAdapter
	Dim darHor As SqlClient.SqlDataReader
	Dim dasHor As New DataSet
	Dim cmdHor As New SqlCommand
	Dim strHor As String
	Dim davHor As New DataView
	Dim datHor As New DataTable

	Dim dapHrs As New SqlDataAdapter
	Dim darHrs As SqlClient.SqlDataReader
	Dim dasHrs As New DataSet
	Dim cmdHrs As New SqlCommand
	Dim strHrs As String
	Dim davHrs As New DataView
	Dim datHrs As New DataTable

	Dim claRegSeg As New claseRegistraSeguridad
	''' <summary>
	''' Key of the AvtPrm row read by Leer_Parametros.
	''' </summary>
	Dim strClavePrm As String = "0001"
	''' <summary>
	''' File name inside mstrPathAvt that LeerNombre_Plu scans for item names.
	''' </summary>
	Dim strPluToCsv As String = "PLUtoCSV.csv"
	Dim strOrder1 As String = "ORDER1.QUE"
	''' <summary>
	''' Row cursors shared by the loops: dr1 for sales rows, dr2 for adjustment rows, dr3 for ticket
	''' account rows, dr4 for hour rows and dr5 for classification rows.
	''' </summary>
	Dim dr1, dr2, dr3, dr4, dr5 As DataRow
	Dim bolExisteRegistro As Boolean
	''' <summary>
	''' Set by Reasigna_Horas so the next Procesa_grid skips the name filter once; Procesa_grid
	''' clears it again.
	''' </summary>
	Dim bolBan As Boolean = False
	''' <summary>
	''' These counters are fields, so a method looping on one of them must not call another method
	''' that loops on the same one mid-loop; the current call order only runs such loops one after
	''' another.
	''' </summary>
	Dim intI, intJ, intR, intMax, intReg, intK, intLinea As Integer
	Dim strFiltro, strFilNombre, strClave, strClaveX, strLinea As String
	Dim strNombre, strPlu94, strPtr, strCve As String
	Dim strNomMro, strNomHor As String
	Dim strPrm, strFilLoc, StrTem, strVecSup As String

	''' <summary>
	''' decTotVta sums aImp and decTot sums aCan of the sales rows, decTotAju sums the adjustments,
	''' and decPor is the adjustment percentage; Exhibe_Totales formats these into the footer.
	''' </summary>
	Dim decTotVta, decTot, decPorc, decImpCat, decImpCta, decAjuCta As Decimal
	Dim decTotAju, decAju, decPorAju, decTotCta, decPor, decCort, decTota As Decimal
	Dim decCan As Decimal

	Dim Dg As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' True while Load clears the text boxes, so their TextChanged handlers do not trigger a reload
    ''' during startup.
    ''' </summary>
    Dim bLoad As Boolean = True
    ''' <summary>
    ''' Arrays run from 0 to 5, but only slots 1 to 5 are used; slot n holds the rows whose
    ''' classification digit is n-1.
    ''' </summary>
    Dim decVt(5), decTo(5), decAj(5), decCa(5), decPo(5), decPa(5) As Decimal

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modClaveDep = ""
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        ' Classification rows must exist before Cargar_Clasif writes into them, and Cargar_Grid
        ' must run before Cargar_Clasif because it fills the aAju and aTot values that the buckets
        ' add up.
        Exhibe_Clasif()
        Exhibe_grid()
        Cargar_Grid()
        Cargar_Clasif()

        Tool_tips()
        modStrSort = ""
        ' Requires the grid to have at least one table style; sorting is turned on only for report
        ' 28.
        Dg = grdPlu.TableStyles(0)

        Select Case modRep
            Case 28
                Text = "Sistema Auditoría de Ventas - Consultar Ventas por Clasificación Contable    " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        lblVta.Text = modDatVenta.ToShortDateString
        '---
        Dim rsz As New claseResizeForm
        rsz.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        rsz.ResizeGrid()
        CenterToScreen()

        Dim LOgoTipo_SK As New claseLogoSierra
        LOgoTipo_SK.clase_ExhibeLogo()
        ' Logo and icon are optional; any error while assigning them is ignored.
        Try
            PicLogo.Image = LOgoTipo_SK.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Icon = LOgoTipo_SK.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' Only refilters the already loaded view; nothing is read from the database.
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad Then Exit Sub
        ' A location change reloads everything, in the same order as Load, and then reapplies the
        ' name filter.
        Cursor.Current = Cursors.WaitCursor
        Inicializar_Campos()
        ' For "12" this gives "(aLoc = '12')"; an empty box gives "(aLoc = NULL)", but in that
        ' case Calcular_Totales and Exhibe_Ajustes use no filter at all.
        strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
        Exhibe_Clasif()
        Exhibe_grid()
        Cargar_Grid()
        Cargar_Clasif()
        Procesa_grid()
        ' Clears the footer when the location has no sales rows, overriding the totals just shown.
        If davPlu.Count = 0 Then Inicializar_Campos()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        ' CurrentRowIndex is -1 when the grid has no row; otherwise the whole current row is
        ' highlighted.
        If grdPlu.CurrentRowIndex = -1 Then Exit Sub
        grdPlu.Select(grdPlu.CurrentRowIndex)
    End Sub

    Private Sub Procesa_grid()
        ' Ejecuta_Proceso must run before Calcular_Totales, because both write strFiltro and the
        ' totals need the location filter, not the name filter.
        If Not bolBan Then Ejecuta_Proceso()
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()
        grdPlu.DataSource = davCla
    End Sub

    Private Sub Ejecuta_Proceso()
        ' The typed text goes through EscapaLike; typing "pan" gives "(aDes LIKE '*pan*')", a
        ' contains-match in DataView filter syntax.
        strFilNombre = "(aDes LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        strFiltro = ""

        'Búsqueda por Nombre
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If
        ' An empty filter shows every classification row.
        davCla.RowFilter = strFiltro
        ' Also kept in the module field modStrFiltro.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub

    Private Sub Asigna_campos()
        ' Uses the grid's current row index as a position in davPlu and copies that row's key,
        ' description and URL, trimmed, into module fields.
        modClavePlu = davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Loads the vwVtaCla rows for the configured location modNumLoc, not the text box, and binds
    ''' their default view to the grid; the query text is only set for report 28.
    ''' </summary>
    Private Sub Exhibe_Clasif()
        Dim strMsg As String
        Try
            Dim strFil1, strFil2, strFil As String
            cnnBDCla.ConnectionString = modstrcnnBDAvt
            cnnBDCla.Open()
            Select Case modRep
                Case 28
                    strCla = "SELECT * FROM vwVtaCla WHERE aLoc = @aLoc"
            End Select

            dapCla.SelectCommand = New SqlCommand(strCla, cnnBDCla)
            ' A blank location is sent as DBNull through ParametroStr.
            dapCla.SelectCommand.Parameters.Add("@aLoc", SqlDbType.VarChar).Value = ParametroStr(modNumLoc)
            dasCla = New DataSet
            dapCla.Fill(dasCla, "tabCla")
            datCla = dasCla.Tables("tabCla")
            If Not dasCla Is Nothing Then
                'Declara el DataView
                davCla = New DataView
                davCla = dasCla.Tables("tabCla").DefaultView
                grdPlu.DataSource = davCla
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' davCla and datCla keep referring to the filled table after the adapter and DataSet
            ' are disposed; the connection is closed on every path.
            dapCla.Dispose()
            dasCla.Dispose()
            cnnBDCla.Close()
            cnnBDCla.Dispose()
        End Try
    End Sub

    Private Sub Exhibe_grid()
        Dim strMsg As String
        Try
            Dim strFil1, strFil2, strFil, strLoc As String
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 28
                    ' A blank location box reads the all-locations view; otherwise the
                    ' per-location view is filtered by the typed location.
                    If txtLoc.Text = "" Then
                        strPlu = "SELECT * FROM vwVtaTotSup "
                    Else
                        strPlu = "SELECT * FROM vwVtaTotSupLoc WHERE aLoc = @aLoc"
                    End If
            End Select

            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            ' The parameter is added even when the chosen query has no @aLoc.
            dapPlu.SelectCommand.Parameters.Add("@aLoc", SqlDbType.VarChar).Value = ParametroStr(txtLoc.Text)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")

            If Not dasPlu Is Nothing Then
                'Declara el DataView
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the adjustment rows, for all locations or the typed one, and sums their aImp into
    ''' decTotAju.
    ''' </summary>
    Private Sub Exhibe_Ajustes()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()
            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = @aLoc"
            End If
            dapAju.SelectCommand = New SqlCommand(strAju, cnnBDAvtAju)
            dapAju.SelectCommand.Parameters.Add("@aLoc", SqlDbType.VarChar).Value = ParametroStr(txtLoc.Text)
            dasAju = New DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            If Not dasAju Is Nothing Then
                'Declara el DataView
                davAju = New DataView
                davAju = dasAju.Tables("tabAju").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDAvtAju.Close()
            cnnBDAvtAju.Dispose()
        End Try

        ' Exhibe_Cta later reuses this strFiltro value when it sums ticket accounts.
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        ' Compute over zero rows returns DBNull, and converting it to Decimal throws, so an empty
        ' or failed load yields 0.
        Try
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotAju = 0
        End Try
    End Sub

    ''' <summary>
    ''' Loads every hour row, with no location filter, into davHrs for Reasigna_Horas.
    ''' </summary>
    Private Sub Exhibe_Horario()
        Try
            cnnBDAvtHrs.ConnectionString = modstrcnnBDAvt
            cnnBDAvtHrs.Open()
            strHrs = "SELECT * FROM vwVtaTotHor "

            dapHrs.SelectCommand = New SqlCommand(strHrs, cnnBDAvtHrs)
            dasHrs = New DataSet
            dapHrs.Fill(dasHrs, "tabHrs")
            datHrs = dasHrs.Tables("tabHrs")
            If Not dasHrs Is Nothing Then
                'Declara el DataView
                davHrs = New DataView
                davHrs = dasHrs.Tables("tabHrs").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDAvtHrs.Close()
            cnnBDAvtHrs.Dispose()
        End Try
    End Sub

    Private Sub Cargar_Grid()
        ' With no sales rows, neither percentages nor adjustments are calculated.
        If davPlu.Count <= 0 Then Exit Sub
        ' decTotVta has to be current before each row's percentage is computed.
        Calcular_Totales()
        ' Both connections stay open through the loop because LeerNombre_Mesero and
        ' LeerNombre_Hora execute on them without opening them.
        cnnBDAvtMro.ConnectionString = modstrcnnBDAvt
        cnnBDAvtMro.Open()
        cnnBDAvtHor.ConnectionString = modstrcnnBDAvt
        cnnBDAvtHor.Open()
        StrTem = davPlu.Count.ToString
        ' Rows are taken from the table by position up to the view's count; davPlu has no filter
        ' or sort, so the two line up.
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    strClave = dr1("aCve").Trim
                Catch ex As Exception
                    strClave = ""
                End Try

                Try
                    decImpCat = dr1("aImp")
                Catch ex As Exception
                    decImpCat = 0
                End Try

                ' Example: aImp 250 out of a total of 1,000 gives aPor 25.
                If decTotVta <> 0 Then
                    dr1("aPor") = (decImpCat / decTotVta) * 100
                Else
                    dr1("aPor") = 0
                End If

                ' aTot starts as the gross amount; Calcular_Ajustes later subtracts the
                ' adjustment.
                dr1("aTot") = decImpCat
                ' Reports 5 and 6 look up employee names and report 7 hour names; for report 28
                ' the Case Else branch runs.
                Select Case modRep
                    Case 5, 6
                        LeerNombre_Mesero()
                        dr1("aNom") = strNomMro
                    Case 7
                        LeerNombre_Hora()
                        dr1("aNom") = strNomHor
                    Case Else
                        ' When position 22 of modVecAvt is "1", the file is not read and aNom
                        ' receives whatever strNombre already holds.
                        If Mid(modVecAvt, 22, 1) <> "1" Then LeerNombre_Plu()
                        dr1("aNom") = strNombre
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        cnnBDAvtMro.Close()
        cnnBDAvtMro.Dispose()
        cnnBDAvtHor.Close()
        cnnBDAvtHor.Dispose()

        ' Runs after the loop so adjustments are added on top of the gross aTot values set above.
        Calcular_Ajustes()
        If modRep = 7 Then Reasigna_Horas()
    End Sub

    Private Sub Cargar_Clasif()
        ' With no configured location, the module-wide vector is used; otherwise Leer_Loc reads
        ' the location's own vector.
        If modNumLoc = "" Then
            strVecSup = modVecSup
        Else
            Leer_Loc()
        End If

        ' The buckets are reset so that each reload starts again from zero.
        For intI = 1 To 5
            decVt(intI) = 0
            decTo(intI) = 0
            decAj(intI) = 0
            decCa(intI) = 0
            decPo(intI) = 0
            decPa(intI) = 0
        Next

        ' Resets module-level totals held outside this form; Ventas_Por_Sup also copies each sales
        ' row into them.
        Ventas_Por_Sup()
        Inicializa_Tipos()

        If davPlu.Count > 0 Then
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        strClave = dr1("aCve").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        decImpCat = dr1("aImp")
                    Catch ex As Exception
                        decImpCat = 0
                    End Try
                    Try
                        decCort = dr1("aAju")
                    Catch ex As Exception
                        decCort = 0
                    End Try
                    Try
                        decTota = dr1("aTot")
                    Catch ex As Exception
                        decTota = 0
                    End Try
                    Try
                        decCan = dr1("aCan")
                    Catch ex As Exception
                        decCan = 0
                    End Try
                    ' The key's numeric value selects a character of the vector: key "3" with
                    ' vector "01234000" reads "2" and goes to slot 3. A key whose value is 0 makes
                    ' Mid raise an error, shown by the Catch below; a position past the vector's
                    ' end or a character other than 0 to 4 leaves the row uncounted.
                    Select Case Mid(strVecSup, Val(strClave), 1)
                        Case "0"
                            decVt(1) = decVt(1) + decImpCat
                            decTo(1) = decTo(1) + decTota
                            decAj(1) = decAj(1) + decCort
                            decCa(1) = decCa(1) + decCan
                        Case "1"
                            decVt(2) = decVt(2) + decImpCat
                            decTo(2) = decTo(2) + decTota
                            decAj(2) = decAj(2) + decCort
                            decCa(2) = decCa(2) + decCan
                        Case "2"
                            decVt(3) = decVt(3) + decImpCat
                            decTo(3) = decTo(3) + decTota
                            decAj(3) = decAj(3) + decCort
                            decCa(3) = decCa(3) + decCan
                        Case "3"
                            decVt(4) = decVt(4) + decImpCat
                            decTo(4) = decTo(4) + decTota
                            decAj(4) = decAj(4) + decCort
                            decCa(4) = decCa(4) + decCan
                        Case "4"
                            decVt(5) = decVt(5) + decImpCat
                            decTo(5) = decTo(5) + decTota
                            decAj(5) = decAj(5) + decCort
                            decCa(5) = decCa(5) + decCan
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

        ' Classification row i receives slot i+1, so the rows in table order stand for digits 0 to
        ' 4; a sixth row indexes past the arrays and the inner Catch blocks set its figures to 0.
        If davCla.Count > 0 Then
            For intI = 0 To davCla.Count - 1
                Try
                    dr5 = dasCla.Tables("tabCla").Rows(intI)
                    Try
                        strClave = dr5("aCve").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try
                    Try
                        dr5("aCan") = decCa(intI + 1)
                    Catch ex As Exception
                        dr5("aCan") = 0
                    End Try
                    Try
                        dr5("aImp") = decVt(intI + 1)
                    Catch ex As Exception
                        dr5("aImp") = 0
                    End Try
                    Try
                        dr5("aAju") = decAj(intI + 1)
                    Catch ex As Exception
                        dr5("aAju") = 0
                    End Try
                    Try
                        dr5("aTot") = decTo(intI + 1)
                    Catch ex As Exception
                        dr5("aTot") = 0
                    End Try
                    ' aPor is the bucket's share of all sales; aPaj is its adjustment as a
                    ' percentage of its own amount, for example aAju 15 on aImp 300 gives 5.
                    If decTotVta <> 0 Then
                        dr5("aPor") = (dr5("aImp") / decTotVta) * 100
                    Else
                        dr5("aPor") = 0
                    End If

                    If dr5("aImp") = 0 Then
                        dr5("aPaj") = 0
                    Else
                        dr5("aPaj") = (dr5("aAju") / dr5("aImp")) * 100
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next

        End If
    End Sub
    ''' <summary>
    ''' Reads the location's classification vector and its mPropInc value from AvtLoc; with no row,
    ''' the vector stays at eight "0" characters, which puts every key in slot 1.
    ''' </summary>
    Private Sub Leer_Loc()
        Dim strMsg As String
        Try
            strVecSup = StrDup(8, "0")
            bolExisteRegistro = False
            cnnBDLoc.ConnectionString = modstrcnnBDAvt
            cnnBDLoc.Open()
            strLoc = "SELECT * FROM AvtLoc WHERE AvtLoc_Cve = @Cve"
            cmdLoc = New SqlCommand(strLoc, cnnBDLoc)
            cmdLoc.Parameters.Add("@Cve", SqlDbType.VarChar).Value = ParametroStr(modNumLoc)
            dapLoc.SelectCommand = New SqlCommand(strLoc, cnnBDLoc)
            DarLoc = cmdLoc.ExecuteReader
            If DarLoc.HasRows Then
                If DarLoc.Read Then
                    Try
                        ' Column 10 holds the vector, which is also copied to mVecSup; column 17
                        ' holds mPropInc.
                        strVecSup = DarLoc.GetString(10).Trim
                    Catch exc As Exception
                        strVecSup = StrDup(8, "0")
                    End Try
                    mVecSup = strVecSup
                    Try
                        mPropInc = DarLoc.GetString(17).Trim
                    Catch exc As Exception
                        mPropInc = ""
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdLoc.Dispose()
            dapLoc.Dispose()
            If DarLoc IsNot Nothing Then DarLoc.Close()
            cnnBDLoc.Close()
            cnnBDLoc.Dispose()
        End Try
    End Sub

    Private Sub Ventas_Por_Sup()
        ' Clears slots 1 to 8 of the module sales arrays before refilling them.
        For inti = 1 To 8
            modDecVta(inti) = 0
            modDecVtaNeta(inti) = 0
            modDecCort(inti) = 0
        Next
        ' Sales row i is stored in slot i+1; any error for a row is ignored without a message.
        For intI = 0 To davPlu.Count - 1
            Try
                dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                Try
                    modDecVta(intI + 1) = dr1("aImp")
                Catch ex As Exception
                    modDecVta(intI + 1) = 0
                End Try
                Try
                    modDecVtaNeta(intI + 1) = dr1("aTot")
                Catch ex As Exception
                    modDecVtaNeta(intI + 1) = 0
                End Try
                Try
                    modDecCort(intI + 1) = dr1("aAju")
                Catch ex As Exception
                    modDecCort(intI + 1) = 0
                End Try
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Zeroes the module-level classification and adjustment totals; nothing in this form adds to
    ''' them afterwards.
    ''' </summary>
    Private Sub Inicializa_Tipos()
        modDecCla1 = 0
        modDecCla2 = 0
        modDecCla3 = 0
        modDecCla4 = 0
        modDecCla5 = 0
        modDecCor1 = 0
        modDecCor2 = 0
        modDecCor3 = 0
        modDecCor4 = 0
        modDecCor5 = 0
    End Sub

    Private Sub Reasigna_Horas()
        ' Makes the next Procesa_grid skip the name filter once.
        bolBan = True
        Exhibe_Horario()
        If davHrs.Count > 0 Then
            For intI = 0 To davHrs.Count - 1
                Try
                    dr4 = dasHrs.Tables("tabHrs").Rows(intI)
                    Try
                        strClave = dr4("aCve").Trim
                    Catch ex As Exception
                        strClave = ""
                    End Try

                    ' Each hour row takes its figures from the sales row with the same key; hour
                    ' rows without a match keep their own values, and errors in the inner loop are
                    ' ignored.
                    For intJ = 0 To davPlu.Count - 1
                        Try
                            dr1 = dasPlu.Tables("tabPlu").Rows(intJ)
                            If strClave.Trim = dr1("aCve") Then
                                dr4("aCta") = dr1("aCta")
                                dr4("aPlu") = dr1("aPlu")
                                dr4("aCan") = dr1("aCan")
                                dr4("aImp") = dr1("aImp")
                                dr4("aAju") = dr1("aAju")
                                dr4("aTot") = dr1("aTot")
                                dr4("aPor") = dr1("aPor")
                                dr4("aPaj") = dr1("aPaj")
                            End If
                        Catch ex As Exception
                        End Try
                    Next

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

    End Sub

    Private Sub Calcular_Ajustes()
        ' Sets decTotAju and the strFiltro that Exhibe_Cta relies on.
        Exhibe_Ajustes()
        If davAju.Count > 0 Then
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            ' Stays open across the whole loop because Exhibe_Cta fills its adapter on this
            ' connection for every adjustment row.
            cnnBDAvtCta.Open()
            StrTem = davAju.Count.ToString
            For intJ = 0 To davAju.Count - 1
                Try
                    dr2 = dasAju.Tables("tabAju").Rows(intJ)
                    Try
                        strPlu94 = dr2("aPlu").Trim
                    Catch ex As Exception
                        strPlu94 = ""
                    End Try
                    Try
                        strPtr = dr2("aPtr").Trim
                    Catch ex As Exception
                        strPtr = ""
                    End Try
                    Try
                        decAju = dr2("aImp")
                    Catch ex As Exception
                        decAju = 0
                    End Try
                    ' Loads the account rows of the adjustment's ticket aPtr and sums them into
                    ' decTotCta.
                    Exhibe_Cta()

                    StrTem = davCta.Count.ToString
                    ' Adjustments whose ticket has no account rows are not distributed.
                    If davCta.Count <= 0 Then Continue For
                    For intR = 0 To davCta.Count - 1
                        dr3 = dasCta.Tables("tabCta").Rows(intR)
                        Select Case modRep
                            Case 28
                                Try
                                    strCve = dr3("aCve").Trim
                                Catch ex As Exception
                                    strCve = ""
                                End Try
                        End Select

                        Try
                            Try
                                decImpCta = dr3("aImp")
                            Catch ex As Exception
                                decImpCta = 0
                            End Try
                            ' The adjustment is split in proportion to the accounts: 50 on a
                            ' ticket with accounts of 60 and 40 gives 30 and 20. When decTotCta is
                            ' 0, the Decimal division throws and the empty Catch skips that
                            ' account.
                            decAjuCta = (decImpCta / decTotCta) * decAju

                            StrTem = davPlu.Count.ToString
                            ' Without a location, only the key has to match; with one, aLoc must
                            ' match too, and only the first matching row is updated.
                            If txtLoc.Text = "" Then
                                For intI = 0 To davPlu.Count - 1
                                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                                    If dr1("aCve") = strCve Then
                                        dr1("aAju") = dr1("aAju") + decAjuCta
                                        Exit For
                                    End If
                                Next
                            Else
                                For intI = 0 To davPlu.Count - 1
                                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                                    If dr1("aCve") = strCve And dr1("aLoc") = txtLoc.Text Then
                                        dr1("aAju") = dr1("aAju") + decAjuCta
                                        Exit For
                                    End If
                                Next

                            End If

                            ' Recomputed after every share: aImp 200 with aAju 30 gives aPaj 15
                            ' and aTot 170.
                            If dr1("aImp") = 0 Then
                                dr1("aPaj") = 0
                            Else
                                dr1("aPaj") = (dr1("aAju") / dr1("aImp")) * 100
                            End If
                            dr1("aTot") = dr1("aImp") - dr1("aAju")

                        Catch ex As Exception
                        End Try
                    Next intR
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intJ
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End If
        ' Overall adjustment percentage, guarded against zero sales.
        If decTotVta = 0 Then
            decPor = 0
        Else
            decPor = (decTotAju / decTotVta) * 100
        End If

        Exhibe_Totales()
    End Sub


    Private Sub Exhibe_Totales()
        ' Counts the classification rows left visible by the name filter; the net total is sales
        ' minus adjustments.
        lblReg.Text = davCla.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Requires cnnBDAvtCta to be open already and leaves it open for the next adjustment row.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @aPtr"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.Add("@aPtr", SqlDbType.VarChar).Value = ParametroStr(strPtr)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not dasCta Is Nothing Then
                'Declara el DataView
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try

        Try
            ' Uses the strFiltro set in Exhibe_Ajustes; an empty result or an error gives 0.
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCta = 0
        End Try
    End Sub

    ''' <summary>
    ''' Sums amount and quantity of the sales rows, limited to the typed location when there is one,
    ''' and leaves strFiltro set to that location filter.
    ''' </summary>
    Private Sub Calcular_Totales()
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        Try
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try

        Try
            decTot = datPlu.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decTot = 0
        End Try
    End Sub

    ''' <summary>
    ''' Scans the file from the start on every call. Each line holds the key in its first 5
    ''' characters and the name in characters 20 to 43; the first trimmed key match wins, and
    ''' strNombre stays empty when nothing matches.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        If Mid(modVecAvt, 22, 1) = "1" Then
            Exit Sub
        End If
        Try
            ' File number 1 is fixed, so this must not run while another routine holds that number
            ' open.
            FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
            Do While Not EOF(1)
                strLinea = LineInput(1)
                intK = Val(Mid(strLinea, 1, 1))
                strClaveX = Mid(strLinea, 1, 5)
                If strClave.Trim = strClaveX.Trim Then
                    strNombre = Mid(strLinea, 20, 24).Trim
                    FileClose(1)
                    Exit Sub
                End If
                intLinea += 1
            Loop

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Requires cnnBDAvtMro to be open. The name comes from the second column, and strNomMro keeps
    ''' its previous value when the key has no row.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.Add("@Cve", SqlDbType.VarChar).Value = ParametroStr(strClave)
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim
                    Catch ex As Exception
                        strNomMro = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdMro.Dispose()
            dapMro.Dispose()
            If darMro IsNot Nothing Then darMro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Requires cnnBDAvtHor to be open; like the employee lookup, it keeps the previous strNomHor
    ''' when the key has no row.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.Add("@Cve", SqlDbType.VarChar).Value = ParametroStr(strClave)
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim
                    Catch ex As Exception
                        strNomHor = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdHor.Dispose()
            dapHor.Dispose()
            If darHor IsNot Nothing Then darHor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Called only while bLoad is True, so clearing the boxes does not trigger their reloads.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub
    ''' <summary>
    ''' Example: "a'b" becomes "'a''b'", and a blank value becomes the unquoted word NULL.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        '- Reemplaza apostrofos y encadena para insert y condición SQL
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function
    ''' <summary>
    ''' Trims the value; the result is meant for parameter values rather than SQL text.
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        '- Valor para parámetro SQL: vacío equivale a NULL
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
    ''' <summary>
    ''' Reads the AvtPrm row for strClavePrm into module settings. A failed column falls back to a
    ''' default: 30 "0" flags for modVecAvt, "000" for the location and empty text for the name and
    ''' path. A failure on modVecSup shows a message and keeps the earlier value.
    ''' </summary>
    Private Sub Leer_Parametros()
        Dim strMsg As String
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch exc As Exception
                        modVecAvt = StrDup(30, "0")
                    End Try
                    Try
                        modNumLoc = darAvt.GetString(8)
                    Catch exc As Exception
                        modNumLoc = "000"
                    End Try
                    Try
                        modNomLoc = darAvt.GetString(9)
                    Catch exc As Exception
                        modNomLoc = ""
                    End Try
                    Try
                        modPathUrl = darAvt.GetString(10)
                    Catch exc As Exception
                        modPathUrl = ""
                    End Try
                    Try
                        modVecSup = darAvt.GetString(11).Trim
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub
    Private Sub Inicializar_Campos()
        lblReg.Text = Format(0, "##0").ToString
        lblCan.Text = Format(0, "##0").ToString
        lblImp.Text = Format(0, "#,##0.00").ToString
        lblAju.Text = Format(0, "#,##0.00").ToString
        lblPor.Text = Format(0, "##0.0").ToString
        lblTot.Text = Format(0, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Copies one of two header field sets into the *2 fields. Flag 22 set to "1" forces set 0;
    ''' otherwise flag 5 set to "1" selects set 1.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        '- Ojo: El reporte es de USA y el encabezado de MEX
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
                Exit Sub
            End If
            If Mid(modVecAvt, 5, 1) = "1" Then
                modEmp2 = modEmp1.Trim : modDom2 = modDom1.Trim : modCol2 = modCol1.Trim : modCiu2 = modCiu1.Trim : modRfc2 = modRfc1.Trim
            Else
                modEmp2 = modEmp0.Trim : modDom2 = modDom0.Trim : modCol2 = modCol0.Trim : modCiu2 = modCiu0.Trim : modRfc2 = modRfc0.Trim
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then modLoca = "Loc: " & modLoca
            Select Case modRep
                Case 28
                    ' modDataView receives davCla as it stands, with the current name filter.
                    modDataView = davCla
            End Select
            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"
            Select Case modRep
                Case 28
                    strActividad = "Reporte: Ventas por Clasificación Contable del " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            ' The action is logged only after the report form has been closed.
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        Try
            ' modRep is switched to 31 only while the report form is open; it returns to 28
            ' afterwards, including when an exception was swallowed.
            modRep = 31
            modDataView = davCla

            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"
            strActividad = "Reporte: Gráfica de Barras de Ventas por Clasificación Contable del " & modDatVenta.ToShortDateString & "   " & modLoca
            Registra_seguridad()
        Catch ex As Exception

        End Try
        modRep = 28
    End Sub

    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        Try
            ' Same pattern as the bar chart, using report 32 for the pie chart.
            modRep = 32
            modDataView = davCla

            modFecha = modDatVenta.ToShortDateString
            Dim frm As New frmAvt_ImpReportes
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"
            strActividad = "Reporte: Gráfica de Pastel de Ventas por Clasificación Contable del " & modDatVenta.ToShortDateString & "   " & modLoca
            Registra_seguridad()
        Catch ex As Exception

        End Try
        modRep = 28
    End Sub


End Class
