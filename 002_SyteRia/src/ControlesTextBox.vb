' Cajas de texto propias del sistema: cada una acepta lo que su nombre dice.
Namespace Global.ControlTextBoxString
    ''' <summary>
    ''' Adds no members, so it accepts every key a plain TextBox accepts, and clase_TextBoxStringNup
    ''' inherits that same behavior.
    ''' </summary>
    Public Class clase_TextBoxString
        Inherits System.Windows.Forms.TextBox
    End Class
End Namespace

Namespace Global.ControlTextBoxStringNup
    Public Class clase_TextBoxStringNup
        Inherits ControlTextBoxString.clase_TextBoxString
    End Class
End Namespace

Namespace Global.ControlTextBoxEntero
    ' Solo dígitos.
    Public Class clase_TextBoxEntero
        Inherits System.Windows.Forms.TextBox
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' Setting Handled drops the typed character. Control characters such as Backspace
            ' still pass, so the text stays editable.
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace

Namespace Global.ControlTextBoxDecimal
    ' Dígitos y un solo punto decimal.
    Public Class clase_TextBoxDecimal
        Inherits System.Windows.Forms.TextBox
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' A point passes only if the text outside the current selection has none. In 1.5 with
            ' everything selected, the point is accepted and replaces the selection. With the
            ' caret after 1.5, the existing point blocks it.
            If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then
            ElseIf e.KeyChar = "."c AndAlso InStr(Mid(Text, 1, SelectionStart) & Mid(Text, SelectionStart + SelectionLength + 1), ".") = 0 Then
            Else
                e.Handled = True
            End If
            ' The base call still raises KeyPress for any handlers, and they see Handled already
            ' set by the check above.
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace
