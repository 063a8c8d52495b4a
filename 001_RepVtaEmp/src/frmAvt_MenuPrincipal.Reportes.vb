' Runs external report programs as hidden child processes, opens finished report files in a
' viewer, reads header data from a random-access file, and prepares report folders for the main
' menu form. Each launcher first changes the current directory to mstrPathAvt, so relative file
' names such as strPosb and strRpt resolve against that folder. Each then builds a Process in the
' shared proLoc field, blocks until the child exits, and closes it. The report code held in
' modRepSnc picks the executable and its arguments. Single characters of modVecAvt pick the
' print-condensing utility and the viewer.
#Region "Options"
Option Explicit On
#End Region

#Region "Namespaces"
Imports System.IO
#End Region

Namespace RepVtaEmp
'*******************************************************************************
' Proposito    : Programar rutina para generar los reportes ejecutando a los
'                existentes en la version DOS
'*******************************************************************************
Partial Public Class frmAvt_MenuPrincipal
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Maps modRepSnc (1–31) to an executable and command line, then runs it and waits, with the
    ''' report output file strRpt passed after -P. Codes 1–3 run SumPos32 with RPT 01–03, and codes
    ''' 4–7 run audfdn2 with RPT equal to code minus 3. Both pass the strPosb file and the strOrder1
    ''' query. Codes 8–21 run srtpos2 on strSales, and codes 22–31 run rptfdn2 on strPosb. There is
    ''' no Case Else, so any other code leaves FileName empty, Start throws, and the Catch shows the
    ''' error.
    ''' </summary>
    Private Sub Crear_Reporte()
        ' The wait cursor is restored after the Try block, which is still reached when an
        ' exception is caught, because the Catch only shows a message.
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Sets the working directory for the relative input and output paths, and the child
            ' process inherits it because WorkingDirectory is not set.
            ChDir(mstrPathAvt)
            ' A fresh Process is created on every call and stored in the form-level field shared
            ' with the other launchers.
            proLoc = New Diagnostics.Process
            Select Case modRepSnc
                Case 1
                    ' Executable paths are built by plain concatenation of strPF, strDirSie and a
                    ' fixed subpath, so strDirSie must supply its own leading separator if one is
                    ' needed.
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 01 -P " + strRpt
                Case 2
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 02 -P " + strRpt
                Case 3
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 03 -P " + strRpt
                Case 4
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 01 -P " + strRpt
                Case 5
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 02 -P " + strRpt
                Case 6
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 03 -P " + strRpt
                Case 7
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 04 -P " + strRpt
                Case 8
                    ' Codes 8–14 and 15–21 use the same RPT sequence 30, 41, 21, 60, 20, 09, 10
                    ' and differ only in -TYPE 1 versus -TYPE 2. For example, code 9 gives "-F
                    ' <strSales> -RPT 41 -TYPE 1 -P <strRpt>".
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 30 -TYPE 1 -P " + strRpt
                Case 9
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 41 -TYPE 1 -P " + strRpt
                Case 10
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 21 -TYPE 1 -P " + strRpt
                Case 11
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 60 -TYPE 1 -P " + strRpt
                Case 12
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 20 -TYPE 1 -P " + strRpt
                Case 13
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 09 -TYPE 1 -P " + strRpt
                Case 14
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 10 -TYPE 1 -P " + strRpt
                Case 15
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 30 -TYPE 2 -P " + strRpt
                Case 16
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 41 -TYPE 2 -P " + strRpt
                Case 17
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 21 -TYPE 2 -P " + strRpt
                Case 18
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 60 -TYPE 2 -P " + strRpt
                Case 19
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 20 -TYPE 2 -P " + strRpt
                Case 20
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 09 -TYPE 2 -P " + strRpt
                Case 21
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 10 -TYPE 2 -P " + strRpt
                Case 22
                    ' For codes 22–30 the RPT number is the code minus 18, so 22 gives 04 and 30
                    ' gives 12. Code 31 breaks that pattern and gives 24.
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 04 -P " + strRpt
                Case 23
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 05 -P " + strRpt
                Case 24
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 06 -P " + strRpt
                Case 25
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 07 -P " + strRpt
                Case 26
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 08 -P " + strRpt
                Case 27
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 09 -P " + strRpt
                Case 28
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 10 -P " + strRpt
                Case 29
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 11 -P " + strRpt
                Case 30
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 12 -P " + strRpt
                Case 31
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 24 -P " + strRpt


            End Select

            ' A hidden window keeps the console-style report programs from flashing on screen.
            proLoc.StartInfo.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden

            proLoc.Start()
            ' Blocks the UI thread until the report program finishes, so the caller can rely on
            ' its output existing afterwards.
            proLoc.WaitForExit()
            ' Close releases the process handle. The field still refers to the closed object until
            ' the next launch replaces it.
            proLoc.Close()
        Catch exc As Exception
            ' Any failure, including a missing executable or an out-of-range code, is reported to
            ' the user and not rethrown.
            MessageBox.Show(exc.Message)
        Finally
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Uses the same code-to-program table as Crear_Reporte, but every command line omits the -P
    ''' option and the strRpt file name. Code 9, for example, gives "-F &lt;strSales&gt; -RPT 41
    ''' -TYPE 1".
    ''' </summary>
    Private Sub Crear_Reporte2()
        Cursor.Current = Cursors.WaitCursor
        Try
            ChDir(mstrPathAvt)
            proLoc = New Diagnostics.Process
            Select Case modRepSnc
                Case 1
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 01"
                Case 2
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 02"
                Case 3
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\SumPos32.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 03"
                Case 4
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 01"
                Case 5
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 02"
                Case 6
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 03"
                Case 7
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\audfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -Q " + strOrder1 + " -RPT 04"
                Case 8
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 30 -TYPE 1"
                Case 9
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 41 -TYPE 1"
                Case 10
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 21 -TYPE 1"
                Case 11
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 60 -TYPE 1"
                Case 12
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 20 -TYPE 1"
                Case 13
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 09 -TYPE 1"
                Case 14
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 10 -TYPE 1"
                Case 15
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 30 -TYPE 2"
                Case 16
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 41 -TYPE 2"
                Case 17
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 21 -TYPE 2"
                Case 18
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 60 -TYPE 2"
                Case 19
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 20 -TYPE 2"
                Case 20
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 09 -TYPE 2"
                Case 21
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\srtpos2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strSales + " -RPT 10 -TYPE 2"
                Case 22
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 04"
                Case 23
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 05"
                Case 24
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 06"
                Case 25
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 07"
                Case 26
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 08"
                Case 27
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 09"
                Case 28
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 10"
                Case 29
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 11"
                Case 30
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 12"
                Case 31
                    proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\rptfdn2.exe"
                    proLoc.StartInfo.Arguments = "-F " + strPosb + " -RPT 24"


            End Select

            ' The launch, wait and close steps match Crear_Reporte, so the caller still blocks
            ' until the program exits.
            proLoc.StartInfo.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden

            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads the 7th character of modVecAvt (1-based Mid). When it is "1", Condensar_Hp runs. Any
    ''' other character, or a string shorter than 7 where Mid returns "", falls through to
    ''' Condensar_Epson.
    ''' </summary>
    Private Sub Definir_Tipo_Letra()
        'Determinar si se utiliza Hpcond
        If Mid(modVecAvt, 7, 1) = "1" Then
            'HP
            Condensar_Hp()
        Else
            'EPSON
            Condensar_Epson()
        End If
    End Sub
    ''' <summary>
    ''' Runs the condensing utility hidden and waits for it, using the same working-directory and
    ''' error-handling pattern as the report launchers.
    ''' </summary>
    Private Sub Condensar_Hp()
        Cursor.Current = Cursors.WaitCursor
        Try
            ChDir(mstrPathAvt)
            proLoc = New Diagnostics.Process
            proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\Hpcond.exe"
            proLoc.StartInfo.FileName = "Hpcond.exe"
            ' Hidden window and a blocking wait, so the next step only starts after the utility
            ' has finished.
            proLoc.StartInfo.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden

            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally

        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Mirrors Condensar_Hp for the other condensing utility. It changes the directory, launches
    ''' hidden, waits, closes, and shows any exception as a message.
    ''' </summary>
    Private Sub Condensar_Epson()
        Cursor.Current = Cursors.WaitCursor
        Try
            ChDir(mstrPathAvt)
            proLoc = New Diagnostics.Process
            proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\Impr17.exe"
            proLoc.StartInfo.FileName = "Impr17.exe"
            proLoc.StartInfo.WindowStyle = Diagnostics.ProcessWindowStyle.Hidden

            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally

        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the report file strRpt in one of two viewer executables from the Reps folder and waits
    ''' until the user closes it.
    ''' </summary>
    Private Sub Exhibe_reporte()
        ChDir(mstrPathAvt)
        ' Dir returns "" when no file matches, so a missing report is reported and the method
        ' returns before any process is created. The check runs after ChDir, so a relative strRpt
        ' is looked up in mstrPathAvt.
        If Dir(strRpt) = "" Then
            MessageBox.Show("No existe el reporte.." + strRpt, "Comunicación remota", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            proLoc = New Diagnostics.Process

            ' The 3rd character of modVecAvt selects the viewer. Only "1" picks the first one, and
            ' any other value, or a string too short to have a 3rd character, picks the second.
            If Mid(modVecAvt, 3, 1) = "1" Then
                proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\notepad.exe"
            Else
                proLoc.StartInfo.FileName = strPF & strDirSie & "\Auditoria de Ventas\Reps\wordpad.exe"
            End If
            proLoc.StartInfo.Arguments = strRpt
            ' Unlike the report launchers, the viewer window is shown normally because the user
            ' has to read the report.
            proLoc.StartInfo.WindowStyle = Diagnostics.ProcessWindowStyle.Normal

            proLoc.Start()
            ' The form stays blocked until the viewer is closed.
            proLoc.WaitForExit()
            proLoc.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Scans every fixed-length record of strPosb and takes the header fields from records whose
    ''' first six characters are "001600". If several records match, the last one wins because each
    ''' match overwrites the fields.
    ''' </summary>
    Private Sub Leer_Encabezados()

        Try
            ChDir(mstrPathAvt)
            ' Opens file number 1 in Random mode with the record length of RegPosb2, so FileGet
            ' reads whole records by 1-based record number.
            FileOpen(1, strPosb, OpenMode.Random, , , Len(RegPosb2))
            intK = 1
            ' The loop reads records 1, 2, 3 and so on until EOF. An empty file never enters the
            ' loop and leaves the header fields unchanged.
            Do While Not EOF(1)
                FileGet(1, RegPosb2, intK)
                strLinea = RegPosb2.Linea2

                If Mid(strLinea, 1, 6) = "001600" Then

                    ' The fields are consecutive 24-character slices that start at column 23. The
                    ' four slices cover columns 23–46, 47–70, 71–94 and 95–118, and each is
                    ' trimmed.
                    modEmp1 = Mid(strLinea, 23, 24).Trim 'modEmp1
                    modDom1 = Mid(strLinea, 47, 24).Trim 'modDom1 
                    modCol1 = Mid(strLinea, 71, 24).Trim 'modCol1 
                    modCiu1 = Mid(strLinea, 95, 24).Trim 'modCiu1 
                    ' The RFC field is always cleared and is never read from the record.
                    modRfc1 = ""


                End If

                intK += 1

            Loop
            FileClose(1)

        Catch ex As Exception
            ' Closes the file before reporting the error, so file number 1 is not left open for
            ' the next call.
            FileClose(1)
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the sale date and location data from module fields to the labels, and enables the
    ''' Reportes menu once a location is shown.
    ''' </summary>
    Private Sub Exhibe_Loc()
        ' ToShortDateString formats the date using the current culture.
        lblVta.Text = modDatVenta.ToShortDateString
        mnuReportes.Enabled = True
        lblLoc.Text = modNumLoc.Trim
        lblNomLoc.Text = modNomLoc.Trim
    End Sub
    ''' <summary>
    ''' Ensures the report folder strCarpReport exists, then builds a second folder path on the
    ''' current drive and creates it if it is missing.
    ''' </summary>
    Private Sub Crear_carpeta()

        If Not Directory.Exists(strCarpReport) Then
            ' CreateDirectory also creates any missing parent folders in the path.
            Directory.CreateDirectory(strCarpReport)
        End If

        ' Mid(CurDir(), 1, 2) keeps the drive letter and colon. For example, "D:\Apps" gives "D:"
        ' and then a fixed subfolder under that drive's root.
        strPath = Mid(CurDir(), 1, 2) + "\SierraDocs\Varios"

        If Not Directory.Exists(strPath) Then
            Try
                ' A failure here is ignored, unlike the strCarpReport creation above, which lets
                ' its exception reach the caller.
                Directory.CreateDirectory(strPath)
            Catch ex As Exception

            End Try

        End If

    End Sub

#Region " Windows Form Designer generated code "

#End Region


End Class
End Namespace
