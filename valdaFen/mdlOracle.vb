' Reads an Oracle source through ADODB for a conversion screen: it lists tables, lists a table's
' columns with type codes, builds index clause text and shows a table's rows in a grid.
' GetDBTables_Oracle opens the connection through ConnectDatabase, and the other routines run
' their queries on the connection they are handed. MakeFieldList_Oracle fills the column list box
' and parallel type and length arrays, where array entry n+1 belongs to list item n.
' LoadData_Oracle reads its column count from that list box, so the list must be filled first.
' FieldTypeName_Oracle turns the stored codes into display names, including this program's own
' codes 121 to 125 and 900.
Imports ADODB
Imports System.Globalization

Module mdlOracle
    'Oracle vars
    Public DBNameOracle As String          'db-name / filepath
    Public ServerOracle As String          'db-host
    Public UserNameOracle As String        'db-user
    Public PasswordOracle As String        'db-pass
    Private rs As ADODB.Recordset
    ''' <summary>
    ''' Module-level per-column arrays. MakeFieldList_Oracle has parameters with the same names,
    ''' which hide these inside it, so it fills whatever arrays the caller passes in.
    ''' </summary>
    Public TypeOracle() As String
    Public TypeOracleNullable() As String
    Public TypeOracleLength() As Integer
    ''' <summary>
    ''' Entry 0 is left empty; each later entry holds one index clause built by
    ''' MakeIndexList_Oracle.
    ''' </summary>
    Public TypeOracleIndex() As String

    ''' <summary>
    ''' Lists the selected table's columns in lstSrcTable and records a type code and length for
    ''' each in the passed arrays. A non-date column gets code 900 when
    ''' Check4AutoNumberColType_Oracle finds an identity column, and its ADO type otherwise. A date
    ''' column is classified from its data. An empty table name returns at once, and a name starting
    ''' with "MSys" leaves the list and arrays untouched.
    ''' </summary>
    Public Sub MakeFieldList_Oracle(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef TypeOracle() As String, ByRef TypeOracleLength() As Integer, ByRef TypeOracleNullable() As String, ByVal SchemaName As String)
        Dim fieldName As String, strFields As String
        Dim fld As ADODB.Field, intRow As Integer, intColumnCount As Short
        Dim blnDateTime As Boolean
        'init var
        blnDateTime = False

        Try
            If cmbSrcTables.Text = "" Then
                'nothing to analyze
                Exit Sub
            End If

            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                'empty listbox
                For intColumnCount = (lstSrcTable.Items.Count - 1) To 0 Step -1
                    ' Removing from the last index down keeps the remaining indices valid while
                    ' items are deleted.
                    lstSrcTable.Items.RemoveAt(intColumnCount)
                Next intColumnCount

                'Open a recordset from the current database using the name selected above
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn

                'make SELECT statement
                strFields = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
                Call StoreDebugInfo("SUB:  MakeFieldList_Oracle - SQL: ", strFields, "", "", "", "")
                rs1.Open(strFields)

                ' Shrinking to one element drops the entries of a previously listed table. Element
                ' 0 stays as an unused slot, so for columns ID and NAME, ID goes to index 1 and
                ' NAME to index 2.
                ReDim Preserve TypeOracle(0)
                ReDim Preserve TypeOracleLength(0)
                ReDim Preserve TypeOracleNullable(0)
                With rs1
                    For Each fld In .Fields
                        fieldName = fld.Name
                        lstSrcTable.Items.Add(fld.Name)
                        ' The three arrays grow together for each field so their upper bounds stay
                        ' equal, and UBound points at the current column. TypeOracleNullable grows
                        ' here but is given no value in this routine.
                        ReDim Preserve TypeOracle(UBound(TypeOracle) + 1)
                        ReDim Preserve TypeOracleLength(UBound(TypeOracleLength) + 1)
                        ReDim Preserve TypeOracleNullable(UBound(TypeOracleNullable) + 1)
                        ' Date columns are classified from the data. The
                        ' first non-null value decides, and the format tests run in a fixed order,
                        ' so the first format that reproduces the value wins. Codes 121 to 125 are
                        ' this program's own date and time kinds, named in FieldTypeName_Oracle.
                        If fld.Type = DataTypeEnum.adDate Then
                            'perhaps a Datefield
                            If rs1.EOF Then
                                'no records in table, so no way to check against
                                TypeOracle(UBound(TypeOracle)) = fld.Type
                                ' With no rows there is no value to test, so the column keeps its
                                ' ADO type and defined size.
                                TypeOracleLength(UBound(TypeOracleLength)) = fld.DefinedSize
                            Else
                                ' Reset for each date column that has rows, because the flag
                                ' decides below whether the column falls through to the
                                ' auto-number check.
                                blnDateTime = False
                                ' Rewinds the shared cursor, since an earlier date column may have
                                ' left it at any row. The scan moves the whole recordset, not just
                                ' this field.
                                rs1.MoveFirst()
                                ' The scan walks rows until the first non-null value; every branch
                                ' that tests a value leaves the loop, so at most one value is
                                ' tested per column.
                                For intRow = 1 To rs1.RecordCount
                                    If rs1.EOF Then
                                        'no more records to look further, so exit loop
                                        Exit For
                                    End If
                                    ' fld is a field of rs1, so its Value follows the cursor as
                                    ' MoveNext advances.
                                    If IsDBNull(fld.Value) Then
                                        'field contains nothing, so check the next one
                                        rs1.MoveNext()
                                    Else
                                        'test with value
                                        If FormatDateTime(CDate(rs1.Fields(fieldName).Value), DateFormat.LongTime) = rs1.Fields(fieldName).Value Then
                                            ' The code is written into a String array, so it is
                                            ' held as the text "123". Length 0 is used for all
                                            ' five special date kinds.
                                            TypeOracle(UBound(TypeOracle)) = 123
                                            TypeOracleLength(UBound(TypeOracleLength)) = 0
                                            ' It's time not date!!
                                            blnDateTime = True
                                            Exit For
                                        End If
                                        If FormatDateTime(CDate(rs1.Fields(fieldName).Value), DateFormat.GeneralDate) = rs1.Fields(fieldName).Value Then
                                            TypeOracle(UBound(TypeOracle)) = 122
                                            TypeOracleLength(UBound(TypeOracleLength)) = 0
                                            ' It's Date AND Time!!
                                            blnDateTime = True
                                            Exit For
                                        End If
                                        If FormatDateTime(CDate(rs1.Fields(fieldName).Value), DateFormat.ShortDate) = rs1.Fields(fieldName).Value Then
                                            TypeOracle(UBound(TypeOracle)) = 121
                                            TypeOracleLength(UBound(TypeOracleLength)) = 0
                                            ' It's Date!!
                                            blnDateTime = True
                                            Exit For
                                        End If
                                        If FormatDateTime(CDate(rs1.Fields(fieldName).Value), DateFormat.LongDate) = rs1.Fields(fieldName).Value Then
                                            TypeOracle(UBound(TypeOracle)) = 124
                                            TypeOracleLength(UBound(TypeOracleLength)) = 0
                                            ' It's also Date!!
                                            blnDateTime = True
                                            Exit For
                                        End If
                                        If FormatDateTime(CDate(rs1.Fields(fieldName).Value), DateFormat.ShortTime) = rs1.Fields(fieldName).Value Then
                                            TypeOracle(UBound(TypeOracle)) = 125
                                            TypeOracleLength(UBound(TypeOracleLength)) = 0
                                            ' It's also Time!!
                                            blnDateTime = True
                                            Exit For
                                        End If
                                        ' A non-null value that matches none of the five patterns
                                        ' keeps the ADO type and size. Setting the flag still
                                        ' skips the auto-number check for this column.
                                        TypeOracle(UBound(TypeOracle)) = fld.Type
                                        TypeOracleLength(UBound(TypeOracleLength)) = fld.DefinedSize
                                        blnDateTime = True
                                        Exit For
                                    End If
                                Next intRow
                            End If

                            ' Reached when the table has rows but every value of this column is
                            ' null, or when the table is empty and the flag is false. The column
                            ' is then handled like a non-date one.
                            If Not blnDateTime Then
                                'Date/Time-field did not being recognized

                                'check if we have a AutoNumber-field
                                If Check4AutoNumberColType_Oracle(cnn, cmbSrcTables.Text, fieldName) Then
                                    'found AutoNumber-Field
                                    TypeOracle(UBound(TypeOracle)) = 900
                                Else
                                    TypeOracle(UBound(TypeOracle)) = fld.Type
                                End If
                                TypeOracleLength(UBound(TypeOracleLength)) = fld.DefinedSize
                            End If
                        Else
                            'check if we have a AutoNumber-field
                            If Check4AutoNumberColType_Oracle(cnn, cmbSrcTables.Text, fieldName) Then
                                'found AutoNumber-Field
                                TypeOracle(UBound(TypeOracle)) = 900
                            Else
                                ' A column that is not an identity column keeps the type the
                                ' provider reports, stored as text, for example "202" for
                                ' adVarWChar.
                                TypeOracle(UBound(TypeOracle)) = fld.Type
                            End If
                            TypeOracleLength(UBound(TypeOracleLength)) = fld.DefinedSize
                        End If
                    Next fld
                End With

                ' The cursor returns to the arrow only on this path; the Catch below logs the
                ' message without resetting the cursor or showing a box.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                'clean up
                rs1.Close()
                rs1 = Nothing
            End If

            ' Lets the form process pending messages, such as repainting the refilled list, before
            ' returning.
            Application.DoEvents()
        Catch ex As Exception
            ' Errors are only logged. The list and arrays keep whatever was filled up to the
            ' failing column.
            Call StoreDebugInfo("Function:  MakeFieldList_Oracle - Message   : ", ex.Message, "", "", "", "")

            'clean up
            If Not (rs1 Is Nothing) Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one string per index in the module array TypeOracleIndex, starting at entry 1. For an
    ''' index X on columns a and b the result is "INDEX X (a,b);". In the unique branch it is
    ''' "UNIQUE X (a,b);", and "UNIQUE X (a,b), ADD PRIMARY KEY (a,b);" for the primary key's index.
    ''' </summary>
    Public Sub MakeIndexList_Oracle(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As ComboBox, ByVal txtSrcDBName As TextBox, ByVal cmbSrcTables As ComboBox)
        Dim strIndexName As String, strSQL As String
        Dim HasPrimaryKey As Short
        Dim strIndexColumnList As String, intFieldCount As Integer
        Dim blnIndexCreate As String
        'init vars
        HasPrimaryKey = 0
        strIndexName = ""
        blnIndexCreate = ""
        strIndexColumnList = ""
        intFieldCount = 0
        ' Runs before the table-name checks, so even an empty or "MSys" name drops the previous
        ' table's clauses. Entry 0 never receives a clause.
        ReDim Preserve TypeOracleIndex(0)

        Try
            If cmbSrcTables.Text = "" Then
                Exit Sub
            End If
            If Left(cmbSrcTables.Text, 4) <> "MSys" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                'Open a recordset from the current database using the name selected above
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn

                ' Each row of all_indexes is one index, matched on table name only. A new clause
                ' starts whenever a row's index name differs from the previous row's.
                strSQL = "SELECT * FROM all_indexes" & " WHERE table_name = '" & Replace(cmbSrcTables.Text, "'", "''") & "';"
                Call StoreDebugInfo("SUB:  MakeIndexList_Oracle - SQL: ", strSQL, "", "", "", "")
                rs1.Open(strSQL)
                ' With no index rows, the else branch unchecks the index-creation box on the main
                ' form instead of building clauses.
                If rs1.RecordCount > 0 Then
                    With rs1
                        Do
                            'check for new index
                            If .Fields("Index_name").Value <> strIndexName Then
                                ' Before a new entry starts, the previous index's open clause is
                                ' closed by turning its trailing comma into ");". On the first
                                ' row, entry 0 is empty, so nothing is closed.
                                If Right(TypeOracleIndex(UBound(TypeOracleIndex)), 1) = "," Then
                                    'generate end
                                    TypeOracleIndex(UBound(TypeOracleIndex)) = Left(TypeOracleIndex(UBound(TypeOracleIndex)), Len(TypeOracleIndex(UBound(TypeOracleIndex))) - 1)
                                    TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & ");"
                                End If
                                ReDim Preserve TypeOracleIndex(UBound(TypeOracleIndex) + 1)
                            End If
                            ' rs2 is created again for every index row and released after MoveNext
                            ' below, so each pass reads its own column list.
                            rs2 = New ADODB.Recordset
                            rs2.ActiveConnection = cnn
                            ' The list is rebuilt for each row and its last character is cut off
                            ' after the loop, so the index must have at least one row in
                            ' ALL_IND_COLUMNS.
                            strIndexColumnList = String.Empty
                            If .Fields("Uniqueness").Value = "UNIQUE" Then
                                'unique or primary
                                If .Fields("Index_name").Value <> strIndexName Then
                                    'add new unique index
                                    TypeOracleIndex(UBound(TypeOracleIndex)) = "UNIQUE " & .Fields("Index_name").Value & " ("
                                End If
                                'get all rely columns
                                strSQL = "SELECT * FROM ALL_IND_COLUMNS" & " WHERE INDEX_NAME = '" & Replace(CStr(.Fields("Index_name").Value), "'", "''") & "';"
                                Call StoreDebugInfo("SUB:  MakeIndexList_Oracle - SQL: ", strSQL, "", "", "", "")
                                rs2.Open(strSQL)
                                Do
                                    If rs2.RecordCount > 0 Then
                                        ' Columns are joined in the order the rows arrive: a then
                                        ' b gives "a,b,", and the comma after b is removed after
                                        ' the loop.
                                        strIndexColumnList = strIndexColumnList & rs2.Fields("Column_name").Value & ","
                                        rs2.MoveNext()
                                        If rs2.EOF Then
                                            Exit Do
                                        End If
                                    End If
                                Loop While rs2.RecordCount > 0
                                strIndexColumnList = Left(strIndexColumnList, strIndexColumnList.Length - 1)
                                TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & strIndexColumnList
                                ' Only the index of the table's primary key constraint (type P) adds
                                ' the key; another unique index stays "UNIQUE X (a,b);".
                                Dim cmdKey As New ADODB.Command
                                cmdKey.ActiveConnection = cnn
                                ' The two ? markers are bound by position, so the Append order
                                ' below (owner, then name) must match their order in the text. A
                                ' returned row means this index backs the table's primary key.
                                cmdKey.CommandText = "SELECT constraint_name FROM ALL_CONSTRAINTS WHERE constraint_type = 'P' AND index_owner = ? AND index_name = ?"
                                cmdKey.Parameters.Append(cmdKey.CreateParameter("INDEX_OWNER", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 128, .Fields("Owner").Value))
                                cmdKey.Parameters.Append(cmdKey.CreateParameter("INDEX_NAME", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 128, .Fields("Index_name").Value))
                                ' This leaves the clause open. For a key index PK on ID, the text
                                ' goes from "UNIQUE PK (ID" to "UNIQUE PK (ID), ADD PRIMARY KEY
                                ' (ID"; later a comma is added and finally turned into ");".
                                If Not cmdKey.Execute().EOF Then TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & "), " & "ADD PRIMARY KEY (" & strIndexColumnList
                            Else
                                'no primary-key
                                If .Fields("Index_name").Value <> strIndexName Then
                                    'add new simple index
                                    TypeOracleIndex(UBound(TypeOracleIndex)) = "INDEX " & .Fields("Index_name").Value & " ("
                                End If
                                'get all rely columns
                                strSQL = "SELECT * FROM ALL_IND_COLUMNS" & " WHERE INDEX_NAME = '" & Replace(CStr(.Fields("Index_name").Value), "'", "''") & "';"
                                Call StoreDebugInfo("SUB:  MakeIndexList_Oracle - SQL: ", strSQL, "", "", "", "")
                                ' Columns are gathered the same way as in the unique branch. A
                                ' non-unique index never gets a primary key part.
                                rs2.Open(strSQL)
                                Do
                                    If rs2.RecordCount > 0 Then
                                        strIndexColumnList = strIndexColumnList & rs2.Fields("Column_name").Value & ","
                                        rs2.MoveNext()
                                        If rs2.EOF Then
                                            Exit Do
                                        End If
                                    End If
                                Loop While rs2.RecordCount > 0
                                strIndexColumnList = Left(strIndexColumnList, strIndexColumnList.Length - 1)
                                TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & strIndexColumnList
                            End If

                            'remember the old indexname for detecting new index
                            strIndexName = .Fields("Index_name").Value

                            'check if we have more fields in primary and unique indexes
                            If .Fields("Index_name").Value = strIndexName Then
                                ' strIndexName was set from this row just above, so this test
                                ' always holds and every entry ends with a comma here. That comma
                                ' is what the new-index step and the step after the loop look for
                                ' when closing a clause.
                                TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & ","
                            End If

                            'get data for next Index
                            rs1.MoveNext()
                            ' Releases rs2 after each index row so the next row opens a fresh
                            ' recordset.
                            If Not (rs2 Is Nothing) Then
                                If rs2.State = ADODB.ObjectStateEnum.adStateOpen Then rs2.Close()
                                rs2 = Nothing
                            End If
                            If rs1.EOF Then
                                Exit Do
                            End If
                        Loop
                        ' Closes the last index's clause, which no following row closed.
                        If Right(TypeOracleIndex(UBound(TypeOracleIndex)), 1) = "," Then
                            'generate end
                            TypeOracleIndex(UBound(TypeOracleIndex)) = Left(TypeOracleIndex(UBound(TypeOracleIndex)), Len(TypeOracleIndex(UBound(TypeOracleIndex))) - 1)
                            TypeOracleIndex(UBound(TypeOracleIndex)) = TypeOracleIndex(UBound(TypeOracleIndex)) & ");"
                        End If
                    End With
                Else
                    ' This routine also changes state on frmDBConverter, not just TypeOracleIndex.
                    frmDBConverter.chkCreateIndexMySQL.Checked = False
                End If

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                'clean up
                rs1.Close()
                rs1 = Nothing
            End If
        Catch ex As Exception
            Call StoreDebugInfo("SUB:  MakeIndexList_Oracle - Message   : ", ex.Message, "", "", "", "")
            ' Unlike MakeFieldList_Oracle, errors here are shown to the user when
            ' ShowErrorMsgboxes is set: first the message, then the stack trace.
            If ShowErrorMsgboxes Then MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            If ShowErrorMsgboxes Then MsgBox(ex.StackTrace, MsgBoxStyle.OkOnly)

            'clean up
            If Not (rs1 Is Nothing) Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If
            ' rs2 may still be open if the failure happened while reading an index's columns.
            If Not (rs2 Is Nothing) Then
                If rs2.State = ADODB.ObjectStateEnum.adStateOpen Then rs2.Close()
                rs2 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows all rows of the selected table in gridData and updates the record and column labels.
    ''' The column label is taken from lstSrcTable, so it reflects the last MakeFieldList_Oracle
    ''' run. Failures are logged with a localized message and shown only when ShowErrorMsgboxes is
    ''' set.
    ''' </summary>
    Public Sub LoadData_Oracle(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef lblRecordCount As System.Windows.Forms.Label, ByRef lblColumn As System.Windows.Forms.Label, ByRef gridData As System.Windows.Forms.DataGrid, ByRef FileName As Object, ByVal SchemaName As String)
        ' The language chosen on the main form selects the culture used for the logged messages.
        Dim cultureItem As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim rsGrid As Recordset
        Dim sTemp As String
        Dim bLoadDatagrid As Boolean
        'init vars
        rsGrid = New Recordset
        bLoadDatagrid = False

        Try
            ' The grid is cleared and unbound before the query runs, so a failure leaves it empty
            ' instead of showing the previous table.
            Call ClearDataGrid(gridData)
            gridData.DataSource = Nothing
            sTemp = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
            Call StoreDebugInfo("SUB:  LoadData_Oracle - SQL: ", sTemp, "", "", "", "")
            ' The Boolean result gates all label and grid updates; when it is False, nothing below
            ' is shown.
            bLoadDatagrid = RecordsetOpen(cnn, rsGrid, sTemp, 1, 0)
            ' In simulation mode, the query is also logged after the localized reading message.
            If SimulateConversion Then
                ' Msg: Lese Quelldaten
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", cultureItem.CultureInfo)
                Call StoreDebugInfo("SUB:  LoadData_Oracle - Message   : ", msg & sTemp, "", "", "", "")
            End If
            If bLoadDatagrid Then
                lblRecordCount.Text = CStr(rsGrid.RecordCount)
                lblColumn.Text = CStr(lstSrcTable.Items.Count)
                ' Selects the first column name so the list has a current item once data appears.
                If lstSrcTable.Items.Count > 0 Then lstSrcTable.SelectedIndex = 0
                ' The loop ends only once rsGrid is at EOF or BOF, so it depends on CountRow
                ' moving the cursor. Each pass builds a fresh DataTable with one String column per
                ' field and rebinds the grid to it.
                Do Until (rsGrid.EOF) Or (rsGrid.BOF)
                    Dim dts As System.Data.DataTable = New System.Data.DataTable
                    Dim i As Short
                    For i = 0 To rsGrid.Fields.Count - 1
                        dts.Columns.Add(New System.Data.DataColumn(rsGrid.Fields(i).Name, GetType(String)))
                    Next i
                    CountRow(rsGrid, dts)
                    gridData.DataSource = dts
                Loop
                'clean up
                rsGrid.Close()
                ' Shows only the last 20 characters of the file name. For
                ' "ABCDEFGHIJKLMNOPQRSTUVWXYZ", the caption is "...GHIJKLMNOPQRSTUVWXYZ".
                gridData.Text = "..." & Right(CStr(FileName), 20)
            End If
        Catch ex As Exception
            ' Msg: Fehler beim Lesen der Quelldaten.
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", cultureItem.CultureInfo)
            Call StoreDebugInfo("SUB:  LoadData_Oracle - Message   : ", msg, "", "", "", "")
            Call StoreDebugInfo("SUB:  LoadData_Oracle - Message   : ", ex.Message, "", "", "", "")
            If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Connects using DBName.Tag, then fills DBTables from the provider's table schema rowset.
    ''' Entry 0 stays empty, and each kept table is appended after it. Returns True on success and
    ''' False on any error, and the cursor is reset to the default either way.
    ''' </summary>
    Public Function GetDBTables_Oracle(ByRef cnn As ADODB.Connection, ByVal DBName As TextBox, ByRef DBTables() As String, ByVal DBUsername As String, ByVal AllTables As CheckBox, ByVal SchemaName As String) As Boolean
        Dim sTablename As String, sSchemaname As String

        Try
            ConnectDatabase(cnn, CStr(DBName.Tag))

            rs1 = cnn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
            ReDim Preserve DBTables(0)
            Do Until rs1.EOF Or rs1.BOF
                sTablename = CStr(rs1.Fields("TABLE_NAME").Value)
                sSchemaname = String.Empty
                ' TABLE_SCHEMA can be null from the provider. It is then treated as empty, which
                ' the filter below accepts.
                If Not IsDBNull(rs1.Fields("TABLE_SCHEMA").Value) Then
                    sSchemaname = CStr(rs1.Fields("TABLE_SCHEMA").Value)
                End If
                Call StoreDebugInfo("Function:  GetDBTables_Oracle - sTablename : ", sTablename, "", "", "", "")
                Call StoreDebugInfo("Function:  GetDBTables_Oracle - sSchemaname: ", sSchemaname, "", "", "", "")
                ' A table is kept when all tables are requested, when its schema equals the user
                ' name ignoring case (schema "APP" with user "app"), or when it has no schema.
                If AllTables.Checked Or sSchemaname.ToUpper = DBUsername.ToUpper Or sSchemaname = String.Empty Then
                    ReDim Preserve DBTables(UBound(DBTables) + 1)
                    DBTables(UBound(DBTables)) = sTablename
                End If
                rs1.MoveNext()
            Loop
            'clean up
            rs1.Close()

            Application.DoEvents()
            GetDBTables_Oracle = True
        Catch ex As Exception
            GetDBTables_Oracle = False

            'clean up
            If Not (rs1 Is Nothing) Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
                rs1 = Nothing
            End If

            Call StoreDebugInfo("SUB:  GetDBTables_Oracle - Message   : ", ex.Message, "", "", "", "")
            Debug.Print(ex.Message)
        Finally
            ' Runs on success and on failure alike.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Maps ADO type codes and this program's own codes to display names. 900 marks an auto-number
    ''' column and shows as "Long Integer", like adInteger. adVarChar and adVarWChar both show as
    ''' "Text". Any other code gives "Type Is Not Defined".
    ''' </summary>
    Public Function FieldTypeName_Oracle(ByRef FieldType As Short) As String
        Select Case FieldType
            Case DataTypeEnum.adVarChar
                FieldTypeName_Oracle = "Text"
            Case DataTypeEnum.adDBTimeStamp
                FieldTypeName_Oracle = "Date"
            Case DataTypeEnum.adUnsignedTinyInt
                FieldTypeName_Oracle = "Byte"
            Case DataTypeEnum.adSmallInt
                FieldTypeName_Oracle = "Integer"
            Case DataTypeEnum.adInteger, 900
                FieldTypeName_Oracle = "Long Integer"
            Case DataTypeEnum.adSingle
                FieldTypeName_Oracle = "Single"
            Case DataTypeEnum.adDouble
                FieldTypeName_Oracle = "Double"
            Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
                FieldTypeName_Oracle = "Big Integer"
            Case DataTypeEnum.adGUID
                FieldTypeName_Oracle = "Replication ID"
            Case DataTypeEnum.adNumeric
                FieldTypeName_Oracle = "Decimal"
            Case DataTypeEnum.adVarWChar
                FieldTypeName_Oracle = "Text"
            Case DataTypeEnum.adLongVarWChar
                FieldTypeName_Oracle = "Memo"
            Case DataTypeEnum.adDate
                FieldTypeName_Oracle = "Date/Time"
            Case DataTypeEnum.adCurrency
                FieldTypeName_Oracle = "Currency"
            Case DataTypeEnum.adBoolean
                FieldTypeName_Oracle = "Yes/No"
            Case DataTypeEnum.adLongVarBinary
                FieldTypeName_Oracle = "OLE Object"
                '*** special types ***
            Case 121
                ' These five codes are set only by the date classification in
                ' MakeFieldList_Oracle, which stores them with length 0.
                FieldTypeName_Oracle = "Short Date"
            Case 122
                FieldTypeName_Oracle = "General Date"
            Case 123
                FieldTypeName_Oracle = "Long Time"
            Case 124
                FieldTypeName_Oracle = "Long Date"
            Case 125
                FieldTypeName_Oracle = "Short Time"
            Case Else
                FieldTypeName_Oracle = "Type Is Not Defined"
        End Select
    End Function

    ''' <summary>
    ''' Returns True when the connected user's USER_TAB_IDENTITY_COLS view lists the given column of
    ''' the given table, which marks it as an identity column. Quotes in the names are doubled, so a
    ''' table A'B is queried as 'A''B'. A failed query is logged and returns False.
    ''' </summary>
    Public Function Check4AutoNumberColType_Oracle(ByRef cnn As ADODB.Connection, ByRef TableName As String, ByRef FieldName As String) As Boolean
        Dim sTemp As String
        Dim rs As ADODB.Recordset
        Dim fld1 As ADODB.Field

        Try
            ' Set first so every path that leaves without a match, including the Catch, returns
            ' False.
            Check4AutoNumberColType_Oracle = False
            sTemp = String.Format("SELECT * FROM USER_TAB_IDENTITY_COLS WHERE TABLE_NAME='{0}' AND COLUMN_NAME='{1}';", Replace(TableName, "'", "''"), Replace(FieldName, "'", "''"))
            Call StoreDebugInfo("SUB:  Check4AutoNumberColType_Oracle - SQL: ", sTemp, "", "", "", "")
            rs = cnn.Execute(sTemp)
            ' Any returned row counts as a match. The loop returns on its first field, after
            ' writing that field's value to the console.
            If Not rs.EOF Then
                With rs
                    For Each fld1 In .Fields
                        Console.WriteLine(fld1.Value)
                        Check4AutoNumberColType_Oracle = True
                        Exit Function
                    Next fld1
                End With
            End If
        Catch ex As Exception
            Call StoreDebugInfo("Function:  Check4AutoNumberColType_Oracle - Message: ", ex.Message, "", "", "", "")
        End Try
    End Function

End Module
