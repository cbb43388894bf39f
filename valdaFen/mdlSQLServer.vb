' Reads table lists, column lists, column types, index definitions and table data from a SQL
' Server source through ADO, and switches identity inserts on and off for target tables. Column
' types collected by MakeFieldList_SQLServer go into parallel arrays whose slots from index 1
' onward follow the field order shown in the list box. Date columns may get this module's codes
' 121 to 125 and identity columns code 900, which FieldTypeName_SQLServer turns into display
' names. MakeIndexList_SQLServer builds one index clause per array slot from sp_helpindex output.
' The shared recordset rs1 is opened, closed and cleared inside each method, including in its
' Catch block.
Imports System.Data.SqlClient
Imports System.Globalization
Imports ADODB

Module mdlSQLServer
  ''' <summary>
  ''' Module-wide SQL Server connection settings; the autonumber check below takes its settings from
  ''' the form's text boxes instead.
  ''' </summary>
  Public DBNameSQLServer As String
  Public ServerSQLServer As String
  Public UserNameSQLServer As String
  Public PasswordSQLServer As String
  Private rs As Recordset

  ''' <summary>
  ''' Parallel per-column arrays: slot 0 is left empty and slot n describes the nth field listed in
  ''' lstSrcTable. MakeFieldList_SQLServer fills whichever arrays its caller passes by reference,
  ''' because its parameters of the same names hide these fields.
  ''' </summary>
  Public TypeSQLServer() As String
  Public TypeSQLServerNullable() As String
  Public TypeSQLServerLength() As Integer
  ''' <summary>
  ''' One index clause per slot from slot 1 on, built by MakeIndexList_SQLServer, for example "INDEX
  ''' IX_c (c);".
  ''' </summary>
  Public TypeSQLServerIndex() As String

  '****************************************
  'Make a Field List for SQL Server
  Public Sub MakeFieldList_SQLServer(ByRef cnn As Connection,
                                     ByVal SrcDBtype As ComboBox,
                                     ByVal cmbSrcTables As ComboBox,
                                     ByVal lstSrcTable As ListBox,
                                     ByRef TypeSQLServer() As String,
                                     ByRef TypeSQLServerLength() As Integer,
                                     ByRef TypeSQLServerNullable() As String,
                                     ByVal SchemaName As String)
    Dim fieldname As String
    Dim sqlstring As String
    Dim Checktype As Boolean

    Try
      ' An empty table choice leaves the list box and the arrays exactly as they were.
      If cmbSrcTables.Text = "" Then Exit Sub
      ' Tables whose names begin with "trace_" are skipped entirely, so the list and the type
      ' arrays keep their previous content.
      If Left(cmbSrcTables.Text, 6) <> "trace_" Then
        Cursor.Current = Cursors.WaitCursor

        'Clear SrcList
        Dim u As Int16
        ' Removing from the last item down keeps the indexes of the items not yet removed valid.
        For u = lstSrcTable.Items.Count - 1 To 0 Step -1
          If u >= 0 Then lstSrcTable.Items.RemoveAt(u)
        Next

        'Open Source Table for Fieldnames
        rs1 = New Recordset
        rs1.ActiveConnection = cnn
        ' All rows are read, not just the schema, because date columns are classified from their
        ' stored values below.
        sqlstring = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
        StoreDebugInfo("SUB:  " & "MakeFieldList_SQLServer - SQL: ", sqlstring, "", "", "", "")
        rs1.Open(sqlstring)

        ' Truncating to one element resets the arrays for a new table while keeping slot 0 as the
        ' unused first entry, so after each field UBound equals that field's position in the list.
        ReDim Preserve TypeSQLServer(0)
        ReDim Preserve TypeSQLServerLength(0)
        ReDim Preserve TypeSQLServerNullable(0)
        For Each rd As ADODB.Field In rs1.Fields
          fieldname = rd.Name
          lstSrcTable.Items.Add(rd.Name)

          ' All three arrays grow together on every field, so the same index addresses the same
          ' column in each.
          ReDim Preserve TypeSQLServer(UBound(TypeSQLServer) + 1)
          ReDim Preserve TypeSQLServerLength(UBound(TypeSQLServerLength) + 1)
          ReDim Preserve TypeSQLServerNullable(UBound(TypeSQLServerNullable) + 1)
          ' Date columns get a finer date/time code taken from the first
          ' non-null value.
          If rd.Type = DataTypeEnum.adDate Then
            'Diese DBWerte werden als Datumsfelder exportiert
            If rs1.EOF Then
              ' Without a current row there is no value to inspect, so the column keeps its ADO
              ' type and defined size.
              TypeSQLServer(UBound(TypeSQLServer)) = rd.Type
              TypeSQLServerLength(UBound(TypeSQLServerLength)) = rd.DefinedSize
            Else
              ' Checktype records whether a value decided the type; it stays False when every row
              ' holds NULL, which sends the column to the fallback below.
              Checktype = False
              ' Each date column rescans from the first row, because an earlier column's scan may
              ' have left the cursor elsewhere.
              rs1.MoveFirst()
              For j As Integer = 1 To rs1.RecordCount
                If rs1.EOF Then Exit For
                ' rd is a field of rs1, so its Value follows the current row; NULL rows are
                ' skipped until a value is found.
                If IsDBNull(rd.Value) Then
                  rs1.MoveNext()
                Else
                  ' The first non-null value is formatted in each named format in turn and
                  ' compared with the stored value. The first match decides the code (123 long
                  ' time, 122 general date, 121 short date, 124 long date, 125 short time), so the
                  ' order of these tests decides which code wins when more than one format would
                  ' match.
                  If FormatDateTime(CDate(rs1.Fields(fieldname).Value), DateFormat.LongTime) = rs1.Fields(fieldname).Value Then
                    TypeSQLServer(UBound(TypeSQLServer)) = 123
                    TypeSQLServerLength(UBound(TypeSQLServerLength)) = 0
                    Checktype = True
                    Exit For
                  End If
                  If FormatDateTime(CDate(rs1.Fields(fieldname).Value), DateFormat.GeneralDate) = rs1.Fields(fieldname).Value Then
                    TypeSQLServer(UBound(TypeSQLServer)) = 122
                    TypeSQLServerLength(UBound(TypeSQLServerLength)) = 0
                    Checktype = True
                    Exit For
                  End If
                  If FormatDateTime(CDate(rs1.Fields(fieldname).Value), DateFormat.ShortDate) = rs1.Fields(fieldname).Value Then
                    TypeSQLServer(UBound(TypeSQLServer)) = 121
                    TypeSQLServerLength(UBound(TypeSQLServerLength)) = 0
                    Checktype = True
                    Exit For
                  End If
                  If FormatDateTime(CDate(rs1.Fields(fieldname).Value), DateFormat.LongDate) = rs1.Fields(fieldname).Value Then
                    TypeSQLServer(UBound(TypeSQLServer)) = 124
                    TypeSQLServerLength(UBound(TypeSQLServerLength)) = 0
                    Checktype = True
                    Exit For
                  End If
                  If FormatDateTime(CDate(rs1.Fields(fieldname).Value), DateFormat.ShortTime) = rs1.Fields(fieldname).Value Then
                    TypeSQLServer(UBound(TypeSQLServer)) = 125
                    TypeSQLServerLength(UBound(TypeSQLServerLength)) = 0
                    Checktype = True
                    Exit For
                  End If

                  ' A value that matches none of the formats keeps the column's ADO date type and
                  ' defined size; only the first non-null value is ever examined.
                  TypeSQLServer(UBound(TypeSQLServer)) = rd.Type
                  TypeSQLServerLength(UBound(TypeSQLServerLength)) = rd.DefinedSize
                  Checktype = True
                  Exit For
                End If

              Next

            End If
            ' Reached when no value decided the type: code 900 marks a column the schema reports
            ' as auto-increment, otherwise the ADO type is kept.
            If Checktype = False Then
              If Check4AutoNumberColType_SQLServer(cnn, cmbSrcTables.Text, fieldname) Then
                TypeSQLServer(UBound(TypeSQLServer)) = "900"
              Else
                TypeSQLServer(UBound(TypeSQLServer)) = rd.Type
              End If
              TypeSQLServerLength(UBound(TypeSQLServerLength)) = rd.DefinedSize
            End If
          Else
            ' Non-date columns use the same rule; the autonumber check opens its own connection
            ' once per column.
            If Check4AutoNumberColType_SQLServer(cnn, cmbSrcTables.Text, fieldname) Then
              TypeSQLServer(UBound(TypeSQLServer)) = "900"
            Else
              TypeSQLServer(UBound(TypeSQLServer)) = rd.Type
            End If
            TypeSQLServerLength(UBound(TypeSQLServerLength)) = rd.DefinedSize
          End If

        Next

        'Restore Mousecursor
        Cursor.Current = Cursors.Arrow
        rs1.Close()
        rs1 = Nothing
      End If
      Application.DoEvents()

    Catch ex As Exception
      StoreDebugInfo("SUB:  " & "MakeFieldList_SQLServer - Message   : ", ex.Message, "", "", "", "")
      ' The shared recordset is closed only if it is still open, so a failure either before or
      ' after Open leaves rs1 cleared.
      If rs1 IsNot Nothing Then
        If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
        rs1 = Nothing
      End If
    End Try

  End Sub
  '****************************************
  Public Sub MakeIndexList_SQLServer(ByRef cnn As Connection,
                                      ByVal cmbSrcDBtype As ComboBox,
                                      ByVal txtSrcDBName As TextBox,
                                      ByVal cmbSrcTables As ComboBox)
    ' key_name holds the previous row's index name; sp_helpindex returns one row per index, so a
    ' change of name starts a new clause.
    Dim key_name As String = String.Empty
    Dim columnname As String = String.Empty
    Dim indid As Integer = 0

    ' Reset to a single empty slot 0, so clauses start at index 1; the empty-name and trace_ exits
    ' below leave the array in this reset state.
    ReDim Preserve TypeSQLServerIndex(0)
    Try

      'The fields to get the Uniques - only SQLServer
      If cmbSrcTables.Text = "" Then Exit Sub
      If Left(cmbSrcTables.Text, 6) = "trace_" Then Exit Sub
      Cursor.Current = Cursors.WaitCursor

      rs1 = New Recordset
      rs1.ActiveConnection = cnn
      ' Single quotes in the table name are doubled so the name stays one string literal in the
      ' procedure call.
      rs1.Open("EXEC sp_helpindex '" & Replace(cmbSrcTables.Text, "'", "''") & "';")

      If rs1.RecordCount > 0 Then
        Do

          If rs1.Fields("index_name").Value <> key_name Then
            ' When a new index name arrives, the clause built for the previous one loses its
            ' trailing comma and is closed with ");" before a new slot is added. On the first row
            ' the last slot is the empty slot 0, so nothing is closed.
            If Right(TypeSQLServerIndex(UBound(TypeSQLServerIndex)), 1) = "," Then
              TypeSQLServerIndex(UBound(TypeSQLServerIndex)) = Left(TypeSQLServerIndex(UBound(TypeSQLServerIndex)), Len(TypeSQLServerIndex(UBound(TypeSQLServerIndex))) - 1)
              TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= ");"
            End If
            ReDim Preserve TypeSQLServerIndex(UBound(TypeSQLServerIndex) + 1)
          End If

          'Like EXEC sp_helpindex 'TableName'; or EXEC sp_helpindex2 TableName
          If InStr(UCase(rs1.Fields("index_description").Value), "UNIQUE") > 0 Then
            ' Rows whose description mentions UNIQUE start a UNIQUE clause. A primary key index
            ' also carries UNIQUE in its sp_helpindex description, which is why it appears as a
            ' UNIQUE clause with the primary key part appended.
            If rs1.Fields("index_name").Value <> key_name Then
              TypeSQLServerIndex(UBound(TypeSQLServerIndex)) = "UNIQUE " & rs1.Fields("index_name").Value & " ("
            End If
            ' Unique index UQ_a on keys "a, b" ends up as "UNIQUE UQ_a (a, b);", and the primary
            ' key's index PK_t as "UNIQUE PK_t (a, b), ADD PRIMARY KEY (a, b);".
            TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= rs1.Fields("index_keys").Value
            If InStr(UCase(rs1.Fields("index_description").Value), "PRIMARY KEY") > 0 Then TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= "), ADD PRIMARY KEY (" & rs1.Fields("index_keys").Value
          Else
            ' Any other index becomes a plain INDEX clause. For a non-unique index IX_c on key c,
            ' the text grows to "INDEX IX_c (c," and is later closed to "INDEX IX_c (c);".
            If rs1.Fields("index_name").Value <> key_name Then
              TypeSQLServerIndex(UBound(TypeSQLServerIndex)) = "INDEX " & rs1.Fields("index_name").Value & " ("
            End If
            TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= rs1.Fields("index_keys").Value
          End If
          key_name = CStr(rs1.Fields("index_name").Value)

          ' Because key_name was just set to this row's name, this test always holds, so every
          ' row's keys end with a comma that the closing step trims.
          If rs1.Fields("index_name").Value = key_name Then
            TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= ","
          End If

          rs1.MoveNext()
          If rs1.EOF Then Exit Do
        Loop

        ' The final index has no following name change, so its clause is closed here after the
        ' loop.
        If Right(TypeSQLServerIndex(UBound(TypeSQLServerIndex)), 1) = "," Then
          TypeSQLServerIndex(UBound(TypeSQLServerIndex)) = Left(TypeSQLServerIndex(UBound(TypeSQLServerIndex)), Len(TypeSQLServerIndex(UBound(TypeSQLServerIndex))) - 1)
          TypeSQLServerIndex(UBound(TypeSQLServerIndex)) &= ");"
        End If

      Else
        ' With no indexes on the table, the form's option to create indexes is switched off.
        frmDBConverter.chkCreateIndexMySQL.Checked = False
      End If

      'Restore Mousecursor
      Cursor.Current = Cursors.Arrow
      rs1.Close()
      rs1 = Nothing

    Catch ex As Exception
      StoreDebugInfo("SUB:  " & "MakeIndexList_SQLServer - Message   : ", ex.Message, "", "", "", "")
      If rs1 IsNot Nothing Then
        If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
        rs1 = Nothing
      End If
    End Try
  End Sub
  '****************************************
  Public Sub LoadData_SQLServer(ByRef cnn As Connection,
                                ByVal SrcDBtype As ComboBox,
                                ByVal cmbSrcTables As ComboBox,
                                ByVal lstSrcTable As ListBox,
                                ByRef lblRecordCount As Label,
                                ByRef lblColumn As Label,
                                ByRef gridData As DataGrid,
                                ByRef FileName As Object,
                                ByVal SchemaName As String)
    '
    'Loading Local Settings Back
    Dim oFormLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

    Dim sqlstring As String
    Dim rs As New Recordset
    Dim OpenTable As Boolean = False

    Try
      ' The grid is emptied and unbound first, so a failed read does not leave the previous
      ' table's rows on show.
      ClearDataGrid(gridData)
      gridData.DataSource = Nothing
      ' As in the field list, the schema name is prefixed.
      sqlstring = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
      StoreDebugInfo("SUB:  " & "LoadData_SQLServer - SQL: ", sqlstring, "", "", "", "")
      ' OpenTable is True only when RecordsetOpen reports success; otherwise nothing below touches
      ' the labels or the grid.
      OpenTable = RecordsetOpen(cnn, rs, sqlstring, 1, 0)

      ' In simulation mode the localized message and the query are only logged; the table is still
      ' read.
      If SimulateConversion Then
        msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", oFormLanguage.CultureInfo)
        StoreDebugInfo("SUB:  " & "LoadData_SQLServer - Message   : ", msg & sqlstring, "", "", "", "")
      End If

      'Writing Data of Sourcetable to Listbox
      'all table-names of source-database
      If OpenTable Then
        lblRecordCount.Text = rs.RecordCount
        ' The column count comes from lstSrcTable, so MakeFieldList_SQLServer must have filled the
        ' list for this table before the data is loaded.
        lblColumn.Text = CStr(lstSrcTable.Items.Count)
        If lstSrcTable.Items.Count > 0 Then lstSrcTable.SelectedIndex = 0

        ' The loop repeats until rs is at EOF or BOF. Each pass makes a new all-string DataTable
        ' with one column per field, hands it with rs to CountRow, then binds it to the grid, so
        ' the loop ends only once the recordset has been moved past its rows.
        While Not rs.EOF And Not rs.BOF
          Dim DT As New DataTable
          Dim i As Int16

          For i = 0 To rs.Fields.Count - 1
            DT.Columns.Add(New DataColumn(rs.Fields(i).Name, GetType(System.String)))
          Next

          CountRow(rs, DT)

          gridData.DataSource = DT
        End While
        rs.Close()
        ' The grid caption shows at most the last 20 characters of FileName after an ellipsis.
        gridData.Text = "..." & Right(FileName, 20)
      End If

    Catch ex As Exception
      ' The localized error message and the exception text are both logged, and they are shown in
      ' a message box only when ShowErrorMsgboxes is set.
      msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", oFormLanguage.CultureInfo) 'Can´t read Table
      StoreDebugInfo("SUB:  " & "LoadData_SQLServer - Message   : ", msg, "", "", "", "")
      StoreDebugInfo("SUB:  " & "LoadData_SQLServer - Message   : ", ex.Message, "", "", "", "")
      If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, MsgBoxStyle.Critical)
    End Try
    '
  End Sub
  '****************************************
  Public Function GetDBTables_SQLServer(ByRef cnn As ADODB.Connection,
                                        ByVal DBName As TextBox,
                                        ByRef DBTables() As String,
                                        ByVal DBUsername As String,
                                        ByVal AllTables As CheckBox,
                                        ByVal SchemaName As String) As Boolean
    Try
      Dim Tablename As String = "" 'String zum Speichern des Tabellennamens
      Dim sSchemaname As String = "" 'String zum Speichern des Schemanamens

      ' ConnectDatabase is called with the text box's Tag before the tables schema rowset is
      ' opened on cnn.
      ConnectDatabase(cnn, DBName.Tag)

      rs1 = cnn.OpenSchema(SchemaEnum.adSchemaTables)

      ' Slot 0 stays empty and table names are added from index 1, so an array holding only slot 0
      ' means no table passed the filter.
      ReDim Preserve DBTables(0)
      Do Until rs1.EOF Or rs1.BOF
        'Tabellenname in den string kopieren
        Tablename = rs1.Fields("TABLE_NAME").Value
        sSchemaname = ""
        ' A NULL schema is treated as empty, which the filter below accepts.
        If Not IsDBNull(rs1.Fields("TABLE_SCHEMA").Value) Then sSchemaname = rs1.Fields("TABLE_SCHEMA").Value
        StoreDebugInfo("Function:  GetDBTables_SQLServer - sTablename : ", Tablename, "", "", "", "")
        StoreDebugInfo("Function:  GetDBTables_SQLServer - sSchemaname: ", sSchemaname, "", "", "", "")


        ' A table is kept when all tables are requested, when its schema equals the user name
        ' ignoring case, or when its schema is exactly "dbo" or empty. For example, with user
        ' "sales" and the box unchecked, schema "SALES" passes and "hr" is dropped.
        If (AllTables.Checked) Or (sSchemaname.ToUpper) = DBUsername.ToUpper Or (sSchemaname) = "dbo" Or (sSchemaname) = String.Empty Then 'Get only Tables of the Username
          ReDim Preserve DBTables(UBound(DBTables) + 1)
          DBTables(UBound(DBTables)) = Tablename
        End If
        rs1.MoveNext()
      Loop
      rs1.Close()

      Application.DoEvents()
      ' True means the list was built. Any exception returns False after closing the shared
      ' recordset, and the Finally block resets the cursor in both cases.
      Return True

    Catch ex As Exception
      If rs1 IsNot Nothing Then
        If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
        rs1 = Nothing
      End If

      StoreDebugInfo("Function:  " & "GetDBTables_SQLServer - Message   : ", ex.Message, "", "", "", "")
      Debug.Print(ex.Message)
      Return False
    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Function

  '===============================================
  'DB SQLServer
  '===============================================
  Public Function FieldTypeName_SQLServer(ByRef FieldType As Int16) As String
    Dim functionReturnValue As String

    ' Maps ADO type codes and this module's own codes to display names. Code 900 (identity column)
    ' shares "Long Integer" with adInteger, and codes 121 to 125 name the date formats found by
    ' MakeFieldList_SQLServer; any other code yields "Type Is Not Defined".
    Select Case FieldType
      Case DataTypeEnum.adUnsignedTinyInt
        functionReturnValue = "Byte"
      Case DataTypeEnum.adSmallInt
        functionReturnValue = "Integer"
      Case DataTypeEnum.adInteger, 900
        functionReturnValue = "Long Integer"
      Case DataTypeEnum.adSingle
        functionReturnValue = "Single"
      Case DataTypeEnum.adDouble
        functionReturnValue = "Double"
      Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
        functionReturnValue = "Big Integer"
      Case DataTypeEnum.adGUID
        functionReturnValue = "Replication ID"
      Case DataTypeEnum.adNumeric
        functionReturnValue = "Decimal"
      Case DataTypeEnum.adVarWChar
        functionReturnValue = "Text"
      Case DataTypeEnum.adLongVarWChar
        functionReturnValue = "Memo"
      Case DataTypeEnum.adDate
        functionReturnValue = "Date/Time"
      Case DataTypeEnum.adCurrency
        functionReturnValue = "Currency"
      Case DataTypeEnum.adBoolean
        functionReturnValue = "Yes/No"
      Case DataTypeEnum.adLongVarBinary
        functionReturnValue = "OLE Object"
      Case 121
        functionReturnValue = "Short Date"
      Case 122
        functionReturnValue = "General Date"
      Case 123
        functionReturnValue = "Long Time"
      Case 124
        functionReturnValue = "Long Date"
      Case 125
        functionReturnValue = "Short Time"
      Case Else
        functionReturnValue = "Type Is Not Defined"
    End Select

    Return functionReturnValue
  End Function
  '===============================================
  Public Function is_identity_SQLServer_ON(ByRef cnn2 As Connection, ByRef rsinsert As Recordset, ByVal sql_insert As String, ByVal Tablename As String) As Boolean
    Dim functionReturnValue As Boolean = False

    Try
      ' The insert is tried first; True means it ran.
      rsinsert = cnn2.Execute(sql_insert)

      functionReturnValue = True

    Catch ex As Exception
      StoreDebugInfo("SUB: is_identity_SQLServer - Message   : ", ex.Message, "", "", "", "")

      ' On failure, identity insert is switched on for the table and False is returned. The insert
      ' is not repeated here, so the caller must resend it, and an error from this SET statement
      ' propagates to the caller.
      Dim sql_statement As String = "SET IDENTITY_INSERT " & Tablename & " ON"
      rsinsert = cnn2.Execute(sql_statement)
    End Try

    Return functionReturnValue
  End Function
  '===============================================
  Public Function is_identity_SQLServer_OFF(ByRef cnn2 As Connection, ByRef rsinsert As Recordset, ByVal Tablename As String) As Boolean
    Dim functionReturnValue As Boolean = False

    Try

      Dim sql_statement As String = "SET IDENTITY_INSERT " & Tablename & " OFF"

      ' Returns True once identity insert is switched off; an error is only logged and gives
      ' False.
      rsinsert = cnn2.Execute(sql_statement)

      functionReturnValue = True

    Catch ex As Exception
      StoreDebugInfo("SUB: is_identity_SQLServer - Message   : ", ex.Message, "", "", "", "")
    End Try

    Return functionReturnValue
  End Function
  '===============================================
  Public Function Check4AutoNumberColType_SQLServer(ByRef cnn As Connection, ByRef TableName As String, ByRef FieldName As String) As Boolean
    Dim functionReturnValue As Boolean = False

    Try
      With frmDBConverter
        ' A separate SqlClient connection is built from the form's source server, database, user
        ' and password text boxes; it is opened and disposed on every call.
        Dim builder As New SqlConnectionStringBuilder()
        builder.DataSource = .txtServerNameSource.Text
        builder.InitialCatalog = .txtDatabaseSource.Text
        builder.UserID = .txtUsernameSource.Text
        builder.Password = .txtPasswordSource.Text
        Dim connectionString As String = builder.ConnectionString

        Using Connection As New SqlConnection(connectionString)
          Connection.Open()

          ' WHERE 1=0 returns no rows, so only column metadata is fetched.
          Dim query As String = String.Format("SELECT * FROM {0} WHERE 1=0", TableName)

          Dim adapter As New SqlDataAdapter(query, Connection)

          ' Füllen Sie den DataAdapter mit Schema-Informationen
          Dim schemaTable As New DataTable
          ' FillSchema with SchemaType.Source sets AutoIncrement on identity columns, which is
          ' what the loop tests.
          adapter.FillSchema(schemaTable, SchemaType.Source)

          For Each column As DataColumn In schemaTable.Columns
            Console.WriteLine(String.Format("{0} - AutoIncrement: {1}", column.ColumnName, column.AutoIncrement))
            ' The first column whose name equals FieldName and that is auto-increment gives True.
            ' A missing column, a column without identity, or any error (logged below) gives
            ' False.
            If column.ColumnName = FieldName And column.AutoIncrement = True Then
              functionReturnValue = True
              Exit For
            End If
          Next
        End Using

      End With

    Catch ex As Exception
      StoreDebugInfo("Function:  Check4AutoNumberColType_SQLServer - Message: ", ex.Message, "", "", "", "")
    End Try

    Return functionReturnValue
  End Function

End Module
