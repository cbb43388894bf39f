' Stand-in for Microsoft's ADO (a COM library, not to be had here) over System.Data.Odbc and
' unixODBC: a Command runs its text with its Parameters as positional ? parameters.
Public Class Command
    Public ActiveConnection As Connection
    Public CommandText As String
    Public ReadOnly Property Parameters As New Parameters

    Public Function CreateParameter(Name As String, Type As DataTypeEnum, Direction As ParameterDirectionEnum, Size As Integer, Value As Object) As Parameter
        Return New Parameter With {.Value = Value}
    End Function

    Public Function Execute() As Recordset
        Dim cmd As New OdbcCommand(CommandText, ActiveConnection.Odbc)
        For Each p In Parameters.List
            cmd.Parameters.AddWithValue("", If(p.Value, DBNull.Value))
        Next
        Dim rs As New Recordset
        rs.Fill(AddressOf cmd.ExecuteReader)
        Return rs
    End Function
End Class

Public Class Parameter
    Friend Value As Object
End Class

Public Class Parameters
    Friend ReadOnly List As New List(Of Parameter)

    Public Sub Append([Object] As Parameter)
        List.Add([Object])
    End Sub
End Class
