' Registros de longitud fija del archivo POS-B del punto de venta, que se leen con FileOpen/FileGet.
Partial Public Class frmAvt_InstVenta

    Public Structure POSB
        <VBFixedString(256)> Public Linea As String
    End Structure

    Public Structure POSB2
        <VBFixedString(256)> Public Linea2 As String
    End Structure

End Class
