Imports System.IO

''' <summary>
''' Reads and writes keys of an INI file ([Section] then Key=Value lines), in managed code.
''' </summary>
Module INI
    ''' <summary>
    ''' The key's value in the section, or DefaultValue when the file, section or key is missing.
    ''' </summary>
    Public Function GetINI(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String, ByVal File As String) As String
        If Not IO.File.Exists(File) Then Return DefaultValue
        Dim inSection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(File)
            line = line.Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso line.Contains("=") AndAlso String.Equals(line.Substring(0, line.IndexOf("=")).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                Return line.Substring(line.IndexOf("=") + 1).Trim
            End If
        Next
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Sets the key in the section, adding the key, the section or the file when missing.
    ''' </summary>
    Public Sub WriteINI(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal File As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(File) Then lines.AddRange(IO.File.ReadAllLines(File))
        Dim sectionAt As Integer = -1, insertAt As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                If sectionAt >= 0 Then Exit For
                If String.Equals(line.Substring(1, line.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase) Then sectionAt = i : insertAt = i + 1
            ElseIf sectionAt >= 0 AndAlso line <> "" Then
                If line.Contains("=") AndAlso String.Equals(line.Substring(0, line.IndexOf("=")).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = Key & "=" & Value
                    IO.File.WriteAllLines(File, lines)
                    Return
                End If
                insertAt = i + 1
            End If
        Next
        If sectionAt < 0 Then
            lines.Add("[" & Section & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, Key & "=" & Value)
        IO.File.WriteAllLines(File, lines)
    End Sub
End Module
