' Reads table structure, indexes, table lists and rows from a MySQL database through ADO for the
' converter form. MakeFieldList_MySQL fills a listbox with column names and parallel arrays of
' type codes and sizes. It classifies date columns by sampling a value, and marks auto-increment
' columns as 900 through an INFORMATION_SCHEMA query in Check4AutoNumberColType_MySQL.
' FieldTypeName_MySQL turns those codes into display names. MakeIndexList_MySQL turns SHOW KEYS
' rows into index definition texts in TypeMySQLIndex, and GetDBTables_MySQL and LoadData_MySQL
' fill the table list and data grid. Most routines share the recordset variable rs1, each opening
' and closing it in turn, and every array they build leaves element 0 empty.
Imports ADODB
Imports System.Globalization

Module mdlMySQL

    Public DBNameMySQL As String
    Public ServerMySQL As String
    Public UserNameMySQL As String
    Public PasswordMySQL As String
    '
    Public cnn2 As ADODB.Connection
    Public rs2 As ADODB.Recordset
    '
    Public DB2Tables() As String
    '
    Public cnnMySQL As ADODB.Connection
    Private rs As ADODB.Recordset
    '
    Public TypeMySQL() As String
    Public TypeMySQLNullable() As String
    Public TypeMySQLLength() As Integer
    ''' <summary>
    ''' One index definition text per key name from element 1 on, rebuilt by each
    ''' MakeIndexList_MySQL call.
    ''' </summary>
    Public TypeMySQLIndex() As String


    ''' <summary>
    ''' Lists each column of the chosen table and records its type code and size, reading the codes
    ''' from one SELECT * recordset. The ByRef array parameters shadow the module fields of the same
    ''' names, so the caller's arrays are the ones resized.
    ''' </summary>
    Public Sub MakeFieldList_MySQL(ByRef cnn As Connection, ByVal cmbSrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef TypeMySQL() As String, ByRef TypeMySQLLength() As Integer, ByRef TypeMySQLNullable() As String, ByVal SchemaName As String)
        Dim found As Boolean
        Dim n As Integer
        Dim FieldName As String
        Dim SQL As String
        Dim fld As Field
        '
        Try
            ' An empty table name returns at once and leaves the listbox and the arrays as they
            ' were.
            If cmbSrcTables.Text = "" Then
                Exit Sub
            End If
            '
            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                ' Tables whose names start with MSys are skipped entirely, with no change to the
                ' listbox or the arrays.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                '
                '   Clear the listbox
                '
                For t As Short = lstSrcTable.Items.Count - 1 To 0 Step -1
                    ' Removing from the last item down keeps every lower index valid while the
                    ' list shrinks.
                    lstSrcTable.Items.RemoveAt(t)
                Next t

                '
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn
                '
                SQL = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
                ' The schema name goes into the SQL as given, and only the table name passes
                ' through AddTableBrackets.
                StoreDebugInfo("SUB:  MakeFieldList_MySQL - SQL: ", SQL, "", "", "", "")
                '
                rs1.Open(SQL)
                '
                ReDim Preserve TypeMySQL(0)
                ' ReDim Preserve to 0 cuts each array to its single unused element and drops the
                ' previous table's results.
                ReDim Preserve TypeMySQLLength(0)
                ReDim Preserve TypeMySQLNullable(0)
                With rs1
                    For Each fld In rs1.Fields
                        FieldName = fld.Name
                        lstSrcTable.Items.Add(fld.Name)
                        '
                        ReDim Preserve TypeMySQL(UBound(TypeMySQL) + 1)
                        ' Each column adds one element to all three arrays, so UBound is always
                        ' the current column's slot. With three columns the arrays end with UBound
                        ' 3.
                        ReDim Preserve TypeMySQLLength(UBound(TypeMySQLLength) + 1)
                        ReDim Preserve TypeMySQLNullable(UBound(TypeMySQLNullable) + 1)
                        '
                        If fld.Type = DataTypeEnum.adDate Then
                            ' An empty recordset keeps the ADO date type and size, because there
                            ' is no value to inspect.
                            If rs1.EOF Then
                                TypeMySQL(UBound(TypeMySQL)) = fld.Type
                                TypeMySQLLength(UBound(TypeMySQLLength)) = fld.DefinedSize
                            Else
                                found = False
                                ' The cursor is reset for each date column, since an earlier date
                                ' column may have left it further down.
                                rs1.MoveFirst()
                                ' If RecordCount is -1, the body never runs. found then stays
                                ' False and the column goes to the auto-increment check below.
                                For n = 1 To rs1.RecordCount
                                    If rs1.EOF Then Exit For
                                    ' Null values are skipped. If every value is null, found stays
                                    ' False and the column goes to the auto-increment check.
                                    If IsDBNull(fld.Value) Then
                                        rs1.MoveNext()
                                    Else
                                        ' The first non-null value decides the style: its
                                        ' formatted text is compared with the value in this order,
                                        ' and the first match wins. Long time gives 123, general
                                        ' date 122, short date 121, long date 124 and short time
                                        ' 125.
                                        If FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.LongTime) = rs1.Fields(FieldName).Value Then
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(123)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.GeneralDate) = rs1.Fields(FieldName).Value Then
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(122)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.ShortDate) = rs1.Fields(FieldName).Value Then
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(121)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.LongDate) = rs1.Fields(FieldName).Value Then
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(124)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = 0
                                            found = True
                                            Exit For
                                        ElseIf FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.ShortTime) = rs1.Fields(FieldName).Value Then
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(125)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = 0
                                            found = True
                                            Exit For
                                        Else
                                            ' When no style matches, the ADO type and size are
                                            ' kept. found is still set, so the auto-increment
                                            ' check is skipped for this column.
                                            TypeMySQL(UBound(TypeMySQL)) = CStr(fld.Type)
                                            TypeMySQLLength(UBound(TypeMySQLLength)) = fld.DefinedSize
                                            found = True
                                            Exit For
                                        End If
                                    End If
                                Next n
                            End If
                            '
                            If found = False Then
                                ' Auto-increment columns are stored as 900, which
                                ' FieldTypeName_MySQL reports like adInteger as Long Integer.
                                If Check4AutoNumberColType_MySQL(cnn, SchemaName, cmbSrcTables.Text, FieldName) Then
                                    TypeMySQL(UBound(TypeMySQL)) = "900"
                                Else
                                    ' The enum value lands in a String array, so its number is
                                    ' stored as text.
                                    TypeMySQL(UBound(TypeMySQL)) = fld.Type
                                End If
                                TypeMySQLLength(UBound(TypeMySQLLength)) = fld.DefinedSize
                            End If
                        Else
                            ' Every column that is not a date runs its own INFORMATION_SCHEMA
                            ' query here.
                            If Check4AutoNumberColType_MySQL(cnn, SchemaName, cmbSrcTables.Text, FieldName) Then
                                TypeMySQL(UBound(TypeMySQL)) = "900"
                            Else
                                TypeMySQL(UBound(TypeMySQL)) = fld.Type
                            End If
                            TypeMySQLLength(UBound(TypeMySQLLength)) = fld.DefinedSize
                        End If
                    Next
                End With
                '
                System.Windows.Forms.Cursor.Current = Cursors.Arrow
                ' Closing and clearing rs1 frees it for the other routines that reuse the
                ' variable.
                rs1.Close()
                rs1 = Nothing
            End If
            '
            System.Windows.Forms.Application.DoEvents()
            '
        Catch ex As Exception
            ' After an error, the listbox and arrays keep whatever was filled before the failure.
            StoreDebugInfo("SUB:  MakeFieldList_MySQL - Message   : ", ex.Message, "", "", "", "")
            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If
        End Try
    End Sub

    '
    ' Is the indexed definitions good ?
    '
    Public Sub MakeIndexList_MySQL(ByRef cnn As Connection, ByVal cmbSrcDBtype As ComboBox, ByVal txtSrcDBName As TextBox, ByVal cmbSrcTables As ComboBox)
        Dim LastIndex As String = String.Empty
        Dim FirstIndex As String = String.Empty
        Dim NoRecords As Integer = 0
        '
        ReDim Preserve TypeMySQLIndex(0)
        Try
            If (cmbSrcTables.Text Is Nothing) OrElse cmbSrcTables.Text = "" Then
                Exit Sub
            End If
            '
            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                '
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn
                ' The database name comes from the text box here, not from a schema parameter as
                ' in the other queries.
                rs1.Open("SHOW KEYS FROM " & AddTableBrackets(cmbSrcDBtype.Text, txtSrcDBName.Text) & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";")
                '
                If rs1.RecordCount > 0 Then
                    With rs1
                        ' Rows are advanced inside the body with MoveNext, and the loop leaves at
                        ' EOF.
                        Do
                            ' A new key name first closes the previous definition by swapping its
                            ' trailing comma for ");", then opens a new slot. Element 0 is never
                            ' written, so the first close test sees an empty string and does
                            ' nothing.
                            If rs1.Fields("Key_name").Value <> LastIndex Then
                                If Right(TypeMySQLIndex(UBound(TypeMySQLIndex)), 1) = "," Then
                                    TypeMySQLIndex(UBound(TypeMySQLIndex)) = Left(TypeMySQLIndex(UBound(TypeMySQLIndex)), Len(TypeMySQLIndex(UBound(TypeMySQLIndex))) - 1)
                                    TypeMySQLIndex(UBound(TypeMySQLIndex)) &= ");"
                                End If
                                '
                                ReDim Preserve TypeMySQLIndex(UBound(TypeMySQLIndex) + 1)
                            End If
                            ' Key names other than PRIMARY go into the text unbracketed.
                            If rs1.Fields("Key_name").Value = "PRIMARY" Then
                                ' The PRIMARY rows, one per key column, give the key's columns;
                                ' the cursor stays on the last of them. PRIMARY names no other
                                ' index, so the table does.
                                TypeMySQLIndex(UBound(TypeMySQLIndex)) = "UNIQUE PK_" & cmbSrcTables.Text & " ("
                                '
                                Dim PrimColumnList As String = String.Empty
                                Do
                                    PrimColumnList &= rs1.Fields("Column_name").Value & ","
                                    rs1.MoveNext()
                                Loop Until rs1.EOF OrElse rs1.Fields("Key_name").Value <> "PRIMARY"
                                ' Stepping back one row lets the MoveNext at the loop's end land
                                ' on the first row after the key. If the inner loop hit EOF, this
                                ' returns to the last row, and the outer loop then ends.
                                rs1.MovePrevious()
                                ' Only the trailing comma is dropped, and at least one column is
                                ' always appended before it.
                                PrimColumnList = Left(PrimColumnList, PrimColumnList.Length - 1)
                                ' With columns a and b, this gives "UNIQUE PK_t (a,b), ADD PRIMARY
                                ' KEY (a,b". The closing ");" is added when the definition is
                                ' closed.
                                TypeMySQLIndex(UBound(TypeMySQLIndex)) &= PrimColumnList & "), ADD PRIMARY KEY (" & PrimColumnList
                            Else
                                ' The "INDEX name (" prefix is written only on a key's first row,
                                ' and later rows append their column to it.
                                If rs1.Fields("Key_name").Value <> LastIndex Then
                                    TypeMySQLIndex(UBound(TypeMySQLIndex)) = "INDEX " & rs1.Fields("Key_name").Value & " ("
                                End If
                                TypeMySQLIndex(UBound(TypeMySQLIndex)) &= rs1.Fields("Column_name").Value
                            End If
                            LastIndex = rs1.Fields("Key_name").Value
                            ' LastIndex was just set to this same value, so a comma follows every
                            ' row. The surplus comma is removed when the definition is closed.
                            If rs1.Fields("Key_name").Value = LastIndex Then
                                TypeMySQLIndex(UBound(TypeMySQLIndex)) &= ","
                            End If
                            rs1.MoveNext()
                            If rs1.EOF Then Exit Do
                        Loop
                        ' The last definition is closed after the loop, since no later key name
                        ' triggers its closing.
                        If Right(TypeMySQLIndex(UBound(TypeMySQLIndex)), 1) = "," Then
                            TypeMySQLIndex(UBound(TypeMySQLIndex)) = Left(TypeMySQLIndex(UBound(TypeMySQLIndex)), Len(TypeMySQLIndex(UBound(TypeMySQLIndex))) - 1)
                            TypeMySQLIndex(UBound(TypeMySQLIndex)) &= ");"
                        End If
                    End With
                Else
                    ' A table without keys switches off the form's create-index option instead of
                    ' producing definitions.
                    frmDBConverter.chkCreateIndexMySQL.Checked = False
                End If
                '
                System.Windows.Forms.Cursor.Current = Cursors.Arrow
                rs1.Close()
                rs1 = Nothing
            End If
        Catch ex As Exception
            StoreDebugInfo("SUB:  MakeIndexList_MySQL - Message   : ", ex.Message, "", "", "", "")
            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the table into the grid as text and shows the row and column counts.
    ''' </summary>
    Public Sub LoadData_MySQL(ByRef cnn As Connection, ByVal cmbSrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef lblRecordCount As Label, ByRef lblColumn As Label, ByRef gridData As System.Windows.Forms.DataGrid, ByRef FileName As Object, ByVal SchemaName As String)
        ' The selected language's culture picks the localized message texts.
        Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim SQL As String
        Dim rstemp As New ADODB.Recordset
        Dim Result As Boolean = False
        '
        Try
            ClearDataGrid(gridData)
            gridData.DataSource = Nothing
            SQL = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(cmbSrcDBtype.Text, cmbSrcTables.Text) & ";"
            StoreDebugInfo("SUB:  LoadData_MySQL - SQL: ", SQL, "", "", "", "")
            Result = RecordsetOpen(cnn, rstemp, SQL, 1, 0)
            '
            If SimulateConversion Then
                ' In simulation mode the localized message is logged together with the SQL, and
                ' the load still runs.
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", oFormLanguage.CultureInfo)
                StoreDebugInfo("SUB:  LoadData_MySQL - Message   : ", msg & SQL, "", "", "", "")
            End If
            '
            If Result Then
                lblRecordCount.Text = rstemp.RecordCount
                ' The column count is read from the listbox, so it reflects what
                ' MakeFieldList_MySQL last listed there.
                lblColumn.Text = lstSrcTable.Items.Count

                If lstSrcTable.Items.Count > 0 Then lstSrcTable.SelectedIndex = 0

                ' The loop ends only when the recordset reaches EOF or BOF. Each pass builds a
                ' fresh DataTable and rebinds the grid to it.
                Do While Not rstemp.EOF And Not rstemp.BOF
                    '
                    Dim dtTemp As New DataTable
                    Dim n As Short
                    For n = 0 To rstemp.Fields.Count - 1
                        ' All grid columns are typed String, whatever the source type.
                        dtTemp.Columns.Add(New DataColumn(rstemp.Fields(n).Name, GetType(System.String)))
                    Next n
                    CountRow(rstemp, dtTemp)
                    gridData.DataSource = dtTemp
                Loop
                '
                rstemp.Close()
                '
                gridData.Text = "..." & Right(FileName, 20)
            End If
        Catch ex As Exception
            ' On failure, the localized text and the exception are both logged, and a message box
            ' appears only when ShowErrorMsgboxes is set.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", oFormLanguage.CultureInfo)
            StoreDebugInfo("SUB:  LoadData_MySQL - Message   : ", msg, "", "", "", "")
            StoreDebugInfo("SUB:  LoadData_MySQL - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Connects through the connection string held in the text box's Tag and reads the ADO tables
    ''' schema rowset. A table is kept if all tables are requested, if its schema equals the user
    ''' name ignoring case, or if it has no schema. Returns True on success and False on any error.
    ''' </summary>
    Public Function GetDBTables_MySQL(ByRef cnn As Connection, ByVal DBName As TextBox, ByRef DBTables() As String, ByVal DBUsername As String, ByVal AllTables As System.Windows.Forms.CheckBox, ByVal SchemaName As String) As Boolean
        Dim TableName As String
        Dim sSchemaname As String
        Try
            ConnectDatabase(cnn, DBName.Tag)
            rs1 = cnn.OpenSchema(SchemaEnum.adSchemaTables)

            ' The array is cut to one unused element, so table names start at index 1.
            ReDim Preserve DBTables(0)
            Do While Not rs1.EOF And Not rs1.BOF
                TableName = rs1.Fields("TABLE_NAME").Value
                sSchemaname = String.Empty
                '
                If Not IsDBNull(rs1.Fields("TABLE_SCHEMA").Value) Then
                    sSchemaname = rs1.Fields("TABLE_SCHEMA").Value
                End If
                '
                StoreDebugInfo("Function:  GetDBTables_MySQL - sTablename : ", TableName, "", "", "", "")
                StoreDebugInfo("Function:  GetDBTables_MySQL - sSchemaname: ", sSchemaname, "", "", "", "")
                '
                If AllTables.Checked Or sSchemaname.ToUpper = DBUsername.ToUpper Or sSchemaname = String.Empty Then
                    ReDim Preserve DBTables(UBound(DBTables) + 1)
                    DBTables(UBound(DBTables)) = TableName
                End If
                rs1.MoveNext()
            Loop
            '
            rs1.Close()
            '
            System.Windows.Forms.Application.DoEvents()
            '
            Return True
        Catch ex As Exception
            ' Assigning the function name sets the False result that is returned after the Finally
            ' block runs.
            GetDBTables_MySQL = False
            If rs1 IsNot Nothing Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If
            '
            StoreDebugInfo("Function:  GetDBTables_MySQL - Message   : ", ex.Message, "", "", "", "")
            Debug.Print(ex.Message)
        Finally
            ' The cursor is reset on both the success and the error path.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' 121 to 125 and 900 are not ADO DataTypeEnum values but the date-style and auto-increment
    ''' codes set by MakeFieldList_MySQL.
    ''' </summary>
    Public Function FieldTypeName_MySQL(ByRef FieldType As Short) As String
        ' The parameter is a Short, so the string codes that MakeFieldList_MySQL stores must be
        ' converted before they come here. Any code not listed gives "Type Is Not Defined".
        Select Case FieldType
            Case DataTypeEnum.adUnsignedTinyInt
                FieldTypeName_MySQL = "Byte"
            Case DataTypeEnum.adSmallInt
                FieldTypeName_MySQL = "Integer"
            Case DataTypeEnum.adInteger, 900
                FieldTypeName_MySQL = "Long Integer"
            Case DataTypeEnum.adSingle
                FieldTypeName_MySQL = "Single"
            Case DataTypeEnum.adDouble
                FieldTypeName_MySQL = "Double"
            Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
                FieldTypeName_MySQL = "Big Integer"
            Case DataTypeEnum.adGUID
                FieldTypeName_MySQL = "Replication ID"
            Case DataTypeEnum.adNumeric
                FieldTypeName_MySQL = "Decimal"
            Case DataTypeEnum.adVarWChar
                FieldTypeName_MySQL = "Text"
            Case DataTypeEnum.adLongVarWChar
                FieldTypeName_MySQL = "Memo"
            Case DataTypeEnum.adDate
                FieldTypeName_MySQL = "Date/Time"
            Case DataTypeEnum.adCurrency
                FieldTypeName_MySQL = "Currency"
            Case DataTypeEnum.adBoolean
                FieldTypeName_MySQL = "Yes/No"
            Case DataTypeEnum.adLongVarBinary
                FieldTypeName_MySQL = "OLE Object"
            Case 121
                FieldTypeName_MySQL = "Short Date"
            Case 122
                FieldTypeName_MySQL = "General Date"
            Case 123
                FieldTypeName_MySQL = "Long Time"
            Case 124
                FieldTypeName_MySQL = "Long Date"
            Case 125
                FieldTypeName_MySQL = "Short Time"
            Case Else
                FieldTypeName_MySQL = "Type Is Not Defined"
        End Select
    End Function

    'Finds out if an individual column is define AutoNumber type for MySQL database
    Function Check4AutoNumberColType_MySQL(ByRef cnn As Connection, ByRef SchemaName As String, ByRef TableName As String, ByRef FieldName As String) As Boolean
        Dim rs As ADODB.Recordset
        Dim fld As ADODB.Field
        Try
            ' The three ? placeholders are bound by position to the parameters appended below, in
            ' the order schema, table, column.
            Dim sSQL As String = "Select TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, EXTRA FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = ? AND TABLE_NAME = ? AND COLUMN_NAME = ? AND EXTRA LIKE '%auto_increment%';"
            StoreDebugInfo("SUB:  Check4AutoNumberColType_MySQL - SQL: ", sSQL, "", "", "", "")
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = cnn
            cmd.CommandText = sSQL
            cmd.Parameters.Append(cmd.CreateParameter("TableSchema", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 255, SchemaName))
            cmd.Parameters.Append(cmd.CreateParameter("TableName", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 255, TableName))
            cmd.Parameters.Append(cmd.CreateParameter("ColumnName", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 255, FieldName))
            rs = cmd.Execute()
            ' Any matching row returns True on its first field. No row, or an error, leaves the
            ' default False.
            If Not rs.EOF Then
                For Each fld In rs.Fields
                    Console.WriteLine(fld.Value)
                    Return True
                Next
            End If
        Catch ex As Exception
            StoreDebugInfo("Function:  Check4AutoNumberColType_MySQL - Message: ", ex.Message, "", "", "", "")
        End Try
    End Function

End Module
