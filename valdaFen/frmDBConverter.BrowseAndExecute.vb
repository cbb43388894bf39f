Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The destination table's column types, lengths and nullability (slot 0 unused), kept apart
    ''' from the source's TypeAccess arrays that the copy routines read.
    ''' </summary>
    Private TypeDest() As String
    Private TypeDestLength() As Integer
    Private TypeDestNullable() As String

#Region "Browse a table"

    ''' <summary>
    ''' The chosen source table: its columns into TypeAccess*, its index list, its rows into gridData.
    ''' CopyTables_X moves through the tables by setting SelectedIndex, so this must run each time.
    ''' </summary>
    Private Sub cmbAccessTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAccessTables.SelectedIndexChanged
        ShowTable(cnn, cmbSrcDBtype, txtSrcDBName, cmbAccessTables, lstAccessTable, lblRecordCountAccess, lblColumnAccess, gridData,
                  TypeAccess, TypeAccessLength, TypeAccessNullable, SchemaNameSource)
    End Sub

    Private Sub cmbMySQLTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMySQLTables.SelectedIndexChanged
        ShowTable(cnn2, cmbDestDBtype, txtDestDBName, cmbMySQLTables, lstMySQLTable, lblRecordCountMySQL, lblColumnMySQL, gridDataMySQL,
                  TypeDest, TypeDestLength, TypeDestNullable, SchemaNameDestination)
    End Sub

    ''' <summary>
    ''' MakeFieldList_X and LoadData_X of the side's database type, and MakeIndexList_X for the source
    ''' table only: its list is the one CreateTable_X copies, and it unticks "Index erstellen".
    ''' </summary>
    Private Sub ShowTable(ByRef conn As ADODB.Connection, ByVal cmbDBtype As ComboBox, ByVal txtDBName As TextBox, ByVal cmbTables As ComboBox,
                          ByVal lstTable As ListBox, ByVal lblRecordCount As Label, ByVal lblColumn As Label, ByVal grid As DataGrid,
                          ByRef types() As String, ByRef lengths() As Integer, ByRef nullables() As String, ByVal schemaName As String)
        SetHourglass(True)
        ' Emptied at once: MakeFieldList_X removes the items one by one, and Mono's ListBox throws
        ' while drawing a list scrolled further down than the items left.
        lstTable.Items.Clear()
        ' The grid previews what the recordset read: Mono's DataGrid throws on a row added in it.
        grid.ReadOnly = True
        Dim source As Boolean = cmbTables Is cmbAccessTables
        Select Case cmbDBtype.Text
            Case "MS Access"
                MakeFieldList_Access(conn, cmbDBtype, cmbTables, lstTable, FileNameAccess, types, lengths, nullables, schemaName)
                ' Its index list reads through OleDb, which needs the Access engine (README); Mono has
                ' none, so the table counts as one without indexes, as in the other types' lists.
                Try
                    If source Then MakeIndexList_Access(conn, DatabaseProvider, cmbDBtype, txtDBName, cmbTables, FileNameAccess)
                Catch ex As NotImplementedException
                    StoreDebugInfo("SUB:  ShowTable - Message   : ", ex.Message)
                    chkCreateIndexMySQL.Checked = False
                End Try
                LoadData_Access(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, FileNameAccess, schemaName)
            Case "MS SQL Server"
                MakeFieldList_SQLServer(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_SQLServer(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_SQLServer(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
            Case "MariaDB"
                MakeFieldList_MariaDB(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_MariaDB(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_MariaDB(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
            Case "MySQL"
                MakeFieldList_MySQL(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_MySQL(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_MySQL(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
            Case "Oracle"
                MakeFieldList_Oracle(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_Oracle(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_Oracle(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
            Case "PostgreSQL"
                MakeFieldList_PostgreSQL(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_PostgreSQL(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_PostgreSQL(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
            Case "SQLite"
                MakeFieldList_SQLite(conn, cmbDBtype, cmbTables, lstTable, types, lengths, nullables, schemaName)
                If source Then MakeIndexList_SQLite(conn, cmbDBtype, txtDBName, cmbTables)
                LoadData_SQLite(conn, cmbDBtype, cmbTables, lstTable, lblRecordCount, lblColumn, grid, txtDBName.Text, schemaName)
        End Select
        SetHourglass(False)
    End Sub

    Private Sub lstAccessTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAccessTable.SelectedIndexChanged
        ShowColumn(cmbSrcDBtype.Text, lstAccessTable, TypeAccess, TypeAccessLength, txtFieldTypeAccess, txtFieldLengthAccess)
    End Sub

    Private Sub lstMySQLTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMySQLTable.SelectedIndexChanged
        ShowColumn(cmbDestDBtype.Text, lstMySQLTable, TypeDest, TypeDestLength, txtFieldTypeMySQL, txtFieldLengthMySQL)
    End Sub

    ''' <summary>
    ''' The chosen column's type name (FieldTypeName_X) and length; list item n is array slot n + 1.
    ''' </summary>
    Private Sub ShowColumn(ByVal dbType As String, ByVal lstTable As ListBox, ByVal types() As String, ByVal lengths() As Integer, ByVal lblType As Label, ByVal lblLength As Label)
        Dim slot As Integer = lstTable.SelectedIndex + 1
        If slot < 1 OrElse types Is Nothing OrElse slot > UBound(types) Then Exit Sub
        Dim fieldType As Short = CShort(types(slot))
        Select Case dbType
            Case "MS Access" : lblType.Text = FieldTypeName_Access(fieldType)
            Case "MS SQL Server" : lblType.Text = FieldTypeName_SQLServer(fieldType)
            Case "MariaDB" : lblType.Text = FieldTypeName_MariaDB(fieldType)
            Case "MySQL" : lblType.Text = FieldTypeName_MySQL(fieldType)
            Case "Oracle" : lblType.Text = FieldTypeName_Oracle(fieldType)
            Case "PostgreSQL" : lblType.Text = FieldTypeName_PostgreSQL(fieldType)
            Case "SQLite" : lblType.Text = FieldTypeName_SQLite(fieldType)
        End Select
        lblLength.Text = CStr(lengths(slot))
    End Sub

#End Region

#Region "Run a statement"

    Private Sub cmdExecuteAccess_Click(sender As Object, e As EventArgs) Handles cmdExecuteAccess.Click
        ExecuteStatement(cnn, rst, txtSQLAccess.Text, gridData, lblRecordCountAccess, lblColumnAccess)
    End Sub

    Private Sub cmdExecuteMySQL_Click(sender As Object, e As EventArgs) Handles cmdExecuteMySQL.Click
        ExecuteStatement(cnn2, rstMySQL, txtSQLMysql.Text, gridDataMySQL, lblRecordCountMySQL, lblColumnMySQL)
    End Sub

    ''' <summary>
    ''' Runs a typed statement on one side's connection and shows its rows in that side's grid; a
    ''' failing statement ends in the program's own message (Message19) and log.
    ''' </summary>
    Private Sub ExecuteStatement(ByVal conn As ADODB.Connection, ByRef rs As ADODB.Recordset, ByVal sql As String, ByVal grid As DataGrid,
                                 ByVal lblRecordCount As Label, ByVal lblColumn As Label)
        Dim culture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Dim errNumber As Integer = 0
        SetHourglass(True)
        ClearDataGrid(grid)
        rs = New ADODB.Recordset
        If RecordsetOpen(conn, rs, sql, 1, errNumber) Then
            Dim dt As New DataTable
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then
                For column As Integer = 0 To rs.Fields.Count - 1
                    dt.Columns.Add(New DataColumn(rs.Fields(column).Name, GetType(String)))
                Next
                If Not (rs.EOF And rs.BOF) Then CountRow(rs, dt)
                rs.Close()
            End If
            grid.ReadOnly = True
            grid.DataSource = dt
            lblRecordCount.Text = CStr(dt.Rows.Count)
            lblColumn.Text = CStr(dt.Columns.Count)
        ElseIf errNumber <> 0 Then
            msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message19", culture.CultureInfo) & ErrorToString(errNumber)
            MsgBox2ScrnBox(msg, MsgBoxStyle.Critical)
        End If
        SetHourglass(False)
    End Sub

    ''' <summary>
    ''' A grid moved to a related table or back: the row count shows what the grid now lists.
    ''' </summary>
    Private Sub gridData_Navigate(sender As Object, ne As NavigateEventArgs) Handles gridData.Navigate, gridDataMySQL.Navigate
        Dim grid As DataGrid = DirectCast(sender, DataGrid)
        Dim rows As Integer = DirectCast(grid.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager).Count
        If grid Is gridData Then lblRecordCountAccess.Text = CStr(rows) Else lblRecordCountMySQL.Text = CStr(rows)
    End Sub

    ''' <summary>
    ''' Mono's DataGrid ends the program when it loses the focus with no list bound, or takes it on an
    ''' empty list that offers an added row: it gets an empty list, and none offers an added row.
    ''' </summary>
    Private Sub gridData_Enter(sender As Object, e As EventArgs) Handles gridData.Enter, gridDataMySQL.Enter
        Dim grid As DataGrid = DirectCast(sender, DataGrid)
        If grid.DataSource Is Nothing Then ClearDataGrid(grid)
        DirectCast(grid.DataSource, DataTable).DefaultView.AllowNew = False
    End Sub

    ''' <summary>
    ''' Mono's DataGrid ends the program on Page Up/Down, Home, End and the arrow keys (Ctrl and Shift
    ''' too) and on Tab while it shows no rows: its own key processing moves to a row it does not have.
    ''' Such a key stops here, and Tab (Ctrl too) moves on to the next control, Shift+Tab back.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim target As Control = Control.FromChildHandle(msg.HWnd)
        For Each grid As DataGrid In {gridData, gridDataMySQL}
            If (target Is grid OrElse grid.Contains(target)) AndAlso
                (grid.DataSource Is Nothing OrElse grid.BindingContext(grid.DataSource, grid.DataMember).Count = 0) Then
                Select Case keyData And Keys.KeyCode
                    Case Keys.PageDown, Keys.PageUp, Keys.End, Keys.Home, Keys.Left, Keys.Right, Keys.Up, Keys.Down
                        Return True
                    Case Keys.Tab
                        Return SelectNextControl(grid, (keyData And Keys.Shift) = 0, True, True, True)
                End Select
            End If
        Next
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

End Class
