Public Class CommonShoriProcess

    ''' <summary>
    ''' フォルダ内に処理中のファイル存在チェック
    ''' </summary>
    ''' <param name="ArgStrFolPath">処理対象フォルダパス</param>
    ''' <param name="ArgStrExtension">ファイル拡張子</param>
    ''' <returns>TRUE:処理中ファイル有り  FALSE:処理中ファイル無し </returns>
    Public Function IsPrecessFolder(ByVal ArgStrFolPath As String, _
                                    ByVal ArgStrExtension As String) As Boolean
        Dim strFileName As String
        Dim strFilePath As String
        ' A missing folder throws here. An empty folder returns False.
        Dim aryFiles() As String = System.IO.Directory.GetFiles(ArgStrFolPath, "*" & ArgStrExtension)
        Dim processes() As Process
        For Each strFilePath In aryFiles

            strFileName = Dir(strFilePath)
            ' ArgStrExtension is uppercased too, since it is searched for in the uppercased
            ' name. For example, "ABC.exe" with ".EXE" gives process name "ABC".
            strFileName = Left(strFileName, InStr(UCase(strFileName), UCase(ArgStrExtension)) - 1)

            processes = Process.GetProcessesByName(strFileName)
            If processes.Length > 0 Then
                ' The first running match ends the search.
                Return True
            End If
        Next

        Return False

    End Function

End Class
