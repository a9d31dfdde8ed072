Imports System.IO
Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip

Namespace Library

    ''' <summary>Zip archives (SharpZipLib). Each call returns False, and logs why, when it fails.</summary>
    Public Class ZipUtil

        ''' <summary>
        ''' Packs the files into zipPath, each at the archive's root under its file name. A file
        ''' name may hold wildcards (folder\*.*), which take every matching file.
        ''' </summary>
        Public Function FilePress(ByVal files As String(), ByVal zipPath As String) As Boolean
            Try
                Using zip As New ZipOutputStream(File.Create(zipPath))
                    For Each spec As String In files
                        ' The code writes Windows paths; either separator ends the folder part.
                        Dim cut As Integer = spec.LastIndexOfAny(New Char() {"\"c, "/"c})
                        Dim folder As String = If(cut < 0, ".", spec.Substring(0, Math.Max(cut, 1)))
                        ' Windows matches a file pattern without regard to case (Mono's GetFiles with it), and
                        ' a last ".*" matches a name without extension too.
                        Dim glob As String = Regex.Escape(spec.Substring(cut + 1)).Replace("\*", ".*").Replace("\?", ".")
                        If glob.EndsWith("\..*") Then glob = glob.Substring(0, glob.Length - 4) & "(\..*)?"
                        Dim pattern As New Regex("^" & glob & "$", RegexOptions.IgnoreCase)
                        For Each filePath As String In Directory.GetFiles(folder).Where(Function(f) pattern.IsMatch(Path.GetFileName(f)))
                            Dim entry As New ZipEntry(Path.GetFileName(filePath)) With {
                                .DateTime = File.GetLastWriteTime(filePath), .IsUnicodeText = True}
                            zip.PutNextEntry(entry)
                            Using input As FileStream = File.OpenRead(filePath)
                                input.CopyTo(zip)
                            End Using
                            zip.CloseEntry()
                        Next
                    Next
                End Using
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is ZipException
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
                Return False
            End Try
        End Function

        ''' <summary>Unpacks zipPath into folder.</summary>
        Public Function Melt(ByVal zipPath As String, ByVal folder As String) As Boolean
            Return FileMeltPasswordAdd(zipPath, folder, "", False)
        End Function

        ''' <summary>
        ''' Unpacks zipPath into folder, with password when it is not empty; restoreTime gives the
        ''' files the times kept in the archive.
        ''' </summary>
        Public Function FileMeltPasswordAdd(ByVal zipPath As String, ByVal folder As String, ByVal password As String, ByVal restoreTime As Boolean) As Boolean
            Try
                Dim fz As New FastZip() With {.RestoreDateTimeOnExtract = restoreTime, .CreateEmptyDirectories = True}
                If Not String.IsNullOrEmpty(password) Then fz.Password = password
                fz.ExtractZip(zipPath, folder, Nothing)
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is ZipException
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
                Return False
            End Try
        End Function

    End Class

End Namespace
