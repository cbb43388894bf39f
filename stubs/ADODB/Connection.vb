' Stand-in for Microsoft's ADO (a COM library, not to be had here) over System.Data.Odbc and
' unixODBC: a Connection is an OdbcConnection opened through the DSN's ODBC driver.
Public Class Connection
    Friend Odbc As OdbcConnection
    Public ConnectionString As String
    Public CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
    Public Mode As ConnectModeEnum
    Public IsolationLevel As IsolationLevelEnum = IsolationLevelEnum.adXactReadCommitted

    Public ReadOnly Property State As Integer
        Get
            Return If(Odbc IsNot Nothing AndAlso Odbc.State = ConnectionState.Open, 1, 0)
        End Get
    End Property

    ' Takes the ADO (OLE DB) keys the program writes, "Data Source" naming the DSN, or a plain
    ' ODBC string, which passes through.
    Public Sub Open(ConnectionString As String)
        Close()
        Me.ConnectionString = ConnectionString
        Dim ado As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        Dim odbcString As New OdbcConnectionStringBuilder
        For Each key As String In ado.Keys
            Select Case key.ToLowerInvariant()
                Case "provider", "persist security info" ' OLE DB's own
                Case "data source" : odbcString("DSN") = ado(key)
                Case "user id" : odbcString("UID") = ado(key)
                Case "password" : odbcString("PWD") = ado(key)
                Case "initial catalog", "database" : odbcString("DATABASE") = ado(key)
                Case Else : odbcString(key) = ado(key)
            End Select
        Next
        Odbc = New OdbcConnection(odbcString.ConnectionString)
        Try
            Odbc.Open()
        Catch ex As OdbcException
            Throw Recordset.Failure(ex)
        End Try
    End Sub

    Public Sub Close()
        If Odbc IsNot Nothing Then Odbc.Close()
    End Sub

    ' A statement without rows gives a closed Recordset and fills RecordsAffected.
    Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
        Dim cmd As New OdbcCommand(CommandText, Odbc)
        Dim rs As New Recordset
        RecordsAffected = rs.Fill(AddressOf cmd.ExecuteReader)
        Return rs
    End Function

    ' adSchemaTables through ODBC's SQLTables, which System.Data.Odbc runs for its own (broken
    ' under Mono) GetSchema; Restrictions are catalog, schema, table name and table type. Without
    ' a catalog the connection's database is taken: the program lists what comes back as the open
    ' database's tables, and MariaDB's driver would list every database's.
    Public Function OpenSchema(Schema As SchemaEnum, Optional Restrictions As Object = Nothing, Optional SchemaID As Object = Nothing) As Recordset
        Dim args(3) As Object
        If TypeOf Restrictions Is Object() Then Array.Copy(Restrictions, args, 4)
        If args(0) Is Nothing Then args(0) = Odbc.Database
        If args(3) IsNot Nothing Then args(3) = UCase(args(3))
        Dim cmd As New OdbcCommand("", Odbc)
        Dim sqlTables = [Enum].ToObject(GetType(OdbcCommand).Assembly.GetType("System.Data.Odbc.ODBC32+SQL_API"), 54)
        Dim rs As New Recordset
        rs.Fill(Function() GetType(OdbcCommand).GetMethod("ExecuteReaderFromSQLMethod", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cmd, {args, sqlTables}))
        rs.Fields(0).Name = "TABLE_CATALOG"
        rs.Fields(1).Name = "TABLE_SCHEMA"
        Return rs
    End Function
End Class
