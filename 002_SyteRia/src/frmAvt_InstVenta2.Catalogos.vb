' Loads client and product catalogs from SQL Server views over the strCnnBd connection and copies
' them row by row into AvtCli, AvtCat and AvtCpc. It also reads company header data from a
' random-access file and checks for or writes company and client records. Each Cargar_ routine
' opens cnnBDPdv, fills a DataSet, closes the connection and leaves a DataView in a field. The
' matching Alta_ routine walks that view, cleans each column into shared fields, and calls a
' writer that builds an SQL string from those fields, so the fields must be set before every
' writer call. Most routines report errors by message box when mMet is 0 or to the error log when
' it is 1 or 2.
Imports System.Data.SqlClient

Partial Public Class frmAvt_InstVenta2
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'El Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.

#End Region

#Region " Accesos a Datos "

    '--- Declaraciones para acceder a acceder a SQL Server
    Private cnnBDPdv As New SqlClient.SqlConnection
    ''' <summary>
    ''' Connection used by Leer_Cli and Grabar_Cli. Nothing in this file opens it, so it must
    ''' already be open before Leer_Cli runs its reader.
    ''' </summary>
    Private cnnBDCli As New SqlClient.SqlConnection
    ''' <summary>
    ''' Connection used by Leer_Emp. It must be open beforehand, because ExecuteReader throws on a
    ''' closed connection and the catch then reports the error.
    ''' </summary>
    Private cnnBDEmp As New SqlClient.SqlConnection
    Private dapPlu As New SqlDataAdapter
    ''' <summary>
    ''' Set fresh by Cargar_Plus on each call. davPlu exposes its table's DefaultView, which
    ''' Alta_CatalogoPlus iterates after the load.
    ''' </summary>
    Private dasPlu As DataSet
    Private strPlu As String
    Private davPlu As DataView
    Private datPlu As DataTable
    Private dapEmp As New SqlDataAdapter
    Private darEmp As SqlDataReader
    Private dasEmp As DataSet
    Private cmdEmp As SqlCommand
    Private strEmp As String
    Private davEmp As DataView
    Private datEmp As DataTable
    Private dapCli As New SqlDataAdapter
    Private darCli As SqlDataReader
    Private dasCli As DataSet
    Private cmdCli As SqlCommand
    Private strCli As String
    Private davCli As DataView
    Private datCli As DataTable

#End Region

#Region " Variables para leer el archivo "

#End Region

#Region " Variables del Layout de Clientes "

    ''' <summary>
    ''' Chooses between UPDATE and INSERT in Grabar_Cli. It is set by Leer_Cli and reset to False by
    ''' Alta_Clientes.
    ''' </summary>
    Private bolExisteCli As Boolean

#End Region

#Region " Variables del Layout de Producto "
    ''' <summary>
    ''' Holds one fixed-width record from the POSB file while Leer_Encabezados slices fields out of
    ''' it by position.
    ''' </summary>
    Private strLinea As String

    Private strNumPlu As String
    Private strNomPlu As String
    Private strNcoPlu As String
    ''' <summary>
    ''' Key shared by the client and company routines. Leer_Cli, Leer_Emp, Grabar_Cli and Grabar_Emp
    ''' all filter or insert on whatever value is here when they are called.
    ''' </summary>
    Private strCve As String
    Private decPr1Plu As Decimal
    Private decPr2Plu As Decimal
    Private decPr3Plu As Decimal
#End Region

#Region " Variables de Empresa y Clientes "
    ''' <summary>
    ''' Name field shared by client and company writes. Alta_Clientes caps it at 80 characters
    ''' before Grabar_Cli uses it.
    ''' </summary>
    Private strNol As String
    ''' <summary>
    ''' Receives the product short name in Alta_CatalogoPlus and is also written as AvtEmp_Noc by
    ''' Grabar_Emp. Its value therefore depends on which routine ran last.
    ''' </summary>
    Private strNoc As String
    Private strAut As String
    Private strDom As String
    Private strCol As String
    Private strCiu As String
    ''' <summary>
    ''' Selects the table Leer_Emp reads: "0" selects AvtEmp and "1" selects AvtEmpX. With any other
    ''' value, strEmp keeps its previous text.
    ''' </summary>
    Private strStaCat As String
    Private bolExisteEmp As Boolean
    ''' <summary>
    ''' Passed as the empty value in the AvtCat and AvtCpc inserts, in the column just before
    ''' strDepto for AvtCat and in the last column for AvtCpc.
    ''' </summary>
    Private strVacio As String = ""
#End Region


#Region " Clientes "

    ''' <summary>
    ''' Copies every row of vwCli into AvtCli. It calls Cargar_Clientes first and stops if no view
    ''' was ever produced. It then opens cnnBDAvt for the whole loop and closes it at the end.
    ''' </summary>
    Private Sub Alta_Clientes()
        '-------------------------------------------------------------------------
        'Inserta o actualiza registros en la Tabla Clientes
        '-------------------------------------------------------------------------

        '--- Actualiza Progress Bar
        PBar1.PerformStep()
        ' If loading fails, davCli keeps whatever an earlier call left. The Nothing check only
        ' stops the run when no load has ever succeeded.
        Cargar_Clientes()
        If davCli Is Nothing Then Exit Sub

        '--- Establece la conexion con SQL Server ----------------------------
        cnnBDAvt.ConnectionString = Module1.modstrcnnBDAvt
        ' Opened once here rather than per row, so every Grabar_Cli call in the loop shares this
        ' connection.
        cnnBDAvt.Open()

        '--- inicializando variables

        intK = 0
        ' Reset once before the loop and not changed inside it, since Leer_Cli is never called
        ' here. Grabar_Cli therefore takes its INSERT branch for these rows unless the flag is
        ' changed elsewhere.
        bolExisteCli = False

        '--- Recorre los Clientes

        For intI = 0 To (davCli.Count - 1)

            Try
                ' If reading or trimming the column fails, the catch leaves an empty key, and the
                ' row is skipped further down.
                strCve = davCli.Item(intI).Item("aCve").Trim
            Catch ex As Exception
                strCve = ""
            End Try

            Try
                ' Quote characters are stripped by EliminaComillas before the value goes into the
                ' SQL text. A failed read leaves an empty name, and the row is still written.
                strNol = davCli.Item(intI).Item("aNom").Trim
                strNol = EliminaComillas(strNol)
            Catch ex As Exception
                strNol = ""
            End Try

            ' Mid keeps only the first 80 characters; for example, a 95-character name is written
            ' as its first 80.
            If Len(strNol) > 80 Then
                strNol = Mid(strNol, 1, 80)
            End If

            Try
                ' Same cleanup as the name: on failure the field is empty, and it is then capped
                ' at 80 characters.
                strDom = davCli.Item(intI).Item("aDom").Trim
                strDom = EliminaComillas(strDom)
            Catch ex As Exception
                strDom = ""
            End Try

            If Len(strDom) > 80 Then
                strDom = Mid(strDom, 1, 80)
            End If

            Try
                strCol = davCli.Item(intI).Item("aCol").Trim
                strCol = EliminaComillas(strCol)
            Catch ex As Exception
                strCol = ""
            End Try

            If Len(strCol) > 80 Then
                strCol = Mid(strCol, 1, 80)
            End If

            Try
                strCiu = davCli.Item(intI).Item("aCiu").Trim
                strCiu = EliminaComillas(strCiu)
            Catch ex As Exception
                strCiu = ""
            End Try

            If Len(strCiu) > 80 Then
                strCiu = Mid(strCiu, 1, 80)
            End If

            ' Only rows with a non-empty key are written. intK counts them and is the same counter
            ' Leer_Encabezados uses as a record number.
            If strCve <> "" Then
                Grabar_Cli()
                intK = intK + 1
            End If

        Next intI

        '--- Cierra conexiones con SQL Server ------------------------------------

        cnnBDAvt.Close()
        ' cnnBDAvt is disposed here. Alta_CatalogoPlus assigns its connection string again before
        ' opening it.
        cnnBDAvt.Dispose()

    End Sub

    ''' <summary>
    ''' Fills davCli from vwCli through a connection opened only for this load. The Finally block
    ''' closes and disposes the connection and adapter whether or not the fill succeeds.
    ''' </summary>
    Private Sub Cargar_Clientes()

        Try

            ' The connection string is assigned before every Open because the same cnnBDPdv is
            ' closed and disposed at the end of each load routine.
            cnnBDPdv.ConnectionString = strCnnBd
            cnnBDPdv.Open()
            strCli = "SELECT * FROM vwCli "
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDPdv)
            dasCli = New DataSet()
            dapCli.Fill(dasCli, "tabCli")
            datCli = dasCli.Tables("tabCli")
            ' DefaultView is taken straight from the filled table. Disposing the DataSet in
            ' Finally does not clear its tables, so the view stays usable by Alta_Clientes.
            If Not (dasCli Is Nothing) Then
                davCli = New DataView()
                davCli = dasCli.Tables("tabCli").DefaultView
            End If
        Catch ex As Exception
            ' Values of mMet other than 0, 1 or 2 drop the error silently, and davCli is not
            ' replaced.
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Cargar_Clientes - " & strCli & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapCli.Dispose()
            If dasCli IsNot Nothing Then dasCli.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads company data from the POSB file. It scans every fixed-length record and copies four
    ''' 24-character fields from records that begin with "001600" into the module-level company
    ''' variables.
    ''' </summary>
    Private Sub Leer_Encabezados()

        '------------------------------------------------------------------------
        '--- Leer el archivo POSB
        '--- para obtener los datos de la empresa
        '------------------------------------------------------------------------

        ChDir(mstrPathAvt)

        ' Random mode with a record length equal to Len(RegPosb2), so each FileGet reads exactly
        ' one POSB2 record. The file name is resolved against the directory set by ChDir.
        FileOpen(1, strPosb, OpenMode.Random, , , Len(RegPosb2))

        ' Random-access record numbers start at 1, so the counter starts there and advances one
        ' record per pass.
        intK = 1

        Do While Not EOF(1)

            Try
                ' A failed FileGet is ignored and RegPosb2 keeps its previous contents, so that
                ' pass examines the last successfully read line again.
                FileGet(1, RegPosb2, intK)
            Catch ex As Exception

            End Try

            strLinea = RegPosb2.Linea2
            ' Positions 23, 47, 71 and 95 each start a 24-character field, so the four fields
            ' occupy characters 23 through 118. If several records match, the last one read wins.
            If Mid(strLinea, 1, 6) = "001600" Then
                modEmp1 = Mid(strLinea, 23, 24).Trim
                modDom1 = Mid(strLinea, 47, 24).Trim
                modCol1 = Mid(strLinea, 71, 24).Trim
                modCiu1 = Mid(strLinea, 95, 24).Trim
                ' Always cleared, since the POSB records read here supply no value for it.
                modRfc1 = ""
            End If

            intK = intK + 1
        Loop

        ' File number 1 is fixed, so it must not be in use elsewhere while this routine runs.
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Writes the company identified by strCve. It uses bolExisteEmp from a prior Leer_Emp to
    ''' choose an UPDATE of the two name columns or an INSERT of the full row.
    ''' </summary>
    Private Sub Grabar_Emp()

        '-------------------------------------------------------
        'Inserta o actualiza la Empresa en la Tabla de Empresa
        '-------------------------------------------------------

        Try

            ' The update changes only AvtEmp_Nol and AvtEmp_Noc and leaves strAut untouched.
            If bolExisteEmp = True Then
                strEmp = "UPDATE AvtEmp " & _
                         "SET AvtEmp_Nol = " & PreparaStr(Me.strNol.Trim) & _
                         " ,AvtEmp_Noc = " & PreparaStr(Me.strNoc.Trim) & _
                         " WHERE AvtEmp_Cve = " & PreparaStr(Me.strCve)
                ' The command is attached to dapEmp, and strDatos carries the same SQL text to
                ' Actualiza_datosEmp.
                dapEmp.UpdateCommand = New SqlCommand(strEmp, cnnBDAvt)

                '--- Graba Log de actualizacion -----------------
                strDatos = strEmp
                Actualiza_datosEmp()

                ' Exit Sub inside Try still runs the Finally block, so dapEmp is disposed on both
                ' paths.
                Exit Sub
            End If

            ' Positional insert: the values must match AvtEmp's column order, which is key, long
            ' name, short name, then strAut.
            strEmp = "INSERT INTO AvtEmp VALUES (" & _
                            PreparaStr(Me.strCve) & "," & _
                            PreparaStr(Me.strNol.Trim) & "," & _
                            PreparaStr(Me.strNoc.Trim) & "," & _
                            PreparaStr(Me.strAut) & ")"
            dapEmp.InsertCommand = New SqlCommand(strEmp, cnnBDAvt)

            '--- Graba Log de insercion --------------------
            strDatos = strEmp
            Actualiza_datos2()

        Catch ex As Exception

            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Grabar_Emp - " & strEmp & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        Finally
            dapEmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the client in the shared fields. When bolExisteCli is set, only the AvtCli_Nol name
    ''' is updated; otherwise all five fields are inserted.
    ''' </summary>
    Private Sub Grabar_Cli()

        '-----------------------------------------------------------------
        'Inserta o actualiza el Cliente en la Tabla de Clientes
        '-----------------------------------------------------------------

        Try
            ' The update path leaves address, neighborhood and city unchanged in AvtCli.
            If bolExisteCli = True Then
                strCli = "UPDATE AvtCli " & _
                         "SET AvtCli_Nol = " & PreparaStr(strNol) & _
                         " WHERE AvtCli_Cve = " & PreparaStr(strCve)

                dapCli.UpdateCommand = New SqlCommand(strCli, cnnBDCli)

                '--- Graba Log de actualizacion -----------------
                strDatos = strCli
                Actualiza_datos2()

                Exit Sub
            End If

            ' Positional insert in AvtCli's column order: key, name, address, neighborhood, city.
            ' Each value has already been capped at 80 characters by Alta_Clientes.
            strCli = "INSERT INTO AvtCli VALUES (" & _
                            PreparaStr(strCve) & "," & _
                            PreparaStr(strNol) & "," & _
                            PreparaStr(strDom) & "," & _
                            PreparaStr(strCol) & "," & _
                            PreparaStr(strCiu) & ")"

            dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)

            '--- Graba Log de insercion --------------------
            strDatos = strCli
            Actualiza_datos2()

        Catch ex As Exception

            ' Unlike the other routines, this one always writes to the error log, whatever mMet
            ' holds.
            strMsgLog = "Grabar_Cli - " & strCli & " - " & ex.ToString
            Grabar_ErrLog()

        Finally
            dapCli.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets bolExisteEmp by running a SELECT on strCve against AvtEmp or AvtEmpX, chosen by
    ''' strStaCat. Grabar_Emp relies on the flag to choose between update and insert.
    ''' </summary>
    Private Sub Leer_Emp()

        '=========================================================================
        '--- Lee la tabla de Empresa para saber si está dada de alta
        '=========================================================================

        Try

            ' Cleared first, so any failure before the reader returns rows leaves the company
            ' treated as new.
            bolExisteEmp = False   '--- True = Está dado de alta

            '--- Establece el comando que se va a utilizar para leer
            Select Case strStaCat
                Case "0"  ' Producción
                    strEmp = "SELECT * FROM AvtEmp WHERE AvtEmp_Cve = " & PreparaStr(strCve)
                Case "1"  ' Pruebas
                    strEmp = "SELECT * FROM AvtEmpX WHERE AvtEmpX_Cve = " & PreparaStr(strCve)
            End Select

            ' cmdEmp runs the query. The copy placed on dapEmp.SelectCommand is not executed here.
            cmdEmp = New SqlCommand(strEmp, cnnBDEmp)

            '--- Especificando los comandos a utilizar para acceder a SQL Server
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDEmp)

            '--- Ejecuta el objeto de acceso a datos para pasar información a un DataReader ----------
            darEmp = cmdEmp.ExecuteReader()

            '--- Lee el registro del DataReader ---------
            If darEmp.HasRows Then  ' El select trajo al menos un dato
                ' The flag ends up True whenever the reader reports rows; the Read result does not
                ' change the outcome.
                If darEmp.Read Then
                    bolExisteEmp = True
                End If
                bolExisteEmp = True
            End If

        Catch ex As Exception

            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2 ' LOG
                    strMsgLog = "Leer_Emp - " & strEmp & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select

        Finally
            cmdEmp.Dispose()
            dapEmp.Dispose()
            ' The reader is closed so the shared cnnBDEmp can run another command afterwards.
            If darEmp IsNot Nothing Then darEmp.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same existence check as Leer_Emp, but for AvtCli on cnnBDCli. It always queries AvtCli,
    ''' whatever strStaCat holds.
    ''' </summary>
    Private Sub Leer_Cli()

        '=========================================================================
        '--- Lee la tabla de Clientes para saber si el Cliente está dado de alta
        '=========================================================================

        Try
            ' Cleared first, so a failed query makes Grabar_Cli insert.
            bolExisteCli = False   '--- True = Está dado de alta
            strCli = "SELECT * FROM AvtCli WHERE AvtCli_Cve = " & PreparaStr(strCve)
            cmdCli = New SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader()
            ' As in Leer_Emp, any returned row sets the flag regardless of what Read returns.
            If darCli.HasRows Then     '--- El select trajo al menos un dato
                If darCli.Read Then
                    bolExisteCli = True
                End If
                bolExisteCli = True
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0    ' MessageBox
                    MessageBox.Show(ex.Message.ToString)
                Case 1, 2 ' LOG
                    strMsgLog = "Leer_Cli - " & strCli & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' Closing the reader frees cnnBDCli for the command Grabar_Cli builds next.
            If darCli IsNot Nothing Then darCli.Close()
        End Try
    End Sub

#End Region

#Region " Catálogo de Plus "

    ''' <summary>
    ''' Copies every vwPlu row into the catalogs. Every row with a key goes to AvtCpc, and only rows
    ''' passing the key, strMod and vector checks also go to AvtCat.
    ''' </summary>
    Private Sub Alta_CatalogoPlus()

        '-------------------------------------------------------------------------
        'Inserta o actualiza registros en la Tabla Catálogo de Plus
        '-------------------------------------------------------------------------

        '--- Actualiza Progress Bar
        PBar1.PerformStep()

        ' Cargar_Plus reads its query from strPlu, so the text must be set before the call.
        strPlu = "SELECT * FROM vwPlu "
        Cargar_Plus()
        If davPlu Is Nothing Then Exit Sub

        '--- Establece la conexion con SQL Server ----------------------------
        cnnBDAvt.ConnectionString = Module1.modstrcnnBDAvt
        cnnBDAvt.Open()

        '--- Establece la conexion con SQL Server ----------------------------
        cnnBDPdv.ConnectionString = strCnnBd
        ' Reopened after Cargar_Plus closed and disposed it, and kept open for the whole loop.
        cnnBDPdv.Open()

        '--- Recorre los Plus

        For intI = 0 To (davPlu.Count - 1)

            Try
                strNumPlu = davPlu.Item(intI).Item("aCve").Trim
            Catch ex As Exception
                strNumPlu = ""
            End Try

            Try
                strNomPlu = davPlu.Item(intI).Item("aNomL").Trim
                strNomPlu = EliminaComillas(strNomPlu)
            Catch ex As Exception
                strNomPlu = ""
            End Try

            Try
                strNcoPlu = davPlu.Item(intI).Item("aNomC").Trim
                strNcoPlu = EliminaComillas(strNcoPlu)
            Catch ex As Exception
                strNcoPlu = ""
            End Try

            ' strNoc takes the short name of each product in turn and is left holding the last one
            ' when the loop ends.
            strNoc = strNcoPlu

            Try
                ' A price that is missing or not convertible by CDec becomes 0.
                decPr1Plu = CDec(davPlu.Item(intI).Item("aPre1"))
            Catch ex As Exception
                decPr1Plu = 0.0
            End Try

            Try
                decPr2Plu = CDec(davPlu.Item(intI).Item("aPre2"))
            Catch ex As Exception
                decPr2Plu = 0.0
            End Try

            Try
                decPr3Plu = CDec(davPlu.Item(intI).Item("aPre3"))
            Catch ex As Exception
                decPr3Plu = 0.0
            End Try

            Try
                strMod = davPlu.Item(intI).Item("aMod")
            Catch ex As Exception
                ' Defaulting to "0" means a row without aMod still passes the strMod check below.
                strMod = "0"
            End Try

            Try    '--- Vector especial, byte 47 ---
                strVecPlu = davPlu.Item(intI).Item("aVec")
            Catch ex As Exception
                ' The default is 100 zeros, so character 47 is "0" and a row without aVec still
                ' passes the vector check.
                strVecPlu = StrDup(100, "0")
            End Try

            '---------------------------------------------------------------------
            '--- Reasignando a variables en Mayúsculas

            Reasignar_NombreLargo()
            '--- Graba Cat de AVT y CPC
            If strNumPlu <> "" Then
                ' Example: key "9001" skips AvtCat and goes only to AvtCpc. Key "1234" with aMod
                ' "0" and "0" at vector position 47 is written to both.
                If Mid(strNumPlu, 1, 1) <> "9" Then
                    If strMod = "0" And _
                        Mid(strVecPlu, 47, 1) = "0" Then
                        Alta_AvtPlu()  '--- Graba Catálogo AvtCat
                    End If
                End If
            End If

            ' Alta_CatPlu runs after Alta_AvtPlu because it truncates strNomPlu and strNcoPlu in
            ' place. AvtCat therefore receives the full names and AvtCpc the shortened ones.
            If strNumPlu <> "" Then
                '--- Graba Catalogo de Plus (CPC)
                Alta_CatPlu()

            End If

        Next intI

        '--- Cierra conexiones con SQL Server ------------------------------------

        cnnBDAvt.Close()
        ' Both connections stay open across the loop and are closed only here, after the last row.
        cnnBDAvt.Dispose()

        cnnBDPdv.Close()
        cnnBDPdv.Dispose()

    End Sub

    ''' <summary>
    ''' Fills davPlu from whatever query is in strPlu. The connection handling is the same as in
    ''' Cargar_Clientes.
    ''' </summary>
    Private Sub Cargar_Plus()

        Try

            cnnBDPdv.ConnectionString = strCnnBd
            cnnBDPdv.Open()

            dapPlu.SelectCommand = New SqlCommand(strPlu, cnnBDPdv)
            dasPlu = New DataSet()
            dapPlu.Fill(dasPlu, "tabPlu")
            datPlu = dasPlu.Tables("tabPlu")
            ' If Fill fails, this is skipped and davPlu keeps its previous view, which
            ' Alta_CatalogoPlus then iterates.
            If Not (dasPlu Is Nothing) Then
                davPlu = New DataView()
                davPlu = dasPlu.Tables("tabPlu").DefaultView
            End If

        Catch ex As Exception
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Cargar_Plus - " & strPlu & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapPlu.Dispose()
            If dasPlu IsNot Nothing Then dasPlu.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub


#End Region

#Region " Empleados "

    ''' <summary>
    ''' Loads vwEmp into davEmp using the same open, fill and close pattern as the other Cargar_
    ''' routines.
    ''' </summary>
    Private Sub Cargar_Emps()

        Try

            cnnBDPdv.ConnectionString = strCnnBd
            cnnBDPdv.Open()
            strEmp = "SELECT * FROM vwEmp "
            dapEmp.SelectCommand = New SqlCommand(strEmp, cnnBDPdv)
            dasEmp = New DataSet()
            dapEmp.Fill(dasEmp, "tabEmp")
            datEmp = dasEmp.Tables("tabEmp")
            If Not (dasEmp Is Nothing) Then
                davEmp = New DataView()
                davEmp = dasEmp.Tables("tabEmp").DefaultView
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Cargar_Emps - " & strEmp & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapEmp.Dispose()
            ' Disposing the DataSet does not clear its table, so davEmp remains readable after
            ' this point.
            dasEmp.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

#End Region

#Region " Tabla de Catálogo (AvtCat) "

    ''' <summary>
    ''' Loads vwCta into davCta the same way. The dapCta, dasCta and davCta fields it fills belong
    ''' to the rest of the class.
    ''' </summary>
    Private Sub Cargar_Ctas()

        Try

            cnnBDPdv.ConnectionString = strCnnBd
            cnnBDPdv.Open()
            strCta = "SELECT * FROM vwCta "
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDPdv)
            dasCta = New DataSet()
            dapCta.Fill(dasCta, "tabCta")
            datCta = dasCta.Tables("tabCta")
            If Not (dasCta Is Nothing) Then
                davCta = New DataView()
                davCta = dasCta.Tables("tabCta").DefaultView
            End If
        Catch ex As Exception
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Cargar_Ctas - " & strCta & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapCta.Dispose()
            dasCta.Dispose()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one product into AvtCat from the shared product fields. It must run while cnnBDAvt
    ''' is open, as it is inside the Alta_CatalogoPlus loop.
    ''' </summary>
    Private Sub Alta_AvtPlu()

        Try    '--- Graba Layout
            ' Positional insert, so the eight values must stay in AvtCat's column order. Prices
            ' are formatted with the invariant culture, so 12.5 is always written as "12.5".
            strAvt = "INSERT INTO AvtCat VALUES (" & _
                      PreparaStr(strNumPlu) & "," & _
                      PreparaStr(strNomPlu) & "," & _
                      PreparaStr(strNcoPlu) & "," & _
                      PreparaStr(decPr1Plu.ToString(System.Globalization.CultureInfo.InvariantCulture)) & "," & _
                      PreparaStr(decPr2Plu.ToString(System.Globalization.CultureInfo.InvariantCulture)) & "," & _
                      PreparaStr(decPr3Plu.ToString(System.Globalization.CultureInfo.InvariantCulture)) & "," & _
                      PreparaStr(strVacio) & "," & _
                      PreparaStr(strDepto) & ")"

            ' strDatos carries the same SQL text to Actualiza_datosCat, which is a separate
            ' routine from the Actualiza_datos2 used for AvtCpc.
            dapAvt.InsertCommand = New SqlCommand(strAvt, cnnBDAvt)

            '--- Graba Log de insercion --------------------
            strDatos = strAvt
            Actualiza_datosCat()

        Catch ex As Exception
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Alta_Avtplu - " & strAvt & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapAvt.Dispose()
        End Try

    End Sub

#End Region

#Region " Catalogo de plus (CPC) "

    ''' <summary>
    ''' Inserts one product into AvtCpc. It first truncates the long name to 24 characters and the
    ''' short name to 12, for example turning a 30-character name into its first 24.
    ''' </summary>
    Private Sub Alta_CatPlu()

        '=========================================================================
        '--- Agrega o actualiza plus al Catalogo de plus (CPC)
        '=========================================================================

        If Len(strNomPlu) > 24 Then
            ' The truncation changes the shared field itself, but the next row overwrites it, so
            ' only later code in the same iteration sees the shortened name.
            strNomPlu = Mid(strNomPlu, 1, 24)
        End If

        If Len(strNcoPlu) > 12 Then
            strNcoPlu = Mid(strNcoPlu, 1, 12)
        End If

        Try    '--- Graba Layout
            ' Positional insert in AvtCpc's column order: key, long name, short name, three
            ' prices, then the empty value.
            strAvt = "INSERT INTO AvtCpc VALUES (" & _
                      PreparaStr(strNumPlu) & "," & _
                      PreparaStr(strNomPlu) & "," & _
                      PreparaStr(strNcoPlu) & "," & _
                      PreparaStr(CStr(decPr1Plu)) & "," & _
                      PreparaStr(CStr(decPr2Plu)) & "," & _
                      PreparaStr(CStr(decPr3Plu)) & "," & _
                      PreparaStr(strVacio) & ")"

            ' Uses cnnBDAvt, the connection Alta_CatalogoPlus opened for the whole loop.
            dapAvt.InsertCommand = New SqlCommand(strAvt, cnnBDAvt)

            '--- Graba Log de insercion --------------------
            strDatos = strAvt
            ' Passes the insert text through strDatos to Actualiza_datos2.
            Actualiza_datos2()

        Catch ex As Exception
            Select Case mMet
                Case 0 ' MessageBox
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case 1, 2 ' LOG
                    strMsgLog = "Alta_CatPlu - " & strAvt & " - " & ex.ToString
                    Grabar_ErrLog()
            End Select
        Finally
            dapAvt.Dispose()
        End Try

    End Sub

#End Region

    '--- Variables para Leer y Grabar POSB2

    Private RegPosb2 As POSB2

#Region "Subs/Functions para construir el archivo "

    ''' <summary>
    ''' Filled from column aMod, with "0" when the read fails. Only "0" lets a product reach AvtCat.
    ''' </summary>
    Private strMod As String
    ''' <summary>
    ''' Filled from column aVec. Only character 47 is examined, and it must be "0" for a product to
    ''' reach AvtCat.
    ''' </summary>
    Private strVecPlu As String

#End Region

End Class
