Imports System.IO
Imports System.Text

Namespace Data

    ''' <summary>
    ''' Reads and writes values of INI files ([section] and key=value lines, Shift_JIS), as the
    ''' Windows profile functions do: section and key names ignore case, a missing file, section
    ''' or key reads as the default, and a write creates what is missing.
    ''' </summary>
    Public NotInheritable Class IniFileUtil

        Private Shared ReadOnly FileEncoding As Encoding = Encoding.GetEncoding(932)

        Private Sub New()
        End Sub

        Public Shared Function GetIni(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal filePath As String) As String
            If Not File.Exists(filePath) Then Return defaultValue
            Dim lines As String() = File.ReadAllLines(filePath, FileEncoding)
            Dim index As Integer = FindKey(lines, section, key)
            If index < 0 Then Return defaultValue
            Return lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        End Function

        Public Shared Sub SetIni(ByVal section As String, ByVal key As String, ByVal value As Object, ByVal filePath As String)
            Dim lines As New List(Of String)
            If File.Exists(filePath) Then lines.AddRange(File.ReadAllLines(filePath, FileEncoding))
            Dim entry As String = key & "=" & Convert.ToString(value)
            Dim index As Integer = FindKey(lines.ToArray(), section, key)
            If index >= 0 Then
                lines(index) = entry
            Else
                Dim start As Integer = FindSection(lines.ToArray(), section)
                If start < 0 Then
                    lines.Add("[" & section & "]")
                    lines.Add(entry)
                Else
                    ' After the section's last line (the next section header or the end).
                    Dim insertAt As Integer = start + 1
                    While insertAt < lines.Count AndAlso Not lines(insertAt).TrimStart().StartsWith("[")
                        insertAt += 1
                    End While
                    While insertAt > start + 1 AndAlso lines(insertAt - 1).Trim() = ""
                        insertAt -= 1
                    End While
                    lines.Insert(insertAt, entry)
                End If
            End If
            File.WriteAllLines(filePath, lines, FileEncoding)
        End Sub

        ''' <summary>Index of the section header line, or -1.</summary>
        Private Shared Function FindSection(ByVal lines As String(), ByVal section As String) As Integer
            For i As Integer = 0 To lines.Length - 1
                If String.Equals(lines(i).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>Index of the key's line within the section, or -1.</summary>
        Private Shared Function FindKey(ByVal lines As String(), ByVal section As String, ByVal key As String) As Integer
            Dim start As Integer = FindSection(lines, section)
            If start < 0 Then Return -1
            For i As Integer = start + 1 To lines.Length - 1
                Dim line As String = lines(i).Trim()
                If line.StartsWith("[") Then Exit For
                Dim eq As Integer = line.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

    End Class

End Namespace
