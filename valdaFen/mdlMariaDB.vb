' Reads table lists, column types, key definitions and row data from a MariaDB database through
' ADO, and puts them into Windows Forms controls and arrays for a conversion form.
' GetDBTables_MariaDB collects table names, MakeFieldList_MariaDB fills a list box with column
' names and parallel type and length arrays, MakeIndexList_MariaDB turns SHOW KEYS output into
' index clauses, and LoadData_MariaDB shows the rows in a grid. Column types are kept as text
' holding either ADO type numbers or local markers, 121 to 125 for date formats and 900 for
' auto-increment, and FieldTypeName_MariaDB turns these into display names. The arrays are filled
' from element 1, and element 0 is left unused. The first three methods reuse one recordset
' variable, rs1, and close it when they finish and on error.
Imports ADODB
Imports System.Globalization

Module mdlMariaDB

   Public DBNameMariaDB As String
   Public ServerMariaDB As String
   Public UserNameMariaDB As String
   Public PasswordMariaDB As String

   Private rs As ADODB.Recordset

   ''' <summary>
   ''' These are parallel arrays with one entry per source column: element k+1 describes list box
   ''' item k. TypeMariaDB holds an ADO type number as text, or a marker from 121 to 125 or 900.
   ''' TypeMariaDBNullable is only resized here.
   ''' </summary>
   Public TypeMariaDB() As String
   Public TypeMariaDBNullable() As String
   Public TypeMariaDBLength() As Integer
   ''' <summary>
   ''' Holds one finished index clause per element from 1 up, built by MakeIndexList_MariaDB.
   ''' </summary>
   Public TypeMariaDBIndex() As String

   ''' <summary>
   ''' The array parameters have the same names as the module fields and shadow them, so the results
   ''' land in whatever arrays the caller passes. Opening SELECT * gives both the column list,
   ''' through Fields, and sample rows for telling date columns apart.
   ''' </summary>
   Public Sub MakeFieldList_MariaDB(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As System.Windows.Forms.ComboBox, ByVal cmbSrcTables As System.Windows.Forms.ComboBox, ByVal lstSrcTable As System.Windows.Forms.ListBox, ByRef TypeMariaDB() As String, ByRef TypeMariaDBLength() As Integer, ByRef TypeMariaDBNullable() As String, ByVal SchemaName As String)
      Try
         If cmbSrcTables.Text = "" Then Exit Sub

         ' For names starting with MSys, the list and arrays keep their old contents.
         If Left(cmbSrcTables.Text, 4) <> "MSys" Then
            Cursor.Current = Cursors.WaitCursor

            Dim i As Integer
            ' Removing items from the end keeps the remaining indexes valid as items shift.
            For i = lstSrcTable.Items.Count - 1 To 0 Step -1
               lstSrcTable.Items.RemoveAt(i)
            Next
            Dim found As Boolean
            Dim FieldName As String
            rs1 = New ADODB.Recordset
            rs1.ActiveConnection = cnn
            Dim strSQL As String = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"
            rs1.Open(strSQL)

            StoreDebugInfo("SUB:  MakeFieldList_MariaDB - SQL: ", strSQL)

            ' Shrinks each array to element 0 so that the loop can append one entry per column at
            ' UBound + 1.
            ReDim Preserve TypeMariaDB(0)
            ReDim Preserve TypeMariaDBLength(0)
            ReDim Preserve TypeMariaDBNullable(0)

            For Each oField As ADODB.Field In rs1.Fields
               FieldName = oField.Name

               lstSrcTable.Items.Add(oField.Name)
               ' Growing all three arrays together keeps them aligned with the list box item just
               ' added.
               ReDim Preserve TypeMariaDB(UBound(TypeMariaDB) + 1)
               ReDim Preserve TypeMariaDBLength(UBound(TypeMariaDBLength) + 1)
               ReDim Preserve TypeMariaDBNullable(UBound(TypeMariaDBNullable) + 1)

               ' ADO reports one date type for every date column, so a stored value is inspected
               ' to pick a display format marker.
               If oField.Type = DataTypeEnum.adDate Then
                  ' An empty table gives no sample, so the declared type and size are stored.
                  If rs1.EOF Then
                     TypeMariaDB(UBound(TypeMariaDB)) = oField.Type
                     TypeMariaDBLength(UBound(TypeMariaDBLength)) = oField.DefinedSize
                  Else
                     found = False
                     rs1.MoveFirst()
                     ' The scan stops at the first non-null value. If every row is null,
                     ' found stays False and the auto-number check below decides the type.
                     For i = 1 To rs1.RecordCount
                        If rs1.EOF Then Exit For

                        ' Null rows say nothing about the format, so the cursor moves on to the
                        ' next row.
                        If IsDBNull(oField.Value) Then
                           rs1.MoveNext()
                        Else
                           ' Each test formats the value with one named format, following the
                           ' current culture, and compares that text with the stored value. The
                           ' first match sets the marker, so the order of the tests decides which
                           ' marker wins. A length of 0 marks that no size applies.
                           If FormatDateTime(CDate((rs1.Fields(FieldName).Value)), DateFormat.LongTime) = rs1.Fields(FieldName).Value Then
                              TypeMariaDB(UBound(TypeMariaDB)) = 123     'Long Time
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = 0
                              found = True
                              Exit For
                           ElseIf FormatDateTime(CDate((rs1.Fields(FieldName).Value)), DateFormat.GeneralDate) = rs1.Fields(FieldName).Value Then
                              TypeMariaDB(UBound(TypeMariaDB)) = 122     'General Date
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = 0
                              found = True
                              Exit For
                           ElseIf FormatDateTime(CDate(rs1.Fields(FieldName).Value), DateFormat.ShortDate) = rs1.Fields(FieldName).Value Then
                              TypeMariaDB(UBound(TypeMariaDB)) = 121     'Short Date
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = 0
                              found = True
                              Exit For
                           ElseIf FormatDateTime(CDate((rs1.Fields(FieldName).Value)), DateFormat.LongDate) = rs1.Fields(FieldName).Value Then
                              TypeMariaDB(UBound(TypeMariaDB)) = 124     'Long Date
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = 0
                              found = True
                              Exit For
                           ElseIf FormatDateTime(CDate((rs1.Fields(FieldName).Value)), DateFormat.ShortTime) = rs1.Fields(FieldName).Value Then
                              TypeMariaDB(UBound(TypeMariaDB)) = 125     'Short Time
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = 0
                              found = True
                              Exit For
                           Else
                              ' A non-null value that matches none of the formats keeps the plain
                              ' ADO date type and its declared size.
                              TypeMariaDB(UBound(TypeMariaDB)) = oField.Type
                              TypeMariaDBLength(UBound(TypeMariaDBLength)) = oField.DefinedSize
                              found = True
                              Exit For
                           End If
                        End If
                     Next
                  End If
                  ' An auto-increment column is marked 900, which FieldTypeName_MariaDB shows as
                  ' Long Integer.
                  If found = False Then
                     If Check4AutoNumberColType_MariaDB(cnn, SchemaName, cmbSrcTables.Text, FieldName) Then
                        TypeMariaDB(UBound(TypeMariaDB)) = "900"
                     Else
                        TypeMariaDB(UBound(TypeMariaDB)) = oField.Type     'adDate
                     End If
                     TypeMariaDBLength(UBound(TypeMariaDBLength)) = oField.DefinedSize
                  End If
               Else
                  ' Every non-date column costs one INFORMATION_SCHEMA query to detect
                  ' auto-increment.
                  If Check4AutoNumberColType_MariaDB(cnn, SchemaName, cmbSrcTables.Text, FieldName) Then
                     TypeMariaDB(UBound(TypeMariaDB)) = "900"
                  Else
                     ' Assigning the enum to the String array stores its number as text; for
                     ' example, adInteger becomes "3".
                     TypeMariaDB(UBound(TypeMariaDB)) = oField.Type
                  End If
                  TypeMariaDBLength(UBound(TypeMariaDBLength)) = oField.DefinedSize
               End If
            Next

            Cursor.Current = Cursors.Arrow
            rs1.Close()
            rs1 = Nothing
         End If

         ' Lets the form repaint after the wait cursor and list changes.
         Application.DoEvents()

      Catch ex As Exception
         StoreDebugInfo("SUB:  MakeFieldList_MariaDB - Message   : ", ex.Message)
         ' The error path closes rs1 only if it is still open, so a failure before or during Open
         ' is handled as well.
         If Not rs1 Is Nothing Then
            If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
            rs1 = Nothing
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Walks SHOW KEYS output, where an index's columns come as consecutive rows, and writes one
   ''' clause per index into the module field TypeMariaDBIndex. For table t with rows PRIMARY id, ix
   ''' a and ix b, element 1 becomes "UNIQUE PK_t (id), ADD PRIMARY KEY (id);" and element 2 becomes
   ''' "INDEX ix (a,b);".
   ''' </summary>
   Public Sub MakeIndexList_MariaDB(ByRef cnn As ADODB.Connection, ByVal cmbSrcDBtype As System.Windows.Forms.ComboBox, ByVal txtSrcDBName As System.Windows.Forms.TextBox, ByVal cmbSrcTables As System.Windows.Forms.ComboBox)
      Dim PreviousIndexName As String = String.Empty
      Dim CurrentIndexName As String = String.Empty
      Dim OldRecordCount As Integer = 0

      ' Runs before the Try, so even an early exit leaves no clauses from a previous table.
      ReDim Preserve TypeMariaDBIndex(0)

      Try
         If cmbSrcTables.Text = vbNullString Then Exit Sub

         If Left(cmbSrcTables.Text, 4) <> "MSys" Then
            Cursor.Current = Cursors.WaitCursor

            rs1 = New ADODB.Recordset
            rs1.ActiveConnection = cnn
            ' The table name is wrapped in backticks, with any embedded backticks doubled. No
            ' schema is given, so the connection's current database is used.
            rs1.Open("SHOW KEYS FROM `" & Replace(cmbSrcTables.Text, "`", "``") & "`;")

            If rs1.RecordCount > 0 Then
               Do
                  ' A key name that differs from the previous row starts a new index: a clause
                  ' still ending in a comma is closed with ");" and a fresh element is appended.
                  If rs1.Fields("Key_name").Value <> PreviousIndexName Then
                     If Right(TypeMariaDBIndex(UBound(TypeMariaDBIndex)), 1) = "," Then
                        TypeMariaDBIndex(UBound(TypeMariaDBIndex)) = Left(TypeMariaDBIndex(UBound(TypeMariaDBIndex)), Len(TypeMariaDBIndex(UBound(TypeMariaDBIndex))) - 1)
                        TypeMariaDBIndex(UBound(TypeMariaDBIndex)) &= ");"
                     End If

                     ReDim Preserve TypeMariaDBIndex(UBound(TypeMariaDBIndex) + 1)
                  End If

                  If rs1.Fields("Key_name").Value = "PRIMARY" Then
                     ' The PRIMARY rows, one per key column, give the key's columns; the cursor
                     ' stays on the last of them. PRIMARY names no other index, so the table does.
                     TypeMariaDBIndex(UBound(TypeMariaDBIndex)) = "UNIQUE PK_" & cmbSrcTables.Text & " ("

                     Dim PrimColumnList As String = String.Empty

                     Do
                        PrimColumnList &= rs1.Fields("Column_name").Value & ","
                        rs1.MoveNext()
                     Loop Until rs1.EOF OrElse rs1.Fields("Key_name").Value <> "PRIMARY"
                     ' Without this step back, the MoveNext at the bottom of the outer loop would
                     ' skip the first row of the following index.
                     rs1.MovePrevious()

                     ' Drops the trailing comma, giving for example "id,code" for a two-column
                     ' key, which is then used for both the unique clause and the primary key.
                     PrimColumnList = Left(PrimColumnList, (PrimColumnList.Length - 1))

                     TypeMariaDBIndex(UBound(TypeMariaDBIndex)) &= (PrimColumnList & "), ADD PRIMARY KEY (" & PrimColumnList)
                  Else
                     ' Only the first row of a secondary index writes the opening; later rows of
                     ' the same index just append their column.
                     If rs1.Fields("Key_name").Value <> PreviousIndexName Then TypeMariaDBIndex(UBound(TypeMariaDBIndex)) = "INDEX " & rs1.Fields("Key_name").Value & " ("

                     TypeMariaDBIndex(UBound(TypeMariaDBIndex)) &= rs1.Fields("Column_name").Value
                  End If

                  PreviousIndexName = rs1.Fields("Key_name").Value

                  ' Runs right after PreviousIndexName is set, so every pass ends the clause with
                  ' a comma. A later name change, or the close after the loop, replaces that comma
                  ' with ");".
                  If rs1.Fields("Key_name").Value = PreviousIndexName Then TypeMariaDBIndex(UBound(TypeMariaDBIndex)) &= ","

                  rs1.MoveNext()
                  If rs1.EOF Then Exit Do
               Loop

               ' Closes the last clause, which no following name change has closed.
               If Right(TypeMariaDBIndex(UBound(TypeMariaDBIndex)), 1) = "," Then
                  TypeMariaDBIndex(UBound(TypeMariaDBIndex)) = Left(TypeMariaDBIndex(UBound(TypeMariaDBIndex)), Len(TypeMariaDBIndex(UBound(TypeMariaDBIndex))) - 1)
                  TypeMariaDBIndex(UBound(TypeMariaDBIndex)) &= ");"
               End If
            Else
               ' When the table has no keys, the form's create-index checkbox is cleared.
               frmDBConverter.chkCreateIndexMySQL.Checked = False
            End If

            Cursor.Current = Cursors.Arrow
            rs1.Close()
            rs1 = Nothing
         End If
      Catch ex As Exception
         StoreDebugInfo("SUB:  MakeIndexList_MariaDB - Message   : ", ex.Message)
         If Not rs1 Is Nothing Then
            If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
            rs1 = Nothing
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Fills the grid with every row of the table, with all values as text. The row count comes from
   ''' the recordset and the column count from the list box that MakeFieldList_MariaDB filled.
   ''' </summary>
   Public Sub LoadData_MariaDB(ByRef cnn As ADODB.Connection, ByVal SrcDBtype As System.Windows.Forms.ComboBox, ByVal cmbSrcTables As System.Windows.Forms.ComboBox, ByVal lstSrcTable As System.Windows.Forms.ListBox, ByRef lblRecordCount As System.Windows.Forms.Label, ByRef lblColumn As System.Windows.Forms.Label, ByRef gridData As System.Windows.Forms.DataGrid, ByRef FileName As Object, ByVal SchemaName As String)

      ' The selected language supplies the culture for the localized messages below and in the
      ' error path.
      Dim Language As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

      Dim rstData As ADODB.Recordset = New ADODB.Recordset
      Dim Opened As Boolean = False

      Try
         Call ClearDataGrid(gridData)
         gridData.DataSource = Nothing

         Dim strSQL As String = "SELECT * FROM " & SchemaName & "." & AddTableBrackets(SrcDBtype.Text, cmbSrcTables.Text) & ";"

         StoreDebugInfo("SUB:  LoadData_MariaDB - SQL: ", strSQL)

         Opened = RecordsetOpen(cnn, rstData, strSQL, 1, 0)

         ' A simulated run only adds a logged message together with the SQL; the data is still
         ' loaded.
         If SimulateConversion Then
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", Language.CultureInfo)
            StoreDebugInfo("SUB:  LoadData_MariaDB - Message   : ", msg & strSQL)
         End If

         If Opened Then
            lblRecordCount.Text = rstData.RecordCount
            lblColumn.Text = lstSrcTable.Items.Count
            If lstSrcTable.Items.Count > 0 Then lstSrcTable.SelectedIndex = 0

            While Not rstData.EOF And Not rstData.BOF
               Dim dt As DataTable = New DataTable()

               ' Each field becomes a String column, so any value type can be shown in the grid.
               For index As Short = 0 To rstData.Fields.Count - 1
                  dt.Columns.Add(New DataColumn(rstData.Fields(index).Name, GetType(String)))
               Next

               CountRow(rstData, dt)

               gridData.DataSource = dt
            End While

            rstData.Close()
            ' The caption shows "..." followed by the last 20 characters of FileName.
            gridData.Text = "..." & Right(FileName, 20)
         End If

      Catch ex As Exception
         msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message19", Language.CultureInfo)
         StoreDebugInfo("SUB:  MakeIndexList_MariaDB - Message   : ", msg)
         StoreDebugInfo("SUB:  MakeIndexList_MariaDB - Message   : ", ex.Message)
         If ShowErrorMsgboxes Then MsgBox(msg & ex.Message, vbCritical)
      End Try
   End Sub

   ''' <summary>
   ''' Connects using the text box's Tag, reads the table list through ADO's tables schema rowset,
   ''' and appends matching names to DBTables from element 1. Returns True on success and False
   ''' after any error.
   ''' </summary>
   Public Function GetDBTables_MariaDB(ByRef cnn As ADODB.Connection, ByVal DBName As TextBox, ByRef DBTables() As String, ByVal DBUsername As String, ByVal AllTables As CheckBox, ByVal SchemaName As String) As Boolean
      Try
         ConnectDatabase(cnn, DBName.Tag)

         rs1 = cnn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
         ReDim Preserve DBTables(0)

         Dim Tablename As String
         Dim SchemaOwner As String
         Do While Not rs1.EOF And Not rs1.BOF
            Tablename = rs1.Fields("TABLE_NAME").Value()
            SchemaOwner = String.Empty
            If Not IsDBNull(rs1.Fields("TABLE_SCHEMA").Value) Then
               SchemaOwner = rs1.Fields("TABLE_SCHEMA").Value()
            End If

            StoreDebugInfo("Function:  GetDBTables_MariaDB - sTablename : ", Tablename)
            StoreDebugInfo("Function:  GetDBTables_MariaDB - sSchemaname: ", SchemaOwner)

            ' A table is kept when all tables are requested, when its schema equals the user name
            ' ignoring case, or when it has no schema.
            If AllTables.Checked Or SchemaOwner.ToUpper = DBUsername.ToUpper Or SchemaOwner = String.Empty Then
               ReDim Preserve DBTables(UBound(DBTables) + 1)
               DBTables(UBound(DBTables)) = Tablename
            End If
            rs1.MoveNext()
         Loop

         rs1.Close()
         Application.DoEvents()
         Return True

      Catch ex As Exception
         GetDBTables_MariaDB = False
         If Not rs1 Is Nothing Then
            If rs1.State = ADODB.ObjectStateEnum.adStateOpen Then rs1.Close()
            rs1 = Nothing
         End If
         StoreDebugInfo("SUB:  GetDBTables_MariaDB - Message   : ", ex.Message)
         Debug.Print(ex.Message)
      Finally
         ' Runs on both paths, so the cursor is reset even after an error.
         Cursor.Current = Cursors.Default
      End Try

   End Function

   ''' <summary>
   ''' Maps an ADO type number, or a marker from MakeFieldList_MariaDB, to a display name. The
   ''' marker 900 shares Long Integer with adInteger, and any other value gives "Type Is Not
   ''' Defined". The string arrays' entries must be converted to Short before they are passed in.
   ''' </summary>
   Public Function FieldTypeName_MariaDB(ByRef FieldType As Short) As String
      Select Case FieldType
         Case DataTypeEnum.adUnsignedTinyInt
            Return "Byte"
         Case DataTypeEnum.adSmallInt
            Return "Integer"
         Case DataTypeEnum.adInteger, 900
            Return "Long Integer"
         Case DataTypeEnum.adSingle
            Return "Single"
         Case DataTypeEnum.adDouble
            Return "Double"
         Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
            Return "Big Integer"
         Case DataTypeEnum.adGUID
            Return "Replication ID"
         Case DataTypeEnum.adNumeric
            Return "Decimal"
         Case DataTypeEnum.adVarWChar
            Return "Text"
         Case DataTypeEnum.adLongVarWChar
            Return "Memo"
         Case DataTypeEnum.adDate
            Return "Date/Time"
         Case DataTypeEnum.adCurrency
            Return "Currency"
         Case DataTypeEnum.adBoolean
            Return "Yes/No"
         Case DataTypeEnum.adLongVarBinary
            Return "OLE Object"
         Case 121
            Return "Short Date"
         Case 122
            Return "General Date"
         Case 123
            Return "Long Time"
         Case 124
            Return "Long Date"
         Case 125
            Return "Short Time"
      End Select
      Return "Type Is Not Defined"
   End Function

   ''' <summary>
   ''' Returns True when INFORMATION_SCHEMA marks the column auto_increment. When no row matches or
   ''' an error occurs, the function returns its default, False.
   ''' </summary>
   Public Function Check4AutoNumberColType_MariaDB(ByRef cnn As ADODB.Connection, ByRef SchemaName As String, ByRef TableName As String, ByRef FieldName As String) As Boolean
      Try
         Dim strSQL As String = "Select TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, EXTRA FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = ? AND TABLE_NAME = ? AND COLUMN_NAME = ? AND EXTRA LIKE '%auto_increment%';"

         StoreDebugInfo("SUB:  Check4AutoNumberColType_MariaDB - SQL: ", strSQL)

         Dim cmd As ADODB.Command = New ADODB.Command
         cmd.ActiveConnection = cnn
         cmd.CommandText = strSQL
         ' The ? placeholders are bound by position, so the Append order must match the schema,
         ' table and column order in the WHERE clause.
         cmd.Parameters.Append(cmd.CreateParameter("TABLE_SCHEMA", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, SchemaName))
         cmd.Parameters.Append(cmd.CreateParameter("TABLE_NAME", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, TableName))
         cmd.Parameters.Append(cmd.CreateParameter("COLUMN_NAME", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, FieldName))

         Dim rs As ADODB.Recordset = cmd.Execute()

         'Loop through the results
         If Not rs.EOF Then
            ' The first field of the first row is written to the console, and True is returned
            ' without reading any further.
            For Each field As ADODB.Field In rs.Fields
               'loop once to read a column value
               Console.WriteLine(field.Value)
               Return True
            Next
         End If

      Catch ex As Exception
         StoreDebugInfo("Function:  Check4AutoNumberColType_MariaDB - Message: ", ex.Message)
      End Try

   End Function

End Module
