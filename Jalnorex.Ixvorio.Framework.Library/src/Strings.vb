Imports System.Security.Cryptography
Imports System.Text

Namespace Library

    ''' <summary>
    ''' String helpers. A class (not a Module) so that its members never shadow the unqualified
    ''' Right/Split/... of Microsoft.VisualBasic; files that import Framework.Library and write
    ''' Strings.Right / Strings.Split reach these, which behave like the VB ones.
    ''' </summary>
    Public NotInheritable Class Strings

        ''' <summary>The code page that byte lengths are counted in (Shift_JIS).</summary>
        Public Shared ReadOnly ShiftJis As Encoding = Encoding.GetEncoding(932)

        Private Sub New()
        End Sub

        ''' <summary>Result of MidB2: the cut text.</summary>
        Public Class MidBResult
            Public Property Value As String
        End Class

        ''' <summary>
        ''' Bytes start..start+length-1 (1-based) of the Shift_JIS form of str; a length of 0 or less
        ''' takes the rest. A double-byte character cut in half decodes as it falls.
        ''' </summary>
        Public Shared Function MidB(ByVal str As String, ByVal start As Integer, ByVal length As Integer) As String
            Dim bytes As Byte() = ShiftJis.GetBytes(If(str, ""))
            Dim first As Integer = Math.Max(start, 1) - 1
            If first >= bytes.Length Then Return ""
            Dim count As Integer = If(length <= 0, bytes.Length - first, Math.Min(length, bytes.Length - first))
            Return ShiftJis.GetString(bytes, first, count)
        End Function

        ''' <summary>
        ''' Like MidB, but only whole characters: a character whose bytes do not all lie in the
        ''' range is left out, so the result never holds half a double-byte character.
        ''' </summary>
        Public Shared Function MidB2(ByVal str As String, ByVal start As Integer, ByVal length As Integer) As MidBResult
            Dim first As Integer = Math.Max(start, 1) - 1
            Dim last As Integer = If(length <= 0, Integer.MaxValue, first + length)
            Dim sb As New StringBuilder()
            Dim pos As Integer = 0
            Dim s As String = If(str, "")
            Dim i As Integer = 0
            While i < s.Length
                Dim n As Integer = If(Char.IsHighSurrogate(s(i)) AndAlso i + 1 < s.Length, 2, 1)
                Dim chunk As String = s.Substring(i, n)
                Dim size As Integer = ShiftJis.GetByteCount(chunk)
                If pos >= first AndAlso pos + size <= last Then sb.Append(chunk)
                pos += size
                If pos >= last Then Exit While
                i += n
            End While
            Return New MidBResult With {.Value = sb.ToString()}
        End Function

        ''' <summary>
        ''' Doubles single quotes for a SQL or DataTable.Select literal. likeEscape also brackets
        ''' the LIKE wildcards * % [ ].
        ''' </summary>
        Public Shared Function EscapeQ(ByVal str As String, ByVal likeEscape As Boolean) As String
            Dim s As String = If(str, "")
            If likeEscape Then s = Text.RegularExpressions.Regex.Replace(s, "[\*%\[\]]", "[$0]")
            Return s.Replace("'", "''")
        End Function

        ''' <summary>Removes every half-width and full-width space.</summary>
        Public Shared Function RemoveSpace(ByVal str As Object) As String
            Return NullReplace.NStr(str).Replace(" ", "").Replace(ChrW(&H3000), "")
        End Function

        ''' <summary>
        ''' Compares two dotted revisions ("27.0.50") part by part as numbers; a missing part
        ''' counts as 0. Returns -1, 0 or 1.
        ''' </summary>
        Public Shared Function CompareRevision(ByVal revision1 As Object, ByVal revision2 As Object) As Integer
            Dim a As String() = NullReplace.NStr(revision1).Trim().Split("."c)
            Dim b As String() = NullReplace.NStr(revision2).Trim().Split("."c)
            For i As Integer = 0 To Math.Max(a.Length, b.Length) - 1
                Dim x As Long = 0, y As Long = 0
                Dim sx As String = If(i < a.Length, a(i), "0")
                Dim sy As String = If(i < b.Length, b(i), "0")
                Dim c As Integer
                If Long.TryParse(sx, x) AndAlso Long.TryParse(sy, y) Then
                    c = x.CompareTo(y)
                Else
                    c = String.CompareOrdinal(sx, sy)
                End If
                If c <> 0 Then Return Math.Sign(c)
            Next
            Return 0
        End Function

        ''' <summary>Right(str, length) of Microsoft.VisualBasic.</summary>
        Public Shared Function Right(ByVal str As String, ByVal length As Integer) As String
            Return Microsoft.VisualBasic.Strings.Right(str, length)
        End Function

        ''' <summary>Split(expression, delimiter) of Microsoft.VisualBasic.</summary>
        Public Shared Function Split(ByVal expression As String, ByVal delimiter As String) As String()
            Return Microsoft.VisualBasic.Strings.Split(expression, delimiter)
        End Function

        ''' <summary>
        ''' This program's own reversible encryption of stored settings (AES, key from the key
        ''' text, random IV in front, Base64). Only DecryptString reads it back.
        ''' </summary>
        Public Shared Function EncryptString(ByVal str As Object, ByVal key As String) As String
            Using aes As Aes = CreateAes(key)
                aes.GenerateIV()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(NullReplace.NStr(str))
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    Dim cipher As Byte() = enc.TransformFinalBlock(plain, 0, plain.Length)
                    Return Convert.ToBase64String(aes.IV.Concat(cipher).ToArray())
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Reverses EncryptString. Text that EncryptString did not make (e.g. a value stored
        ''' plainly) comes back unchanged.
        ''' </summary>
        Public Shared Function DecryptString(ByVal str As Object, ByVal key As String) As String
            Dim s As String = NullReplace.NStr(str)
            Try
                Dim data As Byte() = Convert.FromBase64String(s)
                Using aes As Aes = CreateAes(key)
                    aes.IV = data.Take(16).ToArray()
                    Using dec As ICryptoTransform = aes.CreateDecryptor()
                        Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 16, data.Length - 16))
                    End Using
                End Using
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException OrElse TypeOf ex Is ArgumentException
                Return s
            End Try
        End Function

        Private Shared Function CreateAes(ByVal key As String) As Aes
            Dim aes As Aes = Aes.Create()
            Using sha As SHA256 = SHA256.Create()
                aes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(If(key, "")))
            End Using
            Return aes
        End Function

    End Class

End Namespace
