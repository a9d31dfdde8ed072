' Lets the user choose the folder that exports are written to. It shows the stored folder on load
' and saves the choice back to the common settings store when the form closes. On load the path is
' read through FwkFolderSettingLogicGW and split between txtFolderPath and lblFolderPath according
' to the remote division, and the TextChanged handler keeps lblFolderPath equal to the text box
' plus lblDatalib's text. All validation and saving happen in the Closing handler, so closing the
' form, for example with F12, runs them. In remote mode the folder must resolve to a fixed NTFS
' disk, which is then locked down with an elevated icacls run, or to the configured smart storage
' network drive.
Imports Jalnorex.Ixvorio.Framework.UI

Public Class frmCmmFolderSetting

    Inherits FormBase
#Region "定数"

    ''' <summary>
    ''' 共通セッティングマスタに登録するエクスポートフォルダパスのキー
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ColumnExportFolderPath As String = "ExportFolderPath"

#End Region
    ''' <summary>
    ''' Closing compares the result with 3 (fixed disk) and 4 (network drive); any other code, such
    ''' as a removable or optical drive, leads to the folder error.
    ''' </summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" _
    (ByVal nDrive As String) As Integer
    ''' <summary>
    ''' データベースよりデフォルトのエクスポート先のフォルダを取得し、
    ''' 画面に表示する処理です。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDefaultPath()

        '処理概要：エクスポート先のパスを取得し、画面に表示する。

        Dim logic As New Framework.UI.ServiceGateway.FwkFolderSettingLogicGW()
        ''リモート区分が[1]遠隔
        If AccessController.Instance.GetRemoteKbn(Me.UserContext) = "1" Then

            lblFolderPath.Text = logic.GetFolderPath(Me.UserContext, ColumnExportFolderPath)

            ' The suffix check ignores case, so a stored D:\Export\DataLib puts D:\Export in the
            ' text box.
            If lblFolderPath.Text.ToUpper.EndsWith("\DATALIB") Then
                txtFolderPath.Text = System.IO.Directory.GetParent(lblFolderPath.Text).FullName
            Else
                ' Assigning the text box raises txtFolderPath_TextChanged when the text changes,
                ' which rebuilds lblFolderPath as the text box plus lblDatalib's text and
                ' overwrites the value just read.
                txtFolderPath.Text = lblFolderPath.Text
            End If
        Else
            'リモート区分が[0]ローカルの場合
            txtFolderPath.Text = logic.GetFolderPath(Me.UserContext, ColumnExportFolderPath)
        End If

        ' The smart storage settings can only be edited when the shown folder is a WebDAV smart
        ' storage location; the same check runs again after browsing and when the text box loses
        ' focus.
        gpbSmartStorageSetting.Enabled = Framework.UI.ProcessUtil.IsWebDAVSmartStorage(txtFolderPath.Text)

    End Sub

    Private Sub frmCmmFolderSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            With Me.JalnorexHeaderControl1
                .IsDisplayKomonInfo = False
                .EnableBtnChangeKomon = False
                .IsDisplayGyomuName = True
                .GyomuName = "エクスポート・フォルダ設定"
            End With

            ' If SetDefaultPath throws, the catch below shows the error and the rest of the setup
            ' is skipped.
            SetDefaultPath()

            ' F2 to F11 and SF1 to SF11 are disabled; F1, F12 and SF12 are left as they are, and
            ' F12 and SF12 have handlers below.
            With Me.JalnorexFunctionControl1
                .F11Enabled = (False)
                .F2Enabled = (False)
                .F3Enabled = (False)
                .F4Enabled = (False)
                .F5Enabled = (False)
                .F6Enabled = (False)
                .F7Enabled = (False)
                .F8Enabled = (False)
                .F9Enabled = (False)
                .F10Enabled = (False)

                .F11Enabled = (False)
                .SF11Enabled = (False)

                .SF1Enabled = (False)
                .SF2Enabled = (False)
                .SF3Enabled = (False)
                .SF4Enabled = (False)
                .SF5Enabled = (False)
                .SF6Enabled = (False)
                .SF7Enabled = (False)
                .SF8Enabled = (False)
                .SF9Enabled = (False)
                .SF10Enabled = (False)
                .SF11Enabled = (False)
            End With


            'リモート区分が[1]遠隔
            If AccessController.Instance.GetRemoteKbn(Me.UserContext) <> "1" Then
                ' In local mode the DATALIB suffix does not apply, so both labels are hidden and
                ' the group box is shrunk.
                Me.lblDatalib.Visible = False
                Me.lblFolderPath.Visible = False
                Me.JalnorexGroupBox1.Size = New System.Drawing.Size(456, 120)

                'サイズを再度設定しないとボタン位置が所じゃないので
                Me.btnDefine.Location = New System.Drawing.Point(376, 56)
            End If

            ' The stored wait time is in milliseconds and the box shows seconds, so 30000 shows as
            ' 30; CInt rounds half to even, so 2500 shows as 2.
            Me.txtWaitTime.CalculateValue = CInt(Framework.UI.ProcessUtil.GetWebDavWaittime() / 1000)

            '　スマートストレージがインストールされているか判定
            '  インストールされている場合
            If InstalledSmartStorage() Then
                ' リモートまたはWebDav共有の時
                If AccessController.Instance.isRemote OrElse AccessController.Instance.isCloud Then
                    ' This visibility also decides in Closing whether the wait time is saved.
                    gpbSmartStorageSetting.Visible = True
                Else
                    gpbSmartStorageSetting.Visible = False
                End If
            Else
                gpbSmartStorageSetting.Visible = False
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("エクスポート・フォルダ設定画面の表示に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try

    End Sub

    Private Sub btnDefine_Click_1(sender As Object, e As EventArgs) Handles btnDefine.Click

        Try

            ''リモート区分が[1]遠隔
            If AccessController.Instance.GetRemoteKbn(Me.UserContext) = "1" Then
                ' Remote mode opens the dialog on the label, which already carries the lblDatalib
                ' suffix.
                FolderBrowser.SelectedPath = lblFolderPath.Text
            Else
                'リモート区分が[0]ローカルの場合
                FolderBrowser.SelectedPath = txtFolderPath.Text
            End If

            Dim result As DialogResult = FolderBrowser.ShowDialog()
            If result = DialogResult.OK Then

                ''リモート区分が[1]遠隔
                If AccessController.Instance.GetRemoteKbn(Me.UserContext) = "1" Then
                    ' The selection is split the same way as in SetDefaultPath, and setting the
                    ' text box rebuilds the label again through TextChanged.
                    lblFolderPath.Text = FolderBrowser.SelectedPath
                    If lblFolderPath.Text.ToUpper.EndsWith("\DATALIB") Then
                        txtFolderPath.Text = System.IO.Directory.GetParent(lblFolderPath.Text).FullName
                    Else
                        txtFolderPath.Text = lblFolderPath.Text
                    End If
                Else
                    'リモート区分が[0]ローカルの場合
                    txtFolderPath.Text = FolderBrowser.SelectedPath
                End If

                gpbSmartStorageSetting.Enabled = Framework.UI.ProcessUtil.IsWebDAVSmartStorage(txtFolderPath.Text)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("初期選択状態に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub txtFolderPath_Leave(sender As Object, e As EventArgs) Handles txtFolderPath.Leave
        gpbSmartStorageSetting.Enabled = Framework.UI.ProcessUtil.IsWebDAVSmartStorage(txtFolderPath.Text)
    End Sub

    Private Sub JalnorexFunctionControl1_SF12KeyDown1() Handles JalnorexFunctionControl1.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub

    Private Sub JalnorexFunctionControl1_F12KeyDown1() Handles JalnorexFunctionControl1.F12KeyDown
        ' Close raises the Closing handler, which either saves the folder or cancels the close.
        Me.Close()
    End Sub

    Private Sub frmCmmFolderSetting_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Try

            Dim folderPath As String

            If AccessController.Instance.GetRemoteKbn(Me.UserContext) <> "1" Then
                ' Local mode saves the text box as typed; remote mode saves the label, which is
                ' the text box plus lblDatalib's text.
                folderPath = Me.txtFolderPath.Text
            Else
                folderPath = lblFolderPath.Text
            End If

            ' Leading and trailing half-width and full-width spaces are stripped before any check.
            folderPath = folderPath.Trim(" "c).Trim("　")

            ' 空白の場合、何もしない
            If folderPath = "" Then
                ' Yes lets the form close without saving anything; No cancels the close so a
                ' folder can be entered.
                Using dialog As New Framework.UI.frmFwkMessageInfo("フォルダ指定エラー", _
                                                                    "フォルダが指定されていません。" & vbCrLf & "編集をキャンセルして画面を閉じますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error, False)

                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
                End Using
                Exit Sub

            End If

            Dim isSuccessCheckPath = True

            ' Relative paths are refused at once; only rooted paths such as C:\x or \\server\share
            ' go on to normalisation.
            Dim isRootPath = System.IO.Path.IsPathRooted(folderPath)

            If isRootPath Then
                'パスの正規化
                '２バイト以降に２つ以上連続する場合絶対パスの場合の先頭部分のみ[\\]として判定し、それ以外のパスは[\]とする
                folderPath = System.Text.RegularExpressions.Regex.Replace(folderPath, "\\+", "\")
                ' Worked example: \\\\pc1\\exp\\sub\\ collapses to \pc1\exp\sub\, gets its UNC
                ' prefix back as \\pc1\exp\sub\, and loses the trailing separator to become
                ' \\pc1\exp\sub.
                folderPath = System.Text.RegularExpressions.Regex.Replace(folderPath, "^\\", "\\")
                '末尾が\の場合に除去
                folderPath = System.Text.RegularExpressions.Regex.Replace(folderPath, "\\$", "")

                'フォルダが存在しない場合作成する
                Try
                    ' Creation failures, such as missing rights or an unreachable share, are
                    ' turned into isSuccessCheckPath = False, so they show the path dialog instead
                    ' of the generic error.
                    If System.IO.Directory.Exists(folderPath) = False Then
                        System.IO.Directory.CreateDirectory(folderPath)
                    End If
                Catch ex As Exception
                    isSuccessCheckPath = False
                End Try

            Else
                isSuccessCheckPath = False
            End If

            If isSuccessCheckPath = False Then
                ' As in the empty case, Yes closes without saving and No keeps the form open.
                Using dialog As New Framework.UI.frmFwkMessageInfo("フォルダ指定エラー", _
                                                                    "指定されたパスが正しくありません。" & vbCrLf & "編集をキャンセルして画面を閉じますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error, False)

                If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.No Then
                    e.Cancel = True

                End If
                End Using
                Exit Sub
            End If

            'リモート区分が[1]遠隔の場合
            If AccessController.Instance.GetRemoteKbn(Me.UserContext) = "1" Then
                Dim isNet As Boolean = False
                Dim check As String = folderPath
                ' A UNC path is accepted only when it names a share on this machine; the share
                ' prefix is swapped for the share's local path so the drive checks below can run
                ' on it.
                If check.StartsWith("\\") Then
                    Using searcher = New System.Management.ManagementObjectSearcher()
                        searcher.Query.QueryString = "Select * From Win32_Share"

                        Using queryCollection As System.Management.ManagementObjectCollection = searcher.[Get]()

                            For Each share As System.Management.ManagementObject In queryCollection
                                Using share
                                    Dim tgtName As String = "\\" & Environment.MachineName & "\" & CStr(share("Name"))
                                    ' The name is escaped so that it matches literally as a regex prefix
                                    ' that ends at a separator or at the end of the path.
                                    Dim checkName As String = System.Text.RegularExpressions.Regex.Escape(tgtName.ToLower())
                                    If System.Text.RegularExpressions.Regex.IsMatch(check.ToLower(), "^" & checkName & "(\\|$)") Then
                                        ' Worked example: \\PC1\Exp\Sub with share Exp at
                                        ' D:\Export becomes D:\Export\sub; the remainder is
                                        ' lowercased, and the later drive comparison ignores case.
                                        check = check.ToLower().Replace(tgtName.ToLower(), CStr(share("Path")))
                                        isNet = True
                                        Exit For
                                    End If
                                End Using
                            Next
                        End Using
                    End Using
                    ' Unlike the dialogs above, this error always cancels the close and gives no
                    ' option to leave without saving.
                    If isNet = False Then
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_FolderSet", "", "", "", "", "", "")
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                ' From here isNet means that the root is a fixed local disk.
                isNet = False
                Dim isSmart As Boolean = False
                ' For a path that is not UNC, check is still folderPath, so its root, such as D:\,
                ' is matched against GetLogicalDrives case-insensitively.
                Dim root As String = System.IO.Path.GetPathRoot(check)
                Dim drives As String() = Environment.GetLogicalDrives()
                For Each drv As String In drives
                    If drv.ToLower() = root.ToLower() Then
                        Dim type As Integer = GetDriveType(drv)
                        If type = 3 Then
                            'HDD
                            isNet = True
                        End If
                        If type = 4 Then
                            'NWドライブ
                            isSmart = IsSmartStrage(drv)
                        End If
                        Exit For
                    End If
                Next
                ' A matching smart storage drive is accepted without further checks; otherwise the
                ' folder must be on a fixed NTFS disk.
                If isSmart = False Then
                    If isNet = False Then
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_FolderSet", "", "", "", "", "", "")
                        e.Cancel = True
                        Exit Sub
                    Else
                        If IsNTFS( _
                           System.IO.Path.GetPathRoot(check)) Then
                            Dim rec As Integer = 0
                            ' icacls runs elevated and denies the ePAPKomonsakiUsers group full
                            ' control on the folder, inherited by files (OI) and subfolders (CI);
                            ' any non-zero result converts to True and cancels the close.
                            rec = procStart("icacls", """" & folderPath & """ /deny ""ePAPKomonsakiUsers:(OI)(CI)F""")
                            If rec Then
                                UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_FolderSet", "", "", "", "", "", "")
                                e.Cancel = True
                                Exit Sub
                            End If
                        Else
                            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_FolderSet", "", "", "", "", "", "")
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Saving happens only after every check has passed; if SetFolderPath throws, the catch
            ' shows an error but does not cancel, so the form still closes.
            Dim logic As New Framework.UI.ServiceGateway.FwkFolderSettingLogicGW()
            'フォルダパスを共通セッティングマスタに保存します。
            logic.SetFolderPath(UserContext, ColumnExportFolderPath, folderPath)

            If gpbSmartStorageSetting.Visible Then
                ' The box holds seconds, so 30 is saved as 30000 milliseconds.
                Framework.UI.ProcessUtil.SetWebDavWaittime(Me.txtWaitTime.CalculateValue * 1000)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try

    End Sub

    Private Sub txtFolderPath_TextChanging(sender As Object, e As GrapeCity.Win.Input.TextChangingEventArgs) Handles txtFolderPath.TextChanging
        ' Blocks characters that are invalid in Windows paths. Backslash and colon, and the
        ' platform's own separator, stay allowed because paths need them.
        If (e.Result.IndexOf("/") <> -1 And System.IO.Path.DirectorySeparatorChar <> "/"c) Or e.Result.IndexOf("*") <> -1 Or e.Result.IndexOf("?") <> -1 Or e.Result.IndexOf(""""c) <> -1 Or e.Result.IndexOf("<") <> -1 Or e.Result.IndexOf(">") <> -1 Or e.Result.IndexOf("|") <> -1 Then
            ' Setting Cancel rejects the edit that would have produced this text.
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Runs a command elevated through the shell and waits for it. It returns 0 on success, the
    ''' exit code when that is non-zero, or -1 when starting fails before any exit code is read, for
    ''' example when the elevation prompt is declined. Failures are logged, not thrown.
    ''' </summary>
    Private Function procStart(ByVal FileName As String,
                          ByVal Arguments As String) As Integer
        'Exceptionを発生させた場合は非ゼロが戻されます
        Dim intRet As Integer = 0
        Dim proc As System.Diagnostics.Process = Nothing
        Try
            Dim Info As New System.Diagnostics.ProcessStartInfo()
            'コマンド
            Info.FileName = FileName
            'コマンドパラメーター
            Info.Arguments = Arguments
            '実行するファイルの動詞(管理者として実行)
            Info.Verb = "runas"
            ' The runas verb only takes effect through the shell, so UseShellExecute has to be
            ' True.
            Info.UseShellExecute = True
            '起動ウィンドウのスタイルを非表示に設定
            Info.WindowStyle = ProcessWindowStyle.Hidden
            'プロセスの起動
            proc = System.Diagnostics.Process.Start(Info)
            'プロセスの終了まで待機
            proc.WaitForExit()
            'プロセスの戻り値を取得
            intRet = proc.ExitCode
            If intRet <> 0 Then
                Throw New Exception(FileName & ":" & Arguments & "リターンコード[" & intRet & "]")
            End If
            Return intRet
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Error, FileName & ":" & Arguments & ex.ToString())
            Return If(intRet = 0, -1, intRet)
        Finally
            If proc IsNot Nothing Then
                proc.Dispose()
                proc = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the FileSystem property of the WMI Win32_LogicalDisk entry; unlike procStart it
    ''' rethrows, so a WMI failure reaches the Closing catch and the form closes without saving.
    ''' </summary>
    Public Shared Function IsNTFS(ByVal targetDrive As String) As Boolean

        Dim fileSystem As String = ""

        'ルート部分を切り出し
        Try
            ' Win32_LogicalDisk is keyed by a device ID such as D:, so a root of D:\ is trimmed to
            ' D:.
            targetDrive = targetDrive.TrimEnd("\"c)
            Dim wDrive As New System.Management.ManagementObject( _
                "Win32_LogicalDisk=""" & targetDrive & """")
            fileSystem = CStr(wDrive.Properties("FileSystem").Value)
            If fileSystem IsNot Nothing AndAlso fileSystem.ToUpper() = "NTFS" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Fatal, ex.ToString())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' スマートストレージか確認
    ''' </summary>
    ''' <param name="driveName">判定パス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSmartStrage(driveName As String) As Boolean

        ' All three registry values must be present and non-blank, but only Volume is then
        ' compared with the drive.
        Dim accessKey As String
        Dim apiUrl As String
        Dim volume As String
        Dim registryPath = "HKEY_CURRENT_USER\Software\JalnorexSmartStorage"


        accessKey = Framework.Library.RegUtil.GetGeneralSettingString(registryPath, "AccessKey")
        apiUrl = Framework.Library.RegUtil.GetGeneralSettingString(registryPath, "ApiUrl")
        volume = Framework.Library.RegUtil.GetGeneralSettingString(registryPath, "Volume")

        If accessKey Is Nothing OrElse apiUrl Is Nothing OrElse volume Is Nothing Then
            Return False
        End If
        If accessKey.Trim = "" OrElse apiUrl.Trim = "" OrElse volume.Trim = "" Then
            Return False
        End If

        ' 末尾の'\'を取り除く
        If volume.EndsWith("\") Then
            volume = volume.Substring(0, volume.Length - 1)
        End If
        ' Worked example: a Volume of Z:\ and a drive of z:\ both lose the separator and match as
        ' Z: once uppercased.
        If driveName.EndsWith("\") Then
            driveName = driveName.Substring(0, driveName.Length - 1)
        End If

        ' ドライブパスと、スマート・ストレージのマウント先が一致しているか
        Return volume.ToUpper = driveName.ToUpper

    End Function

    ''' <summary>
    ''' スマートストレージが旧バージョンがインストールされているか確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InstalledSmartStorage() As Boolean
        ' Only ApiUrl is checked here, so the group can be shown while IsSmartStrage still rejects
        ' the drive because AccessKey or Volume is blank.
        Dim registryPath = "HKEY_CURRENT_USER\Software\JalnorexSmartStorage"
        Dim apiUrl As String = Framework.Library.RegUtil.GetGeneralSettingString(registryPath, "ApiUrl")
        If apiUrl Is Nothing Then
            Return False
        End If
        If apiUrl.Trim = "" Then
            Return False
        End If
        Return True
    End Function

    Private Sub txtFolderPath_TextChanged(sender As Object, e As EventArgs) Handles txtFolderPath.TextChanged
        ' In remote mode this label is what Closing saves, so typed edits reach it only through
        ' this handler.
        lblFolderPath.Text = txtFolderPath.Text & lblDatalib.Text
    End Sub
End Class
