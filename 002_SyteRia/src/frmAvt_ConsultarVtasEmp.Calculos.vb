' Computes the sales summary for this form from in-memory tables and SQL queries. Calcular_Totales
' sums datPlu and the tax column, Calcular_TotalesPlu2 sums the earlier-period table, and
' Calcular_Ajustes spreads each adjustment over the PLU rows and writes every total to the labels.
' The methods share form-level state: the current filter string, the totals, the current key in
' strClave and the current row variables. decTotVta is assigned only in Calcular_Totales, so it
' must run before Calcular_Ajustes. The name lookups read one row by key through a parameterized
' command, and LeerNombre_Plu can read a CSV file instead.
Imports System
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

#Region " Declaraciones a nivel de forma "

    ''' <summary>
    ''' Row filter passed to DataTable.Compute. It stays set after the method that assigns it
    ''' returns, so later Compute calls (Exhibe_Cta included) use the most recent filter.
    ''' </summary>
    Private strFiltro As String
    ''' <summary>
    ''' Sum of aImp over all of datPlu, set only by Calcular_Totales, and the base for the
    ''' adjustment percentage and the displayed totals.
    ''' </summary>
    Private decTotVta As Decimal

#End Region

    ''' <summary>
    ''' Copies the sales columns from each PLU row onto the hour row with the same aCve key. It then
    ''' points davPlu at the hour view, so code that reads davPlu afterwards sees hour rows.
    ''' </summary>
    Private Sub Reasigna_Horas()
        Exhibe_Horario()
        If davHrs.Count > 0 Then
            For intI = 0 To davHrs.Count - 1
                Try
                    dr4 = dasHrs.Tables("tabHrs").Rows(intI)
                    Try
                        Try
                            ' A key that cannot be read becomes "", so the row matches only PLU
                            ' rows whose key is empty.
                            strClave = dr4.Item("aCve").Trim()
                        Catch ex As Exception
                            strClave = ""
                        End Try
                        ' Every PLU row is scanned with no early exit, so if several rows share
                        ' the key, the last one wins.
                        For intJ = 0 To davPlu.Count - 1
                            Try
                                dr1 = dasPlu.Tables("tabPlu").Rows(intJ)
                                If strClave.Trim() = dr1.Item("aCve") Then
                                    dr4.Item("aCta") = dr1.Item("aCta")
                                    dr4.Item("aPlu") = dr1.Item("aPlu")
                                    dr4.Item("aCan") = dr1.Item("aCan")
                                    dr4.Item("aImp") = dr1.Item("aImp")
                                    dr4.Item("aAju") = dr1.Item("aAju")
                                    dr4.Item("aTot") = dr1.Item("aTot")
                                    dr4.Item("aPor") = dr1.Item("aPor")
                                    dr4.Item("aPaj") = dr1.Item("aPaj")
                                End If
                            Catch ex As Exception
                            End Try
                        Next intJ
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
            ' Only the view variable is reassigned here. dasPlu still holds its own table.
            davPlu = davHrs
        End If
    End Sub

    ''' <summary>
    ''' For each adjustment row, loads the accounts that share its aPtr and gives each account a
    ''' share of the adjustment in proportion to its amount. Each share is added to the aAju of the
    ''' matching PLU row, and that row's percentage and net total are recomputed.
    ''' </summary>
    Private Sub Calcular_Ajustes()
        Calcular_VtaCert()
        Exhibe_Ajustes()
        If davAju.Count > 0 Then
            ' Exhibe_Cta runs a query on this connection once per adjustment row, so the
            ' connection stays open for the whole loop.
            cnnBDAvtCta.ConnectionString = modstrcnnBDAvt
            cnnBDAvtCta.Open()
            For intJ = 0 To davAju.Count - 1
                Try
                    dr2 = dasAju.Tables("tabAju").Rows(intJ)
                    Try
                        Try
                            strPlu94 = dr2.Item("aPlu").Trim()
                        Catch ex As Exception
                            strPlu94 = ""
                        End Try
                        Try
                            strPtr = dr2.Item("aPtr").Trim()
                        Catch ex As Exception
                            strPtr = ""
                        End Try
                        Try
                            decAju = dr2.Item("aImp")
                        Catch ex As Exception
                            decAju = 0
                        End Try
                        Exhibe_Cta()
                        If davCta.Count > 0 Then
                            For intR = 0 To davCta.Count - 1
                                Try
                                    dr3 = dasCta.Tables("tabCta").Rows(intR)
                                    Select Case modRep
                                        Case 27
                                            Try
                                                ' strCve is refreshed only when modRep is 27. For
                                                ' other report types it keeps its last value.
                                                strCve = dr3.Item("aCve").Trim()
                                            Catch ex As Exception
                                                strCve = ""
                                            End Try
                                    End Select
                                    Try
                                        Try
                                            decImpCta = dr3.Item("aImp")
                                        Catch ex As Exception
                                            decImpCta = 0
                                        End Try
                                        ' Proportional share. For example, an account of 300 out
                                        ' of a decTotCta of 1200, with an adjustment of 100, gets
                                        ' 300/1200*100 = 25. If decTotCta is 0 the division
                                        ' throws, and the empty Catch skips that account.
                                        decAjuCta = (decImpCta / decTotCta) * decAju
                                        For intI = 0 To davPlu.Count - 1
                                            dr1 = dasPlu.Tables("tabPlu").Rows(intI)
                                            If dr1.Item("aCve") = strCve Then
                                                dr1.Item("aAju") = dr1.Item("aAju") + decAjuCta
                                                davPlu = davPlu
                                                Exit For
                                            End If
                                        Next intI
                                        If dr1.Item("aImp") = 0 Then
                                            dr1.Item("aPaj") = 0
                                        Else
                                            ' The adjustment as a percent of the amount. For
                                            ' example, aAju 25 on aImp 500 gives 5. The zero
                                            ' branch above avoids dividing by zero.
                                            dr1.Item("aPaj") = dr1.Item("aAju") / dr1.Item("aImp") * 100
                                        End If
                                        ' Net after adjustment, for example 500 - 25 = 475.
                                        dr1.Item("aTot") = dr1.Item("aImp") - dr1.Item("aAju")
                                    Catch ex As Exception
                                    End Try
                                Catch ex As Exception
                                End Try
                            Next intR
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intJ
            cnnBDAvtCta.Close()
            cnnBDAvtCta.Dispose()
        End If

        If decTotVta = 0 Then
            decPor = 0
        Else
            ' For example, an adjustment total of 150 on sales of 3000 gives 5.0 percent.
            decPor = decTotAju / decTotVta * 100
        End If
        lblAju.Text = Format(decTotAju, "#,##0.00").ToString
        lblPor.Text = Format(decPor, "##0.0").ToString

        decTotVtaIva = decTotVta + decTotIva
        ' The net figure is shown without tax.
        lblTot.Text = Format(decTotVta - decTotAju, "#,##0.00").ToString
        lblImp.Text = Format(decTotVta, "#,##0.00").ToString
        lblIva.Text = Format(decTotIva, "#,##0.00").ToString
        decTotalVenta = decTotVta + decTotIva
        lblTotVta.Text = Format(decTotalVenta, "#,##0.00").ToString
        lblImpAnt.Text = Format(decTotVtaAnt, "#,##0.00").ToString
        modDecTotVtaAnt = decTotVtaAnt
        ' The grand total adds the earlier-period sales and the certificate amount to sales plus
        ' tax. For example, 3000 + 480 + 200 + 50 = 3730.
        decVentaTotal = decTotalVenta + decTotVtaAnt + decVtaCert
        modDecVtaTotal = decVentaTotal
        LblTotVenta.Text = Format(decVentaTotal, "#,##0.00").ToString

    End Sub

    ''' <summary>
    ''' Loads the vwCtaTem rows for the current strPtr and sums their aImp into decTotCta, the
    ''' divisor used in Calcular_Ajustes. The caller must have cnnBDAvtCta open.
    ''' </summary>
    Private Sub Exhibe_Cta()
        Try
            strCta = "SELECT * FROM vwCtaTem WHERE aPtr = @Ptr"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDAvtCta)
            dapCta.SelectCommand.Parameters.AddWithValue("@Ptr", ValorParametro(strPtr))
            dasCta = New DataSet
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If dasCta IsNot Nothing Then
                davCta = New DataView
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The adapter and DataSet are disposed here, but datCta and davCta are still read
            ' afterwards.
            dapCta.Dispose()
            dasCta.Dispose()
        End Try
        Try
            ' When no rows are loaded, Compute returns DBNull, the conversion to Decimal throws,
            ' and the Catch sets the total to 0.
            decTotCta = datCta.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotCta = 0
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter so the sums cover the whole datPlu table, then optionally reads the tax
    ''' total.
    ''' </summary>
    Private Sub Calcular_Totales()
        strFiltro = ""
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
        ' Tax is queried only when modDecIva is not "1". Otherwise decTotIva keeps its earlier
        ' value, which Inicializar_filtros resets to 0.
        If modDecIva <> "1" Then
            ' SUM returns one row even when the table is empty, with NULL in it, which the
            ' IsDBNull check turns into 0.
            strIva = "SELECT SUM(AvtCta_Iva) FROM AvtCta "
            cnnBDIva.ConnectionString = modstrcnnBDAvt
            cnnBDIva.Open()
            cmdIva = New SqlCommand(strIva, cnnBDIva)
            Try
                Dim objIva As Object = cmdIva.ExecuteScalar()
                If IsDBNull(objIva) Then
                    decTotIva = 0
                Else
                    decTotIva = objIva
                End If
            Catch ex As Exception
                decTotIva = 0
            End Try
            cnnBDIva.Close()
            cnnBDIva.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Sums the earlier-period amounts. When a location is typed, it sums only that location, with
    ''' the value quoted by PreparaStr to form a filter such as (aLoc = '002').
    ''' </summary>
    Private Sub Calcular_TotalesPlu2()
        strFiltro = ""
        If txtLoc.Text <> "" Then
            strFiltro = "(aLoc = " + PreparaStr(txtLoc.Text) + ")"
        End If
        Try
            decTotVtaAnt = datPlu2.Compute("SUM(aImp)", strFiltro)
        Catch ex As Exception
            decTotVtaAnt = 0
        End Try
    End Sub

    ''' <summary>
    ''' Gets the display name for strClave. If character 22 of modVecAvt is "1", it queries the
    ''' database and cuts the name to 24 characters. Otherwise it scans the CSV line by line.
    ''' </summary>
    Private Sub LeerNombre_Plu()
        strNombre = ""
        If Mid(modVecAvt, 22, 1) = "1" Then
            Leer_Plu()
            If Len(strNombre) > 24 Then
                strNombre = Mid(strNombre, 1, 24)
            End If
        Else
            Try
                FileOpen(1, mstrPathAvt & "\" & strPluToCsv, OpenMode.Input)
                Do Until EOF(1)
                    strLinea = LineInput(1)
                    intK = Val(Mid(strLinea, 1, 1))
                    ' The key is the first 5 characters of the line, and the name is the 24
                    ' characters starting at position 20, trimmed.
                    strClaveX = Mid(strLinea, 1, 5)
                    If strClave.Trim = strClaveX.Trim Then
                        strNombre = Mid(strLinea, 20, 24).Trim()
                        ' The file is closed before the early exit. The Finally block closes file
                        ' number 1 again on every path.
                        FileClose(1)
                        Exit Sub
                    End If
                    intLinea = intLinea + 1
                Loop
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                FileClose(1)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the name from column index 1 of the matching AvtEmp row. The connection is not opened
    ''' here, so the caller must have cnnBDAvtMro open. When no row matches, strNomMro keeps its
    ''' previous value.
    ''' </summary>
    Private Sub LeerNombre_Mesero()
        Try
            strMro = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = @Cve"
            cmdMro = New SqlCommand(strMro, cnnBDAvtMro)
            cmdMro.Parameters.AddWithValue("@Cve", ValorParametro(strClave))
            dapMro.SelectCommand = New SqlCommand(strMro, cnnBDAvtMro)
            darMro = cmdMro.ExecuteReader
            If darMro.HasRows Then
                If darMro.Read Then
                    Try
                        strNomMro = darMro.GetString(1).Trim()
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
    ''' Same pattern as LeerNombre_Mesero, on AvtHor and cnnBDAvtHor. strNomHor is likewise left
    ''' unchanged when there is no match.
    ''' </summary>
    Private Sub LeerNombre_Hora()
        Try
            strHor = "SELECT * FROM AvtHor WHERE AvtHor_Cve = @Cve"
            cmdHor = New SqlCommand(strHor, cnnBDAvtHor)
            cmdHor.Parameters.AddWithValue("@Cve", ValorParametro(strClave))
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDAvtHor)
            darHor = cmdHor.ExecuteReader
            If darHor.HasRows Then
                If darHor.Read Then
                    Try
                        strNomHor = darHor.GetString(1).Trim()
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
    ''' Unlike the other lookups, this one resets strNombre first, so a missing PLU yields "". The
    ''' caller must have cnnBDAvtPlu open.
    ''' </summary>
    Private Sub Leer_Plu()
        Try
            strNombre = ""
            strPlu = "SELECT * FROM AvtCpc WHERE AvtCpc_Plu = @Plu"
            cmdPlu = New SqlCommand(strPlu, cnnBDAvtPlu)
            cmdPlu.Parameters.AddWithValue("@Plu", ValorParametro(strClave))
            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDAvtPlu)
            darPlu = cmdPlu.ExecuteReader
            If darPlu.HasRows Then
                If darPlu.Read Then
                    Try
                        strNombre = darPlu.GetString(1).Trim()
                    Catch ex As Exception
                        strNombre = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPlu.Dispose()
            dapPlu.Dispose()
            If darPlu IsNot Nothing Then darPlu.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the location box and the tax total. It then picks the tax settings from the location
    ''' when modNumLoc is set, and from the PC values otherwise.
    ''' </summary>
    Private Sub Inicializar_filtros()
        txtLoc.Text = ""
        decTotIva = 0
        If modNumLoc = "" Then
            strVecSup = modVecSup
        Else
            Leer_Loc()
        End If
        If modNumLoc <> "" Then
            modDecIva = modDecIvaLoc
            modIva = modIvaLoc
        Else
            modDecIva = modDecIvaPc
            modIva = modIvaPc
        End If
    End Sub 'Inicializar_filtros

    ''' <summary>
    ''' Builds a quoted literal for DataTable filter expressions by doubling single quotes. For
    ''' example, "ab'c " becomes 'ab''c', and blank input becomes NULL without quotes.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Blank or whitespace-only input becomes DBNull.Value, so the SQL parameter is sent as NULL
    ''' rather than as an empty string.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            ValorParametro = DBNull.Value
            Exit Function
        End If
        ValorParametro = strValor.Trim
    End Function

    ''' <summary>
    ''' Reads the parameter row for strClavePrm. Columns 7 to 11 are read by position into the
    ''' module settings, and bolExisteRegistro is set only when a row was read.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()

            strPrm = "SELECT * FROM AvtPrm WHERE AvtPrm_Cve = @Cve"
            cmdAvt = New SqlCommand(strPrm, cnnBDAvt)
            cmdAvt.Parameters.AddWithValue("@Cve", ValorParametro(strClavePrm))
            dapAvt.SelectCommand = New SqlCommand(strPrm, cnnBDAvt)
            darAvt = cmdAvt.ExecuteReader    'IMPORTANTE. Este método construye un objeto
            'SqlDataReader utilizando una instrucción de Transact-SQL o un procedimiento almacenado.
            If darAvt.HasRows Then
                If darAvt.Read Then
                    Try
                        modVecAvt = darAvt.GetString(7)
                    Catch ex As Exception
                        ' When the value cannot be read, the default is 30 zeros, so
                        ' Mid(modVecAvt, 22, 1) in LeerNombre_Plu reads "0" and the CSV path is
                        ' taken.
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
                        modVecSup = darAvt.GetString(11).Trim
                    Catch ex As Exception
                        ' On failure, modVecSup keeps its earlier value, and the row still counts
                        ' as found.
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdAvt IsNot Nothing Then cmdAvt.Dispose()
            dapAvt.Dispose()
            If darAvt IsNot Nothing Then darAvt.Close()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the five modDecCla and five modDecCor values to zero.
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

End Class
