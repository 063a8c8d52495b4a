Imports CrystalDecisions.CrystalReports.Engine

' Ventana de reportes. Toma el reporte de modRep, le pasa los renglones de modDataView (27, 77 y 87 también
' modDataView2 y modDataView3) y los parámetros que la consulta dejó en Module1, y lo muestra. Sin operador
' (mMet 1 o 2) lo exporta a PDF y se cierra; los cobros en dólares (88) siempre se exportan.
Public Class frmAvt_ImpReportes
    Inherits System.Windows.Forms.Form

    Friend WithEvents crvReporte As CrystalDecisions.Windows.Forms.CrystalReportViewer
    ''' <summary>
    ''' Set once per load by Crear_Reporte. Valor_Parametro reads it to tell which design is open,
    ''' and Archivo_Pdf reads it to name the file.
    ''' </summary>
    Private rptReporte As ReportDocument

    Public Sub New()
        MyBase.New()
        ' The viewer is created in code and docked to fill the whole client area, so it resizes
        ' with the window.
        crvReporte = New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill}
        Controls.Add(crvReporte)
        ClientSize = New Size(900, 600)
        StartPosition = FormStartPosition.CenterScreen
        ' The title reads modRep when the form is constructed, so modRep must already hold the
        ' report number before New is called.
        Text = "Sistema Auditoría de Ventas - Reporte " & modRep
    End Sub

    ''' <summary>
    ''' Load builds the report, binds the data rows, fills every parameter and hands the report to
    ''' the viewer, in that order. Crear_Reporte must run first because Valor_Parametro and
    ''' Archivo_Pdf both read rptReporte.
    ''' </summary>
    Private Sub frmAvt_ImpReportes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rptReporte = Crear_Reporte()
        Select Case modRep
            ' These three employee-sales designs (cyrVtasEmp, cyrVtasEmp3, cyrVtasEmp_E) take a
            ' DataSet of several tables rather than a single view.
            Case 27, 77, 87
                Dim dasRep As New DataSet
                For Each davRep In {modDataView, modDataView2, modDataView3}
                    ' The name is computed before Add, so tables are numbered in order among the
                    ' views that are not Nothing. For example, if modDataView2 is Nothing, the
                    ' views become Tabla1 and Tabla2, and modDataView3 becomes Tabla2.
                    If davRep IsNot Nothing Then dasRep.Tables.Add(davRep.ToTable("Tabla" & (dasRep.Tables.Count + 1)))
                Next
                rptReporte.SetDataSource(dasRep)
            Case Else
                ' Every other design binds directly to the single view in modDataView.
                rptReporte.SetDataSource(modDataView)
        End Select
        ' Loops over the parameters the design declares, so each report gets exactly the values it
        ' asks for.
        For Each parRep As ParameterFieldDefinition In rptReporte.DataDefinition.ParameterFields
            ' A name that Valor_Parametro does not know is set to Nothing rather than skipped.
            rptReporte.SetParameterValue(parRep.Name, Valor_Parametro(parRep.Name))
        Next
        ' The viewer gets the report only after its data and parameters are in place.
        crvReporte.ReportSource = rptReporte
        ' Sin operador, y los cobros en dólares (88) que Enviar_Dolares envía, se exportan a PDF.
        If mMet = 1 OrElse mMet = 2 OrElse modRep = 88 Then
            ' Any exception from choosing the path or from the export is caught here. Load then
            ' continues to the close step, or leaves the viewer on screen.
            Try
                ' The path is stored in mArchPdf before the export runs, so mArchPdf holds the
                ' name even if ExportToDisk then throws.
                mArchPdf = Archivo_Pdf()
                rptReporte.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, mArchPdf)
            Catch ex As Exception
            End Try
        End If
        ' Only mMet 1 or 2 close the window. Report 88 with any other mMet is exported and still
        ' stays on screen.
        Select Case mMet
            Case 1, 2
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Maps the report number to its design class; the first matching Case wins. Some numbers share
    ''' a design, such as 12, 13 and 80, or 59 and 61.
    ''' </summary>
    Private Function Crear_Reporte() As ReportDocument
        Select Case modRep
            Case 5 : Return New cyrVtasMesAbr
            Case 6 : Return New cyrVtasMesOrd
            Case 7 : Return New cyrVtasHor
            Case 10 : Return New cyrGrafSup1
            Case 12, 13, 80 : Return New cyrCorrGte
            ' Report 88 uses the same payments design as 15 to 22. Only Archivo_Pdf and the export
            ' check treat it differently.
            Case 15 To 22, 88 : Return New cyrPagos
            Case 23 : Return New cyrPagos98
            Case 24 : Return New cyrPagos99
            Case 26 : Return New cyrNotaVenta
            ' Bandera 18 (no exhibir efectivo neto en auditoría de cuentas y cajeros): el diseño sin él.
            Case 8 : Return If(Mid(modVecAvt, 18, 1) = "1", CType(New cyrAudCta, ReportDocument), New cyrAudCtac)
            Case 9 : Return New cyrAudCtaMro
            ' Report 11 reads the same flag 18 as report 8. A "1" at that position picks the
            ' design without net cash. If modVecAvt is shorter than 18 characters, Mid returns an
            ' empty string, so the other design is chosen.
            Case 11 : Return If(Mid(modVecAvt, 18, 1) = "1", CType(New cyrAudCtaCajsc, ReportDocument), New cyrAudCtaCajc)
            Case 27 : Return New cyrVtasEmp
            Case 77 : Return New cyrVtasEmp3
            Case 87 : Return New cyrVtasEmp_E
            Case 1 To 4, 28 : Return New cyrVtasPlu
            Case 29 : Return New cyrVtasPlu1
            Case 51 : Return New cyrVtasPlu2
            Case 30 : Return New cyrVtasHorario
            Case 31 : Return New cyrGrafSub1
            Case 32 : Return New cyrGrafSub2
            Case 33 : Return New cyrGrafHorario1
            Case 34 : Return New cyrGrafHorario2
            Case 35 : Return New cyrGrafPlu1
            Case 36 : Return New cyrGrafPlu2
            Case 52 : Return New cyrGrafRango1
            Case 53 : Return New cyrGrafRango2
            Case 54 : Return New cyrConcVta
            Case 65 : Return New cyrGrafMea1
            Case 66 : Return New cyrGrafMea2
            Case 67 : Return New cyrGrafMeo1
            Case 68 : Return New cyrGrafMeo2
            Case 55 : Return New cyrPlus
            Case 56 : Return New cyrCatPlus
            Case 57 : Return New cyrEmpleados2
            Case 58 : Return New cyrCxc2e
            Case 59 : Return New cyrCxc2
            Case 61 : Return New cyrCxc2
            Case 69 : Return New cyrAnticipos
            Case 63 : Return New cyrClientes
            Case 78 : Return New cyrAudDscPlu
            ' Any report number not listed above falls back to the generic list with only the
            ' header parameters.
            Case Else : Return New cyrLista
        End Select
    End Function

    ' El valor de cada parámetro sale de la variable de Module1 que la consulta llenó antes de abrir la ventana.
    Private Function Valor_Parametro(ByVal strNom As String) As Object
        ' Several names can map to one variable, as with "Fecha" and "RangoFechas". The same name
        ' can also map to different variables depending on the open report.
        Select Case strNom
            Case "NombreEmpresa" : Return modNombreEmpresa
            Case "Fecha", "RangoFechas" : Return modFecha
            Case "Loc" : Return modLoca
            ' Trim removes the joining space when one part is empty. For example, number "5" with
            ' an empty name gives "5", not "5 ".
            Case "Local" : Return Trim(modNumLoc & " " & modNomLoc)
            Case "Emp" : Return modEmp2
            Case "Dom" : Return modDom2
            Case "Col" : Return modCol2
            Case "Ciu" : Return modCiu2
            Case "Rfc" : Return modRfc2
            Case "p91" : Return mod91
            Case "p92" : Return mod92
            Case "p93" : Return mod93
            Case "p94" : Return mod94
            Case "p96" : Return mod96
            Case "p97" : Return mod97
            Case "p98" : Return mod98
            Case "p99" : Return mod99
            Case "Prop" : Return modDecPropina
            Case "Propina" : Return modDecProp
            Case "Importe" : Return mdecTotCob
            ' Only when the open report object is a cyrVtasEmp does the change come from
            ' modDecCambio. Every other design gets mdecCam.
            Case "Cambio" : Return If(TypeOf rptReporte Is cyrVtasEmp, modDecCambio, mdecCam)
            Case "EysEfe" : Return mdecEysEfe
            Case "TotVta", "VtaTot" : Return modDecTotVta
            Case "TotIva" : Return modDecTotIva
            Case "TotVenta" : Return modDecTotVenta
            Case "TotAju", "VtaAJu" : Return modDecTotAju
            Case "PorAju" : Return modDecPorAju
            ' The hourly sales design (report 30) takes its net total from modDecTotNet; all
            ' others use modDecVtaNet.
            Case "VtaNet" : Return If(modRep = 30, modDecTotNet, modDecVtaNet)
            Case "VtaCan" : Return modDecTotCan
            Case "VtaPor" : Return modDecTotPor
            Case "Cobrado" : Return modDecCobrado
            Case "CobradoNeto" : Return modDecCobradoNeto
            Case "Comprobado" : Return modDecComprobado
            Case "Depositos" : Return modDepositos
            Case "Documentos" : Return modDocumentos
            Case "VentaTotal" : Return modDecVentaTotal
            Case "VtaTotal" : Return modDecVtaTotal
            Case "VentaNeta" : Return modDecVentaNeta
            Case "VentaIva" : Return modDecVentaIva
            Case "Ventas" : Return modDecVentas
            Case "Abierto" : Return modDecAbierto
            Case "Cli" : Return modCli
            Case "PrmCli" : Return modPrmCli
            Case "Canc" : Return modCanc
            Case "MsgInt", "Cortesia" : Return modMsgInt
            Case "ProTar" : Return mdecProTar
            Case "ProCxc" : Return mdecProCxc
            Case "ComBan" : Return mdecComBan
            Case "CarAdm" : Return mdecCarAdm
            Case "TotCar" : Return mdecTotCar
            Case "VtaCar" : Return mdecVtaCar
            Case "TotEfe" : Return mdecTotEfe
            Case "TotTar" : Return mdecTotTar
            Case "TotVal" : Return mdecTotVal
            Case "CanAli" : Return mdecCanAli
            Case "CanBeb" : Return mdecCanBeb
            Case "CanOtr" : Return mdecCanOtr
            Case "Rango" : Return modRango
            Case "Tarjeta" : Return modTarjeta
            Case "Empleado" : Return modEmpleado
            ' Report 55 (cyrPlus) reads its PLU from mPlu. Every other report uses modNumPluX, the
            ' same value that "NumPlu" returns.
            Case "Plu" : Return If(modRep = 55, mPlu, modNumPluX)
            Case "NumPlu" : Return modNumPluX
            Case "NomPlu", "Nol", "Noc" : Return modNomPluX
            Case "Sup" : Return mSup
            Case "Cat" : Return mCat
            Case "Sub" : Return mSub
            Case "Hrs" : Return modHrs
            ' Unknown names return Nothing, which SetParameterValue then receives as the value.
            Case Else : Return Nothing
        End Select
    End Function

    ' Cobros en dólares (mMet 2, o 88) van a Dolares.pdf, que Enviar_Dolares adjunta; los demás a mPathPdf.
    Private Function Archivo_Pdf() As String
        ' Mid(CurDir(), 1, 2) keeps the drive letter and colon of the current directory. A current
        ' directory of C:\Trabajo gives C:\SierraDocs\Dolares.pdf. Every dollar export uses this
        ' same fixed name.
        If mMet = 2 OrElse modRep = 88 Then Return Mid(CurDir(), 1, 2) & "\SierraDocs\Dolares.pdf"
        Dim strDir As String = mPathPdf
        ' An empty mPathPdf falls back to SierraDocs on the current drive. The file name is
        ' appended directly, so a configured path must end with a backslash.
        If strDir = "" Then strDir = Mid(CurDir(), 1, 2) & "\SierraDocs\"
        ' The name is the design class plus the sale date as yyyyMMdd. For example, report 15
        ' writes cyrPagos_ followed by the eight date digits and .pdf, so two runs for the same
        ' report and date share a file name.
        Return strDir & rptReporte.GetType().Name & "_" & Format(modDatVenta, "yyyyMMdd") & ".pdf"
    End Function
End Class

' Listado simple con el encabezado, para los reportes que no tienen diseño propio (14, 60, 62, 64, 70).
Public Class cyrLista
    Inherits ReportClass

    ''' <summary>
    ''' Each property returns a parameter by position (0 to 8), not by name. The order here must
    ''' match the order of the parameters in the design.
    ''' </summary>
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    Public ReadOnly Property Parameter_Fecha() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    Public ReadOnly Property Parameter_Loc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    Public ReadOnly Property Parameter_Emp() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    Public ReadOnly Property Parameter_Dom() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    Public ReadOnly Property Parameter_Col() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    Public ReadOnly Property Parameter_Ciu() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    Public ReadOnly Property Parameter_Rfc() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
    Public ReadOnly Property Parameter_Hrs() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property
End Class
