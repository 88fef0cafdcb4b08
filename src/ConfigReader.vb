Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' Reads and writes the program's settings and licence files in CommonApplicationData. They are
''' INI-style text: a "[section]" line, then "key=value" lines. Section and key names match
''' without regard to case. Nothing is written to disk until Save.
''' </summary>
Friend Class ConfigReader

    Private ReadOnly _path As String
    Private ReadOnly _lines As List(Of String)

    ''' <summary>
    ''' Loads the file at path. A missing file gives an empty set, which Save creates.
    ''' </summary>
    Public Sub New(ByVal path As String)
        _path = path
        If File.Exists(path) Then
            _lines = New List(Of String)(File.ReadAllLines(path))
        Else
            _lines = New List(Of String)
        End If
    End Sub

    ''' <summary>
    ''' The value stored under key in section, or defaultValue when the section or key is missing.
    ''' </summary>
    Public Function eji(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim index As Integer = FindKey(section, key)
        If index < 0 Then Return defaultValue
        Dim line As String = _lines(index)
        Return line.Substring(line.IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Sets key in section to value, adding the key, and the section, when missing.
    ''' </summary>
    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim index As Integer = FindKey(section, key)
        If index >= 0 Then
            _lines(index) = key & "=" & value
            Exit Sub
        End If
        Dim sectionIndex As Integer = FindSection(section)
        If sectionIndex < 0 Then
            _lines.Add("[" & section & "]")
            _lines.Add(key & "=" & value)
            Exit Sub
        End If
        ' The new key goes at the end of its section, before the next section header.
        index = sectionIndex + 1
        Do While index < _lines.Count AndAlso Not IsSectionLine(_lines(index))
            index += 1
        Loop
        _lines.Insert(index, key & "=" & value)
    End Sub

    ''' <summary>
    ''' Writes the current contents back to the file.
    ''' </summary>
    Public Sub Save()
        File.WriteAllLines(_path, _lines.ToArray())
    End Sub

    Private Shared Function IsSectionLine(ByVal line As String) As Boolean
        Dim trimmed As String = line.Trim()
        Return trimmed.StartsWith("[") AndAlso trimmed.EndsWith("]")
    End Function

    Private Function FindSection(ByVal section As String) As Integer
        For i As Integer = 0 To _lines.Count - 1
            If IsSectionLine(_lines(i)) AndAlso
               String.Equals(_lines(i).Trim().Trim("["c, "]"c).Trim(), section, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal section As String, ByVal key As String) As Integer
        Dim sectionIndex As Integer = FindSection(section)
        If sectionIndex < 0 Then Return -1
        For i As Integer = sectionIndex + 1 To _lines.Count - 1
            If IsSectionLine(_lines(i)) Then Exit For
            Dim separator As Integer = _lines(i).IndexOf("="c)
            If separator > 0 AndAlso
               String.Equals(_lines(i).Substring(0, separator).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

End Class
