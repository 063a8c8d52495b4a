' Handles the file and database side of an installation or transfer step. Restaurar_PosB restores
' the POS-B files from their BakPOS-B copies, Respaldar_archivos copies the transfer files into a
' Bak subfolder, Borrar_archivos deletes them along with the zips, and Descompacta_Bk extracts
' them from a backup zip. Grabar_parametros, Borrar_Venta and Borrar_Tabla put SQL text into the
' shared field strDatos, and Actualiza_datos then runs it on cnnBDAvt. Every file step catches its
' own exception and does nothing with it, so a missing file only skips that step.
Imports System.Data.SqlClient
Imports ComponentAce.Compression.ZipForge
Imports System.IO
Partial Public Class frmAvt_InstVenta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kill resolves its relative names against strPathPos through ChDir. The copy paths use only
    ''' the drive of CurDir plus \POS\: for a current folder of D:\Caja, Mid gives "D:", so the copy
    ''' reads D:\POS\BakPOS-B.
    ''' </summary>
    Private Sub Restaurar_PosB()
        'Despues del posteo
        ChDir(strPathPos)
        'Borrar los archivos POS-B
        'Copiar los archivos BakPOS-B a POS-B
        'Borrar los archivos BakPOS-B
        Try
            ' Each delete, copy and delete has its own Try, so a missing file does not stop the
            ' steps after it.
            Kill("POS-B")
        Catch exc As Exception
        End Try
        Try
            Kill("POS-B.XXX")
        Catch exc As Exception
        End Try

        Try
            strFue = (Mid(CurDir(), 1, 2)) & "\POS\" & "BakPOS-B"
            strDes = (Mid(CurDir(), 1, 2)) & "\POS\" & "POS-B"
            FileCopy(strFue, strDes)
        Catch exc As Exception

        End Try
        Try
            strFue = (Mid(CurDir(), 1, 2)) & "\POS\" & "BakPOS-B.xxx"
            strDes = (Mid(CurDir(), 1, 2)) & "\POS\" & "POS-B.xxx"
            FileCopy(strFue, strDes)
        Catch exc As Exception

        End Try

        ' The BakPOS-B files are deleted only after both copies have been attempted, whether or
        ' not those copies succeeded.
        Try
            Kill("BakPOS-B")
        Catch exc As Exception
        End Try
        Try
            Kill("BakPOS-B.XXX")
        Catch exc As Exception
        End Try

    End Sub
    Private Sub Grabar_parametros()
        Dim mensaje As String
        ' The date is formatted as eight digits, year then month then day, and saved as
        ' AvtPrm_UltFec.
        strFecG = Format(dtpFecha.Value.Date, "yyyyMMdd")
        Try
            strPrm = "UPDATE AvtPrm SET AvtPrm_UltFec = " & PreparaStr(strFecG) & " " & ",AvtPrm_Loc = " & PreparaStr(modNumLoc) & " " & ",AvtPrm_NomLoc = " & PreparaStr(modNomLoc) & " " & ",AvtPrm_Url = " & PreparaStr(modPathUrl) & " " & ",AvtPrm_Iva = " & PreparaStr(CStr(modDecIvaLoc)) & " " & ",AvtPrm_Inc = " & PreparaStr(CStr(modIvaLoc)) & " " & ",AvtPrm_Iv2 = " & PreparaStr(CStr(modDecIvaPc)) & " " & ",AvtPrm_In2 = " & PreparaStr(CStr(modIvaPc)) & " " & "WHERE AvtPrm_Cve = " & PreparaStr(strClavePrm)

            ' The adapter's UpdateCommand is assigned, but the statement actually runs through
            ' strDatos in Actualiza_datos, which builds its own command.
            dapAvt.UpdateCommand = New SqlCommand(strPrm, cnnBDAvt)
            strDatos = strPrm
            Me.Actualiza_datos()
            ' Actualiza_datos shows its own errors and returns normally, so the beep also sounds
            ' when the update failed.
            Beep()

        Catch exc As Exception
            mensaje = exc.Message.ToString()
            MessageBox.Show(mensaje, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dapAvt is disposed after every use, and Borrar_Tabla follows the same pattern.
            dapAvt.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Copies each of the six transfer files from strPathTrfAvt into strPathTrfAvt\Bak under the
    ''' same name. A missing source file or a missing Bak folder is skipped silently.
    ''' </summary>
    Private Sub Respaldar_archivos()
        'Respaldar los archivos POS-B
        'Order1
        Try
            FileCopy(strPathTrfAvt & "\" & strOrder1, strPathTrfAvt & "\Bak\" & strOrder1)
        Catch exc As Exception

        End Try
        'POS-B
        Try
            FileCopy(strPathTrfAvt & "\" & strPosb, strPathTrfAvt & "\Bak\" & strPosb)
        Catch exc As Exception

        End Try
        'POS-B.XXX
        Try
            FileCopy(strPathTrfAvt & "\" & strPosbxxx, strPathTrfAvt & "\Bak\" & strPosbxxx)
        Catch exc As Exception

        End Try
        'Sales
        Try
            FileCopy(strPathTrfAvt & "\" & strSales, strPathTrfAvt & "\Bak\" & strSales)
        Catch exc As Exception

        End Try
        'Sales.XXX
        Try
            FileCopy(strPathTrfAvt & "\" & strSalesxxx, strPathTrfAvt & "\Bak\" & strSalesxxx)
        Catch exc As Exception

        End Try
        'PLU-TO.CSV
        Try
            FileCopy(strPathTrfAvt & "\" & strPluToCsv, strPathTrfAvt & "\Bak\" & strPluToCsv)
        Catch exc As Exception

        End Try
    End Sub
    ''' <summary>
    ''' ChDir makes the relative names and the *.zip wildcard below resolve inside mstrPathAvt.
    ''' </summary>
    Private Sub Borrar_archivos()
        'Borrar archivos POsB, SalesB, OrderB, PLu_TO.csv
        'Borrar bakmmddaaaa.zip
        'Borrar *.zip que venga por Internet

        ChDir(mstrPathAvt)
        'Borrar los archivos POS-B
        'POS-B
        Try
            Kill(strPosb)
        Catch exc As Exception

        End Try
        'POS-B.XXX
        Try
            Kill(strPosbxxx)
        Catch exc As Exception

        End Try
        'Sales
        Try
            Kill(strSales)
        Catch exc As Exception

        End Try
        'Sales.XXX
        Try
            Kill(strSalesxxx)
        Catch exc As Exception

        End Try
        'Order1
        Try
            Kill(strOrder1)
        Catch exc As Exception

        End Try
        'PLU-TO.CSV
        Try
            Kill(strPluToCsv)
        Catch exc As Exception

        End Try
        'Bakmmddaaaa
        Try
            Kill(strBKmmddaaaa)
        Catch exc As Exception

        End Try
        'Derivado de la descarga por Internet
        Try
            ' The wildcard deletes every .zip file in mstrPathAvt. If there is no match, Kill
            ' raises an error, and the Catch ignores it.
            Kill("*.zip")
        Catch exc As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears 21 tables one statement at a time, and PBar1 advances before each of the first 18. A
    ''' failure on one table is reported and the remaining tables are still cleared.
    ''' </summary>
    Private Sub Borrar_Venta()
        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtCta "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtPlu "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtPlus "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtCat "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtVod "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtVcr "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtCli "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtCpc "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtEmp "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtTrf "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtEys "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtPlt "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtOrd "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtAnt "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtAn0 "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtSa0 "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtAn1 "
        Borrar_Tabla()

        PBar1.PerformStep()
        strAvt = "DELETE FROM AvtAn9 "
        Borrar_Tabla()

        ' These last three tables are cleared without advancing PBar1.
        strAvt = "DELETE FROM AvtSpl "
        Borrar_Tabla()
        strAvt = "DELETE FROM AvtOr1 "
        Borrar_Tabla()
        strAvt = "DELETE FROM AvtDsc "
        Borrar_Tabla()


    End Sub
    ''' <summary>
    ''' Runs whatever text strAvt holds, so the caller must set strAvt first. The InsertCommand is
    ''' only assigned here; execution goes through strDatos.
    ''' </summary>
    Private Sub Borrar_Tabla()

        Try
            dapAvt.InsertCommand = New SqlCommand(strAvt, cnnBDAvt)
            strDatos = strAvt
            Me.Actualiza_datos()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAvt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The connection is opened, used, closed and disposed on every call. Any error is shown here,
    ''' so callers go on to the next statement either way.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            ' The connection string is set again on each call, so the same connection object can
            ' be reopened after the Dispose at the end of the previous call.
            cnnBDAvt.ConnectionString = modstrcnnBDAvt
            cnnBDAvt.Open()
            ' strDatos is the only input here, so every caller sets it right before calling.
            cmdDatos = New SqlCommand(strDatos, cnnBDAvt)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDAvt.Close()
            cnnBDAvt.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Opens the backup zip named by strBKmmddaaaa in mstrPathAvt and extracts five of the six
    ''' transfer files. PLU-TO.CSV is not extracted.
    ''' </summary>
    Private Sub Descompacta_Bk()

        ChDir(mstrPathAvt)
        Try
            strZip = mstrPathAvt & "\" & strBKmmddaaaa
            ZipForge1.FileName = strZip
            ZipForge1.OpenArchive(IO.FileMode.Open)
            ' BaseDir puts the extracted files in mstrPathAvt, the folder where Borrar_archivos
            ' later deletes them by name.
            ZipForge1.BaseDir = mstrPathAvt
            ZipForge1.ExtractFiles(strOrder1)
            ZipForge1.ExtractFiles(strPosb)
            ZipForge1.ExtractFiles(strPosbxxx)
            ZipForge1.ExtractFiles(strSales)
            ZipForge1.ExtractFiles(strSalesxxx)

        Catch exc As Exception
        Finally
            ' CloseArchive runs even when OpenArchive failed, such as when the zip is missing.
            ZipForge1.CloseArchive()
        End Try
    End Sub
End Class
