' Provides an information menu whose first button opens an announcements form on cloud installs.
' On other installs it launches one of two external programs, chosen by a checkbox: the NetNavi
' executable or the smart update download program. Load sets the button label, which controls are
' enabled or visible, and the checkbox's starting value from registry settings, file presence and
' AccessController checks. CheckedChanged relabels the button, and both the click and Closing save
' the checkbox through the gateway. Before NetNavi starts, the click writes ESMJOHO.INI through
' SetIniFaileData, then NetNaviUpdate sets ApplicationPath and brings three executables in the
' target folder up to date from that source. The remaining buttons open forms through NextFormOpen
' or start a setup tool.
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports System.ComponentModel

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("11.0.2")> _
Public Class frmCmmInfoMenu
    Inherits Framework.UI.MenuBase

    '=========================
    ' メンバー変数
    '=========================

    Dim RegUtil As New RegUtil
    ''' <summary>
    ''' Read once when the form is constructed, so a later change to the Startup Path value is not
    ''' seen here; only STRPAPWIN uses it, to locate JALNOREX.INI.
    ''' </summary>
    Dim regPATH1 As String = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
    ''' <summary>
    ''' Running maximum of license counts over installed subsystems. It starts at 1 and
    ''' SetIniFaileData only ever raises it. It is never reset, so a second launch from the same
    ''' form writes at least the earlier value.
    ''' </summary>
    Dim LicenseCount As Integer = 1

    ''' <summary>
    ''' The string literal is converted to a Date at construction and serves as a floor that any
    ''' real expiry date exceeds. SetIniFaileData keeps the latest date seen, and like LicenseCount
    ''' it is never reset.
    ''' </summary>
    Dim ToKigen As Date = "1900/01/01"

    ''' <summary>
    ''' Source folder for the NetNavi executables. NetNaviUpdate sets it first, and NetnaviCompare,
    ''' targetVerchk and isNaviUpdate all read it, so they only work after that call.
    ''' </summary>
    Private ApplicationPath As String

#Region "コントロールイベント"

    '--------------------------------------------------------------------------
    ' 機能       : コンストラクタ
    '--------------------------------------------------------------------------
    ' 機能説明   :
    '--------------------------------------------------------------------------
    ' 戻り値     :
    ' 機能詳細   :
    '--------------------------------------------------------------------------
    ' 備考       :
    '--------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
    End Sub

    '----------------------------------------------------------------------
    ' 機能       : ネットナビクリック
    '----------------------------------------------------------------------
    ' 機能説明   : 
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub btnNetNavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNetNavi.Click
        ' Cloud installs never start external programs from here; the button opens the form whose
        ' ID Load assigned.
        If AccessController.Instance.isCloud() Then
            Try
                ' NextFormOpen can report failure by returning False or by throwing; both end with
                ' an error message and no further work.
                Dim ret As Boolean = Me.NextFormOpen(Me.btnNetNavi.FormID, Nothing)
                If ret = False Then
                    UIUtil.ShowErrorMessage("お知らせ情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Exit Sub
                End If
            Catch ex As Exception
                UIUtil.ShowErrorMessage("お知らせ情報画面を開く際の処理でエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End Try
        Else    'ローカル、クローズド・リモートの場合

            'スマートアップデート転送用起動フラグ(チェックボックスChecked)を書く
            Try
                ' The flag is saved only when the checkbox is shown, matching Closing, so a hidden
                ' checkbox forced on by Load does not overwrite the saved choice.
                If chkNetNavi.Visible = True Then
                    Dim agateway As New FwkAccessControllerLogicGW
                    '一応現場の要望にて残す(ノーマル系)
                    If Me.chkNetNavi.Checked = True Then
                        agateway.SetNetNaviShowFlg(UserContext, True)
                    Else
                        agateway.SetNetNaviShowFlg(UserContext, False)
                    End If
                End If
            Catch ex As Exception
                ' A failure to save the flag is only logged, and the launch still goes ahead.
                Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
            End Try

            ' Checked selects the NetNavi launch and unchecked selects the smart update program.
            ' When Load found no download service it hid the box but set Checked, so such installs
            ' always take this branch.
            If chkNetNavi.Checked Then
                Try
                    ' Without PAPWin, the folders come from the InstallInfo and SystemInfo
                    ' registry values instead of its INI file.
                    Dim IsExist As Boolean = PAPWinInstallCheck()
                    If IsExist Then
                        Dim ServerFolder As String
                        Dim LocalFoloder As String
                        Dim PAPWinPath As String
                        PAPWinPath = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
                        ' With PAPWin present, both folders come from Jalnorex.INI and ESMJOHO.INI
                        ' is written into the ESMDIR folder. It is written before the files are
                        ' synced, so it is updated even when the launch fails.
                        LocalFoloder = IniFileUtil.GetIni("ﾓﾊﾞｲﾙ情報", "MDIR", "", PAPWinPath + "\Jalnorex.INI")
                        ServerFolder = IniFileUtil.GetIni("ｼｽﾃﾑ情報", "ESMDIR", "", PAPWinPath + "\Jalnorex.INI")
                        Dim netNaviPath As String = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")

                        ''ESMJOHO.INI出力Start
                        SetIniFaileData(LocalFoloder, ServerFolder, ServerFolder)
                        ''ESMJOHO.INI出力End
                        If NetNaviUpdate(ServerFolder + "\ENetNavi\") Then
                            Logger.Instance.WriteLine(LogLevel.INFO, "ENetNavi起動パス: " + ServerFolder + "\ENetNavi\ENETNAVI.EXE")
                            Process.Start(ServerFolder + "\ENetNavi\ENETNAVI.EXE")
                        End If
                    Else
                        Dim ServerFolder As String
                        Dim LocalFoloder As String
                        Dim NetNaviPath As String
                        '起動するネットナビのバージョンを確認する
                        Dim systemLocalType As String = RegUtil.GetSettingString("LocalType", "SystemInfo")
                        ''ESMJOHO.INI出力Start
                        LocalFoloder = RegUtil.GetSettingString("InstallPosition", "InstallInfo") + "ePAP\JALNOREX"
                        ServerFolder = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "JALNOREX"
                        SetIniFaileData(LocalFoloder, ServerFolder, LocalFoloder)
                        NetNaviPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
                        ' For LocalType "0" the ePAPFolder copy is used if present, else the copy
                        ' under serverName\ePAP, else the one under the serverName folder. When
                        ' none exists the user is told and nothing is launched.
                        If systemLocalType = "0" Then
                            If File.Exists(NetNaviPath & "Jalnorex\ENetNavi\ENETNAVI.EXE") Then
                                If NetNaviUpdate(NetNaviPath + "Jalnorex\ENetNavi\") Then
                                    Logger.Instance.WriteLine(LogLevel.INFO, "ENetNavi起動パス: " + NetNaviPath + "Jalnorex\ENetNavi\ENETNAVI.EXE")
                                    Process.Start(NetNaviPath + "Jalnorex\ENetNavi\ENETNAVI.EXE")
                                End If
                            Else
                                Dim tmpNetNaviPath As String = RegUtil.GetSettingString("serverName", "SystemInfo")
                                ' Extending tmpNetNaviPath here means the following existence
                                ' test, the sync and the launch all use the ePAP subfolder without
                                ' a separate branch.
                                If File.Exists(tmpNetNaviPath & "\ePAP\JALNOREX\ENetNavi\ENETNAVI.EXE") Then
                                    tmpNetNaviPath = tmpNetNaviPath & "\ePAP"
                                End If
                                If File.Exists(tmpNetNaviPath & "\JALNOREX\ENetNavi\ENETNAVI.EXE") Then
                                    If NetNaviUpdate(tmpNetNaviPath + "\JALNOREX\ENetNavi\") Then
                                        Logger.Instance.WriteLine(LogLevel.INFO, "ENetNavi起動パス: " + tmpNetNaviPath + "\JALNOREX\ENetNavi\ENETNAVI.EXE")
                                        Process.Start(tmpNetNaviPath + "\JALNOREX\ENetNavi\ENETNAVI.EXE")
                                    End If
                                Else
                                    ' At this point nothing has been synced or started, but
                                    ' ESMJOHO.INI has already been written.
                                    MsgBox("ネットナビを開けません。")
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' Other LocalType values launch from ePAPFolder with no existence
                            ' test; if ENETNAVI.EXE is missing, NetnaviCompare first copies it in
                            ' from ApplicationPath.
                            If NetNaviUpdate(NetNaviPath + "Jalnorex\ENetNavi\") Then
                                Logger.Instance.WriteLine(LogLevel.INFO, "ENetNavi起動パス: " + NetNaviPath + "Jalnorex\ENetNavi\ENETNAVI.EXE")
                                Process.Start(NetNaviPath + "Jalnorex\ENetNavi\ENETNAVI.EXE")
                            End If
                        End If
                    End If

                Catch ex As System.IO.FileNotFoundException
                    Logger.Instance.WriteLine(LogLevel.ERROR, "ネットナビを開けません。" + ex.ToString)
                    UIUtil.ShowErrorMessage("ネットナビを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Catch ex As Win32Exception
                    ' 1223 is the Win32 ERROR_CANCELLED code, raised by Process.Start when the
                    ' user declines an elevation prompt, so that case is neither logged nor shown.
                    If ex.NativeErrorCode <> 1223 Then
                        Logger.Instance.WriteLine(LogLevel.ERROR, "ネットナビを開けません。" + ex.ToString)
                        UIUtil.ShowErrorMessage("ネットナビを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                Catch ex As Exception
                    Logger.Instance.WriteLine(LogLevel.ERROR, "ネットナビを開けません。" + ex.ToString)
                    UIUtil.ShowErrorMessage("ネットナビを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)

                End Try
            Else

                ' regkey is declared outside the Try so that Finally can reach it on every path.
                Dim local As String = ""
                Dim regkey As RegistryKey = Nothing
                'Issue No.1286
                Dim useDwld As Boolean = False
                Try
                    '2011.10.26
                    Dim agateway As New FwkLoginLogicGW
                    ' While the server reports that its smart update setup is in progress, the
                    ' launch is refused.
                    Dim DownloadSetup As Boolean = agateway.GetDwldSetupFlg()

                    If DownloadSetup = True Then
                        UIUtil.ShowInfomationMessage("サーバでスマートアップデートのセットアップ中です。セットアップ完了後、起動してください。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                        Exit Sub
                    End If

                    '事前に起動に必要な条件をチェックする   クライアントダウンロード分が使えるかをチェックする.ロックを取得できれば管理者かどうかをチェックする
                    If AccessController.Instance.HasClientDownload(UserContext) Then
                        'クライアントダウンロード分が使えてかつ、管理者だけサーバ（または親サーバ）のバージョンアップをする
                    Else
                        '通常、先取りマシンが内専Ｂクライアントの場合、サーバに旧バージョンのみ存在することを許可
                        'ただし、サーバーに既にＢクライアントバージョンアップしている場合サーバを優先に起動する
                        Dim localTypeInt As FwkConst.LocalType = CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)
                        ' Without client download, a ServerType machine that already holds the
                        ' highest client version is told to upgrade on the server, and nothing is
                        ' started.
                        If localTypeInt = FwkConst.LocalType.ServerType Then
                            Dim ut As New UpdateUtil
                            If ut.IsHighestClientVersion() Then
                                UIUtil.ShowInfomationMessage("サーバでスマートアップデートをバージョンアップしてください。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                Exit Sub
                            End If
                        End If
                    End If

                    ' CreateSubKey opens the key for writing and creates it if it is absent.
                    regkey = Registry.CurrentUser.CreateSubKey("SOFTWARE\JalnorexSoftware\ePap\DownloadService")
                    local = RegUtil.GetSettingString("LocalType", "SystemInfo")

                    ' useDownload is True for LocalType 1 or 2 when the session is not remote, and
                    ' for LocalType 0 only when client download is also available. Any other
                    ' LocalType, or a remote session, writes False.
                    If local = "2" Then
                        If AccessController.Instance.isRemote() = False Then
                            useDwld = True
                        End If
                    End If

                    If local = "1" Then
                        If AccessController.Instance.isRemote() = False Then
                            useDwld = True
                        End If
                    End If

                    If local = "0" Then
                        If AccessController.Instance.isRemote() = False AndAlso AccessController.Instance.HasClientDownload(UserContext) Then
                            useDwld = True
                        End If
                    End If

                    ' A Boolean passed to RegistryKey.SetValue is stored as the string True or
                    ' False.
                    regkey.SetValue("useDownload", useDwld)

                    Dim ePapClientSetupPath As String
                    ePapClientSetupPath = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
                    ' Path.Combine inserts a separator when needed, so unlike the concatenations
                    ' above, this path does not depend on a trailing backslash.
                    ePapClientSetupPath = System.IO.Path.Combine(ePapClientSetupPath, "ePAP\DownloadService\ePAPDownload.exe")
                    'eを起動する際ユーザー情報を渡す
                    UserIDOut(UserContext.User.UserID)

                    '起動
                    Dim ps As New Process()

                    ps.StartInfo.FileName = ePapClientSetupPath
                    ps.StartInfo.Arguments = "1 1 1"
                    ps.Start()
                Catch w As Win32Exception
                    ' Same cancellation test as in the NetNavi path.
                    If w.NativeErrorCode <> 1223 Then
                        Logger.Instance.WriteLine(LogLevel.ERROR, "スマートアップデートを開けません。" + w.ToString)
                        UIUtil.ShowErrorMessage("スマートアップデートを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                Catch ex As Exception
                    Logger.Instance.WriteLine(LogLevel.ERROR, "スマートアップデートを開けません。" + ex.ToString)
                    UIUtil.ShowErrorMessage("スマートアップデートを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Finally
                    ' regkey is still Nothing when the method leaves early at the setup or version
                    ' checks, so it is closed only if it was opened.
                    If regkey IsNot Nothing Then
                        regkey.Close()
                    End If
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles ENETNAVI.EXE, ESLVINF.EXE and ESLVDL.EXE in that order and returns False at the
    ''' first one that cannot be brought up to date, leaving the later files untouched.
    ''' ApplicationPath is set before any helper runs.
    ''' </summary>
    Private Function NetNaviUpdate(ByVal targetPath As String) As Boolean

        ApplicationPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "Application\"
        If Not NetnaviCompare(targetPath, "ENETNAVI.EXE") Then
            Return False
        End If

        If Not NetnaviCompare(targetPath, "ESLVINF.EXE") Then
            Return False
        End If

        If Not NetnaviCompare(targetPath, "ESLVDL.EXE") Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True when the target copy is present and not older, or was just copied or replaced.
    ''' Returns False only after an error has been shown and logged. A missing target is copied
    ''' without any version test.
    ''' </summary>
    Private Function NetnaviCompare(ByVal targetPath As String, ByVal FileName As String) As Boolean
        If Not File.Exists(targetPath + FileName) Then
            '転送先にファイルが存在しない
            Try
                File.Copy(ApplicationPath + "\" + FileName, targetPath + FileName, True)
                Return True
            Catch ex As Exception
                UIUtil.ShowErrorMessage("ネットナビの起動時にエラーが発生しました。" & ControlChars.CrLf & "ネットナビを終了してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
                Return False
            End Try
        Else
            '転送先にファイルが存在する
            '転送元との比較する
            If targetVerchk(targetPath, FileName) Then
                ' Only an older target is replaced; a newer or equal one is left as it is and
                ' counts as success.
                If Not isNaviUpdate(targetPath, FileName) Then
                    Return False
                End If
            End If

            Return True

        End If

    End Function

    Private Function targetVerchk(ByVal targetPath As String, ByVal FileName As String) As Boolean
        'Target
        Dim tInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(targetPath + FileName)
        ' Parts 0 to 3 are indexed directly, so both files must carry a FileVersion with at least
        ' four parts.
        Dim tProductVersion As String = tInfo.FileVersion
        Dim tParts() As String = tProductVersion.Split(".")

        'Source
        Dim fInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(ApplicationPath + FileName)
        Dim vProductVersion As String = fInfo.FileVersion
        Dim vParts() As String = vProductVersion.Split(".")

        '一つ目から順番に比べる
        If Val(tParts(0)) < Val(vParts(0)) Then
            Return True
        ElseIf Val(tParts(0)) > Val(vParts(0)) Then
            Return False
        Else
            If Val(tParts(1)) < Val(vParts(1)) Then
                Return True
            ElseIf Val(tParts(1)) > Val(vParts(1)) Then
                Return False
            Else
                If Val(tParts(2)) < Val(vParts(2)) Then
                    Return True
                ElseIf Val(tParts(2)) > Val(vParts(2)) Then
                    Return False
                Else
                    ' At the last part only an older target counts; equal versions fall through to
                    ' False, so no copy is made.
                    If Val(tParts(3)) < Val(vParts(3)) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Clears the target's attributes so a read-only file does not block the overwrite,
    ''' uncompresses the folder, then copies the source over the target. Any failure shows the same
    ''' message as NetnaviCompare and returns False.
    ''' </summary>
    Private Function isNaviUpdate(ByVal targetPath As String, ByVal FileName As String) As Boolean
        Try
            'Navi圧縮終わり 上書き
            File.SetAttributes(targetPath + FileName, FileAttributes.Normal)

            'Navi解凍開始
            Dim targetDir As String = targetPath
            Dim p As Process
            Dim Arg As ProcessStartInfo = New ProcessStartInfo
            Arg.FileName = "compact.exe"
            ' compact.exe /u uncompresses NTFS-compressed files, and /s: applies it to the given
            ' directory and its subfolders.
            Arg.Arguments = "/u /s:" + targetDir
            Arg.CreateNoWindow = True
            Arg.WindowStyle = ProcessWindowStyle.Hidden
            p = Process.Start(Arg)
            ' Polls every 100 ms until compact exits, blocking the UI thread, so the copy starts
            ' only after the folder is uncompressed.
            While p.HasExited = False
                Thread.Sleep(100)
            End While

            File.Copy(ApplicationPath + "\" + FileName, targetPath + FileName, True)

            Return True
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ネットナビの起動時にエラーが発生しました。" & ControlChars.CrLf & "ネットナビを終了してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Replaces any existing file rather than appending to it. The old file is made writable and
    ''' deleted, then the append-mode StreamWriter starts a new empty file, so it ends up holding
    ''' only this ID, in Shift_JIS.
    ''' </summary>
    Private Sub UserIDOut(ByVal UserID As String)

        Dim UsIDpath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\UserID.txt"

        Dim writer As StreamWriter = Nothing
        Dim fileinfo As FileInfo = New FileInfo(UsIDpath)
        ' Directory creation is outside the Try, so a failure here propagates to the caller, which
        ' reports the smart update launch as failed.
        If Not Directory.Exists(fileinfo.DirectoryName) Then
            Directory.CreateDirectory(fileinfo.DirectoryName)
        End If
        ' Errors inside this Try are swallowed, and the caller goes on to start the program
        ' anyway.
        Try

            If (System.IO.File.Exists(UsIDpath)) Then
                File.SetAttributes(fileinfo.FullName, FileAttributes.Normal)   '2012.09.06

                System.IO.File.Delete(UsIDpath)
            End If

            'ファイルを開く
            writer = New System.IO.StreamWriter(UsIDpath, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
            writer.Write(UserID)
        Catch ex As Exception
        Finally
            ' Closing the writer flushes the buffered text to the file.
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    ' 機能       : マイリンククリック
    '----------------------------------------------------------------------
    ' 機能説明   : 
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub btnMylink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMylink.Click

        ' The framework exception and a missing file are shown to the user. Anything else is
        ' wrapped in Pap05InvalidOperationException and rethrown out of the handler.
        Try
            Dim ret As Boolean = Me.NextFormOpen(Me.btnMylink.FormID, Nothing)
            If ret = False Then
                UIUtil.ShowErrorMessage("マイリンクを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End If
        Catch ex As Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("マイリンクを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("マイリンクを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        Catch ex As Exception
            Throw New Pap05InvalidOperationException("マイリンクを開けません。", ex)
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 機能       : バージョン情報クリック
    '----------------------------------------------------------------------
    ' 機能説明   : 
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :　Cmm用バージオン情報の起動に変更するため
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub btnVersionInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVersionInfo.Click
        Dim ret As Boolean
        ' The copy is taken before the context is changed, so Finally can restore the original
        ' values on every exit, including Exit Sub and a rethrow. The local name hides the
        ' property, which is why the code below uses Me.UserContext.
        Dim UserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Try
            ' The next form opens under subsystem ID Cmm with version 0, whatever subsystem this
            ' menu was opened under.
            Me.UserContext.SubSystemID = "Cmm" '共通IDに強制変換して起動する
            Me.UserContext.SubSystemVersion = 0
            ret = Me.NextFormOpen(Me.btnVersionInfo.FormID, Nothing)
            If ret = False Then
                UIUtil.ShowErrorMessage("バージョン情報を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End If
        Catch ex As Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("バージョン情報を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("バージョン情報を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        Catch ex As Exception
            Throw New Pap05InvalidOperationException("バージョン情報を開けません。", ex)
        Finally
            Me.UserContext = UserContext
        End Try

    End Sub

#End Region

#Region "イベントハンドラ"

    '----------------------------------------------------------------------
    ' 機能       : F12キー押下処理（アプリケーション終了）
    '----------------------------------------------------------------------
    ' 機能説明   : アプリケーションを終了します。　
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown

        ' メニュー画面を閉じる
        Try
            ' Closes only this menu; Shift+F12 closes every form instead.
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & ControlChars.CrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        End Try
    End Sub

    '----------------------------------------------------------------------
    ' 機能       : SF12キー押下処理（アプリケーション全画面終了）
    '----------------------------------------------------------------------
    ' 機能説明   : オープンしている画面をすべて閉じます。　
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' Closes every form that FormController has open, not just this menu.
        FormController.Instance.AllClose()
    End Sub

#End Region

#Region "関数"
    ''' <summary>
    ''' Returns the trimmed text after the first "=" on the first line of JALNOREX.INI that begins
    ''' with ESR. LSet pads or cuts the line to ESR's length, so this is a prefix test: "MDIR" also
    ''' matches "MDIRX=...". Returns Nothing when no line matches.
    ''' </summary>
    Private Function STRPAPWIN(ByVal ESR As String) As String

        'INIファイルOPEN
        Dim i As Integer = FreeFile()
        ' FreeFile supplies an unused file number. The file is read line by line with the VB file
        ' functions and closed after the loop, whether or not a line matched.
        FileOpen(i, regPATH1 + "\JALNOREX.INI", OpenMode.Input)

        Dim str As String
        Dim intSeek As Integer
        Dim resstr As String

        While (Not EOF(i))
            str = LineInput(i)

            If ESR = LSet(str, ESR.Length) Then
                intSeek = InStr(str, "=", CompareMethod.Text)
                ' InStr is 1-based and Substring is 0-based, so passing the position skips the
                ' "=". For MDIR=C:\X, InStr gives 5 and Substring(5) yields C:\X. A line with no
                ' "=" gives 0, and the whole line is returned trimmed.
                resstr = Trim(str.Substring(intSeek))
                Exit While
            End If


        End While
        'INIファイルClose
        FileClose(i)

        Return resstr
    End Function
    '---------------------------------------------------------------

    Private Sub SetIniFaileData(ByVal MDIRData As String, ByVal ESMDIRData As String, ByVal ESMJOHOINIPath As String)
        'ESMJOHO.INI出力Start
        If Not System.IO.Directory.Exists(ESMJOHOINIPath) Then
            ' Writes ESMJOHO.INI in the given folder: a registration flag per product, the two
            ' folder paths, and the aggregated license count and expiry. The folder and the file
            ' are created first so the file exists before the first SetIni call; repeated calls
            ' overwrite the same keys.
            System.IO.Directory.CreateDirectory(ESMJOHOINIPath)
        End If

        If Not System.IO.File.Exists(ESMJOHOINIPath + "\ESMJOHO.INI") Then
            ' File.Create returns an open stream; closing it at once releases the handle before
            ' the INI writes.
            System.IO.File.Create(ESMJOHOINIPath + "\ESMJOHO.INI").Close()
        End If

        ' EPF and EPC are marked Y,,, whether or not anything is installed.
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPF", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPC", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")

        ' The six subsystems each map to one key: Hts to EPH, Kkt to EPK, Nen to EPN, Zai to EPZ,
        ' Kyu to EPY, Nky to EPA.
        Dim systemPart As New ArrayList
        systemPart.Add("Hts")
        systemPart.Add("Kkt")
        systemPart.Add("Nen")
        systemPart.Add("Zai")
        systemPart.Add("Kyu")
        systemPart.Add("Nky")
        Dim subsystemInfo As New SystemInfoResultData
        Dim subsystem As String
        Dim installed As Boolean

        For Each subsystem In systemPart
            ' An installed subsystem gets Y,,, and contributes its license count and expiry. A
            ' subsystem that is not installed gets an empty value, which clears a Y written
            ' earlier.
            installed = SubSystemCheck(subsystem)
            Select Case subsystem
                Case "Hts"
                    If installed Then
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPH", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                        subsystemInfo = GetSystemInfo(subsystem)
                        ' Keeps the largest license count seen. For example, counts of 3, then 5,
                        ' then 2 leave LicenseCount at 5; if every installed subsystem reports 0,
                        ' the starting 1 is kept.
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If

                        ' Keeps the latest expiry date across installed subsystems.
                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPH", "", ESMJOHOINIPath & "\ESMJOHO.INI")
                    End If
                Case "Kkt"
                    If installed Then
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPK", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                        subsystemInfo = GetSystemInfo(subsystem)
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If

                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPK", "", ESMJOHOINIPath & "\ESMJOHO.INI")
                    End If
                Case "Nen"
                    If installed Then
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPN", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                        subsystemInfo = GetSystemInfo(subsystem)
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If

                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPN", "", ESMJOHOINIPath & "\ESMJOHO.INI")
                    End If
                Case "Zai"
                    If installed Then
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPZ", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                        subsystemInfo = GetSystemInfo(subsystem)
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If

                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPZ", "", ESMJOHOINIPath & "\ESMJOHO.INI")

                    End If
                Case "Kyu"
                    If installed Then
                        ' For Kyu and Nky the info is read before the flag is written; the file
                        ' ends up with the same content as for the other subsystems.
                        subsystemInfo = GetSystemInfo(subsystem)
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If
                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPY", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPY", "", ESMJOHOINIPath & "\ESMJOHO.INI")
                    End If
                Case "Nky"
                    If installed Then
                        subsystemInfo = GetSystemInfo(subsystem)
                        If (LicenseCount < subsystemInfo.LicenseCount) Then
                            LicenseCount = subsystemInfo.LicenseCount
                        End If
                        If ToKigen < subsystemInfo.ToKigen Then
                            ToKigen = subsystemInfo.ToKigen
                        End If
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPA", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
                    Else
                        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPA", "", ESMJOHOINIPath & "\ESMJOHO.INI")
                    End If
            End Select
        Next
        'Eportalが必ずインストールされるので、無条件で"Y"
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPD", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")

        ' EPL, EPP and EPB are written as Y,,, unconditionally, like EPD.
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPL", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPP", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
        IniFileUtil.SetIni("登録ｿﾌﾄ", "EPB", "Y,,,", ESMJOHOINIPath & "\ESMJOHO.INI")
        ' MDIR and ESMDIR come straight from the caller: from Jalnorex.INI in the PAPWin branch,
        ' otherwise from the registry.
        IniFileUtil.SetIni("利用ﾏｼﾝ", "MDIR", MDIRData, ESMJOHOINIPath & "\ESMJOHO.INI")
        IniFileUtil.SetIni("利用ﾏｼﾝ", "ESMDIR", ESMDIRData, ESMJOHOINIPath & "\ESMJOHO.INI")
        ' LIC and VAL come from the running maxima held in the fields, which may include
        ' subsystems seen in an earlier call on this form.
        IniFileUtil.SetIni("利用ﾏｼﾝ", "LIC", NullReplace.NStr(LicenseCount), ESMJOHOINIPath & "\ESMJOHO.INI")
        ' Slashes are removed from the date's text form, so a year/month/day value written with
        ' slashes becomes digits only.
        IniFileUtil.SetIni("利用ﾏｼﾝ", "VAL", NullReplace.NStr(ToKigen).Replace("/", ""), ESMJOHOINIPath & "\ESMJOHO.INI")
        'ESMJOHO.INI出力End

    End Sub
    Private Function SubSystemCheck(ByVal SubSystemID As String) As Boolean
        Dim accessControllerLogicGW As New FwkAccessControllerLogicGW
        ' Creates a new gateway on each call and asks whether the subsystem is installed for the
        ' current user context.
        Return accessControllerLogicGW.IsSubSystemInstall(UserContext, SubSystemID)
    End Function

    ''' <summary>
    ''' Returns the subsystem's info, whose LicenseCount and ToKigen SetIniFaileData folds into the
    ''' fields.
    ''' </summary>
    Private Function GetSystemInfo(ByVal SubSystemID As String) As SystemInfoResultData
        Dim accessControllerLogicGW As New FwkAccessControllerLogicGW
        Return accessControllerLogicGW.GetSystemInfo(UserContext, SubSystemID)
    End Function

    ''' <summary>
    ''' True only when the Startup Path registry value is present and Jalnorex.ini exists in that
    ''' folder. Load and the click both branch on this.
    ''' </summary>
    Public Function PAPWinInstallCheck() As Boolean
        Dim path As String = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
        If path Is Nothing Then
            Return False
        End If

        Dim ClientIniPath As String = path + "\Jalnorex.ini"

        If File.Exists(ClientIniPath) = True Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    '----------------------------------------------------------------------
    ' 機能       : ロードイベント
    '----------------------------------------------------------------------
    ' 機能説明   : 
    '----------------------------------------------------------------------
    ' インスタンス    : sender - オブジェクト
    '             : e - イベントハンドラ引数
    '----------------------------------------------------------------------
    ' 機能詳細   :
    '----------------------------------------------------------------------
    ' 備考       :
    '----------------------------------------------------------------------
    Private Sub frmCmmInfoMenu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Everything runs inside one Try; an exception is only logged, and the controls stay as
        ' they were set up to that point.
        Try

            ' Cloud installs relabel the button, point it at frmCmmInfo, hide the checkbox and
            ' clear the quick help, then skip every later check.
            If AccessController.Instance.isCloud() Then
                Me.btnNetNavi.Text = "01　お知らせ情報"
                Me.btnNetNavi.FormID = "frmCmmInfo"

                chkNetNavi.Visible = False
                Me.JalnorexQuickHelp1.Q1Text = ""
                Me.JalnorexQuickHelp1.Q1Enabled = False
                Exit Sub
            End If

            'PAPWinのインストールチェック
            Dim IsExist As Boolean = PAPWinInstallCheck()
            Dim ServerFolder As String
            ' With PAPWin, the checkbox is shown only when ENETNAVI.EXE is present in the ESMDIR
            ' folder the click would launch from.
            If IsExist Then
                Dim PAPWinPath As String
                PAPWinPath = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
                ServerFolder = IniFileUtil.GetIni("ｼｽﾃﾑ情報", "ESMDIR", "", PAPWinPath + "\Jalnorex.INI")
                If File.Exists(ServerFolder + "\ENetNavi\ENETNAVI.EXE") Then
                    Me.chkNetNavi.Visible = True
                Else
                    Me.chkNetNavi.Visible = False
                End If
            Else 'PAPWINがインストールされていないとき
                Dim systemLocalType As String
                Dim NetNaviPath As String
                systemLocalType = RegUtil.GetSettingString("LocalType", "SystemInfo")
                ' For LocalType 0 the checkbox keeps its designer visibility when the executable
                ' exists under ePAPFolder, under ServerName\ePAP or directly under ServerName, the
                ' same places the click searches. It is hidden only when all three are missing.
                If systemLocalType = "0" Then
                    NetNaviPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
                    NetNaviPath = Path.Combine(NetNaviPath, "JALNOREX\ENetNavi\ENETNAVI.EXE")
                    ServerFolder = RegUtil.GetSettingString("ServerName", "SystemInfo")
                    ServerFolder = Path.Combine(ServerFolder, "ePAP\JALNOREX\ENetNavi\ENETNAVI.EXE")
                    If Not File.Exists(NetNaviPath) AndAlso Not File.Exists(ServerFolder) Then

                        ServerFolder = RegUtil.GetSettingString("ServerName", "SystemInfo")
                        ServerFolder = Path.Combine(ServerFolder, "JALNOREX\ENetNavi\ENETNAVI.EXE")
                        If Not File.Exists(ServerFolder) Then
                            chkNetNavi.Visible = False
                        End If
                    End If
                Else
                    NetNaviPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
                    NetNaviPath = Path.Combine(NetNaviPath, "JALNOREX\ENetNavi\ENETNAVI.EXE")
                    If Not File.Exists(NetNaviPath) Then
                        chkNetNavi.Visible = False
                    End If
                End If
            End If

            Dim localTypeValue As String = RegUtil.GetSettingString("LocalType", "SystemInfo")
            ' LocalType 3 or 4 disables the button and hides the checkbox.
            If localTypeValue = "3" OrElse localTypeValue = "4" Then
                btnNetNavi.Enabled = False
                chkNetNavi.Visible = False
            End If

            Dim OperationChangeDate As String
            OperationChangeDate = RegUtil.GetSettingString("OperationChangeDate", "SystemInfo")
            ' Any eight-character OperationChangeDate does the same; only the length is tested,
            ' not the content.
            If OperationChangeDate <> "" AndAlso OperationChangeDate.Length = 8 Then
                btnNetNavi.Enabled = False
                chkNetNavi.Visible = False
            End If


            ' In remote sessions, a user with IsKomonsakiUser set loses both NetNavi and My Link,
            ' and a non-admin user loses NetNavi.
            If AccessController.Instance.isRemote() Then
                If UserContext.User.IsKomonsakiUser Then
                    btnNetNavi.Enabled = False
                    btnMylink.Enabled = False
                End If
                If Not AccessController.Instance.IsAdminGroup(UserContext) Then
                    btnNetNavi.Enabled = False
                    chkNetNavi.Visible = False
                End If
            End If

            ' このシステムがダウンロードシステムを持っているか(ローカルの場合はライセンスで判断)
            Dim hasDownloadService As Boolean = AccessController.Instance.HasDownloadService()
            ' Without a download service the checkbox is hidden but forced on. The button is then
            ' labelled for NetNavi, the click always takes the NetNavi path, and the saved flag is
            ' neither read nor written.
            If hasDownloadService = False Then
                'ダウンロードシステムがない場合
                Me.chkNetNavi.Visible = False
                Me.chkNetNavi.Checked = True
                Me.JalnorexQuickHelp1.Q1Text = "ネットナビとは"
            End If

            ' Only a visible checkbox takes the saved flag. Setting Checked raises CheckedChanged,
            ' which relabels the button, but only when the value actually changes.
            If chkNetNavi.Visible Then
                Dim showFlg As Boolean = AccessController.Instance.GetNetNaviShowFlg(UserContext)
                If showFlg = True Then
                    Me.chkNetNavi.Checked = True
                Else
                    Me.chkNetNavi.Checked = False
                End If
            End If
            ' The client download setup button is shown only on a non-remote LocalType 1 install
            ' that has client download and whose setup executable exists. Otherwise it keeps its
            ' designer visibility.
            If AccessController.Instance.isRemote() = False Then
                If localTypeValue = "1" Then
                    If AccessController.Instance.HasClientDownload(UserContext) Then
                        Dim path As String = System.IO.Path.Combine(RegUtil.GetSettingString("InstallPosition", "InstallInfo"), "ePAP\Tools\ClientDownloadSetup\ClientDownloadSetup.exe")
                        If File.Exists(path) Then
                            btnCliSetup.Visible = True
                        Else
                            btnCliSetup.Visible = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the button text in step with the checkbox, which decides what the click launches.
    ''' </summary>
    Private Sub chkNetNavi_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNetNavi.CheckedChanged
        Try
            If Me.chkNetNavi.Checked = True Then
                Me.btnNetNavi.Text = "01　ネットナビ（ダウンロード）"
            Else
                Me.btnNetNavi.Text = "01　スマートアップデート"
            End If
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checkbox on close under the same visibility rule as the click. Errors are only
    ''' logged and never cancel the close.
    ''' </summary>
    Private Sub frmCmmInfoMenu_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            'スマートアップデート転送用起動フラグ(チェックボックスChecked)を書く
            If chkNetNavi.Visible = True Then
                Dim agateway As New FwkAccessControllerLogicGW
                If Me.chkNetNavi.Checked = True Then
                    agateway.SetNetNaviShowFlg(UserContext, True)
                Else
                    agateway.SetNetNaviShowFlg(UserContext, False)
                End If
            End If
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.ERROR, ex.ToString)
        End Try
    End Sub

    Private Sub btnCliSetup_Click(sender As System.Object, e As System.EventArgs) Handles btnCliSetup.Click
        Dim ps As Process
        Try
            ' This is the same path Load checked before showing the button; the user ID is passed
            ' as the only command-line argument.
            Dim path As String = System.IO.Path.Combine(RegUtil.GetSettingString("InstallPosition", "InstallInfo"), "ePAP\Tools\ClientDownloadSetup\ClientDownloadSetup.exe")
            ps = New Process()
            ps.StartInfo.FileName = path
            ps.StartInfo.Arguments = Me.UserContext.User.UserID
            ps.Start()
        Catch ex As Exception
            ' Every failure, including a missing executable, gets one generic message and is not
            ' logged.
            UIUtil.ShowErrorMessage("クライアントダウンロード分セットアップツールの起動中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        End Try
    End Sub

End Class
