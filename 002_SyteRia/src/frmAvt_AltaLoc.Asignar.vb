' Loads the location's schedule and sale-type rows from SQL Server views and fills three sets of
' five text-box slots, together with a classification set read from dasTip and davTip, which must
' already be filled. When a result has no rows, the matching Inicial method writes fixed default
' text instead. Each Leer_ method queries by the key in txtClave, keeps the DataSet and its
' DefaultView in form fields, then calls its Asigna_ method, which walks that view by position.
' Actualiza_datos runs the statement held in strDatos, and ActivarInactivar_controles switches the
' editing controls on or off with one flag.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmAvt_AltaLoc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies up to five classification descriptions into txtCla1 to txtCla5 by row position. It
    ''' reads dasTip and davTip as they stand, so they must hold the location's rows before it is
    ''' called.
    ''' </summary>
    Private Sub Asigna_Clasif()
        If davTip.Count > 0 Then
            ' Row index picks the slot. With seven rows, rows 0 to 4 fill the five boxes, and rows
            ' 5 and 6 match no Case and are skipped. With three rows, txtCla4 and txtCla5 are not
            ' cleared and keep whatever text they already had.
            For intI = 0 To davTip.Count - 1
                Try
                    ' dr1 is reused as a scratch row. If the fetch fails, the Select below works
                    ' on whatever row dr1 held before.
                    dr1 = dasTip.Tables("tabTip").Rows(intI)
                Catch ex As Exception
                End Try
                Select Case intI
                    Case Is = 0
                        Try
                            ' aDes is read as Object, so Trim is late-bound. A DBNull value
                            ' throws, the Catch swallows it, and this one slot keeps its earlier
                            ' text.
                            txtCla1.Text = dr1("aDes").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 1
                        Try
                            txtCla2.Text = dr1("aDes").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 2
                        Try
                            txtCla3.Text = dr1("aDes").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 3
                        Try
                            txtCla4.Text = dr1("aDes").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 4
                        Try
                            txtCla5.Text = dr1("aDes").Trim
                        Catch ex As Exception
                        End Try
                End Select
            Next
        Else
            ' An empty view means no classifications are stored for this location, so the five
            ' default names are shown instead.
            Asigna_ClasifInicial()
        End If
    End Sub
    ''' <summary>
    ''' Fetches the schedule rows for the location in txtClave and stores them in dasHor, datHor and
    ''' davHor, then fills the schedule slots.
    ''' </summary>
    Private Sub Leer_Horario()
        Try
            cnnBDHor.ConnectionString = modstrcnnBDAvt
            cnnBDHor.Open()
            strHor = "SELECT * FROM vwVtaHro WHERE aLoc= @aLoc"
            dapHor.SelectCommand = New SqlCommand(strHor, cnnBDHor)
            ' The key goes in as a parameter rather than being joined into the SQL text.
            dapHor.SelectCommand.Parameters.AddWithValue("@aLoc", txtClave.Text)
            dasHor = New DataSet
            ' The table is named tabHor here, and Asigna_Horario later looks it up by that same
            ' name.
            dapHor.Fill(dasHor, "tabHor")
            datHor = dasHor.Tables("tabHor")
            If Not dasHor Is Nothing Then
                davHor = New DataView
                davHor = dasHor.Tables("tabHor").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapHor.Dispose()
            dasHor.Dispose()
            cnnBDHor.Close()
            cnnBDHor.Dispose()
        End Try
        ' This call sits outside the Try, so it runs whether or not the query succeeded.
        Asigna_Horario()
    End Sub
    Private Sub Asigna_Horario()
        If davHor.Count > 0 Then
            For intI = 0 To davHor.Count - 1
                Try
                    dr1 = dasHor.Tables("tabHor").Rows(intI)
                Catch ex As Exception
                End Try
                Select Case intI
                    Case Is = 0
                        Try
                            ' aDes goes through ToString, so a DBNull description becomes an empty
                            ' string. aHr1 and aHr2 are trimmed directly, so a DBNull start time
                            ' throws. In that case txtHor1 is already set, but txtHi1 and txtHf1
                            ' keep their earlier text.
                            txtHor1.Text = dr1("aDes").ToString.Trim
                            txtHi1.Text = dr1("aHr1").Trim
                            txtHf1.Text = dr1("aHr2").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 1
                        Try
                            txtHor2.Text = dr1("aDes").ToString.Trim
                            txtHi2.Text = dr1("aHr1").Trim
                            txtHf2.Text = dr1("aHr2").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 2
                        Try
                            txtHor3.Text = dr1("aDes").ToString.Trim
                            txtHi3.Text = dr1("aHr1").Trim
                            txtHf3.Text = dr1("aHr2").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 3
                        Try
                            txtHor4.Text = dr1("aDes").ToString.Trim
                            txtHi4.Text = dr1("aHr1").Trim
                            txtHf4.Text = dr1("aHr2").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 4
                        Try
                            txtHor5.Text = dr1("aDes").ToString.Trim
                            txtHi5.Text = dr1("aHr1").Trim
                            txtHf5.Text = dr1("aHr2").Trim
                        Catch ex As Exception
                        End Try
                End Select
            Next
        Else
            Asigna_HorarioInicial()
        End If
    End Sub
    ''' <summary>
    ''' Works the same way as Leer_Horario, but reads vwVtaTve into dasTvt, datTvt and davTvt under
    ''' the table name tabTvt, then fills the sale-type slots.
    ''' </summary>
    Private Sub Leer_TipoVta()
        Try
            cnnBDTvt.ConnectionString = modstrcnnBDAvt
            cnnBDTvt.Open()
            strTvt = "SELECT * FROM vwVtaTve WHERE aLoc= @aLoc"
            dapTvt.SelectCommand = New SqlCommand(strTvt, cnnBDTvt)
            dapTvt.SelectCommand.Parameters.AddWithValue("@aLoc", txtClave.Text)
            dasTvt = New DataSet
            dapTvt.Fill(dasTvt, "tabTvt")
            datTvt = dasTvt.Tables("tabTvt")
            If Not dasTvt Is Nothing Then
                davTvt = New DataView
                davTvt = dasTvt.Tables("tabTvt").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTvt.Dispose()
            dasTvt.Dispose()
            cnnBDTvt.Close()
            cnnBDTvt.Dispose()
        End Try
        Asigna_TipoVta()
    End Sub
    Private Sub Asigna_TipoVta()
        If davTvt.Count > 0 Then
            For intI = 0 To davTvt.Count - 1
                Try
                    dr1 = dasTvt.Tables("tabTvt").Rows(intI)
                Catch ex As Exception
                End Try
                Select Case intI
                    Case Is = 0
                        Try
                            ' Each sale type fills two boxes from one row, its description and its
                            ' aPlu code. Only aPlu throws on DBNull.
                            txtTip1.Text = dr1("aDes").ToString.Trim
                            txtPlu1.Text = dr1("aPlu").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 1
                        Try
                            txtTip2.Text = dr1("aDes").ToString.Trim
                            txtPlu2.Text = dr1("aPlu").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 2
                        Try
                            txtTip3.Text = dr1("aDes").ToString.Trim
                            txtPlu3.Text = dr1("aPlu").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 3
                        Try
                            txtTip4.Text = dr1("aDes").ToString.Trim
                            txtPlu4.Text = dr1("aPlu").Trim
                        Catch ex As Exception
                        End Try
                    Case Is = 4
                        Try
                            txtTip5.Text = dr1("aDes").ToString.Trim
                            txtPlu5.Text = dr1("aPlu").Trim
                        Catch ex As Exception
                        End Try
                End Select
            Next
        Else
            Asigna_TipoVtaInicial()
        End If
    End Sub
    ''' <summary>
    ''' Fixed classification names, used only when the location has no stored rows.
    ''' </summary>
    Private Sub Asigna_ClasifInicial()
        txtCla1.Text = "Alimentos"
        txtCla2.Text = "Bebidas"
        txtCla3.Text = "Cover"
        txtCla4.Text = "Tienda"
        txtCla5.Text = "Otros"
    End Sub
    ''' <summary>
    ''' Default schedule names with start (txtHi) and end (txtHf) times as four-digit HHMM text.
    ''' </summary>
    Private Sub Asigna_HorarioInicial()
        txtHor1.Text = "Desayunos"
        txtHor2.Text = "Comidas"
        txtHor3.Text = "Cenas"
        txtHor4.Text = "Hora Feliz"
        txtHor5.Text = "Otros"
        ' The starts and ends 0600–1259, 1300–1759, 1800–2359 and 0000–0559 cover all 24 hours
        ' without gaps. The fourth slot, 1900–1959, falls inside the 1800–2359 range.
        txtHi1.Text = "0600"
        txtHi2.Text = "1300"
        txtHi3.Text = "1800"
        txtHi4.Text = "1900"
        txtHi5.Text = "0000"
        txtHf1.Text = "1259"
        txtHf2.Text = "1759"
        txtHf3.Text = "2359"
        txtHf4.Text = "1959"
        txtHf5.Text = "0559"
    End Sub
    ''' <summary>
    ''' Default sale-type names and their codes, used only when vwVtaTve returns no rows for the
    ''' location.
    ''' </summary>
    Private Sub Asigna_TipoVtaInicial()
        txtTip1.Text = "Comedor"
        txtTip2.Text = "Para Llevar"
        txtTip3.Text = "Mostrador"
        txtTip4.Text = "A domicilio"
        txtTip5.Text = "En auto"
        ' The default codes run one apart, 11101 to 11105, in the same order as txtTip1 to
        ' txtTip5.
        txtPlu1.Text = "11101"
        txtPlu2.Text = "11102"
        txtPlu3.Text = "11103"
        txtPlu4.Text = "11104"
        txtPlu5.Text = "11105"

    End Sub
    ''' <summary>
    ''' Opens the shared connection and runs the SQL text in strDatos as a non-query. Callers must
    ''' set strDatos first, because this method builds no SQL itself.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' Every caller shows the error in its own Catch, and a failed location save stops there.
            Throw
        Finally
            ' The connection is closed but not disposed, so the next call can set its connection
            ' string and open it again.
            cmdDatos.Dispose()
            cnnBDAvt.Close()
        End Try
    End Sub
    ''' <summary>
    ''' One flag toggles every editable field, the classification, schedule and sale-type slots, and
    ''' the toolbar buttons together.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)

        cstrLoc1.Enabled = bolValor
        cStrUrl.Enabled = bolValor

        txtEmp.Enabled = bolValor
        txtDom.Enabled = bolValor
        txtCol.Enabled = bolValor
        txtCiu.Enabled = bolValor
        txtRfc.Enabled = bolValor
        txtEma.Enabled = bolValor
        txtCC.Enabled = bolValor
        txtCC1.Enabled = bolValor
        txtCC2.Enabled = bolValor
        txtCC3.Enabled = bolValor
        txtEma1.Enabled = bolValor
        txtEma2.Enabled = bolValor
        txtEma3.Enabled = bolValor
        txtEma4.Enabled = bolValor
        txtEma5.Enabled = bolValor
        txtPropInc.Enabled = bolValor
        ctxtIva.Enabled = bolValor
        chkIva.Enabled = bolValor
        btnOri.Enabled = bolValor

        GroupBox8.Enabled = bolValor

        txtCla1.Enabled = bolValor
        txtCla2.Enabled = bolValor
        txtCla3.Enabled = bolValor
        txtCla4.Enabled = bolValor
        txtCla5.Enabled = bolValor

        txtTip1.Enabled = bolValor
        txtTip2.Enabled = bolValor
        txtTip3.Enabled = bolValor
        txtTip4.Enabled = bolValor
        txtTip5.Enabled = bolValor
        txtPlu1.Enabled = bolValor
        txtPlu2.Enabled = bolValor
        txtPlu3.Enabled = bolValor
        txtPlu4.Enabled = bolValor
        txtPlu5.Enabled = bolValor
        txtHor1.Enabled = bolValor
        txtHor2.Enabled = bolValor
        txtHor3.Enabled = bolValor
        txtHor4.Enabled = bolValor
        txtHor5.Enabled = bolValor
        txtHi1.Enabled = bolValor
        txtHi2.Enabled = bolValor
        txtHi3.Enabled = bolValor
        txtHi4.Enabled = bolValor
        txtHi5.Enabled = bolValor
        txtHf1.Enabled = bolValor
        txtHf2.Enabled = bolValor
        txtHf3.Enabled = bolValor
        txtHf4.Enabled = bolValor
        txtHf5.Enabled = bolValor

        cmbTipo.Enabled = bolValor
        txtUsu.Enabled = bolValor
        txtPsw.Enabled = bolValor
        txtCod.Enabled = bolValor
        txtMonMax.Enabled = bolValor
        cmbBco.Enabled = bolValor
        txtEmi.Enabled = bolValor
        txtCveEco.Enabled = bolValor
        txtEnt.Enabled = bolValor
        txtID.Enabled = bolValor

        ' ctrlBtnS is read at indices 1 through 8, so the array must reach index 8. Index 0 is not
        ' touched.
        For intI = 1 To 8
            ctrlBtnS(intI).Enabled = bolValor
        Next

        ' The save, new and delete toolbar buttons follow the same flag, so they are unavailable
        ' whenever the fields are locked.
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        BorrarToolStripButton.Enabled = bolValor

    End Sub
End Class
