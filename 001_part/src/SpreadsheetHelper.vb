' Helpers for a Windows Forms screen that imports Excel workbooks: they check a chosen file's
' extension and whether it opens, read one sheet into a DataTable through OLE DB, convert column
' numbers to letters, and launch a file with its own folder as working directory. ValidateGridRows
' drives the two private validators. It walks a descriptor grid whose rows describe the columns of
' a data grid and writes each column's check result back into the descriptor. ApplyRangeUpdate
' registers a sheet in the database. Most failures are shown in a MessageBox and turned into
' False, Nothing or a marker string rather than thrown.
Imports SpreadsheetGear

Public Module SpreadsheetHelper
    ''' <summary>
    ''' Starts the file itself as the process, with its containing folder as working directory, so
    ''' relative paths the launched program uses resolve next to the file. Any failure, including a
    ''' bad path, shows the same "file does not exist" warning.
    ''' </summary>
    Public Sub OpenFileInFolder(ByVal ByVal_File As String)
        Dim dir As String
        Dim Proceso As New System.Diagnostics.Process
        Try
            dir = ByVal_File
            dir = System.IO.Path.GetDirectoryName(dir)
            Dim s As ProcessStartInfo = New ProcessStartInfo(ByVal_File)
            s.WorkingDirectory = dir
            s.Arguments = String.Empty
            Proceso.StartInfo = s
            Proceso.Start()
        Catch
            MessageBox.Show("El archivo no existe", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Maps a 1-based column number to letters: 0 gives an empty string, 1 to 26 one letter, larger
    ''' numbers two letters, so the valid range is 0 to 702 ("ZZ"). Negative numbers or numbers
    ''' above 702 make Substring throw.
    ''' </summary>
    Public Function ColumnLetter(ByVal ByVal_Nombre As Integer) As String
        Dim cadena As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim aux As Integer
        Dim aux2 As Integer
        If ByVal_Nombre = 0 Then
            Return String.Empty
        ElseIf ByVal_Nombre <= cadena.Length Then
            Return cadena.Substring(ByVal_Nombre - 1, 1)
        Else
            ' Int floors the floating division. For 28: aux = Int(27/26) = 1 and aux2 = 27 Mod 26
            ' = 1, giving "A" & "B" = "AB".
            aux = Int((ByVal_Nombre - 1) / cadena.Length)
            aux2 = (ByVal_Nombre - 1) Mod cadena.Length
            Return cadena.Substring(aux - 1, 1) & cadena.Substring(aux2, 1)
        End If
    End Function
    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal, e.g. "O'Neil"
    ''' becomes "O''Neil".
    ''' </summary>
    Public Function EscapeQuotes(ByVal ByVal_Cadena As String) As String
        Dim LugarPlica As Integer = 0
        Dim Cadena As String = ByVal_Cadena
        Do
            LugarPlica = Cadena.IndexOf("'", LugarPlica)
            If LugarPlica < 0 Then
                Exit Do
            End If
            Cadena = Cadena.Insert(LugarPlica, "'")
            ' Skips past both the found quote and the inserted one; advancing by less would find
            ' the inserted quote again and loop forever.
            LugarPlica += 2
        Loop
        Return Cadena
    End Function
    ''' <summary>
    ''' The extension is compared in upper case, so ".xls" and ".Xlsx" match too. Only .xls files
    ''' are actually opened for checking; .xlsx is accepted on its name alone.
    ''' </summary>
    Public Function IsExcelFile(ByVal ByVal_Archivo As String) As Boolean
        Select Case UCase(System.IO.Path.GetExtension(ByVal_Archivo))
            Case ".XLS"
                Return f_Verifica_Excel(ByVal_Archivo)
            Case ".XLSX"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Treats the file as valid when SpreadsheetGear can open it as a workbook; any exception is
    ''' shown and gives False.
    ''' </summary>
    Private Function f_Verifica_Excel(ByVal ByVal_Archivo As String) As Boolean
        Try
            SpreadsheetGear.Factory.GetWorkbookSet()
            SpreadsheetGear.Factory.GetWorkbook(ByVal_Archivo)
            Return True
        Catch err As Exception
            MessageBox.Show("Active x no valido :" + err.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' ByVal_File is used late bound: any object with a Text property holding a path works.
    ''' ByRef_tamaño is reset to 0 first, so it is 0 on every path except a found file.
    ''' </summary>
    Public Function TryGetFileLength(ByVal ByVal_File As Object, ByRef ByRef_tamaño As Long) As Boolean
        Try
            Dim fi As System.IO.FileInfo
            ByRef_tamaño = 0
            If ByVal_File.Text.Trim <> String.Empty Then
                fi = New System.IO.FileInfo(CStr(ByVal_File.Text.Trim))
                If Not fi.Exists Then
                    MessageBox.Show("No existe el archivo a Importar", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                Else
                    ByRef_tamaño = fi.Length
                End If
            End If
            ' With no file name the result is True with size 0. After an exception the function
            ' falls through and returns False.
            Return True
        Catch err As Exception
            MessageBox.Show("No existe el archivo seleccionado : " & err.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the letter after the first character of the input: codes 65 to 89 ("A" to "Y") step
    ''' up by one, e.g. "C" (67) gives "D". "Z", lower case, other characters, and an empty string
    ''' (Asc throws) all give "A".
    ''' </summary>
    Public Function NextColumnLetter(ByVal ByVal_Letra As String) As String
        Try
            Dim ascii As Integer
            Dim letra As Integer
            ascii = Asc(ByVal_Letra)
            letra = ascii
            If letra >= 65 And letra <= 89 Then
                Return Chr(letra + 1)
            Else
                Return "A"
            End If
        Catch
            Return "A"
        End Try
    End Function
    Public Sub ApplyRangeUpdate(ByVal ByVal_codPlantilla As Integer, ByVal ByVal_numTime As Integer, ByVal ByVal_IsExcel97 As Boolean)
        Dim sSQL As String
        ' Inserts sheet ByVal_numTime of template ByVal_codPlantilla with phase 1 and name "Hoja"
        ' plus the number, only when no row for that template and sheet exists. For template 5 and
        ' sheet 3 this adds (1, 5, 3, 'Hoja3') once; repeated calls add nothing.
        sSQL = "Insert into timebook (id_fase, id_plantilla_tb, id_hoja, Nombre_hoja) Select 1, " & CStr(ByVal_codPlantilla) & ", " & CStr(ByVal_numTime) & ", 'Hoja" & CStr(ByVal_numTime) & "' from dual where not exists(Select t.id_hoja from timebook t where t.id_plantilla_tb = " & CStr(ByVal_codPlantilla) & " and t.id_hoja = " & CStr(ByVal_numTime) & ")"
        If ByVal_IsExcel97 Then
            ' The update is appended after a semicolon so both statements go to the database in
            ' one ExecuteNonQuery call.
            sSQL = sSQL & ";Update Target_col set FLAG_EXCEL97=1 where id = " & CStr(ByVal_numTime) & " or id_hoja = " & CStr(ByVal_numTime) & " or id_time = " & CStr(ByVal_numTime) & " or (id_padre = " & CStr(ByVal_numTime) & ")"
        End If
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(sSQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
    End Sub
    ''' <summary>
    ''' Each row of the descriptor grid describes one column of ByVal_Grid: descriptor row I-1
    ''' matches data column I-1. Column 1 holds a category, column 3 a type, and column 4 receives
    ''' the check result. The loop runs over every descriptor row even after a failure, so every
    ''' result cell is filled.
    ''' </summary>
    Public Function ValidateGridRows(ByVal ByVal_Grid As Windows.Forms.DataGrid, ByVal ByVal_DataGridAux As Windows.Forms.DataGrid) As Boolean
        Dim I As Integer = 0
        Dim LastCol As String
        Dim in_plantilla As Boolean = True
        Try
            Dim cantreg = CType(ByVal_DataGridAux.DataSource, DataView).Table.Rows.Count
            For I = 1 To cantreg
                If ByVal_DataGridAux.Item(I - 1, 3).ToString = LORVAVEX.EVRERA.GLOBAL.DB_TEXT_VAL _
            And ByVal_DataGridAux.Item(I - 1, 1).ToString() = LORVAVEX.EVRERA.GLOBAL.DB_CAT_VAL Then
                    LastCol = f_Validar_Ultima_Fila(I - 1, ByVal_Grid)
                    ByVal_DataGridAux.Item(I - 1, 4) = LastCol
                    ' Only a result whose first five characters read "Error" in any case clears
                    ' the flag. A "FILA : n" result is written to column 4 but does not by itself
                    ' make the function return False.
                    If LastCol.Length >= 5 Then
                        If UCase(LastCol.Substring(0, 5)) = UCase("Error") Then
                            in_plantilla = False
                        End If
                    End If
                ElseIf ByVal_DataGridAux.Item(I - 1, 3).ToString = LORVAVEX.EVRERA.GLOBAL.DB_DATE_VAL _
                And ByVal_DataGridAux.Item(I - 1, 1).ToString() = LORVAVEX.EVRERA.GLOBAL.DB_CAT_VAL Then
                    LastCol = f_Validar_Ultima_Fecha(I - 1, ByVal_Grid)
                    ByVal_DataGridAux.Item(I - 1, 4) = LastCol
                    If LastCol.Length >= 5 Then
                        If UCase(LastCol.Substring(0, 5)) = UCase("Error") Then
                            in_plantilla = False
                        End If
                    End If
                Else
                    ByVal_DataGridAux.Item(I - 1, 4) = String.Empty
                End If

            Next
            Return in_plantilla
        Catch err As Exception
            MessageBox.Show("Error al validar Timebook" & err.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks that every non-empty cell in one data column is numeric and returns their sum
    ''' formatted with group separators and up to eight decimals in the current culture. The first
    ''' bad row is returned as "FILA : n", n being 1-based.
    ''' </summary>
    Private Function f_Validar_Ultima_Fila(ByVal ByVal_Hoja As Integer, ByVal ByVal_Grid As Windows.Forms.DataGrid) As String
        Dim I As Integer
        Dim LastCol As String
        Dim Sum As Double = 0
        Dim Tb As DataTable
        Dim LastRow As Integer
        Try
            Tb = CType(ByVal_Grid.DataSource, DataView).Table
            Try
                LastRow = Tb.Rows.Count
                I = 1
                Do While I <= LastRow
                    If IsDBNull(ByVal_Grid.Item(I - 1, ByVal_Hoja)) Then
                        ' A DBNull cell becomes "N", which is not numeric, so a null cell fails
                        ' the column at that row instead of being skipped; empty strings are
                        ' skipped.
                        LastCol = "N"
                    Else
                        LastCol = CStr(ByVal_Grid.Item(I - 1, ByVal_Hoja))
                    End If
                    If LastCol.Length > 0 Then
                        If IsNumeric(LastCol) Then
                            Sum += CDbl(LastCol)
                        Else
                            Return "FILA : " & I
                        End If
                    End If
                    I += 1
                Loop
            Catch
                ' An exception while reading a cell reports the row being read; the outer Catch
                ' handles failures before the loop, such as a DataSource that is not a DataView.
                Return "FILA : " & I
            End Try
            Return Format(Sum, "#,###.########")
        Catch err As Exception
            MessageBox.Show("Error al Validar : " & err.Message)
            Return LORVAVEX.EVRERA.GLOBAL.DB_ERROR
        End Try
    End Function
    ''' <summary>
    ''' Checks that every non-empty cell in one data column holds a valid date written as
    ''' "day,month,year" and returns "0" when all pass, otherwise "FILA : n" for the first failing
    ''' 1-based row.
    ''' </summary>
    Private Function f_Validar_Ultima_Fecha(ByVal ByVal_Hoja As Integer, ByVal ByVal_Grid As Windows.Forms.DataGrid) As String
        Dim I As Integer
        Dim LastCol As String
        Dim lugarComa As Integer
        Dim comaTerm As Integer
        Dim dia As String
        Dim mes As String
        Dim year As String
        Dim Rsfecha As DateTime
        Dim Tb As DataTable
        Dim LastRow As Integer
        Try
            Tb = CType(ByVal_Grid.DataSource, DataView).Table
            Try
                LastRow = Tb.Rows.Count
                I = 1
                Do While I <= LastRow
                    ' CStr throws on a DBNull cell, so the inner Catch reports that row as
                    ' failing.
                    LastCol = CStr(ByVal_Grid.Item(I - 1, ByVal_Hoja))
                    If LastCol.Length > 0 Then
                        lugarComa = InStr(LastCol, ",")
                        If lugarComa < 0 Then
                            Return "FILA : " & I
                        Else
                            ' InStr is 1-based, so its result is also the 0-based start of the
                            ' text after the comma. For "15,3,2020": lugarComa = 3, dia = "15",
                            ' comaTerm = 5, mes = Substring(3, 1) = "3", year = Substring(5) =
                            ' "2020".
                            dia = LastCol.Substring(0, lugarComa - 1)
                            comaTerm = InStr(lugarComa + 1, LastCol, ",")
                            If comaTerm < 0 Then
                                Return "FILA : " & I
                            Else
                                mes = LastCol.Substring(lugarComa, comaTerm - lugarComa - 1)
                                year = LastCol.Substring(comaTerm)
                                If Not IsNumeric(year) Then
                                    Return "FILA : " & I
                                End If
                                If Not IsNumeric(dia) Then
                                    Return "FILA : " & I
                                End If
                                If Not IsNumeric(mes) Then
                                    Return "FILA : " & I
                                End If
                                Try
                                    ' The DateTime constructor rejects impossible dates such as
                                    ' 31,2,2020 by throwing, which marks the row as failing.
                                    Rsfecha = New DateTime(CInt(year), CInt(mes), CInt(dia))
                                Catch
                                    Return "FILA : " & I
                                End Try

                                If IsNothing(Rsfecha) Then
                                    Return "FILA : " & I
                                End If
                            End If
                        End If
                    End If
                    I += 1
                Loop
            Catch
                Return "FILA : " & I
            End Try
            Return "0"
        Catch err As Exception
            MessageBox.Show("Error al Validar : " & err.Message)
            Return LORVAVEX.EVRERA.GLOBAL.DB_ERROR
        End Try
    End Function
    ''' <summary>
    ''' Reads a whole worksheet through the ACE OLE DB provider. HDR=Yes takes the first row as
    ''' column names, and IMEX=1 reads mixed-type columns as text. ByVal_Archivo must not be
    ''' Nothing, because its Length is read outside the Try.
    ''' </summary>
    Public Function ReadSheetTable(ByVal ByVal_Hoja As String, ByVal ByVal_Archivo As String) As DataTable
        Dim dt As DataTable
        Dim SQLString As String
        dt = New DataTable()
        If ByVal_Archivo.Length = 0 Then
            ByVal_Archivo = "c:\"
        End If
        Try
            Dim ConnectionOX As New OleDb.OleDbConnection("Provider=Microsoft.Ace.OLEDB.12.0; Data Source=" & Trim(ByVal_Archivo) & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;""")
            ' The "$" suffix inside brackets addresses the worksheet by name, e.g. sheet "Datos"
            ' becomes [Datos$].
            SQLString = "SELECT * FROM [" & Trim(ByVal_Hoja) & "$]"
            dt = f_obtener_hoja(ConnectionOX, SQLString)
            ' f_obtener_hoja returns Nothing after a read failure it has already reported, so the
            ' table is only named when data arrived.
            If Not (dt Is Nothing) Then
                dt.TableName = Trim(ByVal_Hoja)
            End If
        Catch err As Exception
            MessageBox.Show("Error al leer el archivo : " + err.Message, "Error")
            Return Nothing
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Fill opens and closes the connection itself. On failure the message is shown and the
    ''' function returns the Nothing assigned before the Try.
    ''' </summary>
    Private Function f_obtener_hoja(ByVal ConnectionOX As OleDb.OleDbConnection, ByVal ByVal_SQLString As String) As DataTable

        Dim dt As DataTable
        dt = New DataTable()
        f_obtener_hoja = Nothing
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Try
            dataAdapter = New OleDb.OleDbDataAdapter(ByVal_SQLString, ConnectionOX)
            dataAdapter.Fill(dt)
            Return dt
        Catch err As Exception
            MessageBox.Show("Error al leer la hoja de Excel : " + err.Message)
        End Try
    End Function
    ''' <summary>
    ''' Shows the file picker with one selection allowed, starting in ByVal_OrigenFolder with
    ''' ByVal_File preselected. The first filter entry, covering .xls and .xlsx, is the default.
    ''' RestoreDirectory puts the process's current directory back after the dialog closes.
    ''' </summary>
    Public Function BrowseForFile(ByVal ByVal_OrigenFolder As String, ByVal ByVal_File As String) As String
        Dim dlg As New OpenFileDialog()
        dlg.Multiselect = False
        dlg.Title = "Buscar Archivo a Importar"
        dlg.Filter = "Archivos de imagen (*.xls;*.xlsx)|*.xls;*.xlsx|Archivos de Excel (*.xls)|*.xls|Archivos de Excel (*.xlsx)|*.xlsx|Archivos de Word (*.doc)|*.doc|Archivos JPG (*.jpg)|*.jpg|Archivos de GIF (*.gif)|*.gif|Archivos PDF (*.pdf)|*.pdf|Archivos TXT (*.txt)|*.txt|Archivos XML (*.xml)|*.xml"
        dlg.InitialDirectory = ByVal_OrigenFolder
        dlg.FileName = ByVal_File
        dlg.RestoreDirectory = True
        ' The DialogResult is not read; the method returns FileName as the dialog leaves it.
        dlg.ShowDialog()
        Application.DoEvents()
        Return dlg.FileName
    End Function

End Module
