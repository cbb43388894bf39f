' Reads an Access database's table list, column types, indexes and data through ADO and OleDb, and
' fills WinForms controls and module-level arrays with the results. GetDBTables_Access lists the
' user tables. MakeFieldList_Access fills the field list box and per-column type arrays, calling
' Check4AutoNumberColType_Access to mark AutoNumber columns. MakeIndexList_Access uses
' DetermineIndexArrays to build index clause strings in TypeAccessIndex. LoadData_Access shows the
' rows in a grid, and FieldTypeName_Access turns the stored type codes, including the extra codes
' 121–125 and 900 set here, into display names. Each array is first cut back to one element and
' then grown by one per item, so real entries start at index 1.
Imports ADODB
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Globalization
Imports valdaFen.mdlMainSubs

Module mdlAcces
    'Declare Variables for ADO
    Public cnn As ADODB.Connection
    ''' <summary>
    ''' Shared by GetDBTables_Access and MakeFieldList_Access; each closes it on error, and
    ''' MakeFieldList_Access also sets it to Nothing after a normal run, so it must not be expected
    ''' to stay open between calls.
    ''' </summary>
    Public rs1 As ADODB.Recordset
    'Declare Variables for Database 1
    Public DB1Tables() As String

    ''' <summary>
    ''' TypeAccess, TypeAccessNullable and TypeAccessLength are grown in step, one slot per column,
    ''' so list box item k lines up with array slot k+1.
    ''' </summary>
    Public TypeAccess() As String
    Public TypeAccessNullable() As String
    Public TypeAccessLength() As Integer
    ''' <summary>
    ''' Holds one index clause per index of the selected table, filled by MakeIndexList_Access from
    ''' slot 1 on.
    ''' </summary>
    Public TypeAccessIndex() As String

    ''' <summary>
    ''' Connects with the path kept in DBName.Tag, then appends each qualifying table name to
    ''' DBTables after the kept slot 0. Returns True when the scan finishes, or False if anything
    ''' throws.
    ''' </summary>
    Public Function GetDBTables_Access(ByRef cnn As ADODB.Connection, ByVal DBName As TextBox, ByRef FileName As Object, ByRef DBTables() As String, ByVal DBUsername As String, ByVal AllTables As System.Windows.Forms.CheckBox, ByVal SchemaName As String) As Boolean
        Try
            Dim sTablename As String = ""
            Dim sSchemaname As String = ""
            ConnectDatabase(cnn, DBName.Tag)

            ' The fourth restriction value filters the schema rowset by table type, so views and
            ' other object types are not returned.
            rs1 = cnn.OpenSchema(SchemaEnum.adSchemaTables, New Object() {Nothing, Nothing, Nothing, "Table"})

            ' Cuts the caller's array back to one element, so names from an earlier call are
            ' dropped.
            ReDim Preserve DBTables(0)
            ' On an empty rowset EOF and BOF are both True, so the loop body never runs and only
            ' slot 0 remains.
            Do While Not rs1.EOF And Not rs1.BOF
                sTablename = rs1.Fields.Item("TABLE_NAME").Value
                ' Names starting with "MSys" are the Access system tables and are always skipped.
                If Left(sTablename, 4) <> "MSys" Then
                    sSchemaname = String.Empty
                    If Not IsDBNull(rs1.Fields.Item("TABLE_SCHEMA").Value) Then
                        sSchemaname = rs1.Fields.Item("TABLE_SCHEMA").Value
                    End If
                    StoreDebugInfo("Function:  GetDBTables_Access - sTablename : ", sTablename)
                    StoreDebugInfo("Function:  GetDBTables_Access - sSchemaname: ", sSchemaname)

                    ' A table is kept when all tables are requested, when its schema matches the
                    ' user name ignoring case, or when it has no schema at all. For example,
                    ' schema "admin" with user "ADMIN" passes.
                    If AllTables.Checked = True Or sSchemaname.ToUpper = DBUsername.ToUpper Or sSchemaname = String.Empty Then
                        ReDim Preserve DBTables(UBound(DBTables) + 1)
                        DBTables(UBound(DBTables)) = sTablename
                    End If
                End If
                rs1.MoveNext()
            Loop
            rs1.Close()
            ' Lets the form handle pending messages after the schema scan.
            Application.DoEvents()
            GetDBTables_Access = True

        Catch ex As Exception
            ' The error is only logged, so the caller must check the returned False; DBTables may
            ' still hold names added before the failure.
            GetDBTables_Access = False
            If Not IsNothing(rs1) Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If

            Debug.Print(ex.Message)
            StoreDebugInfo("Function:  GetDBTables_Access - Message   : ", ex.Message)
        Finally
            ' Runs on both paths, so the cursor is reset whether or not the scan succeeded.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Opens the selected table with SELECT * and takes each field from the recordset. It adds the
    ''' name to lstSrcTable and stores a type code and length in the ByRef arrays. Those parameters
    ''' hide the module fields of the same names, so only the arrays the caller passes are filled.
    ''' Date columns are refined by looking at stored values, and other columns are checked for
    ''' AutoNumber.
    ''' </summary>
    Public Sub MakeFieldList_Access(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef FileName As Object, ByRef TypeAccess() As String, ByRef TypeAccessLength() As Integer, ByRef TypeAccessNullable() As String, ByVal SchemaName As String)
        Try
            Dim sFieldname As String
            Dim SQL As String
            Dim fld As ADODB.Field
            Dim i As Integer
            Dim found As Boolean

            ' With no table selected, nothing is cleared and the arrays keep their earlier
            ' contents.
            If cmbSrcTables.Text = "" Then Exit Sub

            ' The combo holds bracketed names here, so "[MSys" marks a system table, which is left
            ' alone.
            If Left(cmbSrcTables.Text, 5) <> "[MSys" Then
                Cursor.Current = Cursors.WaitCursor
                ' Removing items from the end keeps the remaining indices valid during the loop.
                For i = lstSrcTable.Items.Count - 1 To 0 Step -1
                    lstSrcTable.Items.RemoveAt(i)
                Next i
                rs1 = New ADODB.Recordset
                rs1.ActiveConnection = cnn
                SQL = "SELECT * FROM " & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
                rs1.Open(SQL)
                StoreDebugInfo("SUB:  MakeFieldList_Access - SQL: ", SQL)
                ' All three arrays are cut back to one element first, so each call restarts them
                ' at slot 1.
                ReDim Preserve TypeAccess(0)
                ReDim Preserve TypeAccessLength(0)
                ReDim Preserve TypeAccessNullable(0)
                'Make a list of the fields
                For Each fld In rs1.Fields
                    sFieldname = fld.Name
                    lstSrcTable.Items.Add(fld.Name)
                    ReDim Preserve TypeAccess(UBound(TypeAccess) + 1)
                    ReDim Preserve TypeAccessLength(UBound(TypeAccessLength) + 1)
                    ReDim Preserve TypeAccessNullable(UBound(TypeAccessNullable) + 1)
                    ' A Date/Time column gets one of the codes 121–125 when a stored value matches
                    ' one of the date display formats. Otherwise it gets its ADO type.
                    If fld.Type = DataTypeEnum.adDate Then
                        ' An empty table gives no value to test, so the plain ADO type and defined
                        ' size are stored.
                        If rs1.EOF Then
                            TypeAccess(UBound(TypeAccess)) = fld.Type
                            TypeAccessLength(UBound(TypeAccessLength)) = fld.DefinedSize
                        Else
                            found = False
                            ' Each date column rescans from the first record, because an earlier
                            ' column's scan may have left the cursor elsewhere.
                            rs1.MoveFirst()
                            ' If RecordCount is zero or less, the body never runs, found stays
                            ' False, and the AutoNumber check below decides the code.
                            For i = 1 To rs1.RecordCount
                                If rs1.EOF Then Exit For
                                ' Null values are skipped. Only the first non-null value decides
                                ' the code, because every branch below ends the loop.
                                If IsDBNull(fld.Value) Then
                                    rs1.MoveNext()
                                Else
                                    ' Formats are tried in this order: long time (123), general
                                    ' date (122), short date (121), long date (124), then short
                                    ' time (125), and the first match wins. The comparison is
                                    ' against the value's own text form in the current culture, so
                                    ' the same data can yield different codes on machines with
                                    ' other regional settings.
                                    If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.LongTime) = rs1.Fields(sFieldname).Value Then 'Long Time
                                        TypeAccess(UBound(TypeAccess)) = 123
                                        TypeAccessLength(UBound(TypeAccessLength)) = 0
                                        found = True
                                        Exit For
                                    End If
                                    If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.GeneralDate) = rs1.Fields(sFieldname).Value Then 'General Date
                                        TypeAccess(UBound(TypeAccess)) = 122
                                        TypeAccessLength(UBound(TypeAccessLength)) = 0
                                        found = True
                                        Exit For
                                    End If
                                    If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.ShortDate) = rs1.Fields(sFieldname).Value Then
                                        TypeAccess(UBound(TypeAccess)) = 121
                                        TypeAccessLength(UBound(TypeAccessLength)) = 0
                                        found = True
                                        Exit For
                                    End If
                                    If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.LongDate) = rs1.Fields(sFieldname).Value Then 'Long Date
                                        TypeAccess(UBound(TypeAccess)) = 124
                                        TypeAccessLength(UBound(TypeAccessLength)) = 0
                                        found = True
                                        Exit For
                                    End If
                                    If FormatDateTime(CDate(rs1.Fields(sFieldname).Value), DateFormat.ShortTime) = rs1.Fields(sFieldname).Value Then 'Short Time
                                        TypeAccess(UBound(TypeAccess)) = 125
                                        TypeAccessLength(UBound(TypeAccessLength)) = 0
                                        found = True
                                        Exit For
                                    Else
                                        ' When no format matches, the first non-null value still
                                        ' ends the scan, and the column keeps its ADO type and
                                        ' defined size.
                                        TypeAccess(UBound(TypeAccess)) = fld.Type
                                        TypeAccessLength(UBound(TypeAccessLength)) = fld.DefinedSize
                                        found = True
                                        Exit For
                                    End If
                                End If
                            Next i
                        End If
                        ' This is reached when the table is empty or every value was null. The
                        ' AutoNumber check then runs as for non-date columns.
                        If Not found Then
                            If Check4AutoNumberColType_Access(cnn, cmbSrcTables.Text, sFieldname) Then
                                TypeAccess(UBound(TypeAccess)) = "900" 'AutoNumber
                            Else
                                TypeAccess(UBound(TypeAccess)) = fld.Type
                            End If
                            TypeAccessLength(UBound(TypeAccessLength)) = fld.DefinedSize
                        End If
                    Else
                        ' Opens a separate connection per column to read the schema. A True result
                        ' stores the code 900, which FieldTypeName_Access shows as "Long Integer".
                        If Check4AutoNumberColType_Access(cnn, cmbSrcTables.Text, sFieldname) Then
                            TypeAccess(UBound(TypeAccess)) = "900" 'AutoNumber
                        Else
                            TypeAccess(UBound(TypeAccess)) = fld.Type
                        End If
                        TypeAccessLength(UBound(TypeAccessLength)) = fld.DefinedSize
                    End If
                Next
                Cursor.Current = Cursors.Arrow
                rs1.Close()
                rs1 = Nothing
            End If
        Catch ex As Exception
            StoreDebugInfo("SUB:  MakeFieldList_Access - Message   : ", ex.Message)
            If Not IsNothing(rs1) Then
                If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rs1.Close()
                End If
                rs1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the file's connection string by putting txtSrcDBName.Text into the {0} slot of
    ''' DatabaseProvider, then reads the OleDb index rowset for all tables. For each index of the
    ''' selected table it appends one clause to the module array TypeAccessIndex. Primary keys
    ''' become "UNIQUE name (cols), ADD PRIMARY KEY (cols);" and all other indexes become "INDEX
    ''' name (cols);".
    ''' </summary>
    Public Sub MakeIndexList_Access(ByRef cnn As ADODB.Connection, ByVal DatabaseProvider As String, ByVal cmbSrcDBtype As System.Windows.Forms.ComboBox, ByVal txtSrcDBName As System.Windows.Forms.TextBox, ByVal cmbSrcTables As System.Windows.Forms.ComboBox, ByRef FileName As Object)
        Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim TableNameSrc As String
        Dim IndexName As String
        Dim ColumnName As String
        Dim Unique As Boolean
        Dim PrimKey As Boolean
        Dim i As Short
        Dim IdxName As String = String.Empty

        ' Cut back to one element, so each call restarts the list at slot 1.
        ReDim Preserve TypeAccessIndex(0)

        Dim oleDbCnn As OleDbConnection
        Dim Provider2Use As String = String.Format(DatabaseProvider, txtSrcDBName.Text)

        oleDbCnn = New OleDbConnection(Provider2Use)

        Using oleDbCnn
            Try

                Dim schemaTable As DataTable

                oleDbCnn.Open()
                ' No restrictions are passed, so rows for every table come back. Filtering by the
                ' selected table is done in code.
                schemaTable = oleDbCnn.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, Nothing)

                'Now we need to determine what columns are part of the primary key, as opposed to just a unique index
                'Do this by getting the list of primary key columns and store them in the next two arrays
                Dim colcntPrimIdx As Integer = -1, colcntIdx As Integer = -1
                ' The counters start at -1 and the arrays have one empty slot, so a table without
                ' indexes leaves both counters at -1 and the column loops below do not run.
                Dim PrimIndexName() As String = New String(0) {}, IdxIndexName() As String = New String(0) {}
                Dim PrimColumnName() As String = New String(0) {}, IdxColumnName() As String = New String(0) {}
                DetermineIndexArrays(colcntPrimIdx, colcntIdx, PrimIndexName, IdxIndexName, PrimColumnName, IdxColumnName, schemaTable, cmbSrcTables.Text)

                'This adds primary key and unique indexes
                For Each row As DataRow In schemaTable.Rows
                    TableNameSrc = row("TABLE_NAME")
                    IndexName = row("INDEX_NAME")
                    ColumnName = row("COLUMN_NAME")
                    PrimKey = CType(row("PRIMARY_KEY"), Boolean)
                    Unique = CType(row("UNIQUE"), Boolean)

                    ' IdxName only skips a row whose index name equals the one just handled. An
                    ' index becomes a single entry only when its column rows come one after
                    ' another in the rowset.
                    If TableNameSrc = cmbSrcTables.Text And IdxName <> IndexName Then
                        ReDim Preserve TypeAccessIndex(UBound(TypeAccessIndex) + 1)
                        IdxName = IndexName
                        If PrimKey = True Then
                            ' Every primary-key column of the table is used, whatever IndexName
                            ' is. Columns A and B in index PK give "UNIQUE PK (A,B), ADD PRIMARY
                            ' KEY (A,B);".
                            TypeAccessIndex(UBound(TypeAccessIndex)) = "UNIQUE " & IndexName & " "
                            Debug.WriteLine("consists of the following columns:")
                            Dim PrimColumnList As String = String.Empty
                            For i = 0 To colcntPrimIdx
                                PrimColumnList = PrimColumnList & PrimColumnName(i)
                                'Check if this is the last column in the list. If not then add a ", "
                                If i < colcntPrimIdx Then
                                    PrimColumnList = PrimColumnList & ","
                                End If
                            Next
                            ' Because PrimColumnList holds every primary-key column of the table,
                            ' an index that is also the primary key lists all those columns, not
                            ' just its own.
                            TypeAccessIndex(UBound(TypeAccessIndex)) = TypeAccessIndex(UBound(TypeAccessIndex)) & "(" & PrimColumnList & "), ADD PRIMARY KEY (" & PrimColumnList
                            If Right(TypeAccessIndex(UBound(TypeAccessIndex)), 1) = "," Then
                                TypeAccessIndex(UBound(TypeAccessIndex)) = Left(TypeAccessIndex(UBound(TypeAccessIndex)), TypeAccessIndex(UBound(TypeAccessIndex)).Length - 1)
                            End If

                            TypeAccessIndex(UBound(TypeAccessIndex)) = TypeAccessIndex(UBound(TypeAccessIndex)) & ");"
                            TypeAccessIndex(UBound(TypeAccessIndex)) = Replace(TypeAccessIndex(UBound(TypeAccessIndex)), "));", ");")
                        Else
                            ' Every non-primary index, unique or not, is written as INDEX. Only
                            ' columns whose index name matches are added. Example: IX on C and D
                            ' gives "INDEX IX (C,D,". The comma is trimmed and ");" is added,
                            ' which yields "INDEX IX (C,D);".
                            TypeAccessIndex(UBound(TypeAccessIndex)) = "INDEX " & IndexName & " ("
                            Debug.WriteLine("consists of the following columns:")
                            For i = 0 To colcntIdx
                                If IdxIndexName(i) = IndexName Then
                                    TypeAccessIndex(UBound(TypeAccessIndex)) = TypeAccessIndex(UBound(TypeAccessIndex)) & IdxColumnName(i)
                                    'Check if this is the last column in the list. If not then add a ", "
                                    If i < colcntIdx Then
                                        TypeAccessIndex(UBound(TypeAccessIndex)) = TypeAccessIndex(UBound(TypeAccessIndex)) & ","
                                    End If
                                End If
                            Next
                            If Right(TypeAccessIndex(UBound(TypeAccessIndex)), 1) = "," Then
                                TypeAccessIndex(UBound(TypeAccessIndex)) = Left(TypeAccessIndex(UBound(TypeAccessIndex)), TypeAccessIndex(UBound(TypeAccessIndex)).Length - 1)
                            End If

                            TypeAccessIndex(UBound(TypeAccessIndex)) = TypeAccessIndex(UBound(TypeAccessIndex)) & ");"
                            ' Folds a doubled closing parenthesis before the terminator into a
                            ' single one.
                            TypeAccessIndex(UBound(TypeAccessIndex)) = Replace(TypeAccessIndex(UBound(TypeAccessIndex)), "));", ");")
                        End If
                    End If
                Next

            Catch ex As Exception
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message25", oFormLanguage.CultureInfo) 'Error when retrieving Index Information
                StoreDebugInfo("SUB:  MakeIndexList_Access - Message   : ", msg)
                StoreDebugInfo("SUB:  MakeIndexList_Access - Message   : ", ex.Message)
                ' The message text comes from the language chosen in cmbLanguage. It is always
                ' logged, but shown in a box only when ShowErrorMsgboxes is True.
                If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
            Finally
                ' Close runs before Using disposes the connection, so the file is released whether
                ' or not reading failed.
                oleDbCnn.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sorts the index rows of TableNameSrc into two pairs of parallel arrays, primary-key rows and
    ''' all other rows, each row giving an index name and a column name. The counters are ByRef and
    ''' end on the last filled slot, so callers must start them at -1 for the first entry to land at
    ''' 0.
    ''' </summary>
    Public Sub DetermineIndexArrays(ByRef ColCntPrimIdx As Integer, ByRef ColCntIdx As Integer, ByRef ArrayPrimIdx() As String, ByRef ArrayIdx() As String, ByRef ArrayPrimCol() As String, ByRef ArrayCol() As String, ByVal schemaTable As DataTable, ByVal TableNameSrc As String)
        Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim TableName As String
        Dim IndexName As String
        Dim ColumnName As String
        Dim Unique As Boolean
        Dim PrimKey As Boolean

        Try
            For Each row As DataRow In schemaTable.Rows
                TableName = row("TABLE_NAME")
                IndexName = row("INDEX_NAME")
                ColumnName = row("COLUMN_NAME")
                PrimKey = CType(row("PRIMARY_KEY"), Boolean)
                Unique = CType(row("UNIQUE"), Boolean)

                ' The table name match is an exact string compare, so the name passed must be
                ' spelled as it is stored in the rowset.
                If TableName = TableNameSrc Then
                    If PrimKey = True Then
                        ' Each primary-key row adds one entry. For example, a key on A and B
                        ' leaves ColCntPrimIdx at 1, with A in slot 0 and B in slot 1.
                        ColCntPrimIdx += 1
                        ReDim Preserve ArrayPrimIdx(ColCntPrimIdx)
                        ReDim Preserve ArrayPrimCol(ColCntPrimIdx)

                        ArrayPrimIdx(ColCntPrimIdx) = IndexName
                        ArrayPrimCol(ColCntPrimIdx) = ColumnName
                    Else
                        ColCntIdx += 1
                        ReDim Preserve ArrayIdx(ColCntIdx)
                        ReDim Preserve ArrayCol(ColCntIdx)

                        ArrayIdx(ColCntIdx) = IndexName
                        ArrayCol(ColCntIdx) = ColumnName
                    End If
                End If
            Next
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message25", oFormLanguage.CultureInfo) 'Error when retrieving Index Information
            StoreDebugInfo("SUB:  DetermineIndexArrays - Message   : ", msg)
            StoreDebugInfo("SUB:  DetermineIndexArrays - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid, opens the selected table, and shows its record count and column count in
    ''' the labels. It then lets CountRow put the rows into a DataTable of string columns that is
    ''' bound to the grid. A caption ending in the file name is set last.
    ''' </summary>
    Public Sub LoadData_Access(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As ComboBox, ByVal cmbSrcTables As ComboBox, ByVal lstSrcTable As ListBox, ByRef lblRecordCount As Label, ByRef lblColumn As Label, ByRef gridData As DataGrid, ByRef FileName As Object, ByVal SchemaName As String)
        Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim SQL As String
        ' This local recordset hides the module-level rs1, so the shared one is not touched here.
        Dim rs1 As New ADODB.Recordset
        Dim Opened As Boolean = False
        Try
            ClearDataGrid(gridData)
            gridData.DataSource = Nothing
            SQL = "SELECT * FROM " & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
            StoreDebugInfo("SUB:  LoadData_Access - SQL: ", SQL)
            Opened = RecordsetOpen(cnn, rs1, SQL, 1, 0)
            If SimulateConversion = True Then
                msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", oFormLanguage.CultureInfo) 'Generating Data information for: 
                StoreDebugInfo("SUB:  LoadData_Access - Message   : ", msg & SQL)
            End If
            If Opened = True Then
                lblRecordCount.Text = rs1.RecordCount
                ' The column count is taken from lstSrcTable, so it matches this table only after
                ' MakeFieldList_Access has filled the list for it.
                lblColumn.Text = lstSrcTable.Items.Count
                If lstSrcTable.Items.Count > 0 Then
                    lstSrcTable.SelectedIndex = 0
                End If
                ' Nothing inside the loop moves rs1 except CountRow, so the loop ends only once
                ' CountRow leaves the recordset at EOF.
                Do While Not rs1.EOF And Not rs1.BOF
                    '=== Adding .net code to show OLD data types ===================================
                    Dim dt As DataTable = New DataTable()
                    Dim column As Short
                    For column = 0 To rs1.Fields.Count - 1
                        dt.Columns.Add(New DataColumn(rs1.Fields(column).Name, GetType(System.String)))
                    Next
                    CountRow(rs1, dt)
                    gridData.DataSource = dt
                    '=== Adding .net code to show OLD data types ===================================
                Loop
                rs1.Close()
                ' Shows at most the last 20 characters of the file name after "...". For example,
                ' a 30-character path shows "..." followed by its final 20 characters.
                gridData.Text = "..." & Right(CType(FileName, String), 20)
            End If
        Catch ex As Exception
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", oFormLanguage.CultureInfo) 'Error when opening the data
            StoreDebugInfo("SUB:  LoadData_Access - Message   : ", msg)
            StoreDebugInfo("SUB:  LoadData_Access - Message   : ", ex.Message)
            If ShowErrorMsgboxes = True Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the codes stored by MakeFieldList_Access to Access type names. These are the standard
    ''' ADO type codes plus the codes set here: 900 for AutoNumber and 121–125 for date display
    ''' formats. Any other code returns "Type Is Not Defined".
    ''' </summary>
    Public Function FieldTypeName_Access(ByRef FieldType As Short) As String
        Select Case FieldType
            Case DataTypeEnum.adUnsignedTinyInt : Return "Byte"                 'https://docs.microsoft.com/en-us/sql/connect/oledb/data-type-mappings-for-ado-recordsets-to-microsoft-access
            Case DataTypeEnum.adSmallInt : Return "Integer"
            ' 900 is the AutoNumber code stored by MakeFieldList_Access, shown under the same name
            ' as a plain long integer.
            Case DataTypeEnum.adInteger, 900 : Return "Long Integer"
            Case DataTypeEnum.adSingle : Return "Single"
            Case DataTypeEnum.adDouble : Return "Double"
            Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt : Return "Big Integer"
            Case DataTypeEnum.adGUID : Return "Replication ID"
            Case DataTypeEnum.adNumeric : Return "Decimal"
            Case DataTypeEnum.adVarWChar : Return "Text"
            Case DataTypeEnum.adLongVarWChar : Return "Memo"
            Case DataTypeEnum.adDate : Return "Date/Time"
            Case DataTypeEnum.adCurrency : Return "Currency"
            Case DataTypeEnum.adBoolean : Return "Yes/No"
            Case DataTypeEnum.adLongVarBinary : Return "OLE Object"

            ' These five codes are set only by the date format check in MakeFieldList_Access, and
            ' a stored length of 0 goes with each.
            Case 121 : Return "Short Date"          'DateTime fields create strange Type Numbers...
            Case 122 : Return "General Date"        'DateTime fields create strange Type Numbers...
            Case 123 : Return "Long Time"           'DateTime fields create strange Type Numbers...
            Case 124 : Return "Long Date"           'DateTime fields create strange Type Numbers...
            Case 125 : Return "Short Time"          'DateTime fields create strange Type Numbers...
            Case Else : Return "Type Is Not Defined"
        End Select
    End Function

    ''' <summary>
    ''' Reports whether FieldName is an auto-increment column of TableName. It rebuilds a shorter
    ''' connection string from cnn and reads only the table's column schema. It returns False when
    ''' no column matches and also when anything throws, because the error is only logged.
    ''' </summary>
    Public Function Check4AutoNumberColType_Access(ByRef cnn As ADODB.Connection, ByRef TableName As String, ByRef FieldName As String) As Boolean
        Dim RetVal As Boolean
        Try
            Dim conStr As String = cnn.ConnectionString
            ' Keeps the text before ";User ID=" plus the "Data Source=...;" segment. For example,
            ' "Provider=P;User ID=u;Data Source=f.mdb;Mode=3" becomes "Provider=P;Data
            ' Source=f.mdb;".
            Dim StartStr As String = Left(conStr, InStr(conStr, ";User ID="))
            conStr = Mid(conStr, InStr(conStr, "Data Source="))
            conStr = Left(conStr, InStr(conStr, ";"))
            conStr = StartStr & conStr

            ' Create a connection using OleDbConnection
            Using conn As New OleDb.OleDbConnection(conStr)
                conn.Open()
                ' Read schema for a specific table
                Dim tableSchema As DataTable
                ' Doubling any "]" keeps the table name inside one bracketed identifier, and
                ' "WHERE 1=0" returns no rows, so only the column layout is read.
                Dim sql As String = $"SELECT * FROM [{Replace(TableName, "]", "]]")}] WHERE 1=0"
                StoreDebugInfo("FUNCTION:  Check4AutoNumberColType - SQL: ", sql)

                Dim da As New OleDb.OleDbDataAdapter(sql, conn)

                tableSchema = New DataTable()
                ' SchemaType.Source keeps the provider's column settings, which is where the
                ' AutoIncrement flag comes from.
                da.FillSchema(tableSchema, SchemaType.Source)

                ' Check each column for AutoIncrement
                For Each column As DataColumn In tableSchema.Columns
                    Console.WriteLine($"Column: {column.ColumnName}")
                    Console.WriteLine($"  DataType: {column.DataType}")
                    Console.WriteLine($"  AutoIncrement: {column.AutoIncrement}")

                    ' Both conditions are needed: only the named column counts, and only when it
                    ' is auto-increment.
                    If column.AutoIncrement = True And column.ColumnName = FieldName Then
                        Console.WriteLine("  --> This column is AUTOINCREMENT (AutoNumber in Access).")
                        RetVal = True
                        Exit For
                    End If
                Next
            End Using

        Catch ex As Exception
            StoreDebugInfo("Function:  Check4AutoNumberColType_Access - Message: ", ex.Message)

        End Try
        ' RetVal starts as False, so every path that does not find a match returns False.
        Return RetVal
    End Function


End Module
