Imports System.Drawing
Imports System.Windows.Forms

' Stand-in for the maker's calculator utility (Calc.exe of its SQL database utilities), which the menu's
' "Calculadora" starts: a small window that evaluates the arithmetic expression typed in it.
Public Class Calc
    Inherits Form
    ReadOnly txtExpresion As New TextBox With {.Dock = DockStyle.Top}
    ReadOnly lblResultado As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleRight}

    Public Sub New()
        Text = "Calculadora"
        ClientSize = New Size(260, 60)
        Controls.Add(lblResultado)
        Controls.Add(txtExpresion)
        AddHandler txtExpresion.TextChanged, Sub()
                                                 Try
                                                     lblResultado.Text = Convert.ToString(New DataTable().Compute(txtExpresion.Text, Nothing))
                                                 Catch ex As Exception
                                                     lblResultado.Text = ""
                                                 End Try
                                             End Sub
    End Sub

    Public Shared Sub Main()
        Application.Run(New Calc)
    End Sub
End Class
