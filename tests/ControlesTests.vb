Imports System.Windows.Forms

' Reglas de las cajas de texto numéricas: qué teclas aceptan y cuáles rechazan.
Public Class ControlesTests
    Shared Function Acepta(t As TextBox, c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        ' OnKeyPress is protected on Control, so it is invoked through reflection. It raises
        ' KeyPress, and Handled set afterwards means the key was refused.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {e})
        Return Not e.Handled
    End Function

    <Fact>
    Public Sub EnteroAceptaSoloDigitos()
        Dim t As New ControlTextBoxEntero.clase_TextBoxEntero
        Assert.True(Acepta(t, "7"c))
        ' ChrW(8) is Backspace, which must pass so digits can still be erased.
        Assert.True(Acepta(t, ChrW(8)))
        Assert.False(Acepta(t, "a"c))
        Assert.False(Acepta(t, "."c))
        Assert.False(Acepta(t, "-"c))
    End Sub

    <Fact>
    Public Sub DecimalAceptaUnSoloPunto()
        Dim t As New ControlTextBoxDecimal.clase_TextBoxDecimal
        Assert.True(Acepta(t, "1"c))
        Assert.False(Acepta(t, "x"c))
        t.Text = "12"
        t.SelectionStart = 2
        Assert.True(Acepta(t, "."c))
        t.Text = "12.5"
        t.SelectionStart = 4
        Assert.False(Acepta(t, "."c))
        ' With all of the text selected, the typed dot replaces "12.5", so only one dot would
        ' remain and it is accepted.
        t.SelectAll()
        Assert.True(Acepta(t, "."c))
    End Sub
End Class
