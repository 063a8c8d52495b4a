' Stand-in for the POS's export tool SNC_Export.exe, which can't be had here. Run as the install runs it,
'   SNC_Export.exe XXX XXX -S POSB_CSV
' it reads the POS's record file POS-B in \POS on the current drive (the first two characters of the
' current folder) and writes the PLU catalogue there as PLUtoCSV.csv: one line per PLU record ("14" with
' "0001" at 19) in the fixed columns frmAvt_InstVenta reads: PLU 1-5, short name 7-18, long name 20-43,
' price 1 45-51, price 2 53-59 (in cents), its record number 61-70, department 72-75, price 3 82-88.
Imports System.Text

Module SNC_Export
    Function Main(args As String()) As Integer
        Dim i = Array.IndexOf(args, "-S")
        If i < 0 OrElse i + 1 >= args.Length OrElse args(i + 1) <> "POSB_CSV" Then
            Console.Error.WriteLine("uso: SNC_Export.exe XXX XXX -S POSB_CSV")
            Return 2
        End If
        Dim carpeta = Mid(CurDir(), 1, 2) & "\POS\"
        Dim datos = File.ReadAllBytes(carpeta & "POS-B")
        Dim sb As New StringBuilder
        For n = 0 To datos.Length \ 256 - 1
            Dim r = Encoding.ASCII.GetString(datos, n * 256, 256)
            If r.Substring(0, 2) = "14" AndAlso r.Substring(18, 4) = "0001" Then
                sb.Append(r.Substring(2, 5)).Append(",").Append(r.Substring(46, 12)).Append(",").Append(r.Substring(22, 24))
                sb.Append(",").Append(r.Substring(58, 7)).Append(",").Append(r.Substring(65, 7)).Append(",").Append((n + 1).ToString("0000000000"))
                sb.Append(",").Append(r.Substring(79, 4)).Append(",").Append("    ").Append(",").Append(r.Substring(72, 7)).Append(vbCrLf)
            End If
        Next
        File.WriteAllText(carpeta & "PLUtoCSV.csv", sb.ToString, Encoding.ASCII)
        Return 0
    End Function
End Module
