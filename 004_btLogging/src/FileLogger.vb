''' <summary>
''' Appends log lines to a text file.
''' </summary>
Public Class FileLogger

    Private ReadOnly mFileName As String

    ''' <summary>
    ''' True writes the message alone; False puts the time and the entry type before it.
    ''' </summary>
    Public Property LogMinCharacters As Boolean

    Public Sub New(ByVal FileName As String)
        mFileName = FileName
    End Sub

    Public Sub WriteLog(ByVal Message As String, ByVal EntryType As EventLogEntryType)
        Dim line As String = Message
        If Not LogMinCharacters Then line = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & EntryType.ToString & ": " & Message
        File.AppendAllText(mFileName, line & Environment.NewLine)
    End Sub

End Class
