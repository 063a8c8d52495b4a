' Builds a sales-by-type summary for one location: a list of sale types becomes the grid's rows,
' and each sale header is assigned to one type and added to that type's totals. On load and
' whenever the location box changes, Exhibe_TipoVta, Exhibe_grid and Cargar_TipoVta run in that
' order, because the totals loop needs both the type rows in davCla and the sale rows in davPlu.
' Cargar_TipoVta fills per-type arrays from the sales and copies them into the type rows. It then
' derives the percentages, account counts and commissions, and shows the totals. Typing in the
' name box only filters the type rows and refreshes the labels. The toolbar buttons pass the type
' view to a report form through module-level variables and then log the action.
#Region "Option"
Option Explicit On
#End Region

#Region "Imports"
Imports System.Data.SqlClient
Imports SyteRia.Module1
#End Region

Public Class frmAvt_ConsultarVtasTipo

#Region "Declaraciones"
    Private claExhibeLogo As New claseExhibeLogo
    'Conexiones para las BDs
    Dim cnnBDAvt As New SqlConnection
    Dim cnnBDCt2 As New SqlConnection
    Dim cnnBDTve As New SqlConnection
    Dim cnnBDPl2 As New SqlConnection
    Dim cnnBDCla As New SqlConnection
    Dim cnnBDLoc As New SqlConnection
    Dim cnnBDAvtCdx As New SqlConnection
    Dim cnnBDAvtAju As New SqlConnection
    Dim cnnBDAvtCta As New SqlConnection
    Dim cnnBDAvtMro As New SqlConnection
    Dim cnnBDAvtHor As New SqlConnection
    Dim cnnBDAvtHrs As New SqlConnection
    Dim cnnBDSum As New SqlConnection
    'Local
    Dim cmdLoc As New SqlCommand
    Dim dasLoc As New DataSet
    Dim dapLoc As New SqlDataAdapter
    Dim davLoc As New DataView
    Dim DarLoc As SqlDataReader
    Dim strLoc As String

    Dim cmdSum As New SqlCommand
    Dim strSum As String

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
    Dim strPluToCsv As String = "PLUtoCSV.csv"
    Dim strOrder1 As String = "ORDER1.QUE"
    Dim dr1 As DataRow, dr2 As DataRow, dr3 As DataRow, dr4 As DataRow, dr5 As DataRow
    ''' <summary>
    ''' Result flag of Leer_Plu, read by Buscar_Plu right after each call.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    Dim bolBan As Boolean = False
    ''' <summary>
    ''' intI drives the loops of Cargar_TipoVta, while Buscar_Plu uses intJ and Ventas_Por_Tip uses
    ''' intK, so the routines it calls do not disturb the outer counter. intPlu is the bucket chosen
    ''' for the current sale.
    ''' </summary>
    Dim intI, intJ, intR, intMax, intReg, intK, intLinea, intPlu, intTip As Integer
    ''' <summary>
    ''' strFiltro is shared: Ejecuta_Proceso, Calcular_Totales and Exhibe_Ajustes overwrite it, and
    ''' the Compute calls read whatever it holds at that moment.
    ''' </summary>
    Dim strFiltro, strFilNombre As String
    Dim strClave, strClaveX, strLinea As String
    Dim strNombre, strPlu94 As String
    Dim strPtr As String, strCve As String
    Dim strNomMro As String, strNomHor As String
    Dim strPrm As String, strFilLoc, StrTem As String
    Dim strVecSup As String
    Dim strCvePlu As String
    ''' <summary>
    ''' decTot and decPor serve two roles: they are loop temporaries in Cargar_TipoVta and they are
    ''' the label totals set by Calcular_Totales.
    ''' </summary>
    Dim decTotVta, decTot, decPorc As Decimal
    Dim decImpCat, decImpCta, decAjuCta, decTotAju, decAju, decPorAju As Decimal
    Dim decTotCta, decPor, decCms, decCort As Decimal
    Dim decTota As Decimal, decCan As Decimal, decCta As Decimal
    Dim decTotCtas As Decimal
    Dim Dg As DataGridTableStyle
    'Para la impresión
    Dim bLoad As Boolean = True  'Indica primer carga del programa
    'Arreglos para 9 tipos de ventas diferentes
    Dim decVt(9) As Decimal ' ventas por tipo con cortesías
    ''' <summary>
    ''' Slot k of each array belongs to the k-th row of tabCla, and slot 0 is never copied to the
    ''' grid; all seven arrays are cleared at the start of Cargar_TipoVta.
    ''' </summary>
    Dim decTo(9) As Decimal ' Ventas por tipo menos cortesias
    Dim decAj(9) As Decimal ' ajustes (Cortesías)
    Dim decCa(9) As Decimal ' cantidad de plus 
    Dim decPo(9) As Decimal ' porcentaje de participación por tipo
    Dim decPa(9) As Decimal ' porcentaje de ajustes por tipo
    Dim decCt(9) As Decimal ' cuentas por tipo de venta
#End Region

#Region "Métodos y Funciones"
    ''' <summary>
    ''' Clears the filters while bLoad is True so their TextChanged handlers skip work, then builds
    ''' the type list, the sales and the per-type totals in the order Cargar_TipoVta needs. The grid
    ''' must already have a first table style, because Dg reads TableStyles(0) and report 29
    ''' switches on sorting through it.
    ''' </summary>
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveDep = ""
        bLoad = True  'Indica primer carga del programa
        Inicializar_filtros()
        bLoad = False  'cambia al valor de la última carga.
        Exhibe_TipoVta()
        Exhibe_grid()
        Cargar_TipoVta()
        Tool_tips()
        modStrSort = ""
        Dg = grdPlu.TableStyles(0)
        'Parámetros para el reporte impreso
        Select Case modRep
            'Los siguientes son códigos de reporte para poder sortear
            'claeQueryDS.vb y claeQueryDV.vb
            Case 29  'Consultar Tipo'
                Me.Text = "Sistema Auditoría de Ventas - Consultar Ventas por Tipo    " _
                         & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
        End Select
        'Para fijar el tamaño y ajustes para todas las resoluciones.
        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdPlu
        objResize.ResizeGrid()
        Me.CenterToScreen()
        Dim obj As New claseLogoSierra
        'Rutina para exhibir el logo del software
        obj.clase_ExhibeLogo()
        'Asignaciones 
        Try  'pudiera ser que no exista el archivo del logo
            PicLogo.Image = obj.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try  'pudiera ser que no exista el archivo del icono
            Me.Icon = obj.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' After load, each keystroke re-filters the type rows by description and refreshes the labels;
    ''' no database query runs.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        'No procesar sino hasta haber cargado el form
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub


    ''' <summary>
    ''' A location change reloads from the database. strFilLoc becomes an aLoc condition built by
    ''' PreparaStr, so typing 12 gives (aLoc = '12') and clearing the box gives (aLoc = NULL). The
    ''' type rows are rebuilt into a fresh view, so a description filter from txtNombre is not
    ''' carried over until that box changes again.
    ''' </summary>
    Private Sub txtLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoc.TextChanged
        'No procesa sino hasta haber procesado la carga inicial
        If bLoad = False Then
            Cursor.Current = Cursors.WaitCursor
            strFilLoc = "(aLoc = " & PreparaStr(txtLoc.Text) & ")"
            Exhibe_TipoVta()
            Exhibe_grid()
            Cargar_TipoVta()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Highlights the whole current row on a click or double click; CurrentRowIndex is -1 when the
    ''' grid has no row.
    ''' </summary>
    Private Sub grdPlu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdPlu.Click, grdPlu.DoubleClick
        If grdPlu.CurrentRowIndex <> -1 Then
            grdPlu.Select(grdPlu.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' bolBan lets a caller skip the filter step once, and it is cleared after each pass. The
    ''' amount labels come from Calcular_Totales, which sums the whole table, so they do not change
    ''' with the description filter, while lblReg does.
    ''' </summary>
    Private Sub Procesa_grid()
        If Not bolBan Then Ejecuta_Proceso()
        bolBan = False
        Calcular_Totales()
        Exhibe_Totales()
        grdPlu.DataSource = davCla
    End Sub

    ''' <summary>
    ''' Builds a DataView filter, not SQL: the text, passed through EscapaLike, is wrapped in *
    ''' wildcards, the RowFilter form of a contains match. An empty box leaves strFiltro empty,
    ''' which removes the filter and shows every type. The result is also copied to modStrFiltro for
    ''' use outside this form.
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        strFilNombre = "(aDes LIKE '*" & EscapaLike(txtNombre.Text) & "*')"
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

    ''' <summary>
    ''' Copies key, description and URL from davPlu at the grid's current row index into module
    ''' variables; that index must be a valid position in davPlu.
    ''' </summary>
    Private Sub Asigna_campos()
        modClavePlu = davPlu(grdPlu.CurrentRowIndex)("aCve").ToString.Trim
        modNombrePlu = davPlu(grdPlu.CurrentRowIndex)("aDes").ToString.Trim
        modUrl = davPlu(grdPlu.CurrentRowIndex)("aUrl").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdPlu, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Loads the sale types of modNumLoc into tabCla and binds its default view to the grid.
    ''' Columns aCan through aPaj, aCta and aImpCms are selected as zero literals so the table gets
    ''' writable numeric columns for Cargar_TipoVta to fill. The list follows modNumLoc, not txtLoc,
    ''' and a blank modNumLoc becomes = NULL, which matches no row.
    ''' </summary>
    Private Sub Exhibe_TipoVta()
        Try
            cnnBDCla.ConnectionString = modstrcnnBDAvt
            cnnBDCla.Open()
            Select Case modRep
                Case 29    'Lista para alimentar el grid del programa
                    strCla = "SELECT AvtTve_Loc AS aLoc, " & _
                       "AvtTve_Cla AS aCve, " & _
                       "AvtTve_Des AS aDes, " & _
                       "0.0000 AS aCan, " & _
                       "0.0000 AS aImp, " & _
                       "0.0000 AS aAju, " & _
                       "0.0000 AS aTot, " & _
                       "0.0000 AS aPor, " & _
                       "0.0000 AS aPaj, " & _
                       "AvtTve_Plu AS aPlu, " & _
                       "0 AS aCta, " & _
                       "AvtTve_Cms AS aCms, " & _
                       "0.00 AS aImpCms " & _
                       "FROM AvtTve WHERE AvtTve_Loc = " & PreparaStr(modNumLoc)
            End Select
            dapCla.SelectCommand = New SqlCommand(strCla, cnnBDCla)
            dasCla = New DataSet
            dapCla.Fill(dasCla, "tabCla")
            datCla = dasCla.Tables("tabCla")
            If Not dasCla Is Nothing Then
                davCla = New DataView
                davCla = dasCla.Tables("tabCla").DefaultView
                grdPlu.DataSource = davCla
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing the DataSet does not drop its tables, so datCla and davCla stay usable
            ' after this Finally block.
            dapCla.Dispose()
            dasCla.Dispose()
            cnnBDCla.Close()
            cnnBDCla.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the sale headers from vwAudCta into tabPlu and davPlu, skipping folio 000000. It reads
    ''' every location when txtLoc is blank and only the typed one otherwise. The result is not
    ''' bound to the grid; Cargar_TipoVta walks it row by row.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            Select Case modRep
                Case 29    'Lista para alimentar el grid del programa
                    If txtLoc.Text = "" Then
                        strPlu = "SELECT * FROM vwAudCta WHERE NOT aFol = " & PreparaStr("000000")
                    Else
                        strPlu = "SELECT * FROM vwAudCta WHERE aLoc = " & PreparaStr(txtLoc.Text) & " AND NOT aFol = " & PreparaStr("000000")
                    End If
            End Select
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvt)
            dasPlu = New DataSet
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")

            If Not dasPlu Is Nothing Then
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
    ''' Loads courtesy rows from vwPlu94 and sums aImp into decTotAju. The location is applied
    ''' twice, once in the SQL and again through strFilLoc in Compute. strFiltro is left holding
    ''' that condition for later callers.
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
            dasAju = New DataSet
            dapAju.Fill(dasAju, "tabAju")
            datAju = dasAju.Tables("tabAju")

            If Not dasAju Is Nothing Then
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
            ' SUM over no rows gives DBNull, which cannot become a Decimal, so the Catch turns an
            ' empty result into 0; the same pattern guards every Compute call in this form.
            decTotAju = datAju.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotAju = 0
        End Try
    End Sub

    ''' <summary>
    ''' First pass: each sale header in tabPlu is given a type bucket, and its amount, courtesies,
    ''' PLU quantity and net amount are added to that bucket. Second pass: bucket k is copied into
    ''' the k-th row of tabCla, together with an account count per type. Third pass: shares,
    ''' courtesy percentages and commissions are derived and the labels are refreshed.
    ''' </summary>
    Private Sub Cargar_TipoVta()
        'Inicializar Plus y Ventas en cero
        For intI = 1 To 9
            decVt(intI) = 0
            decTo(intI) = 0
            decAj(intI) = 0
            decCa(intI) = 0
            decPo(intI) = 0
            decPa(intI) = 0
            decCt(intI) = 0
        Next
        ' Ventas_Por_Tip must run first, because Buscar_Plu and the account counts read modPlu,
        ' whose slot k comes from the k-th type row.
        Ventas_Por_Tip() 'Llenar arreglo de códigos de tipo de venta
        Inicializa_Tipos() 'Inicializar variables de decimal en 0 
        ' An empty filter makes the Compute calls below sum every row each lookup returned.
        strFiltro = ""
        ' cnnBDPl2 stays open for the whole loop because Leer_Plu runs ExecuteReader, which needs
        ' an open connection. Fill on the already open cnnBDCt2 leaves it open, so neither
        ' connection is reopened per row.
        If davPlu.Count > 0 Then
            cnnBDPl2.ConnectionString = modstrcnnBDAvt
            cnnBDPl2.Open()
            cnnBDCt2.ConnectionString = modstrcnnBDAvt
            cnnBDCt2.Open()
            For intI = 0 To davPlu.Count - 1
                Try
                    ' Rows are read from the table by position; davPlu has no filter, so its count
                    ' equals the table's row count.
                    dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                    Try
                        ' Position 22 of modVecAvt picks the key. When it is 1, the sale is keyed
                        ' by aPtr and later bucketed by its own aTip; otherwise aRcd is used and
                        ' the bucket is found with Buscar_Plu. A null key fails on Trim and
                        ' becomes an empty string, which PreparaStr turns into NULL, so the
                        ' lookups below then find nothing.
                        If Mid(modVecAvt, 22, 1) = "1" Then
                            Try
                                strClave = dr1("aPtr").Trim
                            Catch exc As Exception
                                strClave = ""
                            End Try
                        Else
                            Try
                                strClave = dr1("aRcd").Trim
                            Catch exc As Exception
                                strClave = ""
                            End Try
                        End If
                        Try
                            decImpCat = dr1("aCar")
                        Catch exc As Exception
                            decImpCat = 0
                        End Try
                        ' These two lookups must stay in this order: each Leer_Cuenta replaces
                        ' datCt2, so the quantity is summed before the courtesy query overwrites
                        ' it.
                        strCt2 = "SELECT * FROM vwPlus18 WHERE aPtr = " & PreparaStr(strClave)
                        Leer_Cuenta()
                        Try
                            decCan = datCt2.Compute("SUM(aCan)", strFiltro)
                        Catch exc As Exception
                            decCan = 0
                        End Try
                        strCt2 = "SELECT * FROM vw94 WHERE aPtr = " & PreparaStr(strClave)
                        Leer_Cuenta()
                        Try
                            decCort = datCt2.Compute("SUM(aImp)", strFiltro)
                        Catch exc As Exception
                            decCort = 0
                        End Try
                        ' Net sale for this header; for example, aCar 250 with courtesies 40 gives
                        ' 210, which is added to the bucket's net total.
                        decTota = decImpCat - decCort
                        Try
                            intTip = dr1("aTip")
                        Catch exc As Exception
                            ' A missing or null aTip falls back to type 1.
                            intTip = 1
                        End Try

                        If Mid(modVecAvt, 22, 1) = "1" Then
                            intPlu = intTip
                        Else
                            Buscar_Plu()
                        End If
                        Try
                            ' Only buckets 1 to 9 are copied to the grid later, so an amount
                            ' landing in slot 0 is never shown.
                            decVt(intPlu) = decVt(intPlu) + decImpCat
                            decAj(intPlu) = decAj(intPlu) + decCort
                            decCa(intPlu) = decCa(intPlu) + decCan
                            decTo(intPlu) = decTo(intPlu) + decTota
                            'Se requiere sumarizar localmente en la BD para cada tipo de venta las cuentas que incluyen plus en cada tipo.
                            decCt(intPlu) = decCt(intPlu)
                        Catch exc As Exception
                            decVt(intPlu) = Nothing
                            decAj(intPlu) = Nothing
                            decCa(intPlu) = Nothing
                            decTo(intPlu) = Nothing
                        End Try
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString)
                    End Try
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
            cnnBDCt2.Close()
            cnnBDCt2.Dispose()
            cnnBDPl2.Close()
            cnnBDPl2.Dispose()
        End If
        ' cnnBDSum is opened once and used for every count in the loop below.
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        decTotCtas = 0
        If davCla.Count > 0 Then
            For intI = 0 To davCla.Count - 1
                Try
                    ' Row i of tabCla takes bucket i+1. With more than nine type rows, index 10 is
                    ' outside the arrays, the assignment raises and its Catch writes 0.
                    dr5 = dasCla.Tables("tabCla").Rows(intI)
                    Try
                        Try
                            strClave = dr5("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try
                        Try
                            dr5("aCan") = decCa(intI + 1)  'Asigna valor de los números de plus 
                        Catch
                            dr5("aCan") = 0
                        End Try
                        Try
                            dr5("aImp") = decVt(intI + 1)  'Asigna valor de los números de venta
                        Catch
                            dr5("aImp") = 0
                        End Try
                        Try
                            dr5("aAju") = decAj(intI + 1)  'Asignar cortesías
                        Catch
                            dr5("aAju") = 0
                        End Try
                        'Asignar total de venta menos cortesía
                        Try
                            dr5("aTot") = decTo(intI + 1)
                        Catch
                            dr5("aTot") = 0
                        End Try

                        Try
                            'Leer la sumatoria de cuentas totales en cada tipo de venta.
                            If txtLoc.Text = "" Then
                                ' Counts vwPlus18 rows whose aPlu equals the type's code; a blank
                                ' code becomes = NULL and counts 0.
                                strSum = "SELECT COUNT(aPlu) FROM vwPlus18 WHERE aPlu = " & PreparaStr(modPlu(intI + 1))
                            Else
                                ' This count is limited to the typed location, as is the count in
                                ' the position-22 branch below.
                                strSum = "SELECT COUNT(aPlu) FROM vwPlus18 WHERE aPlu = " & PreparaStr(modPlu(intI + 1)) & " AND " & strFilLoc
                            End If
                            cmdSum = New SqlCommand(strSum, cnnBDSum)
                            Try
                                Dim Valor As Object = cmdSum.ExecuteScalar()
                                ' SQL COUNT always returns a number, so the DBNull branch and the
                                ' Catch only matter when the query itself fails; any failure
                                ' counts as 0 accounts.
                                If IsDBNull(Valor) Then
                                    decCta = 0
                                    Exit Try
                                Else
                                    decCta = CDec(Valor)
                                End If
                            Catch exc As Exception
                                decCta = 0
                            End Try
                        Catch exc As Exception
                            decCta = 0
                        End Try
                        dr5("aCta") = decCta
                        ' decTotCtas accumulates over all rows and feeds lblCtas.
                        decTotCtas = decTotCtas + decCta
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString)
                    End Try
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
            cnnBDSum.Close()
            cnnBDSum.Dispose()

        End If
        If davCla.Count > 0 Then
            ' Gives decTotVta, the sum of aImp over all type rows, which each type's share needs.
            Calcular_Totales()
            For intI = 0 To davCla.Count - 1
                Try
                    dr5 = dasCla.Tables("tabCla").Rows(intI)
                    Try
                        strClave = dr5("aCve").Trim
                    Catch exc As Exception
                        strClave = ""
                    End Try
                    ' aPor is the type's share of all sales: 600 out of 1000 gives 60. aPaj is
                    ' courtesies over the type's own sales: 30 over 600 gives 5. Each becomes 0
                    ' when its divisor is 0.
                    If Not decTotVta = 0 Then
                        dr5("aPor") = (dr5("aImp") / decTotVta) * 100
                    Else
                        dr5("aPor") = 0
                    End If
                    If dr5("aImp") = 0 Then
                        dr5("aPaj") = 0
                    Else
                        dr5("aPaj") = (dr5("aAju") / dr5("aImp")) * 100
                    End If
                    Try
                        ' The type code is written back from modPlu, so each row carries the same
                        ' code its count was taken with.
                        dr5("aPlu") = modPlu(intI + 1)
                    Catch
                        dr5("aPlu") = ""
                    End Try
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next

            'Para modificar el número de cuentas
            If Mid(modVecAvt, 22, 1) = "1" Then
                ' When position 22 is 1, the counts for types 1 to 5 are redone from vwAudCta by
                ' aTip and written to the first five rows of davCla, replacing the second-pass
                ' counts. decTotCtas restarts at 0, so it then covers only those five types.
                ' davCla must hold at least five rows here.
                cnnBDSum.ConnectionString = modstrcnnBDAvt
                cnnBDSum.Open()
                decTotCtas = 0
                For intI = 1 To 5
                    strSum = "SELECT COUNT(aFol) FROM vwAudCta WHERE aTip = " & PreparaStr(CStr(intI)) & " AND NOT aFol = " & PreparaStr("000000")
                    ' The location goes in as the parameter @aLoc. The parameter is added on every
                    ' pass but is only referenced when this condition is appended.
                    If txtLoc.Text <> "" Then strSum = strSum & " AND aLoc = @aLoc"
                    cmdSum = New SqlCommand(strSum, cnnBDSum)
                    cmdSum.Parameters.AddWithValue("@aLoc", txtLoc.Text.Trim)
                    Try
                        Dim Valor As Object = cmdSum.ExecuteScalar()
                        If IsDBNull(Valor) Then
                            decTot = 0
                            Exit Try
                        Else
                            decTot = Valor
                        End If
                    Catch exc As Exception
                        decTot = 0
                    End Try
                    decCt(intI) = decTot
                    davCla(intI - 1)("aCta") = decTot
                    decTotCtas = decTotCtas + decTot
                Next
                cnnBDSum.Close()
                cnnBDSum.Dispose()
            End If


            'Calcular los totales de VTA SIN COR para asignarlos por tipo de venta a la comisión.
            For intI = 0 To davCla.Count - 1
                Try
                    ' Commission per type is net sales times aCms percent; for example, aTot 500
                    ' with aCms 3 gives aImpCms 15. Missing values count as 0.
                    decTot = davCla(intI)("aTot")
                Catch exc As Exception
                    decTot = 0
                End Try
                Try
                    decPor = davCla(intI)("aCms")
                Catch exc As Exception
                    decPor = 0
                End Try
                davCla(intI)("aImpCms") = decTot * (decPor / 100)
            Next
            ' The loops above reuse decTot and decPor, so the totals are summed again for the labels.
            Calcular_Totales()

            Exhibe_Totales()
        End If

    End Sub

    Private Sub Buscar_Plu()
        'Este procedimiento buscará entre los valores de PLUs, para ver a cual 
        'corresponde el PTR de la venta por el tipo.  La variable intPlu regresa 
        'el indice correcto
        For intJ = 1 To 9
            strCvePlu = modPlu(intJ)
            If strCvePlu = "" Then
                If Mid(modVecAvt, 30, 1) = "1" Then
                    intPlu = 1
                Else
                    intPlu = 5
                End If
                Exit Sub
            End If
            strPl2 = "SELECT * " & _
                "FROM vwPlus18 WHERE aPlu = " & PreparaStr(strCvePlu) & " AND " & _
                        "aPtr = " & PreparaStr(strClave)
            Leer_Plu()
            If bolExisteRegistro Then
                intPlu = intJ
                Exit Sub
            End If
        Next
        If Mid(modVecAvt, 30, 1) = "1" Then
            intPlu = 1
        Else
            intPlu = 5
        End If
    End Sub

    ''' <summary>
    ''' Sets bolExisteRegistro when strPl2 returns at least one row. The flag is cleared first, so a
    ''' failed query reads as not found. The reader is closed in Finally because an open reader
    ''' blocks further commands on cnnBDPl2, which the next lookup reuses.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            bolExisteRegistro = False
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
    ''' Runs strCt2 on cnnBDCt2 and replaces datCt2 and davCt2 with the result, so callers set
    ''' strCt2 first and read datCt2 before the next call. On a query error the message is shown and
    ''' datCt2 keeps the previous result.
    ''' </summary>
    Private Sub Leer_Cuenta()
        Try
            dapCt2.SelectCommand = New SqlCommand(strCt2, cnnBDCt2)
            dasCt2 = New DataSet
            dapCt2.Fill(dasCt2, "tabCt2")
            datCt2 = dasCt2.Tables("tabCt2")
            If Not dasCt2 Is Nothing Then
                davCt2 = New DataView
                davCt2 = dasCt2.Tables("tabCt2").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCt2.Dispose()
            dasCt2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills modPlu slot k+1 with the aPlu code of the k-th row from Exhibe_VtaTip. A row whose
    ''' code cannot be read is skipped, and slots past the last row are not cleared here.
    ''' </summary>
    Private Sub Ventas_Por_Tip()
        Exhibe_VtaTip()
        For intK = 0 To davTve.Count - 1
            Try
                dr2 = dasTve.Tables("tabTve").Rows(intK)
                modPlu(intK + 1) = dr2("aPlu")
            Catch exc As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Resets the five module-level type totals to zero before the recalculation.
    ''' </summary>
    Private Sub Inicializa_Tipos()
        modDecTip1 = 0
        modDecTip2 = 0
        modDecTip3 = 0
        modDecTip4 = 0
        modDecTip5 = 0
    End Sub

    ''' <summary>
    ''' lblReg counts the rows visible through davCla's filter, while the amounts come from the
    ''' totals Calcular_Totales takes over the whole table. lblPor shows courtesies as a percent of
    ''' sales, and lblTot shows sales less courtesies.
    ''' </summary>
    Private Sub Exhibe_Totales()
        lblReg.Text = davCla.Count.ToString
        lblCan.Text = Format(decTot, "#,##0").ToString
        lblCtas.Text = Format(decTotCtas, "#,##0").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString
    End Sub

    ''' <summary>
    ''' Loads vwCtaTem rows for strPtr and sums aImp into decTotCta using whatever condition
    ''' strFiltro holds when it is called.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = " & PreparaStr(strPtr)

            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")

            If Not dasCta Is Nothing Then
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
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotCta = 0
        End Try
    End Sub

    ''' <summary>
    ''' Sums aImp, aCan and aAju over every row of tabCla into decTotVta, decTot and decTotAju,
    ''' ignoring the view's filter, and clears the shared strFiltro as a side effect. decPor is
    ''' courtesies over sales times 100, so 50 over 1000 gives 5.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
        Try
            decTotVta = datCla.Compute("SUM(aImp)", strFiltro)
        Catch exc As Exception
            decTotVta = 0
        End Try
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
    ''' Called while bLoad is True, so the TextChanged handlers these assignments raise do nothing.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtNombre.Text = ""
        txtLoc.Text = ""
    End Sub

    ''' <summary>
    ''' Turns a value into a SQL literal for string building. Blank input becomes the unquoted word
    ''' NULL; otherwise the trimmed value is quoted with each single quote doubled, so a'b becomes
    ''' 'a''b'. A column compared with = NULL matches no row.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Runs the same type query as Exhibe_TipoVta, without the commission columns, into tabTve.
    ''' Only its aPlu column is read, by Ventas_Por_Tip, so both queries must return the types in
    ''' the same order for slot k of modPlu to match row k of tabCla.
    ''' </summary>
    Private Sub Exhibe_VtaTip()
        Try
            cnnBDTve.ConnectionString = modstrcnnBDAvt
            cnnBDTve.Open()
            Select Case modRep
                Case 29    'Lista para alimentar el grid del programa
                    strTve = "SELECT AvtTve_Loc AS aLoc, " & _
                             "AvtTve_Cla AS aCve, " & _
                             "AvtTve_Des AS aDes, " & _
                             "0.0000 AS aCan, " & _
                             "0.0000 AS aImp, " & _
                             "0.0000 AS aAju, " & _
                             "0.0000 AS aTot, " & _
                             "0.0000 AS aPor, " & _
                             "0.0000 AS aPaj, " & _
                             "AvtTve_Plu AS aPlu, " & _
                             "0 AS aCta " & _
                             "FROM AvtTve WHERE AvtTve_Loc = " & PreparaStr(modNumLoc)
            End Select
            dapTve.SelectCommand = New SqlCommand(strTve, cnnBDTve)
            dasTve = New DataSet
            dapTve.Fill(dasTve, "tabTve")
            datTve = dasTve.Tables("tabTve")
            If Not dasTve Is Nothing Then
                davTve = New DataView
                davTve = dasTve.Tables("tabTve").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTve.Dispose()
            dasTve.Dispose()
            cnnBDTve.Close()
            cnnBDTve.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses which header set fills the report fields: set 0 when position 22 of modVecAvt is 1,
    ''' otherwise set 1 when position 5 is 1, and set 0 in all remaining cases.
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
#End Region

    ''' <summary>
    ''' Prints the type summary. The header fields are cleared and refilled, the location caption
    ''' becomes Loc: plus the typed text, and davCla, with its current description filter, goes to
    ''' frmAvt_ImpReportes through modDataView. The form is modal, so strTipo and strActividad are
    ''' set and Registra_seguridad is called only after it closes.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            modEmp2 = ""
            modDom2 = ""
            modCol2 = ""
            modCiu2 = ""
            modRfc2 = ""
            Try
                Asignar_Encabezado()
            Catch exc As Exception
            End Try
            modLoca = txtLoc.Text
            If modLoca <> "" Then modLoca = "Loc: " & modLoca
            Select Case modRep
                Case 29 'Consultar Tipos
                    modDataView = davCla
            End Select
            modFecha = modDatVenta.ToShortDateString
            Dim fImpReportes2 As New frmAvt_ImpReportes
            fImpReportes2.ShowDialog()
            fImpReportes2.Dispose()
            strTipo = "R"
            Select Case modRep
                Case 29 'Consultar Tipo
                    strActividad = "Reporte: Ventas por Tipo del " & modDatVenta.ToShortDateString _
                                    & "   " & modLoca
            End Select
            Registra_seguridad()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the bar chart by switching modRep to 35 for the report form. modRep goes back to 29
    ''' after the Try, even when the report fails, because the load code and the query routines here
    ''' act only on 29.
    ''' </summary>
    Private Sub BarrasToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarrasToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        Try
            modRep = 35 'Gráfica de Barras
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString
            Dim fImpReportes3 As New frmAvt_ImpReportes
            fImpReportes3.ShowDialog()
            fImpReportes3.Dispose()
            strTipo = "R"
            strActividad = "Reporte: Gráfica de Barras de Ventas por Tipo del " _
                            & modDatVenta.ToShortDateString _
                            & "   " & modLoca
            Registra_seguridad()
        Catch exc As Exception
        End Try
        modRep = 29
    End Sub

    ''' <summary>
    ''' Same flow as the bar chart but with modRep 36. Errors are dropped without a message, and
    ''' modRep returns to 29 afterwards.
    ''' </summary>
    Private Sub PastelToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastelToolStripButton.Click
        Asignar_Encabezado()
        modLoca = txtLoc.Text
        If modLoca <> "" Then modLoca = "Loc: " & modLoca
        Try
            modRep = 36 'Gráfica de Pastel
            modDataView = davCla
            modFecha = modDatVenta.ToShortDateString
            Dim fImpReportes4 As New frmAvt_ImpReportes
            fImpReportes4.ShowDialog()
            fImpReportes4.Dispose()
            strTipo = "R"
            strActividad = "Reporte: Gráfica de Pastel de Ventas por Tipo del " _
                            & modDatVenta.ToShortDateString _
                            & "   " & modLoca
            Registra_seguridad()
        Catch exc As Exception
        End Try
        modRep = 29
    End Sub
End Class
