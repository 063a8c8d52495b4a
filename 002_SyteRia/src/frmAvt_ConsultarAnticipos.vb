Imports System.Data.SqlClient
Public Class frmAvt_ConsultarAnticipos
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo

    'CONEXION
    Dim cnnBDAvt As New SqlConnection 'Define la conexión a la base de datos
    Dim cnnBDMem As New SqlConnection
    Dim cnnBDEmp As New SqlConnection
    Dim cnnBDCli As New SqlConnection
    Dim cnnBDCta As New SqlConnection
    Dim cnnBDCta2 As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection

    'DATO PLU
    Dim dapPlu As New SqlDataAdapter
    Dim dasPlu As New DataSet
    Dim cmdPlu As New SqlCommand
    Dim strPlu As String
    Dim davPlu As New DataView
    Dim datPlu As New DataTable

    Dim dapEmp As New SqlDataAdapter
    Dim darEmp As SqlDataReader
    Dim dasEmp As New DataSet
    Dim cmdEmp As New SqlCommand
    Dim strEmp As String
    Dim davEmp As New DataView
    Dim datEmp As New DataTable

    Dim dapMem As New SqlDataAdapter
    Dim darMem As SqlDataReader
    Dim dasMem As New DataSet
    Dim cmdMem As New SqlCommand
    Dim strMem As String
    Dim davMem As New DataView
    Dim datMem As New DataTable


    'DATO CLI
    Dim dapCli As New SqlDataAdapter
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim cmdCli As New SqlCommand
    Dim strCli As String
    Dim davCli As New DataView
    Dim datCli As New DataTable

    'DATOS AVT
    Dim dapAvt As New SqlDataAdapter
    Dim dasAvt As New DataSet
    Dim darAvt As SqlDataReader
    Dim cmdAvt As New SqlCommand
    Dim davAvt As New DataView
    Dim strAvt As String

    'DATO CD
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    'DATO AJUSTE
    Dim dapAju As New SqlDataAdapter
    Dim dasAju As New DataSet
    Dim cmdAju As New SqlCommand
    Dim strAju As String
    Dim davAju As New DataView
    Dim datAju As New DataTable

    Dim dapCta As New SqlDataAdapter
    Dim darCta As SqlDataReader
    Dim dasCta As New DataSet
    Dim cmdCta As New SqlCommand
    Dim strCta As String
    Dim davCta As New DataView
    Dim datCta As New DataTable

    Dim dapCta2 As New SqlDataAdapter
    Dim darCta2 As SqlDataReader
    Dim dasCta2 As New DataSet
    Dim cmdCta2 As New SqlCommand
    Dim strCta2 As String
    Dim davCta2 As New DataView
    Dim datCta2 As New DataTable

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

    Private claRegSeg As New claseRegistraSeguridad
    Dim strClavePrm As String = "0001"
    Dim strPluToCsv As String = "PLUtoCSV.csv"

    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Dim dr3 As DataRow
    Dim dr4 As DataRow

    Dim bolExisteRegistro As Boolean       'Se cumple si ya existe el registro
    Dim bolExisteEmp As Boolean       'Se cumple si ya existe el registro
    Dim bolExisteCta As Boolean       'Se cumple si ya existe el registro
    Dim bolExisteCli As Boolean       'Se cumple si ya existe el registro

    Dim intI As Integer       'Contador 
    Dim intJ As Integer       'Contador 
    Dim intR As Integer       'Contador

    Dim intMax As Integer
    Dim intReg As Integer     'Número de registro
    Dim intK As Integer       'Contador
    Dim intLinea As Integer   'Contador de líneas

    Dim intPer As Integer

    Dim strFiltro As String
    Dim strFilNombre As String
    Dim strClave As String
    Dim strClaveX As String
    Dim strLinea As String
    Dim strNombre As String
    Dim strPlu94 As String
    Dim strPtr As String
    Dim strCve As String
    Dim strFilLoc As String
    Dim strNomMro As String
    Dim strNomHor As String

    Dim strPrm As String

    Dim strNol As String
    Dim strNoc As String
    Dim strFol As String
    Dim strPer As String
    Dim strCvePlu As String
    Dim strCveFol As String
    Dim strCveFolAnt As String
    Dim decTotVta As Decimal
    Dim decTot As Decimal
    Dim decPorc As Decimal
    Dim decImpCat As Decimal
    Dim decImpCta As Decimal
    Dim decAjuCta As Decimal
    Dim decTotAju As Decimal
    Dim decAju As Decimal
    Dim decPorAju As Decimal
    Dim decTotCta As Decimal     'Total de la cuenta
    Dim decPor As Decimal        'Calcula el porcentaje
    Dim decSub As Decimal
    Dim decIva As Decimal
    Dim decCam As Decimal
    Dim decProp As Decimal
    Dim decEfe As Decimal
    Dim decTar As Decimal
    Dim strFilZro As String
    Dim strNumMro As String

    Private Dg As System.Windows.Forms.DataGridTableStyle

    Private bLoad As Boolean = True

    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        ' This runs while bLoad is still True. Clearing the boxes, including the "9" the location
        ' box starts with, therefore does not fire Procesa_grid before davPlu has data.
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Cargar_Grid()
        Tool_tips()
        modStrSort = ""
        Dg = Me.grdPlu.TableStyles(0)
        ' Only modRep 61 changes the caption and allows column sorting. For any other value, the
        ' designer caption stays and sorting is left as set.
        Select Case modRep
            Case 61
                Me.Text = "Sistema Auditoría de Ventas - Consultar Cuentas por Cobrar   " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        Me.lblVta.Text = modDatVenta.ToShortDateString
        Dim claResize As New claseResizeForm
        claResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = Me.grdPlu
        claResize.ResizeGrid()
        Me.CenterToScreen()

        Dim claLogo As New claseLogoSierra
        claLogo.clase_ExhibeLogo()
        ' If the logo or icon cannot be loaded, the designer image and the default icon stay.
        Try
            Me.PicLogo.Image = claLogo.clase_picLogo1c
        Catch ex As Exception
            'SI HAY UN ERROR NO HACE NADA
        End Try
        Try
            Me.Icon = claLogo.clase_icon
        Catch ex As Exception
            'SI HAY UN ERROR NO HACE NADA
        End Try

        Me.txtNombre.Focus()
    End Sub

    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        If bLoad = False Then
            Procesa_grid()
            Calcular_Totales()
        End If
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        'Los eventos textchanged de las cajas de texto sólo se activan cuando la forma es cargada
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub chkZro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Los eventos click de las cajas de check sólo se activan cuando la forma es cargada
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub chkTar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Los eventos click de las cajas de check sólo se activan cuando la forma es cargada
        If bLoad = False Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The order matters here. Exhibe_grid reloads, Cargar_Grid fills descriptions and
            ' amounts while the view is still unfiltered, and Procesa_grid then filters. strFilLoc
            ' is set first because Cargar_Grid calls Calcular_Totales, which reads it.
            strFilLoc = ("(aLoc = " + PreparaStr(Me.txtLoc.Text) + ")")
            Exhibe_grid()
            Cargar_Grid()
            Procesa_grid()
            Calcular_Totales()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub grdPlu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPlu.DoubleClick, grdPlu.Click
        'PROGRAMADO PARA QUE SEA NECESARIO HACER CLICK EN LA CELDA PARA QUE LEA EL DATAVIEW previsto para pls
        If Me.grdPlu.CurrentRowIndex <> -1 Then
            ' CurrentRowIndex is -1 when the grid has no rows, so an empty list selects nothing.
            Me.grdPlu.Select(Me.grdPlu.CurrentRowIndex)
        End If
    End Sub

    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        ' A new binding rebuilds the grid's rows; a refiltered view keeps the old row count under Mono.
        grdPlu.DataSource = Nothing
        grdPlu.DataSource = davPlu
        Calcular_Grid()
        If davPlu.Count > 0 Then
            'PROGRAMADO PARA QUE SEA NECESARIO HACER CLICK EN LA CELDA PARA QUE LEA EL DATAVIEW
            Me.grdPlu.Select(0)
        End If
    End Sub

    Private Sub Ejecuta_Proceso()
        'Arma los campos para el filtro
        strFilNombre = "(aNoc LIKE '*" + EscapaLike(txtNombre.Text) + "*')"
        strFilLoc = ("(aLoc = " + PreparaStr(Me.txtLoc.Text) + ")")
        strFilZro = "(aPro <> " + PreparaStr(0) + ")"

        strFiltro = ""

        'Arma el filtro en base a las selecciones del usuario
        If txtNombre.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilNombre
            Else
                strFiltro = strFiltro + " AND " + strFilNombre
            End If
        End If

        If txtLoc.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilLoc
            Else
                strFiltro = strFiltro + " AND " + strFilLoc
            End If
        End If

        'Construido el filtro actualiza el grid y el objeto dataview se puede utilizar para que siempre ejecute las mismas instrucciones
        davPlu.RowFilter = strFiltro
        ' The current filter is published so the report side can reuse it.
        modStrFiltro = strFiltro


    End Sub

    Private Sub Asigna_campos()
        'Asigna el valor encontrado en el grid a las variables de trabajo
        modClavePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu.Item(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu.Item(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ' Chr(13) splits the tooltip into two lines.
        Me.ToolTip1.SetToolTip(Me.grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        cnnBDAvt.ConnectionString = modstrCnnBDAvt 'cadena de conexión definida en el módulo de Base de Datos 
        Try
            cnnBDAvt.Open()
            Select Case modRep
                Case 69
                    strPlu = "SELECT * FROM vwAnticipos "
                Case 61
                    ' The day's accounts charged to credit: their 93 payment lines.
                    strPlu = "SELECT aCta, aHor, aPlu, aNoc, aNol, '-' AS aDe1, '-' AS aDe2, '-' AS aDe3, '-' AS aDe4, aImp, 0.00 AS a91, 0.00 AS a92, 0.00 AS aTot, aMea, aMeo, aPtr, aRcd, aLoc FROM vw93"
            End Select

            'Llena el dataset a partir del dataadapter
            With dapPlu
                .SelectCommand = New SqlClient.SqlCommand(strPlu, cnnBDAvt)
                dasPlu = New DataSet
                .Fill(dasPlu, "tabPlu")               'Todo lo que existia en la tabla Plu lo manda al dataset        
            End With
            datPlu = dasPlu.Tables("tabPlu")
            'Si hay datos en el dataset entonces los asigna al dataview y lo utiliza como datasource para el grid
            If dasPlu IsNot Nothing Then
                davPlu = New DataView
                davPlu = dasPlu.Tables("tabPlu").DefaultView
                grdPlu.DataSource = davPlu
                If davPlu.Count > 0 Then
                    'PROGRAMADO PARA QUE SEA NECESARIO HACER CLICK EN LA CELDA PARA QUE LEA EL DATAVIEW
                    Me.grdPlu.Select(0)
                End If
            End If
        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap Plu
            MessageBox.Show(errexh.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Libera los recursos
            dapPlu.Dispose()
            dasPlu.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    Private Sub Leer_Memo()
        Try
            cnnBDMem.ConnectionString = modstrCnnBDAvt 'cadena de conexión definida en el módulo de Base de Datos 
            cnnBDMem.Open()

            Select Case modRep
                Case 69

            End Select

            'Llena el dataset a partir del dataadapter
            With dapMem
                .SelectCommand = New SqlClient.SqlCommand(strMem, cnnBDMem)
                dasMem = New DataSet
                .Fill(dasMem, "tabMem")               'Todo lo que existia en la tabla plu lo manda al dataset        
            End With
            datMem = dasMem.Tables("tabMem")
            'Si hay datos en el dataset entonces los asigna al dataview y lo utiliza como datasource para el grid
            If dasMem IsNot Nothing Then
                davMem = New DataView
                davMem = dasMem.Tables("tabMem").DefaultView
            End If

        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap
            MessageBox.Show(errexh.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Libera los recursos
            dapMem.Dispose()
            dasMem.Dispose()
            cnnBDMem.Close()
            cnnBDMem.Dispose()
        End Try

    End Sub

    Private Sub Cargar_Grid()

        If davPlu.Count > 0 Then
            For intI = 0 To davPlu.Count - 1
                Try
                    ' Rows are read from the table by position while the loop count comes from
                    ' davPlu. This only lines up while davPlu has no RowFilter, which is why
                    ' Cargar_Grid runs right after Exhibe_grid and before Procesa_grid applies any
                    ' filter.
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        ' With a null aPtr, PreparaStr turns "" into NULL, giving "aPtr = NULL".
                        ' Under standard SQL null comparison this matches no rows, so the row
                        ' keeps its loaded descriptions and amounts.
                        strPtr = CStr(dr1.Item("aPtr"))
                    Catch ex As Exception
                        strPtr = ""
                    End Try


                    strMem = "SELECT * FROM vwAn1 WHERE aPtr = " + PreparaStr(strPtr)
                    Leer_Memo()
                    For intJ = 0 To davMem.Count - 1
                        dr2 = dasMem.Tables("tabMem").Rows(intJ)
                        ' Only the first four memo rows are used, in the order the view returns
                        ' them. Extra rows are ignored, and with fewer rows the remaining
                        ' description columns keep their loaded values.
                        Select Case intJ
                            Case 0
                                dr1.Item("aDe1") = dr2.Item("aDes")
                            Case 1
                                dr1.Item("aDe2") = dr2.Item("aDes")
                            Case 2
                                dr1.Item("aDe3") = dr2.Item("aDes")
                            Case 3
                                dr1.Item("aDe4") = dr2.Item("aDes")
                        End Select
                    Next

                    ' For advances (69) the sign of aImp is flipped in place in the loaded table, so
                    ' both the grid and SUM(aImp) in Calcular_Totales see the flipped value; the
                    ' credit lines of 61 keep their amount. Cargar_Grid must
                    ' therefore run exactly once per fresh load from Exhibe_grid; a second pass
                    ' over the same table would flip every amount back.
                    If modRep = 69 Then dr1.Item("aImp") = (-1) * dr1.Item("aImp")

                    strMem = "SELECT * FROM vwAn9 WHERE aPtr = " + PreparaStr(strPtr)
                    Leer_Memo()
                    For intJ = 0 To davMem.Count - 1
                        dr2 = dasMem.Tables("tabMem").Rows(intJ)
                        ' strPlu is reused here as scratch space, so after Cargar_Grid it no
                        ' longer holds the grid query. Exhibe_grid sets it again only when modRep
                        ' is 69.
                        strPlu = dr2.Item("aPlu")
                        Select Case Mid(strPlu, 1, 2)
                            Case "91"
                                ' Payment lines add onto the value already in a91/a92, so several
                                ' lines of the same kind accumulate. Only aPlu codes starting with
                                ' "91" (cash) or "92" (card) count; any other prefix is skipped.
                                dr1.Item("a91") = dr1.Item("a91") + dr2.Item("aImp")
                            Case "92"
                                dr1.Item("a92") = dr1.Item("a92") + dr2.Item("aImp")
                        End Select
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
            Calcular_Totales()
        End If

    End Sub

    Private Sub Leer_Cta()
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            ' strCve must be set first, and the reader is opened on cnnBDCta as it stands. A blank
            ' strCve becomes "= NULL".
            strCta = "SELECT * FROM AvtCta WHERE AvtCta_Reg = " & PreparaStr(strCve)
            cmdCta = New SqlClient.SqlCommand(strCta, cnnBDCta)
            dapCta.SelectCommand = New SqlClient.SqlCommand(strCta, cnnBDCta)
            darCta = cmdCta.ExecuteReader
            If darCta.HasRows Then
                If darCta.Read Then
                    Try
                        ' These are column ordinals from SELECT * on AvtCta, so they depend on the
                        ' table's column order. Each read that fails leaves the default set just
                        ' above or inside its Catch.
                        strFol = darCta.GetString(17)
                    Catch ex As Exception
                        strFol = ""
                    End Try
                    Try
                        intPer = darCta.GetInt32(05)
                    Catch ex As Exception
                        intPer = 1
                    End Try
                    Try
                        decSub = darCta.GetDecimal(10)
                    Catch ex As Exception
                        decSub = 0
                    End Try
                    Try
                        decIva = darCta.GetDecimal(11)
                    Catch ex As Exception
                        decIva = 0
                    End Try
                    Try
                        decCam = darCta.GetDecimal(13)
                    Catch ex As Exception
                        decCam = 0
                    End Try
                    Try
                        strNumMro = darCta.GetString(07).Trim
                    Catch ex As Exception
                        strNumMro = ""
                    End Try
                    bolExisteCta = True
                End If
                ' bolExisteCta becomes True whenever the query returned rows, even if Read did not
                ' advance.
                bolExisteCta = True
            End If

        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap
            MessageBox.Show(errexh.Message.ToString)
        Finally
            'Libera los recursos
            cmdCta.Dispose()
            dapCta.Dispose()
            If darCta IsNot Nothing Then darCta.Close()
        End Try

    End Sub

    Private Sub Leer_Cta2()
        Try
            strFol = ""
            intPer = 1
            bolExisteCta = False
            strCta2 = "SELECT * FROM AvtPlu WHERE AvtPlu_Reg = " & PreparaStr(strCve)
            cmdCta2 = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
            dapCta2.SelectCommand = New SqlClient.SqlCommand(strCta2, cnnBDCta2)
            darCta2 = cmdCta2.ExecuteReader
            If darCta2.HasRows Then
                If darCta2.Read Then
                    Try
                        ' Ordinal 18 of AvtPlu is taken as the pointer, replacing the strPtr that
                        ' Cargar_Grid also uses.
                        strPtr = darCta2.GetString(18)
                    Catch ex As Exception
                        strPtr = ""
                    End Try
                    bolExisteCta = True
                End If
                bolExisteCta = True
            End If

        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap
            MessageBox.Show(errexh.Message.ToString)
        Finally
            'Libera los recursos
            cmdCta2.Dispose()
            dapCta2.Dispose()
            If darCta2 IsNot Nothing Then darCta2.Close()
        End Try

    End Sub

    Private Sub Leer_Emp()
        Try
            strNoc = ""
            bolExisteEmp = False
            strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(strCve)
            cmdEmp = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            dapEmp.SelectCommand = New SqlClient.SqlCommand(strEmp, cnnBDEmp)
            darEmp = cmdEmp.ExecuteReader
            If darEmp.HasRows Then
                If darEmp.Read Then
                    Try
                        strNol = darEmp.GetString(1)
                    Catch ex As Exception
                        strNol = ""
                    End Try
                    Try
                        strNoc = darEmp.GetString(2)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If

        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap
            MessageBox.Show(errexh.Message.ToString)
        Finally
            'Libera los recursos
            cmdEmp.Dispose()
            dapEmp.Dispose()
            If darEmp IsNot Nothing Then darEmp.Close()
        End Try

    End Sub

    Private Sub Leer_Cli()
        Try
            ' strNoc is shared with Leer_Emp, so whichever of the two ran last decides its value.
            strNoc = ""
            bolExisteCli = False
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " & PreparaStr(strCve)
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader
            If darCli.HasRows Then
                If darCli.Read Then
                    Try
                        strNoc = darCli.GetString(1)
                    Catch ex As Exception
                        strNoc = ""
                    End Try
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If

        Catch errexh As Exception
            'Manda el mensaje de error generado por la ejecución del comando coon el dataadapter dap
            MessageBox.Show(errexh.Message.ToString)
        Finally
            'Libera los recursos
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
        End Try

    End Sub

    Private Sub Calcular_Totales()
        'Calcula los totales cada vez que hay un cambio

        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        Try
            ' The totals use only the location filter and sum the whole table, not the view. A
            ' name filter changes lblReg but not these amounts. With no matching rows, SUM returns
            ' DBNull, the conversion to Decimal throws, and the total shows 0.
            decTotVta = datPlu.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVta = 0
        End Try

        Try
            decEfe = datPlu.Compute("SUM(a91)", strFiltro)
        Catch ex As Exception
            decEfe = 0
        End Try

        Try
            decTar = datPlu.Compute("SUM(a92)", strFiltro)
        Catch ex As Exception
            decTar = 0
        End Try

        'Muestra los totales en el grid
        lblReg.Text = davPlu.Count.ToString
        ' This uses the same pattern as the grid columns, e.g. 1234.5 shows as "1,234.50".
        lblAnt.Text = Format(decTotVta, "#,##0.00").ToString
        lblEfe.Text = Format(decEfe, "#,##0.00").ToString
        lblTar.Text = Format(decTar, "#,##0.00").ToString

    End Sub

    Private Sub Calcular_Grid()
        'Esta función se utiliza con el subtotal por agente

        If txtLoc.Text = "" Then
            strFiltro = ""
        Else
            strFiltro = strFilLoc
        End If

        decProp = 0
        For intK = 0 To davPlu.Count - 1
            ' Moving the current row through every row leaves the last row current. Procesa_grid
            ' then selects row 0 again.
            grdPlu.CurrentRowIndex = intK
            grdPlu.UnSelect(intK)

            Try
                decTotVta = decProp + CDec(davPlu.Item(grdPlu.CurrentRowIndex)("aTot"))
            Catch ex As Exception
                decTotVta = 0
            End Try

        Next
        'Muestra los totales en el grid
        lblReg.Text = davPlu.Count.ToString

    End Sub

    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub

    ''' <summary>
    ''' A blank value becomes the unquoted word NULL. Anything else has its quotes doubled, is
    ''' trimmed, and is wrapped in quotes, e.g. " d'a " gives 'd''a'. A number passed in is
    ''' converted to text first, so 0 gives '0'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" + strValor.Trim + "'"
    End Function

    Private Sub Asignar_Encabezado()
        'Asigna el logo de la empresa en el reporte
        Try
            ' Mid is 1-based. Position 22 set to "1" always selects the set ending in 0. Otherwise
            ' position 5 set to "1" selects the set ending in 1. A shorter modVecAvt makes Mid
            ' return "", so it falls back to the set ending in 0.
            If Mid(modVecAvt, 22, 1) = "1" Then
                modEmp2 = modEmp0.Trim
                modDom2 = modDom0.Trim  'U_DOM
                modCol2 = modCol0.Trim  'U_COL
                modCiu2 = modCiu0.Trim  'U_CIU
                modRfc2 = modRfc0.Trim
            Else
                If Mid(modVecAvt, 5, 1) = "1" Then
                    modEmp2 = modEmp1.Trim  'NOMBRE DE LA PERMISIONARIA
                    modDom2 = modDom1.Trim  'DOMICILIO
                    modCol2 = modCol1.Trim  'COLONIA PERMISIONARIA
                    modCiu2 = modCiu1.Trim  'CIUDAD DE LA PERMISIONARIA ASIGNADA
                    modRfc2 = modRfc1.Trim  'RFC DE LA PERMISIONARIA ASIGNADO
                Else
                    modEmp2 = modEmp0.Trim
                    modDom2 = modDom0.Trim  'U_DOM
                    modCol2 = modCol0.Trim  'U_COL
                    modCiu2 = modCiu0.Trim  'U_CIU
                    modRfc2 = modRfc0.Trim
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            Asignar_Encabezado()
            modLoca = txtLoc.Text
            If modLoca <> "" Then
                ' The location goes into the report header as "Loc: n", or stays empty when there
                ' is no location filter.
                modLoca = "Loc: " & modLoca
            End If

            ' The report receives the live view, so it prints exactly the rows, filter and sort
            ' currently shown in the grid.
            modDataView = davPlu
            modFecha = modDatVenta.ToShortDateString

            Dim frmAvt_ImpReportes As New frmAvt_ImpReportes 'Nombre de la forma de los reportes
            frmAvt_ImpReportes.ShowDialog()
            frmAvt_ImpReportes.Dispose()

            ' Logging happens only after the report dialog closes. If anything above throws, the
            ' Catch shows the error and skips the log entry.
            strTipo = "R"
            Select Case modRep
                Case 61
                    strActividad = "Reporte: Cuentas por Cobrar " & modDatVenta.ToShortDateString & "   " & modLoca
                Case 69
                    strActividad = "Reporte: Anticipos " & modDatVenta.ToShortDateString & "   " & modLoca
            End Select
            Registra_seguridad()


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Clearing the name fires txtNombre_TextChanged, which filters the grid again without it.
        txtNombre.Text = ""

    End Sub
End Class
