' Downloads one stored file from the storage API while showing its progress, and swaps it into
' place only when the download succeeds. The caller sets StorageAccount, InputFile, OutputFile,
' FileSize and LastWriteTime before showing the form, because Shown starts the download using them
' right away. The WebClient writes to OutputFile plus ".tmp", and its progress and completion
' events drive the bar, the size label and the time-left label. Completion turns the result into
' DialogResult: Cancel on cancel, OK after the file is moved into place, and any download error is
' rethrown.
Imports System.IO
Imports System.Net

''' <summary>
''' ダウンロード進捗バー
''' </summary>
Public Class frmCmmDownload

    ''' <summary>ストレージアカウント</summary>
    Public Property StorageAccount() As String
    ''' <summary>インプットファイル</summary>
    Public Property InputFile() As String
    ''' <summary>アウトプットファイル</summary>
    Public Property OutputFile() As String
    ''' <summary>ファイルサイズ</summary>
    Public Property FileSize() As Long
    ''' <summary>更新日時</summary>
    Public Property LastWriteTime As DateTime

    ''' <summary>
    ''' Set just before the download starts and used as the base for the time-left estimate.
    ''' </summary>
    Private StartTime As DateTime

    ''' <summary>WebClientオブジェクト</summary>
    Private WithEvents wc As WebClient

    ''' <summary>フォームロード</summary>
    Private Sub frmCmmDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf ExceptionHandler
    End Sub

    ''' <summary>システムエラーハンドリング</summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Public Shared Sub ExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Err, e.Exception.ToString())
        ' Logs the error and then rethrows it, so the exception is not swallowed here.
        Throw e.Exception
    End Sub

    ''' <summary>フォームが表示された後に発生します。</summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub frmCmmDownload_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblFile.Text = String.Format("{0}のダウンロード中", Path.GetFileName(Me.InputFile))

        wc = New WebClient
        wc.Credentials = New NetworkCredential("BasicAuthUser", "YOUR_PASSWORD")  ' Basic認証のID・パスワード
        ' The file name is escaped so that characters such as spaces or ampersands do not break
        ' the query string.
        Dim q As String = String.Format(Path.Combine(SmartStorageAPI.ApiURL, "Download/FileDownload?storageAccount={0}&fileName={1}"), StorageAccount, Uri.EscapeDataString(InputFile))
        StartTime = Date.Now
        ' Writing to a ".tmp" path leaves any existing OutputFile untouched until the completed
        ' handler replaces it.
        wc.DownloadFileAsync(New Uri(q), OutputFile + ".tmp")
    End Sub

    ''' <summary>ダウンロードキャンセルボタン</summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' A cancel request raises DownloadFileCompleted with Cancelled set, which closes the form
        ' with DialogResult.Cancel.
        wc.CancelAsync()
    End Sub

    ''' <summary>ダウンロード中</summary>
    Private Sub wc_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles wc.DownloadProgressChanged
        Try
            If e.BytesReceived = 0 Then
                Exit Sub
            End If
            ' The "/" operator gives a Double, so 512000 of 1024000 bytes becomes 50.0, and CInt
            ' then gives 50.
            Dim percentage As Integer = CInt(e.BytesReceived * 100 / FileSize)
            ProgressBar1.Value = percentage

            lblSize.Text = String.Format("{0:#,0} KB / {1:#,0} /KB", Math.Ceiling(e.BytesReceived / 1024), Math.Ceiling(FileSize / 1024))

            ' Elapsed time scaled to the whole file: 10 s for 25% received gives 40 s in total.
            Dim estimatedTime As Double = DateTime.Now.Subtract(StartTime).TotalSeconds * FileSize / e.BytesReceived
            ' Scales the total by the share still missing: 40 s times 75% leaves 30 s.
            estimatedTime = estimatedTime * (FileSize - e.BytesReceived) / FileSize
            ' Adding the seconds to DateTime.MinValue makes a value that the HH:mm:ss format can
            ' display.
            Dim time As DateTime = System.DateTime.MinValue.AddSeconds(estimatedTime)

            lblTime.Text = String.Format("残り時間：{0}", time.ToString("HH:mm:ss"))

        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Err, ex.ToString())
            Throw ex
        End Try
    End Sub

    ''' <summary>ダウンロード完了</summary>
    Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles wc.DownloadFileCompleted
        Try
            ' Exit Sub still runs the Finally block, so a partial ".tmp" file is deleted on
            ' cancel.
            If e.Cancelled Then
                DialogResult = DialogResult.Cancel
                Exit Sub
            End If

            If e.Error IsNot Nothing Then
                Throw e.Error
            End If

            Dim fileName As String = Path.GetFileName(OutputFile)
            If fileName = "ePAPDatabase.zip" Then
                ' Removing the file name leaves the folder with its trailing separator, ready for
                ' the name to be appended.
                Dim fileDir As String = OutputFile.Replace(fileName, "")
                If File.Exists(fileDir + "ePAPNMDatabase.zip") Then
                    File.Delete(fileDir + "ePAPNMDatabase.zip")
                End If
            Else
                Dim fileDir As String = OutputFile.Replace(fileName, "")
                If File.Exists(fileDir + "ePAPDatabase.zip") Then
                    File.Delete(fileDir + "ePAPDatabase.zip")
                End If
            End If

            ' Deleting a file that does not exist raises no error, so this only clears an older
            ' copy before the move.
            File.Delete(OutputFile)
            File.Move(OutputFile + ".tmp", OutputFile)
            ' Sets the timestamp supplied by the caller instead of the time the download finished.
            File.SetLastWriteTime(OutputFile, LastWriteTime)

            DialogResult = DialogResult.OK
        Finally
            ' After a successful move the ".tmp" file is already gone, so this only has effect on
            ' error or cancel.
            File.Delete(OutputFile + ".tmp")
        End Try
    End Sub
End Class
