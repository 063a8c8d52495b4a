' Builds a sales summary by sale type for one location. It loads the sale-type rows shown in the
' grid and the audit rows, then, for each audit row, sums that row's quantity and adjustment lines
' from two more views. The sale, adjustment, quantity and net amounts go into six-slot
' accumulators indexed by sale type. Position 22 of modVecAvt decides how a row finds its type:
' straight from aTip (zero-based slots) or by probing each type's PLU key through Buscar_Plu
' (slots 1 to 5). Most state lives in form fields and shared module variables, so Exhibe_TipoVta
' and Exhibe_grid must fill davCla and davPlu before Cargar_TipoVta writes amounts, percentages
' and totals back into the grid rows, and Load copies the net per-type amounts out afterwards.
Option Explicit On 
Imports System.Data
Imports System.Data.SqlClient

Public Class frmAvt_ConsultarVtasTipo2
    Dim claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each variable in this list gets its own SqlConnection instance; the loaders set the
    ''' connection string before every Open because their Finally blocks close and dispose the same
    ''' object after each read.
    ''' </summary>
    Dim cnnBDAvt, cnnBDCt2, _
        cnnBDTve, _
        cnnBDPl2, cnnBDCla, _
        cnnBDLoc, cnnBDAvtCdx, cnnBDAvtAju, _
        cnnBDAvtCta, cnnBDAvtMro, cnnBDAvtHor, _
        cnnBDAvtHrs As New SqlConnection
    Dim cmdLoc As New SqlCommand
    Dim dasLoc As New DataSet
    Dim dapLoc As New SqlDataAdapter
    Dim davLoc As New DataView
    Dim DarLoc As SqlDataReader
    Dim strLoc As String
    Dim dapPlu As New SqlDataAdapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable
    Dim dapPl2 As New SqlDataAdapter
    Dim dasPl2 As New DataSet
    Dim cmdPl2 As New SqlCommand
    Dim strPl2 As String
    Dim davPl2 As New DataView
    Dim darPl2 As SqlDataReader
    Dim datPl2 As New DataTable
    Dim dapCla As New SqlDataAdapter
    Dim dasCla As New DataSet
    Dim cmdCla As New SqlCommand
    Dim strCla As String
    Dim davCla As New DataView
    Dim datCla As New DataTable
    Dim dapTve As New SqlDataAdapter
    Dim dasTve As New DataSet
    Dim cmdTve As New SqlCommand
    Dim strTve As String
    Dim davTve As New DataView
    Dim datTve As New DataTable
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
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
    Dim dapCt2 As New SqlDataAdapter
    Dim dasCt2 As New DataSet
    Dim cmdCt2 As New SqlCommand
    Dim strCt2 As String
    Dim davCt2 As New DataView
    Dim datCt2 As New DataTable
    Dim dapMro As New SqlDataAdapter
    Dim darMro As SqlDataReader
    Dim dasMro As New DataSet
    Dim cmdMro As New SqlCommand
    Dim strMro As String
    Dim davMro As New DataView
    Dim datMro As New DataTable
    Dim dapHor As New SqlDataAdapter
    Dim darHor As SqlDataReader
    Dim dasHor As New DataSet
    Dim cmdHor As New SqlCommand
    Dim strHor As String
    Dim davHor As New DataView
    Dim datHor As New DataTable
    Dim dapHrs As New SqlDataAdapter
    Dim darHrs As SqlDataReader
    Dim dasHrs As New DataSet
    Dim cmdHrs As New SqlCommand
    Dim strHrs As String
    Dim davHrs As New DataView
    Dim datHrs As New DataTable
    Dim claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    'Archivo y orden de plus
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    'Row
    Dim dr1, dr2, dr3, dr4, dr5 As DataRow
    ''' <summary>
    ''' Set by Leer_Plu when its query returns at least one row; Buscar_Plu reads it right after
    ''' each call.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    'Variable para identificar que se escogio devuelto en las opciones de nota
    Dim bolBan As Boolean = False
    Dim intI, intJ, intR, intMax, intReg As Integer
    Dim intK, intLinea, intPlu As Integer
    Dim strFiltro As String
    Dim strFilNombre As String
    Dim strClave, strClaveX, strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strNomMro As String, strNomHor As String
    Dim strPrm As String
    Dim strFilLoc, StrTem, strVecSup As String
    Dim strCvePlu As String
    Dim decTotVta As Decimal
    Dim decTot As Decimal
    Dim decPorc As Decimal
    Dim decImpCat As Decimal
    Dim decImpCta As Decimal
    Dim decAjuCta As Decimal
    Dim decTotAju As Decimal
    Dim decAju As Decimal
    Dim decPorAju As Decimal
    Dim decTotCta As Decimal
    Dim decPor As Decimal
    Dim decCort As Decimal
    Dim decTota As Decimal
    Dim decCan As Decimal
    Dim Dg As DataGridTableStyle
    ''' <summary>
    ''' While True the TextChanged handlers do nothing, so clearing the filter boxes during Load
    ''' triggers no reload or filtering.
    ''' </summary>
    Dim bLoad As Boolean = True
    'Acumulados por tipo de venta
    Dim decVt(5) As Decimal
    Dim decTo(5) As Decimal
    Dim decAj(5) As Decimal
    Dim decCa(5) As Decimal
    Dim decPo(5) As Decimal
    Dim decPa(5) As Decimal
    ''' <summary>
    ''' Refreshes the type and audit data, then copies the net per-type totals into modDecTip1 to
    ''' modDecTip5 before the form closes itself.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        ' With bLoad now False, this assignment fires txtLoc_TextChanged when mLoc is not empty,
        ' which already runs the three loaders once; the calls below then run them again.
        txtLoc.Text = mLoc
        'Carga catalogo de tipo de venta
        Exhibe_TipoVta()
        'Carga informacion en el datagrid 
        Exhibe_grid()
        'Carga informacion en el datagrid 
        Cargar_TipoVta()
        'Propiedades del datagrid
        Tool_tips()

        'Inicializar sort
        modStrSort = ""

        ' Expects the grid to have at least one table style; sorting is only turned on for report
        ' 29.
        Dg = grdPlu.TableStyles(0)

        Select Case modRep
            Case 29
                Text = "Sistema Auditoría de Ventas - Consultar Ventas por Tipo    " & modNumLoc.Trim & " " & modNomLoc.Trim
                'Permitir sort
                Dg.AllowSorting = True
        End Select

        '12/03/2012
        lblVta.Text = modDatVenta.ToShortDateString

        ' Must follow Cargar_TipoVta, which zeroes modDecTip1 to modDecTip5 and fills decTo. In
        ' aTip mode slots 0 to 4 hold types 1 to 5, otherwise slots 1 to 5 do, so type 3's net
        ' total comes from decTo(2) in the first case and decTo(3) in the second.
        If Mid(modVecAvt, 22, 1) = "1" Then
            modDecTip1 = decTo(0)
            modDecTip2 = decTo(1)
            modDecTip3 = decTo(2)
            modDecTip4 = decTo(3)
            modDecTip5 = decTo(4)
        Else
            modDecTip1 = decTo(1)
            modDecTip2 = decTo(2)
            modDecTip3 = decTo(3)
            modDecTip4 = decTo(4)
            modDecTip5 = decTo(5)
        End If

        lblVta.Text = modDatVenta.ToShortDateString

        Dim myResizeForm As New claseResizeForm
        myResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        myResizeForm.ResizeGrid()
        CenterToScreen()

        'Logotipo de Sierra 22/12/2007
        Dim objLogo As New claseLogoSierra
        'Llena datos del logotipo y lo presenta
        objLogo.clase_ExhibeLogo()
        ' Failures loading the logo image or the icon are ignored, so the form still loads without
        ' them.
        Try
            PicLogo.Image = objLogo.clase_picLogo1c
        Catch exc As Exception
        End Try
        'Icono de Sierra 22/12/2007

        Try
            Icon = objLogo.clase_icon
        Catch exc As Exception
        End Try
        txtNombre.Focus()
        ' The form closes itself at the end of loading; the per-type totals copied into the module
        ' variables above stay set after it closes.
        Me.Close()
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        ' Name filtering only; skipped during Load so clearing the box there does not filter.
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = False Then
            ' A new location reloads everything. strFilLoc is rebuilt for Exhibe_Ajustes,
            ' Exhibe_grid rereads the audit rows for the box's value, and Cargar_TipoVta
            ' recomputes the per-type figures. The sale-type rows are still chosen by modNumLoc,
            ' not by this box.
            Cursor.Current = Cursors.WaitCursor
            'Localizacion 
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"

            'Carga catalogo de tipo de venta
            Exhibe_TipoVta()
            'Carga informacion en el datagrid 
            Exhibe_grid()
            'Carga informacion en el datagrid 
            Cargar_TipoVta()

            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        'Para presentar la linea manejada
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Applies the name filter unless bolBan asks to skip it. The flag is cleared either way, so a
    ''' skip lasts one call. Then it recomputes and shows the totals and rebinds the grid to davCla.
    ''' </summary>
    Private Sub Procesa_grid()
        'Ejecuto proceso cuando sea tecleado un caracter o borrado
        If bolBan = False Then
            Ejecuta_Proceso()
        End If
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()

        'Pasar el datview al dadagrid
        grdPlu.DataSource = davCla

    End Sub
    ''' <summary>
    ''' Builds a DataView RowFilter that matches the typed text anywhere in aDes; an empty box
    ''' leaves the filter empty, which shows every row. The same filter is also stored in
    ''' modStrFiltro.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        'Cuando se selecciono por clave o nombre   
        strFilNombre = "(aDes LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
        ' strFiltro is shared with the totals routines, which reset it to empty, so it is rebuilt
        ' from scratch here on every call.
        strFiltro = ""
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro & " AND " & strFilNombre
            End If
        End If
        davCla.RowFilter = strFiltro
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdPlu.Enabled = False
    End Sub
    Private Sub Asigna_campos()
        modClavePlu = davPlu(grdPlu.CurrentRowIndex).Item("aCve").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex).Item("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex).Item("aUrl").ToString.Trim
    End Sub
    Private Sub Tool_tips()

        'Set up the ToolTip text for the Object
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")


    End Sub
    ''' <summary>
    ''' Loads the sale-type rows for modNumLoc from vwVtaTve into davCla and binds it to the grid.
    ''' Cargar_TipoVta later overwrites these rows and expects the columns aCan, aImp, aAju, aTot,
    ''' aPor, aPaj and aPlu to exist.
    ''' </summary>
    Private Sub Exhibe_TipoVta()
        Try
            cnnBDCla.ConnectionString = modstrcnnBDAvt
            cnnBDCla.Open()
            Select Case modRep
                Case 29
                    ' The query is only built for report 29; for any other modRep strCla keeps its
                    ' previous text.
                    strCla = "SELECT * FROM vwVtaTve WHERE aLoc = " & PreparaStr(modNumLoc)
            End Select
            dapCla.SelectCommand = New SqlCommand(strCla, cnnBDCla)
            dasCla = New DataSet()
            dapCla.Fill(dasCla, "tabCla")
            datCla = dasCla.Tables("tabCla")
            If dasCla Is Nothing Then
            Else
                davCla = New DataView
                davCla = dasCla.Tables("tabCla").DefaultView
                grdPlu.DataSource = davCla
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' datCla and davCla keep references to the filled table, and Cargar_TipoVta and the
            ' totals routines go on reading and editing it after this point.
            dapCla.Dispose()
            dasCla.Dispose()

            cnnBDCla.Close()

            cnnBDCla.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Loads the audit rows from vwAudCta into dasPlu and davPlu, for the location in txtLoc or for
    ''' every location when the box is empty; Cargar_TipoVta walks these rows. On failure the
    ''' message is shown and davPlu keeps what it held before.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 29
                    If txtLoc.Text = "" Then
                        strPlu = "SELECT * FROM vwAudCta "
                    Else
                        strPlu = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text)
                    End If
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet()
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            If dasPlu Is Nothing Then
            Else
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
    ''' Sums aImp from vwPlu94 into decTotAju, limited to txtLoc both in the query and again through
    ''' strFilLoc in Compute.
    ''' </summary>
    Private Sub Exhibe_Ajustes()
        Try
            cnnBDAvtAju.ConnectionString = modstrcnnBDAvt
            cnnBDAvtAju.Open()
            If txtLoc.Text = "" Then
                strAju = "SELECT * FROM vwPlu94 "
            Else
                strAju = "SELECT * FROM vwPlu94 WHERE aLoc = " & PreparaStr(txtLoc.Text)
            End If
            dapAju.SelectCommand = New SqlCommand(strAju, cnnBDAvtAju)
            dasAju = New DataSet()
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")
            If dasAju Is Nothing Then
            Else
                davAju = New DataView
                davAju = dasAju.Tables("tabAju").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            cnnBDAvtAju.Close()

            cnnBDAvtAju.Dispose()

        End Try
        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If
        Try
            ' Compute returns DBNull when no row matches, which fails the Decimal conversion and
            ' is caught as 0.
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotAju = 0
        End Try

    End Sub
    ''' <summary>
    ''' Main calculation. It resets the accumulators, reads each type's PLU key and sums every audit
    ''' row into its type's slot. It then writes those slots, plus share percentages and PLU keys,
    ''' into the grid rows and refreshes the total labels.
    ''' </summary>
    Private Sub Cargar_TipoVta()

        'Inicializa los acumulados por tipo de venta
        For intI = 0 To 5
            ' Accumulators are cleared first so a reload for another location starts from zero.
            decVt(intI) = 0
            decTo(intI) = 0
            decAj(intI) = 0
            decCa(intI) = 0
            decPo(intI) = 0
            decPa(intI) = 0
        Next intI

        'Llena los nombres de los tipos de venta x PLU en Array modPLU(1)-(5)
        Ventas_Por_Tip()

        'Inicializa los totales modDecTip1 - modDecTip5
        Inicializa_Tipos()

        ' An empty filter makes each Compute below sum every row of the table just read.
        strFiltro = ""
        If davPlu.Count > 0 Then
            'Suma las ventas y ajustes por tipo de venta de la auditoria
            cnnBDPl2.ConnectionString = modstrcnnBDAvt
            cnnBDPl2.Open()
            cnnBDCt2.ConnectionString = modstrcnnBDAvt
            cnnBDCt2.Open()
            ' The count comes from davPlu but rows are taken from the table by position; nothing
            ' here sets a filter or sort on davPlu, so both give the same rows in the same order.
            For intI = 0 To davPlu.Count - 1
                Try
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try


                        ' aTip mode: the key is aPtr and the slot is aTip minus 1, so aTip 1 to 6
                        ' map to slots 0 to 5, and an unreadable aTip falls back to slot 1.
                        ' Otherwise the key is aRcd and the slot is found by Buscar_Plu below.
                        If Mid(modVecAvt, 22, 1) = "1" Then
                            Try
                                strClave = dr1("aPtr").Trim
                            Catch exc As Exception
                                strClave = ""
                            End Try
                            Try
                                intPlu = dr1("aTip") - 1
                            Catch exc As Exception
                                intPlu = 1
                            End Try
                        Else
                            Try
                                strClave = dr1("aRcd").Trim
                            Catch exc As Exception
                                strClave = ""
                            End Try
                        End If

                        Try
                            ' aCar is the row's sale amount; an empty value counts as 0.
                            decImpCat = dr1("aCar")
                        Catch exc As Exception
                            decImpCat = 0
                        End Try
                        ' An empty key becomes aPtr = NULL through PreparaStr, which matches no
                        ' rows, so both sums below come out as 0.
                        strCt2 = "SELECT * FROM vwPlus18 WHERE aPtr = " & PreparaStr(strClave)
                        Leer_Cuenta()

                        Try
                            ' Quantity for the key is the sum of aCan over its vwPlus18 rows; no
                            ' rows gives DBNull, caught as 0.
                            decCan = datCt2.Compute("SUM(aCan)", strFiltro)
                        Catch exc As Exception
                            decCan = 0
                        End Try


                        ' Adjustments for the key come from aImp in vw94. Example: aCar 1,000 and
                        ' vw94 rows of 30 and 20 give decCort 50 and decTota 950.
                        strCt2 = "SELECT * FROM vw94 WHERE aPtr = " & PreparaStr(strClave)
                        Leer_Cuenta()

                        Try
                            decCort = datCt2.Compute("SUM(aImp)", strFiltro)
                        Catch exc As Exception
                            decCort = 0
                        End Try

                        decTota = decImpCat - decCort

                        'Buscar Plu de la Tipo correcto
                        If Mid(modVecAvt, 22, 1) <> "1" Then
                            Buscar_Plu()
                        End If

                        ' Adds into slot intPlu. A slot outside 0 to 5, such as -1 from aTip 0,
                        ' makes the addition throw. The reset in the Catch throws for the same
                        ' index, and the empty outer Catch then moves on to the next row with no
                        ' message.
                        Try
                            decVt(intPlu) += decImpCat
                            decAj(intPlu) += decCort
                            decCa(intPlu) += decCan
                            decTo(intPlu) += decTota
                        Catch exc As Exception
                            decVt(intPlu) = 0
                            decAj(intPlu) = 0
                            decCa(intPlu) = 0
                            decTo(intPlu) = 0
                        End Try
                    Catch exc As Exception
                    End Try
                Catch exc As Exception
                    ' A row that cannot be read shows its message and the loop continues with the
                    ' next row.
                    MessageBox.Show(exc.Message.ToString())
                End Try
            Next intI
            cnnBDCt2.Close()
            cnnBDCt2.Dispose()
            cnnBDPl2.Close()
            cnnBDPl2.Dispose()
        End If

        'Exhibe los resultados del grid
        If Mid(modVecAvt, 22, 1) = "1" Then
            If davCla.Count > 0 Then
                For intI = 0 To davCla.Count - 1
                    Try
                        Try
                            strClave = davCla(intI).Item("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try
                        Try
                            davCla(intI).Item("aCan") = decCa(intI)
                        Catch exc As Exception
                            davCla(intI).Item("aCan") = 0
                        End Try
                        Try
                            davCla(intI).Item("aImp") = decVt(intI)
                        Catch exc As Exception
                            davCla(intI).Item("aImp") = 0
                        End Try
                        Try
                            davCla(intI).Item("aAju") = decAj(intI)
                        Catch exc As Exception
                            davCla(intI).Item("aAju") = 0
                        End Try
                        Try
                            davCla(intI).Item("aTot") = decTo(intI)
                        Catch exc As Exception
                            davCla(intI).Item("aTot") = 0
                        End Try
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString())
                    End Try
                Next intI
            End If
            ' In this mode the totals are summed row by row from the view values just written, not
            ' with Compute.
            If davCla.Count > 0 Then
                Calcular_Totales2()
                For intI = 0 To davCla.Count - 1
                    Try
                        Try
                            strClave = davCla(intI).Item("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try

                        'Porcentaje
                        If decTotVta <> 0 Then
                            davCla(intI).Item("aPor") = (davCla(intI).Item("aImp") / decTotVta) * 100
                        Else
                            davCla(intI).Item("aPor") = 0
                        End If
                        'Porcentaje Ajuste
                        If davCla(intI).Item("aImp") = 0 Then
                            davCla(intI).Item("aPaj") = 0
                        Else
                            davCla(intI).Item("aPaj") = (davCla(intI).Item("aAju") / davCla(intI).Item("aImp")) * 100
                        End If

                        Try
                            ' Row 0 shows the PLU key of type 1, row 1 that of type 2, and so on.
                            davCla(intI).Item("aPlu") = modPlu(intI + 1)
                        Catch exc As Exception
                            davCla(intI).Item("aPlu") = ""
                        End Try
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString())
                    End Try
                Next intI
                Exhibe_Totales()
            End If
        Else
            ' Other mode: grid row i takes slot i+1 because Buscar_Plu numbers types from 1. From
            ' the sixth row on the index passes 5 and the values become 0.
            If davCla.Count > 0 Then
                For intI = 0 To davCla.Count - 1
                    Try
                        dr5 = dasCla.Tables("tabCla").Rows(intI)
                        Try
                            strClave = dr5("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try
                        Try
                            dr5("aCan") = decCa(intI + 1)
                        Catch exc As Exception
                            dr5("aCan") = 0
                        End Try
                        Try
                            dr5("aImp") = decVt(intI + 1)
                        Catch exc As Exception
                            dr5("aImp") = 0
                        End Try
                        Try
                            dr5("aAju") = decAj(intI + 1)
                        Catch exc As Exception
                            dr5("aAju") = 0
                        End Try
                        Try
                            dr5("aTot") = decTo(intI + 1)
                        Catch exc As Exception
                            dr5("aTot") = 0
                        End Try
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString())
                    End Try
                Next intI
            End If
            If davCla.Count > 0 Then
                ' Here the totals come from Compute over the whole table.
                Calcular_Totales()
                For intI = 0 To davCla.Count - 1
                    Try
                        dr5 = dasCla.Tables("tabCla").Rows(intI)
                        Try
                            strClave = dr5("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try

                        'Porcentaje
                        If decTotVta <> 0 Then
                            dr5("aPor") = (dr5("aImp") / decTotVta) * 100
                        Else
                            dr5("aPor") = 0
                        End If
                        'Porcentaje Ajuste
                        If dr5("aImp") = 0 Then
                            dr5("aPaj") = 0
                        Else
                            dr5("aPaj") = (dr5("aAju") / dr5("aImp")) * 100
                        End If

                        Try
                            dr5("aPlu") = modPlu(intI + 1)
                        Catch exc As Exception
                            dr5("aPlu") = ""
                        End Try
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString())
                    End Try
                Next intI
                Exhibe_Totales()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Finds which of types 1 to 5 the current strClave belongs to by asking vwPlus18 for a row
    ''' with that type's PLU key and that key; the first match wins. A blank modPlu entry ends the
    ''' search with type 1, as does no match at all. Example: with modPlu 1 to 3 set to P1, P2 and
    ''' blank, a key found only under P2 gives 2, and a key found under neither gives 1. Requires
    ''' cnnBDPl2 to be open.
    ''' </summary>
    Private Sub Buscar_Plu()

        'Inicializacion de variables
        bolExisteRegistro = False
        intPlu = 1

        'Que tipo 1-5 esta asignado al plu
        For intJ = 1 To 5
            strCvePlu = modPlu(intJ)
            If strCvePlu = "" Then
                intPlu = 1
                Exit Sub
            End If
            strPl2 = "SELECT * FROM vwPlus18 WHERE aPlu = " & PreparaStr(strCvePlu) & " AND aPtr = " & PreparaStr(strClave)
            Leer_Plu()
            If bolExisteRegistro Then
                intPlu = intJ
                Exit Sub
            End If
        Next intJ

    End Sub
    ''' <summary>
    ''' Sets bolExisteRegistro when strPl2 returns a row. The reader is closed in Finally because
    ''' the same connection runs the next type's or row's query, and an open reader on it would
    ''' block that command.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            bolExisteRegistro = False
            'Lee la tabla para actualizar
            cmdPl2 = New SqlCommand(strPl2, cnnBDPl2)
            dapPl2.SelectCommand = New SqlCommand(strPl2, cnnBDPl2)


            darPl2 = cmdPl2.ExecuteReader

            If darPl2.HasRows Then
                If darPl2.Read Then
                    bolExisteRegistro = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally

            cmdPl2.Dispose()
            dapPl2.Dispose()
            If darPl2 IsNot Nothing Then darPl2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs strCt2 on cnnBDCt2 and leaves the result in datCt2 for the caller's Compute. Fill uses
    ''' the connection the caller already opened.
    ''' </summary>
    Private Sub Leer_Cuenta()
        Try
            dapCt2.SelectCommand = New SqlCommand(strCt2, cnnBDCt2)
            dasCt2 = New DataSet()
            dapCt2.Fill(dasCt2, "tabCt2")
            datCt2 = dasCt2.Tables("tabCt2")
            If dasCt2 Is Nothing Then
            Else
                davCt2 = New DataView
                davCt2 = dasCt2.Tables("tabCt2").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCt2.Dispose()
            dasCt2.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills modPlu(1), modPlu(2) and so on with the aPlu keys of the sale-type rows in order.
    ''' Entries past the number of rows keep their earlier values, and a row that cannot be read is
    ''' skipped.
    ''' </summary>
    Private Sub Ventas_Por_Tip()

        Exhibe_VtaTip()

        For intK = 0 To davTve.Count - 1
            Try
                dr2 = dasTve.Tables("tabTve").Rows(intK)
                modPlu(intK + 1) = dr2("aPlu")
            Catch exc As Exception
            End Try
        Next intK

    End Sub
    Private Sub Inicializa_Tipos()
        modDecTip1 = 0
        modDecTip2 = 0
        modDecTip3 = 0
        modDecTip4 = 0
        modDecTip5 = 0
    End Sub
    ''' <summary>
    ''' lblReg counts the rows visible through the current filter. The net label is sales minus
    ''' adjustments: 1,000 and 50 give 950.00.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblReg.Text = davCla.Count.ToString()
        lblCan.Text = Format$(decTot, "#,##0").ToString()
        lblImp.Text = Format$(decTotVta, "#,##0.00").ToString()
        lblAju.Text = Format$(decTotAju, "#,##0.00").ToString()
        lblPor.Text = Format$(decPor, "##0.0").ToString
        lblTot.Text = Format$(decTotVta - decTotAju, "#,##0.00").ToString
    End Sub
    ''' <summary>
    ''' Sums aImp of the vwCtaTem rows for strPtr into decTotCta, with the current strFiltro applied
    ''' in Compute; no matching rows gives 0.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = " & PreparaStr(strPtr)
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dasCta = New DataSet()
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta Is Nothing Then
            Else
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
        Try
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotCta = 0
        End Try
    End Sub
    ''' <summary>
    ''' Sums aImp, aCan and aAju over every row of datCla; Compute on the table ignores the name
    ''' filter set on davCla. Resetting strFiltro here clears the shared text only, not
    ''' davCla.RowFilter. decPor is adjustments as a percent of sales: 50 over 1,000 gives 5.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        'Ventas 
        Try
            decTotVta = datCla.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotVta = 0
        End Try
        'Piezas
        Try
            decTot = datCla.Compute("SUM(aCan)", strFiltro)
        Catch exc As Exception
            decTot = 0
        End Try
        Try
            decTotAju = datCla.Compute("SUM(aAju)", strFiltro)
        Catch exc As Exception
            decTotAju = 0
        End Try
        If decTotAju = 0 Then
            decPor = 0
        Else
            decPor = (decTotAju / decTotVta) * 100
        End If

    End Sub
    ''' <summary>
    ''' Same totals, but summed through davCla, so only rows passing the view's current filter
    ''' count, and unreadable values are skipped.
    ''' </summary>
    Private Sub Calcular_Totales2()
        decTotVta = 0
        decTot = 0
        decTotAju = 0
        For intI = 0 To davCla.Count - 1
            'Ventas 
            Try
                decTotVta += davCla(intI).Item("aImp")
            Catch exc As Exception
            End Try
            'Piezas
            Try
                decTot += davCla(intI).Item("aCan")
            Catch exc As Exception
            End Try
            Try
                decTotAju += davCla(intI).Item("aAju")
            Catch exc As Exception
            End Try
        Next intI
        If decTotAju = 0 Then
            decPor = 0
        Else
            decPor = (decTotAju / decTotVta) * 100
        End If

    End Sub
    ''' <summary>
    ''' Runs while bLoad is True, so these assignments trigger no reload.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub
    ''' <summary>
    ''' Turns a value into a SQL literal for the concatenated queries. Blank or whitespace gives the
    ''' bare word NULL; otherwise single quotes are doubled and the trimmed text is quoted, so " a'b
    ''' " becomes 'a''b'. The queries compare with =, so under SQL Server's default ANSI null
    ''' setting a NULL literal matches no row.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function
    ''' <summary>
    ''' Runs the same vwVtaTve query as Exhibe_TipoVta but into the separate davTve, which is only
    ''' read for each type's PLU key, so rewriting the grid's rows does not affect it.
    ''' </summary>
    Private Sub Exhibe_VtaTip()
        Try
            cnnBDTve.ConnectionString = modstrcnnBDAvt
            cnnBDTve.Open()
            Select Case modRep
                Case 29
                    strTve = "SELECT * FROM vwVtaTve WHERE aLoc = " & PreparaStr(modNumLoc)
            End Select
            dapTve.SelectCommand = New SqlCommand(strTve, cnnBDTve)
            dasTve = New DataSet()
            dapTve.Fill(dasTve, "tabTve")
            datTve = dasTve.Tables("tabTve")
            If dasTve Is Nothing Then
            Else
                davTve = New DataView
                davTve = dasTve.Tables("tabTve").DefaultView
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTve.Dispose()
            dasTve.Dispose()

            cnnBDTve.Close()

            cnnBDTve.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Chooses which header set is copied into modEmp2, modDom2, modCol2, modCiu2 and modRfc2
    ''' before printing. Set 0 is used in aTip mode; otherwise set 1 is used when position 5 of
    ''' modVecAvt is 1, and set 0 when it is not. Any error leaves the previous values in place.
    ''' </summary>
    Private Sub Asignar_Encabezado()
        Try
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim
                modCol2 = modCol0.Trim
                modCiu2 = modCiu0.Trim
                modRfc2 = modRfc0.Trim
            Else
                'Importante: si los encabezados no se migraron se toman los de omision
                'Verifica si el almacen esta instalado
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
        Catch exc As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Prints report 29 from davCla, which passes the same view object with its current row filter,
    ''' and waits for the report form to close. It then records the action with strTipo R and a
    ''' description holding the sale date and location.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Asignar_Encabezado()

            modLoca = txtLoc.Text
            If modLoca <> "" Then
                modLoca = "Loc: " & modLoca
            End If
            Select Case modRep
                Case 29
                    modDataView = davCla
            End Select
            modFecha = modDatVenta.ToShortDateString

            Dim objfrmReportes As New frmAvt_ImpReportes
            objfrmReportes.ShowDialog()
            objfrmReportes.Dispose()

            strTipo = "R"
            Select Case modRep
                Case 29
                    strActividad = "Reporte: Ventas por Tipo del " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select

            'Registra seguridad
            Registra_seguridad()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Switches modRep to 35 only while the bar chart report runs. It is set back to 29 outside the
    ''' Try, so later refreshes still take their Case 29 queries even if the report fails; errors
    ''' here are not shown.
    ''' </summary>
    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()

        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " & modLoca
        End If
        Try
            modRep = 35
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString

            Dim objfrmReportes As New frmAvt_ImpReportes
            objfrmReportes.ShowDialog()
            objfrmReportes.Dispose()

            strTipo = "R"
            strActividad = "Reporte: Gráfica de Barras de Ventas por Tipo del " & modDatVenta.ToShortDateString & "   " & modLoca

            'Registra seguridad
            Registra_seguridad()

        Catch exc As Exception

        End Try
        modRep = 29
    End Sub
    ''' <summary>
    ''' Same steps as the bar chart handler, but with report 36 and a pie chart description.
    ''' </summary>
    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click
        Asignar_Encabezado()

        modLoca = txtLoc.Text
        If modLoca <> "" Then
            modLoca = "Loc: " & modLoca
        End If
        Try
            modRep = 36
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString

            Dim objfrmReportes As New frmAvt_ImpReportes
            objfrmReportes.ShowDialog()
            objfrmReportes.Dispose()

            strTipo = "R"
            strActividad = "Reporte: Gráfica de Pastel de Ventas por Tipo del " & modDatVenta.ToShortDateString & "   " & modLoca

            'Registra seguridad
            Registra_seguridad()

        Catch exc As Exception

        End Try
        modRep = 29
    End Sub
End Class
