Imports System.IO

''' <summary>
''' Reads and writes a settings file of [Section] headers and key=value lines. Every read goes to
''' the file and every write goes straight to disk, so edits made to the file's text elsewhere
''' are seen at once. Section and key names are compared without regard to case.
''' </summary>
Public Class IniFile
    Private m_fname As String

    Public Sub New(ByVal fname As String)
        m_fname = fname
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return m_fname
        End Get
    End Property

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal default_value As String) As String
        Dim lines As List(Of String) = read_lines()
        Dim index As Integer = find_key(lines, section, key)
        If index < 0 Then Return default_value
        Return lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' The default is returned when the key is missing, empty or not a whole number.
    ''' </summary>
    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal default_value As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(GetString(section, key, "").Trim(), result) Then Return result
        Return default_value
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = read_lines()
        Dim index As Integer = find_key(lines, section, key)
        If index >= 0 Then
            lines(index) = key & "=" & value
        Else
            Dim header As Integer = find_section(lines, section)
            If header < 0 Then
                lines.Add("[" & section & "]")
                lines.Add(key & "=" & value)
            Else
                ' The new key goes after the section's last non-empty line.
                Dim last As Integer = header
                For i As Integer = header + 1 To lines.Count - 1
                    If lines(i).Trim().StartsWith("[") Then Exit For
                    If lines(i).Trim() <> "" Then last = i
                Next
                lines.Insert(last + 1, key & "=" & value)
            End If
        End If
        File.WriteAllLines(m_fname, lines)
    End Sub

    Public Sub WriteInteger(ByVal section As String, ByVal key As String, ByVal value As Integer)
        WriteString(section, key, value.ToString())
    End Sub

    Private Function read_lines() As List(Of String)
        If Not File.Exists(m_fname) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(m_fname))
    End Function

    Private Shared Function find_section(ByVal lines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(lines(i).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Shared Function find_key(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim header As Integer = find_section(lines, section)
        If header < 0 Then Return -1
        For i As Integer = header + 1 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") Then Exit For
            Dim equals As Integer = line.IndexOf("="c)
            If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Class
