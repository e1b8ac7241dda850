''' <summary>
''' Reads and writes the values of an INI file: "[Section]" lines, each followed by "Key=Value"
''' lines. Section and key names compare without regard to case.
''' </summary>
Public Module INIWrapper

    ''' <summary>
    ''' Index of the key's line in lines, or -1. sectionEnd is the index after the section's last
    ''' non-blank line, or -1 where the section is missing.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") Then
                inSection = String.Equals(line.TrimStart("["c).TrimEnd("]"c).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso line <> "" Then
                sectionEnd = i + 1
                Dim equals As Integer = line.IndexOf("="c)
                If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

    Private Function ReadLines(ByVal file As String) As List(Of String)
        If Not IO.File.Exists(file) Then Return New List(Of String)
        Return New List(Of String)(IO.File.ReadAllLines(file))
    End Function

    ''' <summary>The key's value in [section], or "" where the file, section or key is missing.</summary>
    Public Function GetINIValue(ByVal file As String, ByVal section As String, ByVal key As String) As String
        Dim lines As List(Of String) = ReadLines(file)
        Dim index As Integer = FindKey(lines, section, key, 0)
        If index < 0 Then Return ""
        Return lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Sets the key in [section], creating the file, the section or the key where missing. Every
    ''' other line stays.
    ''' </summary>
    Public Sub WriteINIValue(ByVal file As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines(file)
        Dim sectionEnd As Integer
        Dim index As Integer = FindKey(lines, section, key, sectionEnd)
        If index >= 0 Then
            lines(index) = key & "=" & value
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, key & "=" & value)
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        End If
        IO.File.WriteAllLines(file, lines.ToArray())
    End Sub

End Module
