Imports System.Reflection
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms

' El menú principal de SyteRia detrás de la licencia, y las formas que abren sus opciones.
Public Module MenuPrueba

    ' El menú (sin mostrarlo) como lo deja su arranque cuando la licencia pasa: las conexiones a csAvt y csSeg,
    ' la empresa de la licencia, lo que lee Leer_Opc, y la entrada del usuario strUsuario (Iniciar_Sesion:
    ' opciones, BDAvt, AvtPrm).
    Public Function Menu(csAvt As String, csSeg As String, Optional strUsuario As String = "9999") As SyteRia.frmAvt_MenuPrincipal
        SyteRia.modstrcnnBDAvt = csAvt : SyteRia.modstrCnnBDSEG = csSeg
        SyteRia.modClaveLicencia = "000001" : SyteRia.modNombreEmpresa = "EMPRESA DE PRUEBA" : SyteRia.mSistemaAutorizado = True
        Dim frm As New SyteRia.frmAvt_MenuPrincipal
        Privado(frm, "Leer_Opc")
        Esperar(Of SyteRia.frmAvt_Acceso)(Sub(a)
                                              a.Controls.OfType(Of TextBox).Single().Text = strUsuario
                                              CType(a.AcceptButton, Button).PerformClick()
                                          End Sub, Sub() Privado(frm, "Iniciar_Sesion"))
        Return frm
    End Function

    Public Sub Privado(obj As Object, strMetodo As String)
        obj.GetType().GetMethod(strMetodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, Nothing)
    End Sub

    ' Corre accion; cuando se abre una forma visible de tipo T (que cumpla pred), le aplica acc y la cierra.
    ' Un mensaje que no se espera se cierra y hace fallar la prueba.
    Public Sub Esperar(Of T As Form)(acc As Action(Of T), accion As Action, Optional pred As Func(Of T, Boolean) = Nothing)
        Dim ex As Exception = Nothing, hecho = False, mensajes As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (pred Is Nothing OrElse pred(f)))
                                 For Each msg In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f IsNot frm AndAlso f.GetType().Name = "MessageBoxForm").ToList()
                                     mensajes.Add(TextoMensaje(msg))
                                     msg.Close()
                                 Next
                                 If frm Is Nothing Then Return
                                 tmr.Stop()
                                 Try
                                     acc(frm)
                                 Catch e As Exception
                                     ex = e
                                 End Try
                                 hecho = True
                                 If Not frm.IsDisposed AndAlso frm.Visible Then frm.Close()
                             End Sub
        tmr.Start()
        Try
            accion()
            Dim datFin = Now.AddSeconds(30)
            While Not hecho AndAlso Now < datFin
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        Finally
            tmr.Dispose()
        End Try
        If ex IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex).Throw()
        Assert.Empty(mensajes)
        Assert.True(hecho, GetType(T).Name & " no se abrió")
    End Sub

    ' Da clic a la opción strOpcion del menú y aplica acc a la forma T que abre.
    Public Sub Abrir(Of T As Form)(menu As SyteRia.frmAvt_MenuPrincipal, strOpcion As String, acc As Action(Of T))
        Esperar(acc, Sub() Opcion(menu, strOpcion).PerformClick())
    End Sub

    Public Function Opcion(menu As Form, strNombre As String) As ToolStripMenuItem
        Dim pila As New Stack(Of ToolStripItem)(menu.Controls.OfType(Of MenuStrip).Single().Items.Cast(Of ToolStripItem))
        While pila.Count > 0
            Dim itm = pila.Pop()
            If itm.Name = strNombre Then Return CType(itm, ToolStripMenuItem)
            If TypeOf itm Is ToolStripMenuItem Then
                For Each sub1 As ToolStripItem In CType(itm, ToolStripMenuItem).DropDownItems
                    pila.Push(sub1)
                Next
            End If
        End While
        Throw New ArgumentException(strNombre)
    End Function

    ' Corre accion (p. ej. el clic del botón de imprimir) y devuelve el texto de la ventana de reportes que abre.
    Public Function Imprimir(accion As Action) As String()
        Dim lineas As String() = Nothing
        Esperar(Of SyteRia.frmAvt_ImpReportes)(Sub(imp) lineas = imp.Controls.OfType(Of CrystalReportViewer).Single().Controls.OfType(Of TextBox).Single().Lines, accion)
        Return lineas
    End Function

    ' Corre accion contestando los mensajes (MessageBox) que muestre; devuelve el título y el texto de cada uno.
    Public Function Mensajes(accion As Action) As List(Of String)
        Dim lista As New List(Of String)
        Using tmr As New Timer With {.Interval = 200}
            AddHandler tmr.Tick, Sub()
                                     For Each msg In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm").ToList()
                                         lista.Add(msg.Text & ": " & TextoMensaje(msg))
                                         msg.Close()
                                     Next
                                 End Sub
            tmr.Start()
            accion()
        End Using
        Return lista
    End Function

    ' El texto de un MessageBox abierto (en Mono, el campo msgbox_text de su forma) o de una forma.
    Public Function TextoMensaje(frm As Form) As String
        Dim fld = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fld Is Nothing, frm.Text, CStr(fld.GetValue(frm)))
    End Function
End Module
