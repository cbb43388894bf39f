' Stand-in for Microsoft's ADO (a COM library, not to be had here) over System.Data.Odbc and
' unixODBC: a Recordset holds all rows of its query in memory; its Fields carry the type and size
' ADO reports for the ODBC column type.
Public Class Recordset
    Public ActiveConnection As Connection
    Public CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
    Public ReadOnly Property State As Integer
    Public ReadOnly Property Fields As New Fields
    Friend Rows As New List(Of Object())
    Friend Position As Integer

    ''' <summary>
    ''' CursorType, LockType and Options are ignored in this stub, and every Recordset is a
    ''' read-only copy of its rows, unlike ADO, which opens the cursor and locking asked for.
    ''' </summary>
    Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As Integer = -1, Optional LockType As Integer = -1, Optional Options As Integer = -1)
        If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
        Dim cmd As New OdbcCommand(CStr(Source), Me.ActiveConnection.Odbc)
        Fill(AddressOf cmd.ExecuteReader)
    End Sub

    Public Sub Close()
        _State = 0
        _Fields = New Fields
        Rows.Clear()
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return Position >= Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' BOF is True here only when the Recordset has no rows, unlike ADO, where it also becomes True
    ''' once MovePrevious passes the first record.
    ''' </summary>
    Public ReadOnly Property BOF As Boolean
        Get
            Return Rows.Count = 0
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Rows.Count
        End Get
    End Property

    Public Sub MoveFirst()
        If Rows.Count = 0 Then Throw NoCurrentRecord()
        Position = 0
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw NoCurrentRecord()
        Position += 1
    End Sub

    ''' <summary>
    ''' Moving back from the first record throws here, whereas ADO moves to BOF without an error and
    ''' throws only when BOF is already True.
    ''' </summary>
    Public Sub MovePrevious()
        If Position = 0 Then Throw NoCurrentRecord()
        Position -= 1
    End Sub

    ' Runs the reader and keeps its columns and rows; gives the records affected.
    Friend Function Fill(read As Func(Of Object)) As Integer
        Try
            Using r As OdbcDataReader = read()
                Close()
                Position = 0
                If r.FieldCount = 0 Then Return r.RecordsAffected
                ' The ODBC type and size as the driver describes them (SQLDescribeCol), which
                ' System.Data.Odbc does not hand out.
                Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Dim wrapper = r.GetType().GetField("_cmdWrapper", flags).GetValue(r)
                Dim statement As Runtime.InteropServices.SafeHandle = wrapper.GetType().GetProperty("StatementHandle", flags).GetValue(wrapper)
                For i = 0 To r.FieldCount - 1
                    Dim nameLength, sqlType, digits, nullable As Short, size As IntPtr
                    SQLDescribeColW(statement.DangerousGetHandle(), i + 1, Nothing, 0, nameLength, sqlType, size, digits, nullable)
                    Fields.Add(New Field(Me, i, r.GetName(i), sqlType, CInt(Math.Min(size.ToInt64(), Integer.MaxValue))))
                Next
                Do While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    r.GetValues(row)
                    Rows.Add(row)
                Loop
                _State = 1
                Return -1
            End Using
        Catch ex As Exception When Not TypeOf ex Is Runtime.InteropServices.COMException
            Throw Failure(ex.GetBaseException())
        End Try
    End Function

    ' ADO raises provider errors with a negative number, as E_FAIL (0x80004005).
    Friend Shared Function Failure(ex As Exception) As Exception
        Return New Runtime.InteropServices.COMException(ex.Message, &H80004005)
    End Function

    Friend Shared Function NoCurrentRecord() As Exception
        Return New Runtime.InteropServices.COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
    End Function

    <Runtime.InteropServices.DllImport("odbc32.dll", CharSet:=Runtime.InteropServices.CharSet.Unicode)>
    Private Shared Function SQLDescribeColW(statement As IntPtr, column As Short, name As Text.StringBuilder, bufferLength As Short, ByRef nameLength As Short, ByRef sqlType As Short, ByRef size As IntPtr, ByRef digits As Short, ByRef nullable As Short) As Short
    End Function
End Class

' By name or position: rs.Fields("x"), rs.Fields(0), rs.Fields.Item(i); For Each.
Public Class Fields
    Implements IEnumerable
    Private ReadOnly List As New List(Of Field)

    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            If Not TypeOf Index Is String Then Return List(CInt(Index))
            Dim found = List.Find(Function(f) String.Equals(f.Name, Index, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Throw New Runtime.InteropServices.COMException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Index, &H800A0CC1)
            Return found
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    Friend Sub Add(f As Field)
        List.Add(f)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.GetEnumerator()
    End Function
End Class

' Type and DefinedSize as ADO reports them for the ODBC SQL type; character types count as the
' wide ones of a Unicode driver. Value is the current row's (DBNull for NULL), a GUID as ADO gives
' it: the text "{XXXXXXXX-XXXX-XXXX-XXXX-XXXXXXXXXXXX}".
Public Class Field
    Private ReadOnly Owner As Recordset
    Private ReadOnly Ordinal As Integer
    Public Property Name As String
    Public ReadOnly Property Type As DataTypeEnum
    Public ReadOnly Property DefinedSize As Integer

    Friend Sub New(owner As Recordset, ordinal As Integer, name As String, sqlType As Short, size As Integer)
        Me.Owner = owner
        Me.Ordinal = ordinal
        Me.Name = name
        DefinedSize = size
        Select Case sqlType
            Case 1, -8 : Type = DataTypeEnum.adWChar
            Case -1, -10 : Type = DataTypeEnum.adLongVarWChar
            Case -6 : Type = DataTypeEnum.adUnsignedTinyInt : DefinedSize = 1
            Case 5 : Type = DataTypeEnum.adSmallInt : DefinedSize = 2
            Case 4 : Type = DataTypeEnum.adInteger : DefinedSize = 4
            Case -5 : Type = DataTypeEnum.adBigInt : DefinedSize = 8
            Case 2, 3 : Type = DataTypeEnum.adNumeric : DefinedSize = 19
            Case 7 : Type = DataTypeEnum.adSingle : DefinedSize = 4
            Case 6, 8 : Type = DataTypeEnum.adDouble : DefinedSize = 8
            Case -7 : Type = DataTypeEnum.adBoolean : DefinedSize = 2
            Case 9, 91 : Type = DataTypeEnum.adDBDate : DefinedSize = 6
            Case 10, 92 : Type = DataTypeEnum.adDBTime : DefinedSize = 6
            Case 11, 93 : Type = DataTypeEnum.adDBTimeStamp : DefinedSize = 16
            Case -11 : Type = DataTypeEnum.adGUID : DefinedSize = 16
            Case -2 : Type = DataTypeEnum.adBinary
            Case -3 : Type = DataTypeEnum.adVarBinary
            Case -4 : Type = DataTypeEnum.adLongVarBinary
            Case Else : Type = DataTypeEnum.adVarWChar
        End Select
    End Sub

    ''' <summary>
    ''' Value is read-only in this stub, unlike ADO, where assigning to it changes the field of the
    ''' current record.
    ''' </summary>
    Public ReadOnly Property Value As Object
        Get
            If Owner.EOF Then Throw Recordset.NoCurrentRecord()
            Dim v As Object = Owner.Rows(Owner.Position)(Ordinal)
            Return If(TypeOf v Is Guid, DirectCast(v, Guid).ToString("B").ToUpperInvariant(), v)
        End Get
    End Property
End Class
