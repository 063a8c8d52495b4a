' Ajusta una forma al tamaño de pantalla mWidht x mHeight, y las columnas del grid mGrd en la misma proporción.
Public Class claseResizeForm
    Private sngX As Single = 1

    Public Sub ResizeForm(ByVal frm As Form, ByVal intAncho As Integer, ByVal intAlto As Integer)
        If intAncho <= 0 Or intAlto <= 0 Then Exit Sub
        sngX = intAncho / frm.Width
        frm.Scale(New SizeF(sngX, intAlto / frm.Height))
    End Sub

    Public Sub ResizeGrid()
        If mGrd Is Nothing Then Exit Sub
        For Each tbs As DataGridTableStyle In mGrd.TableStyles
            For Each col As DataGridColumnStyle In tbs.GridColumnStyles
                col.Width = CInt(col.Width * sngX)
            Next
        Next
    End Sub
End Class
