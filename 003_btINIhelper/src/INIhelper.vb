Imports System.Text

''' <summary>
''' Reads and writes values of plain INI files ([Section] lines, Key=Value lines). Section and key
''' names are compared without regard to case.
''' </summary>
Public Class INIhelper

    Public Const SectionNotFound As String = "<Section not found!>"

    ''' <summary>
    ''' The value of Key in Section; "&lt;Section not found!&gt;" when the file or the section is
    ''' missing, "" when the section has no such key.
    ''' </summary>
    Public Function ReadIniValue(ByVal Section As String, ByVal Key As String, ByVal FileName As String) As String
        If Not File.Exists(FileName) Then Return SectionNotFound
        Dim lines() As String = File.ReadAllLines(FileName, Encoding.UTF8)
        Dim start As Integer = FindSection(lines, Section)
        If start < 0 Then Return SectionNotFound
        Dim i As Integer = FindKey(lines, start, Key)
        If i < 0 Then Return ""
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim
    End Function

    ''' <summary>
    ''' Sets Key in Section to Value, creating the file, the section or the key where missing.
    ''' </summary>
    Public Sub WriteIniValue(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String)
        Dim lines As New List(Of String)
        If File.Exists(FileName) Then lines.AddRange(File.ReadAllLines(FileName, Encoding.UTF8))
        Dim entry As String = Key & "=" & Value
        Dim start As Integer = FindSection(lines.ToArray, Section)
        If start < 0 Then
            lines.Add("[" & Section & "]")
            lines.Add(entry)
        Else
            Dim i As Integer = FindKey(lines.ToArray, start, Key)
            If i >= 0 Then
                lines(i) = entry
            Else
                ' The new key goes after the section's last non-blank line.
                Dim last As Integer = start
                For j As Integer = start + 1 To lines.Count - 1
                    If lines(j).Trim.StartsWith("[") Then Exit For
                    If lines(j).Trim.Length > 0 Then last = j
                Next
                lines.Insert(last + 1, entry)
            End If
        End If
        File.WriteAllLines(FileName, lines, New UTF8Encoding(False))
    End Sub

    ' Index of the line "[Section]", or -1.
    Private Function FindSection(ByVal lines() As String, ByVal Section As String) As Integer
        For i As Integer = 0 To lines.Length - 1
            If String.Equals(lines(i).Trim, "[" & Section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' Index of the line "Key=..." inside the section that starts at line start, or -1.
    Private Function FindKey(ByVal lines() As String, ByVal start As Integer, ByVal Key As String) As Integer
        For i As Integer = start + 1 To lines.Length - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") Then Exit For
            Dim eq As Integer = line.IndexOf("="c)
            If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim, Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Class
