' Stand-in for the restaurant's point of sale (POS Argus), which can't be had here. From a day's sales written
' as a text file it writes the day's backup BK<MMdd><yyyy>.zip the way the POS leaves it in its sales folder:
' ORDER1.QUE (one fixed-width line per account, item and payment), POS-B (256-byte records: the company
' header, employees and the PLU catalogue) with its index POS-B.XXX, and SALES (the day's totals per PLU)
' with its index SALES.XXX, in the record layouts frmAvt_InstVenta reads.
'
'   mono Pos.exe venta.txt CARPETA      writes CARPETA/BK<MMdd><yyyy>.zip
'
' The day's file has one record a line, fields separated by "|" ("#" starts a comment):
'   FECHA|2026-12-14
'   EMPRESA|name|street|district|city
'   EMPLEADO|0001|long name|short name
'   PLU|11101|long name|short name|price|department         (payments are PLUs starting with 9)
'   CUENTA|000011|1300|01|0001|2                             (account, time, terminal, waiter, persons)
'   LINEA|11101|2|50.00                                      (PLU, quantity, amount) of the last account
'   CANCELA|11101|1|25.00|0002                               (a voided line and the manager who voided it)
'   PAGO|91101|60.00|5.00                                    (payment PLU, amount, tip)
'   ORDEN|0015|1|1335|1350|1352                              (order number, pick-up point, in, out, delivered)
Imports System.Globalization
Imports System.IO.Compression
Imports System.Text

Module Pos
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Class Cuenta
        Public Cta, Hor, Pos, Mea As String, Per, Folio, Num As Integer
        Public Lineas As New List(Of String())
    End Class

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("uso: Pos.exe venta.txt carpeta")
            Return 2
        End If
        Dim fecha As Date, empresa As String() = {"", "", "", ""}
        Dim empleados As New List(Of String()), plus As New List(Of String()), cuentas As New List(Of Cuenta)
        For Each linea In File.ReadAllLines(args(0))
            If linea.Trim = "" OrElse linea.TrimStart.StartsWith("#") Then Continue For
            Dim c = linea.Split("|"c)
            Select Case c(0).Trim.ToUpperInvariant
                Case "FECHA" : fecha = Date.ParseExact(c(1).Trim, "yyyy-MM-dd", Inv)
                Case "EMPRESA" : empresa = c.Skip(1).ToArray
                Case "EMPLEADO" : empleados.Add(c)
                Case "PLU" : plus.Add(c)
                Case "CUENTA"
                    cuentas.Add(New Cuenta With {.Cta = c(1).Trim, .Hor = c(2).Trim, .Pos = c(3).Trim, .Mea = c(4).Trim,
                                                 .Per = CInt(c(5)), .Folio = cuentas.Count + 1})
                Case "LINEA", "CANCELA", "PAGO", "ORDEN" : cuentas.Last.Lineas.Add(c)
                Case Else : Throw New InvalidDataException("Registro desconocido: " & linea)
            End Select
        Next

        Dim archivos As New Dictionary(Of String, Byte())
        Dim regB = PosB(empresa, empleados, plus)
        archivos("ORDER1.QUE") = Encoding.ASCII.GetBytes(Order1(fecha, cuentas, plus))
        archivos("POS-B") = Encoding.ASCII.GetBytes(String.Concat(regB))
        archivos("POS-B.XXX") = Encoding.ASCII.GetBytes(Indice(regB.Select(Function(r) r.Substring(0, 7)).ToList))
        Dim regS = Sales(cuentas)
        archivos("SALES") = Encoding.ASCII.GetBytes(String.Concat(regS))
        archivos("SALES.XXX") = Encoding.ASCII.GetBytes(Indice(regS.Select(Function(r) r.Substring(0, 5)).ToList))

        Directory.CreateDirectory(args(1))
        Dim zip = Path.Combine(args(1), "BK" & fecha.ToString("MMdd", Inv) & fecha.ToString("yyyy", Inv) & ".zip")
        If File.Exists(zip) Then File.Delete(zip)
        Using z = ZipFile.Open(zip, ZipArchiveMode.Create)
            For Each a In archivos
                Using s = z.CreateEntry(a.Key).Open()
                    s.Write(a.Value, 0, a.Value.Length)
                End Using
            Next
        End Using
        Console.WriteLine(zip)
        Return 0
    End Function

    ' One line per account (type 0), then one per item, void or payment (type 1) and one per order's times
    ' (type 2). Each line's key is the series in column 16 and its number in columns 1-4; items point at
    ' their account's key in 117-121.
    Function Order1(fecha As Date, cuentas As List(Of Cuenta), plus As List(Of String())) As String
        Dim sb As New StringBuilder, num = 0
        Dim noc = plus.ToDictionary(Function(p) p(1).Trim, Function(p) p(3).Trim)
        For Each cta In cuentas
            num += 1 : cta.Num = num
            Dim ptr = "0" & num.ToString("0000")
            Dim car = cta.Lineas.Where(Function(l) l(0) = "LINEA").Sum(Function(l) Dec(l(3)))
            Dim cob = cta.Lineas.Where(Function(l) l(0) = "PAGO").Sum(Function(l) Dec(l(2)))
            Dim r = Renglon(num, cta.Hor, "0", fecha, cta)
            Poner(r, 28, cta.Per.ToString("00"))
            Poner(r, 30, Ancho(NombreCorto(cta.Mea), 6))
            Poner(r, 41, "0") : Poner(r, 43, "1")
            Poner(r, 46, Imp(car)) : Poner(r, 54, Imp(car - car / 1.16D)) : Poner(r, 62, Imp(cob)) : Poner(r, 70, Imp(car - cob))
            Poner(r, 85, cta.Mea) : Poner(r, 91, cta.Mea) : Poner(r, 95, Base40(cta.Folio))
            Poner(r, 111, "1") : Poner(r, 117, ptr)
            sb.Append(New String(r)).Append(vbCrLf)
            For Each l In cta.Lineas
                num += 1
                If l(0) = "ORDEN" Then
                    ' Order number 18-21, pick-up point 62, times in 76-79, out 81-84 and delivered 101-104,
                    ' the in and out days (MMdd) in 86-89 and 91-94.
                    r = Renglon(num, cta.Hor, "2", fecha, cta)
                    Poner(r, 18, l(1).Trim.PadLeft(4, "0"c)) : Poner(r, 62, l(2).Trim)
                    Poner(r, 76, l(3).Trim) : Poner(r, 81, l(4).Trim) : Poner(r, 101, l(5).Trim)
                    Poner(r, 86, fecha.ToString("MMdd", Inv)) : Poner(r, 91, fecha.ToString("MMdd", Inv)) : Poner(r, 111, "1")
                    sb.Append(New String(r)).Append(vbCrLf)
                    Continue For
                End If
                r = Renglon(num, cta.Hor, "1", fecha, cta)
                Dim can = If(l(0) = "PAGO", 1D, Dec(l(2)))
                Dim importe = If(l(0) = "PAGO", Dec(l(2)), Dec(l(3)))
                If can = Math.Truncate(can) AndAlso can >= 1 AndAlso can <= 9 Then
                    Poner(r, 29, CInt(can).ToString)
                Else
                    Poner(r, 61, Imp(can))
                End If
                Poner(r, 31, l(1).Trim) : Poner(r, 37, Ancho(noc(l(1).Trim), 8))
                If l(0) = "PAGO" Then
                    ' The tip goes in 62-69; "999999" at 64-69 says there is none.
                    Poner(r, 62, If(l.Length > 3 AndAlso Dec(l(3)) <> 0, Imp(Dec(l(3))), "  999999"))
                End If
                If l(0) = "CANCELA" Then
                    Poner(r, 30, "V") : Poner(r, 79, "1") : Poner(r, 123, l(4).Trim)
                End If
                Poner(r, 70, Imp(importe)) : Poner(r, 83, Imp(0))
                Poner(r, 91, cta.Mea) : Poner(r, 95, cta.Mea)
                Poner(r, 111, "1") : Poner(r, 117, ptr)
                sb.Append(New String(r)).Append(vbCrLf)
            Next
        Next
        Return sb.ToString
    End Function

    Dim nombres As New Dictionary(Of String, String)
    Function NombreCorto(cve As String) As String
        Return If(nombres.ContainsKey(cve), nombres(cve), "")
    End Function

    Function Renglon(num As Integer, hor As String, tipo As String, fecha As Date, cta As Cuenta) As Char()
        Dim r = New String(" "c, 126).ToCharArray
        Poner(r, 1, num.ToString("0000")) : Poner(r, 5, hor.PadLeft(4, "0"c)) : Poner(r, 9, tipo)
        Poner(r, 10, fecha.ToString("MMddyy", Inv)) : Poner(r, 16, "0") : Poner(r, 17, cta.Pos.PadLeft(2, "0"c))
        Poner(r, 21, cta.Cta.PadLeft(6, "0"c)) : Poner(r, 27, "1")
        Return r
    End Function

    ' 256-byte records: "001600" the company, "19"+employee with "0002" at 19, "14"+PLU with "0001" at 19.
    Function PosB(empresa As String(), empleados As List(Of String()), plus As List(Of String())) As List(Of String)
        Dim registros As New List(Of String)
        Dim r = Registro("001600")
        For i = 0 To 3
            Poner(r, 23 + 24 * i, Ancho(If(i < empresa.Length, empresa(i), ""), 24))
        Next
        registros.Add(New String(r))
        For Each e In empleados
            nombres(e(1).Trim) = e(3).Trim
            r = Registro("19" & e(1).Trim.PadLeft(4, "0"c))
            Poner(r, 19, "0002") : Poner(r, 23, Ancho(e(2), 24)) : Poner(r, 47, Ancho(e(3), 12))
            registros.Add(New String(r))
        Next
        For Each p In plus
            r = Registro("14" & p(1).Trim)
            Dim precio = CLng(Dec(p(4)) * 100).ToString("0000000")
            Poner(r, 19, "0001") : Poner(r, 23, Ancho(p(2), 24)) : Poner(r, 47, Ancho(p(3), 12))
            Poner(r, 59, precio) : Poner(r, 66, precio) : Poner(r, 73, precio) : Poner(r, 80, Ancho(p(5).Trim.PadLeft(4, "0"c), 4))
            registros.Add(New String(r))
        Next
        Return registros
    End Function

    Function Registro(clave As String) As Char()
        Dim r = New String(" "c, 256).ToCharArray
        Poner(r, 1, clave)
        Return r
    End Function

    ' The day's totals per PLU (items and payments, voids left out): 32-byte records PLU, quantity, amount.
    Function Sales(cuentas As List(Of Cuenta)) As List(Of String)
        Dim tot As New SortedDictionary(Of String, Decimal())
        For Each l In cuentas.SelectMany(Function(c) c.Lineas).Where(Function(x) x(0) = "LINEA" OrElse x(0) = "PAGO")
            Dim plu = l(1).Trim
            If Not tot.ContainsKey(plu) Then tot(plu) = {0D, 0D}
            tot(plu)(0) += If(l(0) = "PAGO", 1D, Dec(l(2)))
            tot(plu)(1) += If(l(0) = "PAGO", Dec(l(2)), Dec(l(3)))
        Next
        Return tot.Select(Function(t) t.Key.PadRight(5) & t.Value(0).ToString("0.00", Inv).PadLeft(9) &
                                      t.Value(1).ToString("0.00", Inv).PadLeft(12) & New String(" "c, 6)).ToList
    End Function

    ' Index of a record file: 16-byte entries of key and record number, in key order.
    Function Indice(claves As List(Of String)) As String
        Return String.Concat(claves.Select(Function(k, i) k.PadRight(10) & (i + 1).ToString("000000")).OrderBy(Function(x) x, StringComparer.Ordinal))
    End Function

    ' The folio in base 40, four characters from "0" (digit value = character code - 48).
    Function Base40(n As Integer) As String
        Dim s = ""
        For i = 1 To 4
            s = ChrW(48 + n Mod 40) & s : n \= 40
        Next
        Return s
    End Function

    Sub Poner(r As Char(), col As Integer, texto As String)
        texto.CopyTo(0, r, col - 1, texto.Length)
    End Sub

    Function Ancho(texto As String, n As Integer) As String
        texto = texto.Trim
        Return If(texto.Length > n, texto.Substring(0, n), texto.PadRight(n))
    End Function

    Function Imp(d As Decimal) As String
        Return Math.Round(d, 2).ToString("0.00", Inv).PadLeft(8)
    End Function

    Function Dec(s As String) As Decimal
        Return Decimal.Parse(s.Trim, Inv)
    End Function
End Module
