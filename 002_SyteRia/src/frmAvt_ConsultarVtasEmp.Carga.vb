' Loads the sales-by-company consultation form. It initializes the filters, then reads the
' calculated IEPS, subtotal and IVA sums from AvtCta into form fields. Only after those sums are
' stored does it fill the grids, payments and totals. It then sets the title, labels, size, logo
' and icon. Depending on mMet, it focuses the location box or prints and closes.
Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports ControlTextBoxString
Imports ControlTextBoxEntero
Partial Public Class frmAvt_ConsultarVtasEmp
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Cargar Forma"
    Private Sub frmCnt_ConsultaLoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modClaveDep = ""
        ' bLoad stays True only while Inicializar_filtros runs.
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        '======================================
        ' nuevo para resolver el problema del ieps
        '======================================
        cnnBDSum.ConnectionString = modstrcnnBDAvt
        cnnBDSum.Open()
        ' The sum spans every AvtCta row with no filter; a NULL result or any query error leaves
        ' zero.
        strSum = "SELECT SUM(avtCta_IepsCalc) FROM  AvtCta "
        cmdSum = New SqlCommand(strSum, cnnBDSum)
        Try
            Dim Obj As Object = cmdSum.ExecuteScalar()
            If IsDBNull(Obj) Then
                mdecIepsCalc = 0
            Else
                mdecIepsCalc = CDec(Obj)
            End If
        Catch ex As Exception
            mdecIepsCalc = 0
        End Try
        ' When the IEPS sum is zero or negative, mdecSubCalc and mdecIvaCalc are not assigned here
        ' and keep their prior values.
        If mdecIepsCalc > 0 Then
            '========================
            ' solo si tengo ieps calculado,
            ' es necesario manejar an subototales y totales
            ' de otro modo es lo mismo que ya teniamos
            '========================
            strSum = "SELECT SUM(avtCta_SubCalc) FROM  AvtCta "
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                Dim Obj As Object = cmdSum.ExecuteScalar()
                If IsDBNull(Obj) Then
                    mdecSubCalc = 0
                Else
                    mdecSubCalc = CDec(Obj)
                End If
            Catch ex As Exception
                mdecSubCalc = 0
            End Try
            strSum = "SELECT SUM(avtCta_IvaCalc) FROM  AvtCta "
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            Try
                Dim Obj As Object = cmdSum.ExecuteScalar()
                If IsDBNull(Obj) Then
                    mdecIvaCalc = 0
                Else
                    mdecIvaCalc = CDec(Obj)
                End If
            Catch ex As Exception
                mdecIvaCalc = 0
            End Try
        End If
        cnnBDSum.Close()
        cnnBDSum.Dispose()

        Exhibe_Plu2()
        Calcular_TotalesPlu2()
        Exhibe_grid()
        Cargar_Grid()
        Calcular_ESefectivoPdv()
        Exhibe_Pagos()
        Exhibe_Totales()

        Tool_tips()
        modStrSort = ""
        ' Dg is grdPlu's first table style; only report 27 enables its sorting and builds the
        ' title from location number and name.
        Dg = grdPlu.TableStyles(0)
        Select Case modRep
            Case 27
                Me.Text = "Sistema Auditoría de Ventas - Consultar Ventas por Empresa    " & modNumLoc.Trim & " " & modNomLoc.Trim
                Dg.AllowSorting = True
                Exhibe_Tipos()
                Exhibe_Tipos2()
        End Select


        lblVta.Text = modDatVenta.ToShortDateString
        ' Only the 16th character of modVecAvt decides: "1" relabels both captions as Internos,
        ' anything else leaves the labels and sets just modMsgInt.
        If Mid$(modVecAvt, 16, 1) = "1" Then
            lblCort.Text = "Internos"
            lblCort2.Text = "Internos"
            modMsgInt = "Internos"
        Else
            modMsgInt = "Cortesías"
        End If
        Exhibe_grid2()

        ' mMet 1 prints and closes at once; values other than 0 and 1 do neither.
        Select Case mMet
            Case 0
                txtLoc.Focus()
            Case 1
                Imprimir_Reporte()
                Me.Close()
        End Select
        Dim mResize As New claseResizeForm
        mResize.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid takes no argument, so mGrd is set before each call to pick the grid.
        mGrd = Me.grdPlu
        mResize.ResizeGrid()
        mGrd = Me.grdPag
        mResize.ResizeGrid()

        Me.CenterToScreen()
        Dim LS As New claseLogoSierra
        LS.clase_ExhibeLogo()
        ' Logo and icon errors are swallowed so loading still finishes.
        Try
            Me.PicLogo.Image = LS.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = LS.clase_icon
        Catch ex As Exception

        End Try

    End Sub
#End Region 'FIN Cargar Forma

End Class
