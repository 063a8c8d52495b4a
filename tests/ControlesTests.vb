Imports System.Windows.Forms

' Reglas de las cajas de texto numéricas: qué teclas aceptan y cuáles rechazan.
Public Class ControlesTests
    Private Class Entero
        Inherits ControlTextBoxEntero.clase_TextBoxEntero
        Function Acepta(c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    Private Class Dec
        Inherits ControlTextBoxDecimal.clase_TextBoxDecimal
        Function Acepta(c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    <Fact>
    Public Sub EnteroAceptaSoloDigitos()
        Dim t As New Entero
        Assert.True(t.Acepta("7"c))
        Assert.True(t.Acepta(ChrW(8)))
        Assert.False(t.Acepta("a"c))
        Assert.False(t.Acepta("."c))
        Assert.False(t.Acepta("-"c))
    End Sub

    <Fact>
    Public Sub DecimalAceptaUnSoloPunto()
        Dim t As New Dec
        Assert.True(t.Acepta("1"c))
        Assert.False(t.Acepta("x"c))
        t.Text = "12"
        t.SelectionStart = 2
        Assert.True(t.Acepta("."c))
        t.Text = "12.5"
        t.SelectionStart = 4
        Assert.False(t.Acepta("."c))
        t.SelectAll()
        Assert.True(t.Acepta("."c))
    End Sub
End Class
