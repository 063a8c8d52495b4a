' Registros de longitud fija del archivo POS-B del punto de venta (256 caracteres), que se leen con
' FileOpen(Random)/FileGet: el menú, frmAvt_InstVenta y frmAvt_InstVenta2 leen el encabezado "001600" en Linea2.
Public Structure POSB2
    <VBFixedString(256)> Public Linea2 As String
End Structure

Partial Public Class frmAvt_InstVenta

    Public Structure POSB
        <VBFixedString(256)> Public Linea As String
    End Structure

End Class
