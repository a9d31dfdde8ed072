' Lets the user choose where backups go (the Hiroba or Yuri service, a local drive, or a
' combination) and keeps those choices in a single settings row. On load the row is fetched
' through the settings gateway and the drive combo is filled from the system's logical drives. The
' check states are then restored, and each change raises the check-change handlers that fill and
' show the matching panels. Checking either service unchecks the other. Nothing is saved until the
' form closes: the Closing handler validates, adjusts schedule columns, applies folder access
' rights, writes the controls back to the row, saves it and restarts the background backup
' programs; any validation failure cancels the close.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Management
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ClassVersionAttribute("11.1.0")> _
Partial Public Class frmCmmBackupSettei
    Inherits FormBase

    Private CommonAction As New CommonAction()
    ''' <summary>
    ''' Settings data returned by the gateway at load and passed back to it at close; the row field
    ''' below points into its CmmBackupInfo table.
    ''' </summary>
    Public CmmBackupInfoData As Data.CmmBackupInfoData
    ''' <summary>
    ''' Row 0 of the CmmBackupInfo table; every Set*, Chk* and Is* helper reads or writes this same
    ''' row, so it must be assigned before any of them run.
    ''' </summary>
    Private CmmBackupInfoDataRow As DataRow
    Private CmmBackupSetteiLogic As New Ixvorio.Backup.UI.ServiceGateway.CmmBackupSetteiLogicGW
    Private PrvObjCommon As CmmCommon = New CmmCommon()

    Private IsFormLoading As Boolean = False

#Region "ドライブ列挙関連"
    ''' <summary>
    ''' Managed layout of the shell's file-info record; the two strings are marshalled inline as
    ''' fixed 260 and 80 character buffers, so Marshal.SizeOf yields the size the shell call
    ''' expects.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Shell call used in SetDevice with a drive root; the record is passed by reference together
    ''' with its size.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" ( _
            ByVal pszPath As String, _
            ByVal dwFileAttributes As Integer, _
            ByRef psfi As SHFILEINFO, _
            ByVal cbFileInfo As Integer, _
            ByVal uFlags As Integer) As IntPtr
    Private Const SHGFI_DISPLAYNAME As Long = &H200

    ''' <summary>
    ''' Returns the Win32 drive type code for a root such as "C:\" or "C:"; SetDevice maps codes 0
    ''' to 6 to labels and ChkNetDrv treats 4 as a network drive.
    ''' </summary>
    <DllImport("KERNEL32.DLL", EntryPoint:="GetDriveType", CharSet:=CharSet.Auto)> _
    Private Shared Function GetDriveType(<MarshalAs(UnmanagedType.LPTStr)> ByVal nDrive As String) As Integer
    End Function

    ''' <summary>
    ''' Returns True when the system reports an Internet connection; the caller does not inspect the
    ''' flags out-value.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")> _
    Public Shared Function InternetGetConnectedState(ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean
    End Function
#End Region


#Region " コントロール イベント "

    ''' <summary>
    ''' Order matters: SetDevice must fill and select the drive combo before SetText reads the
    ''' selection, and SetForm comes last because setting the check boxes raises handlers that read
    ''' both the row and the combo. Any failure shows a generic error, is logged and closes the
    ''' form. An empty table counts as a failure, because Rows(0) throws.
    ''' </summary>
    Private Sub frmCmmBackupSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            IsFormLoading = True
            CmmBackupInfoData = CmmBackupSetteiLogic.GetCmmBackupSetteiLogic(UserContext)
            CmmBackupInfoDataRow = CmmBackupInfoData.CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)

            'ドライブ選択制御設定 2011/12/07
            '画面デバイス設定
            SetDevice()
            'テキスト表示設定
            SetText()

            '画面設定
            SetForm()
            IsFormLoading = False
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try
    End Sub

    '「データお預かり所リンク」クリック
    Private Sub llbDorvera_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbDorvera.LinkClicked
        ' With Yuri checked the link opens the guide dialog modally. Otherwise it opens the
        ' service page in the default browser, but only while a connection is reported; if none is
        ' reported, a message is shown. A SHDocVw automation object is created before the Try and
        ' quit in Finally, whichever branch ran.
        Dim WinDialogResult As System.Windows.Forms.DialogResult
        Dim wfrmCmmDorveraGuide As frmCmmDorveraGuide = New frmCmmDorveraGuide()
        Dim wIexbl As SHDocVw.InternetExplorer  'Internet Explorrer
        Dim wFlags As Integer

        wIexbl = New SHDocVw.InternetExplorerClass

        Try

            If Me.chkYuri.Checked = True Then
                WinDialogResult = FormController.Instance.ShowDialog(wfrmCmmDorveraGuide, Me, Nothing)
            Else
                'インターネット接続中の確認
                If InternetGetConnectedState(wFlags, 0) = True Then
                    '接続中ならURLを指定して起動
                    Diagnostics.Process.Start("http://backup-service.example/protect/index.php")
                Else

                    '未接続ならメッセージ表示　2013/01/11
                    '「インターネットの接続が確認できません。ネットワーク接続を確認してください。」
                    CmmCommon.ShowMessage(UserContext, "BAK_Err_Internet", Nothing, Nothing)
                End If
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        Finally
            If Not wIexbl Is Nothing Then
                wIexbl.Quit()
            End If
        End Try
    End Sub


    'データお預かり所チェック
    Private Sub chkHiroba_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHiroba.CheckedChanged
        ' Checking reloads the Hiroba fields from the row and unchecks Yuri inside
        ' SetKaikeiHirobaForm. Unchecking reloads them only when Yuri is also unchecked, so
        ' switching to Yuri leaves the Yuri fields alone. Each reload replaces unsaved edits in
        ' the Hiroba fields with stored values.
        Try
            If Me.chkHiroba.Checked = True Then
                SetKaikeiHirobaForm()
            ElseIf Not Me.chkYuri.Checked = True Then
                'チェックをはずしたとき、ゆりかごデータお預かり所がチェックされていない
                SetKaikeiHirobaForm()
            End If
            ' Panel visibility is refreshed after every change, whichever branch ran.
            SetGPDHirobaYuri()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("データお預かり所チェック中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    'データお預かり所チェック
    Private Sub chkYuri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkYuri.CheckedChanged
        Try
            ' Checking loads the Yuri fields and unchecks Hiroba; the folder ID and password boxes
            ' are enabled only for input choice 1. Unchecking falls back to loading the Hiroba
            ' fields.
            If Me.chkYuri.Checked = True Then
                SetDorveraForm()
                If Me.optInputSelect.CheckedIndex = 1 Then
                    txtFolderID.Enabled = True
                    txtPassword.Enabled = True
                Else
                    txtFolderID.Enabled = False
                    txtPassword.Enabled = False
                End If
            Else
                'チェックをはずしたとき、開会広場データお預かり所がチェックされていない
                SetKaikeiHirobaForm()
            End If
            SetGPDHirobaYuri()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    '開会社広場,ゆりかごデータお預かり所ID/パスワード入力選択
    Private Sub optInputSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optInputSelect.ValueChanged
        Try
            ' Index 0 disables the Yuri ID and password boxes; any other index enables them.
            ' SetSettingData stores empty strings for index 0, so text left in the disabled boxes
            ' is not saved.
            If Me.optInputSelect.CheckedIndex = 0 Then
                'Yuri - Start IDボックス ﾊﾟｽﾜｰﾄﾞボックスの入力制御
                txtFolderID.Enabled = False
                txtPassword.Enabled = False
                'Yuri - End
            Else
                txtFolderID.Enabled = True
                txtPassword.Enabled = True
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    'ドライブ指定チェック
    Private Sub chkDeviceSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeviceSelect.CheckedChanged


        Try
            ' The drive combo and its sample path and note labels follow this check box; SetText
            ' fills the label texts separately.
            If Me.chkDeviceSelect.Checked = True Then
                'ドライブコンボを使用可能に
                Me.cboDeviceSelect.Enabled = True
                'ドライブ選択ができる状態のとき
                '説明とサンプルパスを表示
                Me.lblSampleFile.Enabled = True          'サンプルパス
                Me.lblAnnounce.Enabled = True           '説明

            Else
                'ドライブ選択ができる状態でないとき
                '説明とサンプルパスを表示しない

                Me.cboDeviceSelect.Enabled = False

                Me.lblSampleFile.Enabled = False          'サンプルパス
                Me.lblAnnounce.Enabled = False           '説明

            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub

    '開会広場ID/パスワード入力選択
    Private Sub optHirobaInputSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHirobaInputSelect.ValueChanged
        ' Same rule for the Hiroba boxes: index 0 disables them, and ChkHirobaErr requires both to
        ' be non-blank only for index 1.
        If optHirobaInputSelect.CheckedIndex = 0 Then
            txtHirobaID.Enabled = False
            txtHirobaPassword.Enabled = False
        Else
            txtHirobaID.Enabled = True
            txtHirobaPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the sample path and note for the newly chosen drive.
    ''' </summary>
    Private Sub cboDeviceSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeviceSelect.SelectedIndexChanged
        SetText()
    End Sub

#End Region

    'F12終了
    Private Sub frmCmmBackupSettei_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        ' A close by F12 still passes through the Closing handler, so validation and saving run
        ' there as for any other close.
        Me.Close()
    End Sub

    '事務所共有フォルダの参照
    Private Sub btnBackupProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupProgram.Click
        ' Browses for the shared folder starting from the current text; the text box changes only
        ' when the user confirms with OK, and failures are logged and reported with the exception
        ' message.
        Dim dlgFolderBrowser As FolderBrowserDialog = New FolderBrowserDialog
        Dim objResult As DialogResult

        Try
            dlgFolderBrowser.Description = chkJimusho.Text & "の場所を選択してください。"

            '初期選択フォルダパス指定
            dlgFolderBrowser.SelectedPath = txtJimusho.Text

            '[新しいフォルダボタン]表示・非表示
            dlgFolderBrowser.ShowNewFolderButton = False

            'フォルダブラウザ起動
            objResult = dlgFolderBrowser.ShowDialog

            If objResult = Windows.Forms.DialogResult.OK Then
                txtJimusho.Text = dlgFolderBrowser.SelectedPath
            End If

        Catch exp As Exception
            PrvObjCommon.PubSubWriteLog(exp, "")
            UIUtil.ShowErrorMessage("参照画面の起動に失敗しました。" & vbCrLf & exp.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            dlgFolderBrowser = Nothing
        End Try
    End Sub

    Private Sub frmCmmBackupSettei_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Each failed check shows a message, sets e.Cancel so the form stays open and, where a
        ' field can be fixed, moves focus to it. Only after every check passes are folder rights
        ' applied, the row written and saved, and the background programs restarted. An exception
        ' at any step is logged and reported.
        Try
            Dim FwkMessageInfoLogicGW As New FwkMessageInfoLogicGW
            Dim MessageInfoData As New MessageInfoData
            Dim strMsgID As String

            '開会社広場を使用する場合
            If Me.chkHiroba.Checked = True Then
                ' ChkHirobaErr returns an empty string on success, otherwise a message ID,
                ' optionally followed by comma-separated parameters that MsgShow expands.
                strMsgID = ChkHirobaErr()
                If strMsgID.Trim.Length > 0 Then
                    MsgShow(strMsgID)
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'ゆりかごデータお預かり所を使用する場合
            If Me.chkYuri.Checked = True Then
                ' The pattern is not anchored, but with the length fixed at 4 it must match the
                ' whole text: "a123" passes, while "A123" (upper-case letter) and "1a23" (no
                ' letter followed by three digits) fail.
                Dim AlphaNumRegex As New Regex("[a-z]\d{3}")

                'Yuri 識別番号チェック
                If txtNumber.Text.Length <> 4 OrElse Not AlphaNumRegex.IsMatch(txtNumber.Text) Then
                    CmmCommon.ShowMessage(UserContext, "BS_ERR_001", Nothing, Nothing)
                    e.Cancel = True
                    txtNumber.Focus()
                    Exit Sub
                End If

                '暗号化キーチェック
                If txtKey.Text.Length < 6 Then
                    ' Only a minimum of 6 characters is enforced for the Yuri key; the Hiroba key
                    ' in ChkHirobaErr is also capped at 16.
                    CmmCommon.ShowMessage(UserContext, "BS_ERR_002", Nothing, Nothing)
                    e.Cancel = True
                    txtKey.Focus()
                    Exit Sub
                End If

                'IDとパスワードを入力する選択かつ、フォルダIDが入力されている場合は
                '数字のみかチェック
                If Me.optInputSelect.CheckedIndex = 1 And Not txtFolderID.Text = "" Then

                    ' Anchored, so only 1 to 6 digits pass: "123456" is accepted, "1234567" and
                    ' "12a" are not. A blank folder ID skips this check.
                    Dim AlphaNumRegexID As New Regex("^[0-9]{1,6}$")
                    'フォルダIDは数字で入力するよう制限をかける 2011/12/05
                    If AlphaNumRegexID.IsMatch(txtFolderID.Text) = False Then
                        UIUtil.ShowErrorMessage("フォルダIDには数字のみを入力してください。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        e.Cancel = True
                        txtFolderID.Focus()
                        Exit Sub

                    End If
                End If
            End If

            'バックアップ先の日付を変更している場合
            strMsgID = ChengeBackupSaki()
            ' VB compares a string with Nothing as with an empty string, so both the Nothing and
            ' "" results of ChengeBackupSaki skip the message; the message itself does not cancel
            ' the close.
            If strMsgID <> Nothing Then
                CmmCommon.ShowMessage(UserContext, strMsgID, Nothing, Nothing)
            End If

            '各フォルダ設定　2010/10/01
            '　フォルダID取得後、パスワード取得前にフォルダに対しアクセス権を喪失させておく
            '　バックアップユーティリティがパスワードを復号化する際、アクセス権がない場合復号に失敗し、バックアップが行えないため。
            If SetFolder() = False Then
                ' Folder access setup failed, so the close is cancelled and focus goes to the
                ' drive combo.
                e.Cancel = True
                cboDeviceSelect.Focus()
                Exit Sub
            End If

            ' Controls are written into the row only here, after all validation, and the whole
            ' data set is then sent back through the gateway.
            SetSettingData()
            CmmBackupSetteiLogic.SetCmmBackupSetteiLogic(UserContext, CmmBackupInfoData)
            ' The program path is the registry folder setting plus System\AutoBackupData.exe; any
            ' running instance with that name is killed and a new one started after the save.
            PrbSubAutoBackupProcess(System.IO.Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "System", "AutoBackupData.exe"), "AutoBackupData.exe")

            ' Skipped under the same ChkLocalTypeMB condition that makes PrbSubAutoBackupProcess
            ' return early.
            If CmmCommon.ChkLocalTypeMB() = False Then CmmCommon.ServiceStartStop(2, "ePAP BackupUtil Service")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The first comma-separated part is the message ID, and each further part is a key:value pair
    ''' passed as two arguments. For "BAK_Err_SyoriFolder,1:X,2:Y" the call gets the ID, then
    ''' "1","X","2","Y", with the rest blank. Up to three pairs fit. More parts match no case and
    ''' show nothing, and a part without a colon throws when index 1 is read.
    ''' </summary>
    Private Sub MsgShow(ByVal ArgMsgID As String)
        Dim strMsgID() As String
        strMsgID = Split(ArgMsgID, ",")

        Select Case strMsgID.Length
            Case 1
                UIUtil.ShowMessage(UserContext, ArgMsgID, "", "", "", "", "", "")
            Case 2
                UIUtil.ShowMessage(UserContext,
                                   strMsgID(0), Split(strMsgID(1), ":")(0), Split(strMsgID(1), ":")(1), _
                                   "", "", "", "")
            Case 3
                UIUtil.ShowMessage(UserContext,
                                   strMsgID(0), Split(strMsgID(1), ":")(0), Split(strMsgID(1), ":")(1), _
                                   Split(strMsgID(2), ":")(0), Split(strMsgID(2), ":")(1), _
                                   "", "")
            Case 4
                UIUtil.ShowMessage(UserContext,
                                   strMsgID(0), Split(strMsgID(1), ":")(0), Split(strMsgID(1), ":")(1), _
                                   Split(strMsgID(2), ":")(0), Split(strMsgID(2), ":")(1), _
                                   Split(strMsgID(3), ":")(0), Split(strMsgID(3), ":")(1))
        End Select


    End Sub

#Region "ChkHirobaErr"
    ''' <summary>
    ''' Checks the Hiroba settings in a fixed order and returns at the first failure, so the user
    ''' sees one problem per close attempt. Besides the message ID it may move focus, uncheck Hiroba
    ''' when .NET Framework 4 is missing, or switch the input choice to manual entry. An empty
    ''' string means every check passed.
    ''' </summary>
    Private Function ChkHirobaErr() As String

        '.Net Framework 4チェック
        If ChkNetFrameWorkVersion() = False Then
            chkHiroba.Checked = False
            Return "BAK_Err_NetVersion"
        End If

        '暗号化キーチェック
        If txtHirobaKey.Text.Length < 6 OrElse txtHirobaKey.Text.Length > 16 Then
            ' The Hiroba key must be 6 to 16 characters: 5 or 17 characters fail.
            txtHirobaKey.Focus()
            Return "BS_ERR_002"
        End If

        'ID/パスワードを手待ちする場合で
        'ID,パスワードのどちらかが空文字の場合はエラー
        If optHirobaInputSelect.CheckedIndex = 1 Then
            ' Trim makes a box holding only spaces count as empty; when both are empty, focus goes
            ' to the ID box.
            If txtHirobaID.Text.Trim.Length <= 0 OrElse txtHirobaPassword.Text.Trim.Length <= 0 Then
                If txtHirobaID.Text.Trim.Length <= 0 Then
                    txtHirobaID.Focus()
                Else
                    txtHirobaPassword.Focus()
                End If
                Return "BAK_Err_NoIDNoPass"
            End If
        End If

        '顧問先ライブラリを選択している場合、パスが指定されていなかったらエラー
        If chkKomonsakiLib.Checked = True Then
            ' The path must be non-blank and an existing directory; ChkOazukariDataFol then
            ' rejects folders it flags, and the returned string carries the check box caption as
            ' parameter 1 for MsgShow.
            If txtKomonsakiLib.Text.Trim.Length <= 0 OrElse Not Directory.Exists(txtKomonsakiLib.Text.Trim) Then
                txtKomonsakiLib.Focus()
                Return "BAK_ERR_NoKomonFolder"
            End If

            If CmmCommon.ChkOazukariDataFol(txtKomonsakiLib.Text.Trim) = True Then
                txtKomonsakiLib.Focus()
                Return "BAK_Err_SyoriFolder,1:" & chkKomonsakiLib.Text & ",2:バックアップ"

            End If
        End If

        '事務所共有フォルダを選択している場合、パスが指定されていなかったらエラー
        If chkJimusho.Checked = True Then
            If txtJimusho.Text.Trim.Length <= 0 OrElse Not Directory.Exists(txtJimusho.Text.Trim) Then
                txtJimusho.Focus()
                Return "BAK_Err_NoJimuFolder"
            End If
            If CmmCommon.ChkOazukariDataFol(txtJimusho.Text.Trim) = True Then
                txtJimusho.Focus()
                Return "BAK_Err_SyoriFolder,1:" & chkJimusho.Text & ",2:バックアップ"

            End If
        End If
        'ドライブが開会広場を使用している場合自動処理にチェックが無い場合は
        '自動処理にチェックを付ける
        '自動処理を有効にしない場合、バックアップのデータが中途半端になってしまうから。
        If ChkBackupSaki(0) = True Then
            ' Reached when automatic start is on and some active schedule targets kind 0. In that
            ' case the input choice must be manual entry: it is switched to 1 and an error
            ' returned, so the user fills in the boxes and closes again.
            If optHirobaInputSelect.CheckedIndex = 0 Then
                optHirobaInputSelect.CheckedIndex = 1
                Return "BAK_Err_AutoIDPwd"
            End If
            ' Network-drive checks run only when the row's AutoServiceChk is on. A path such as
            ' "Z:\data" on a mapped drive fails, while a UNC path is not treated as a network
            ' drive by ChkNetDrv.
            If chkHiroba.Checked AndAlso NBool(CmmBackupInfoDataRow("AutoServiceChk")) = True Then

                '以下の二つの場合アラートを出す
                '　顧問先ライブラリが選択されていて、その保存先がネットワークドライブの場合
                '　事務所共有またはドキュメントフォルダが選択されていて、その保存先がネットワークドライブの場合
                If chkKomonsakiLib.Checked = True AndAlso ChkNetDrv(txtKomonsakiLib.Text) Then
                    txtKomonsakiLib.Focus()
                    Return "BAK_Err_NetDrv,1:顧問先ライブラリ"
                End If

                If chkJimusho.Checked = True AndAlso ChkNetDrv(txtJimusho.Text) Then
                    txtJimusho.Focus()
                    ' The folder name in the message follows the same LocalType rule as the check
                    ' box caption set in SetKaikeiHirobaForm.
                    If RegUtil.GetSettingString("LocalType", "SystemInfo").Equals("2") Then
                        Return "BAK_Err_NetDrv,1:ドキュメントフォルダ"
                    Else
                        Return "BAK_Err_NetDrv,1:事務所共有フォルダ"
                    End If
                End If
            End If
        End If


        '------------------------------------------------------------
        'ここまでエラーが無ければ「はい」を押された場合とする
        '------------------------------------------------------------
        Return ""

    End Function
    ''' <summary>
    ''' Reads the Install value under the .NET Framework 4 Full setup key, and "1" gives True. When
    ''' the value is missing the If is skipped and the function ends without a Return, so it yields
    ''' the Boolean default False. Errors are logged and rethrown.
    ''' </summary>
    Private Function ChkNetFrameWorkVersion() As Boolean
        Try
            Dim strNetBarukun As String
            strNetBarukun = RegUtil.GetGeneralSettingString("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", "Install")

            If Not strNetBarukun Is Nothing Then
                If strNetBarukun.Trim.Equals("1") Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch exfil As Exception
            PrvObjCommon.PubSubWriteLog(exfil, "")
            Throw exfil
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Adds one combo item per logical drive in order, so item index equals loop index; the combo
    ''' must therefore be empty when this runs. The stored drive gets a backslash appended so that
    ''' "D:" matches the item value "D:\". With no match the first item is selected, so later code
    ''' can read SelectedItem.
    ''' </summary>
    Private Sub SetDevice()
        Dim SourceTypeName As String
        Dim ReturnValue As IntPtr
        Dim SHFI As SHFILEINFO
        Dim iType As Integer
        Dim nCount As Integer
        Dim driveName() As String
        Dim DriveOfTarget As String
        Dim BackupDrive As String = ""
        Dim IsDrvSelect As Boolean = False

        SHFI = Nothing

        '登録情報を取得
        If Not IsDBNull(CmmBackupInfoDataRow("BackupDrive")) Then
            BackupDrive = CStr(CmmBackupInfoDataRow("BackupDrive"))
            BackupDrive &= "\"
        End If

        'システムから、ドライブ一覧取得
        driveName = System.Environment.GetLogicalDrives()
        For nCount = 0 To driveName.Length - 1

            'ドライブ名
            DriveOfTarget = ""
            DriveOfTarget = CommonAction.NullChangestr(driveName.GetValue(nCount))
            iType = GetDriveType(DriveOfTarget)

            ' Codes follow GetDriveType: 0 unknown, 1 no root directory, 2 removable, 3 fixed
            ' disk, 4 remote, 5 CD-ROM, 6 RAM disk. The fixed-disk label is what SetText and
            ' SetFolder search for in the combo text.
            Select Case iType
                Case 0
                    SourceTypeName = "不明なドライブ" '処理中にエラーが発生した場合
                Case 1
                    SourceTypeName = "ルートディレクトリが存在しません"
                Case 2
                    SourceTypeName = "リムーバブルディスク"
                Case 3
                    SourceTypeName = "ハードディスク"
                Case 4
                    SourceTypeName = "ネットワークドライブ"
                Case 5
                    SourceTypeName = "CD-ROMドライブ"
                Case 6
                    SourceTypeName = "RAMドライブ"
            End Select

            'IconやDisplayNameの取得
            'ドライブ名を('C:\')のように区切り記号を含む形で入れる必要がある
            ReturnValue = SHGetFileInfo(DriveOfTarget, 0, SHFI, System.Runtime.InteropServices.Marshal.SizeOf(SHFI), SHGFI_DISPLAYNAME)

            '追加したドライブ（Ｆ：\）が過去登録したデータ（Ｆ：）と同じだったらコンボボックスも選択状態にする
            cboDeviceSelect.Items.Add(SourceTypeName & "　(" & Mid(DriveOfTarget, 1, 2) & ")")
            ' Mid(…, 1, 2) turns "C:\" into "C:" for the display text only; the full root stays in
            ' Value.
            cboDeviceSelect.Items(nCount).Value = DriveOfTarget
            If DriveOfTarget = BackupDrive Then
                cboDeviceSelect.SelectedItem = cboDeviceSelect.Items(nCount)
                IsDrvSelect = True 'ドライブが選択されていることを表すフラグ
            End If
        Next nCount

        'コンボボックスが空欄にならないように
        If Not IsDrvSelect Then cboDeviceSelect.SelectedItem = cboDeviceSelect.Items(0)

    End Sub

    ''' <summary>
    ''' The Hiroba flag takes precedence: if both stored flags are on, only Hiroba is checked. Each
    ''' assignment raises the CheckedChanged handlers, which load the matching fields. With neither
    ''' flag on, the Hiroba fields are loaded directly.
    ''' </summary>
    Private Sub SetForm()

        'チェック初期化
        chkHiroba.Checked = False
        chkYuri.Checked = False

        'バックアップ先チェック
        If NBool(CmmBackupInfoDataRow("BackupSakiHirobaChk")) = True Then
            chkHiroba.Checked = True
        ElseIf NBool(CmmBackupInfoDataRow("BackupSakiYuriChk")) = True Then
            chkYuri.Checked = True
        Else
            'チェックをはずしたとき、開会広場データお預かり所がチェックされていない
            SetKaikeiHirobaForm()
        End If

        ' Assigning the opposite value first makes the second assignment a real change in every
        ' case, so chkDeviceSelect_CheckedChanged runs with the stored value and enables the combo
        ' and labels to match.
        chkDeviceSelect.Checked = Not NBool(CmmBackupInfoDataRow("BackupSakiDriveChk"))

        chkDeviceSelect.Checked = NBool(CmmBackupInfoDataRow("BackupSakiDriveChk"))

        'コントロールに値を設定(開会広場/データお預かり所関係)
        SetGPDHirobaYuri()
    End Sub
    ''' <summary>
    ''' Blank stored ID and password fall back to the user's login settings, and a blank shared
    ''' folder falls back to D:\share_data when that directory exists. The client library path comes
    ''' from the folder settings, not the row, and SetSettingData does not write it back. When Yuri
    ''' was checked, unchecking it here re-enters this method through chkYuri_CheckedChanged.
    ''' </summary>
    Private Sub SetKaikeiHirobaForm()
        Dim TempText As String
        Dim FwkHirobaLogicGW As New FwkHirobaLogicGW
        Dim HirobaLoginData As HirobaLoginData
        Dim tLocalType As String

        Try
            HirobaLoginData = FwkHirobaLogicGW.GetLoginSetting(UserContext, UserContext.User.UserID)

            If chkHiroba.Checked = True Then
                chkYuri.Checked = False
            End If
            '暗号化キー
            txtHirobaKey.Text = NStr(CmmBackupInfoDataRow("HirobaEncryptionKey"))

            '開会広場ID/パスワードボックス
            optHirobaInputSelect.CheckedIndex = NInt(CmmBackupInfoDataRow("HirobaIDPasswordKbn"))
            If optHirobaInputSelect.CheckedIndex = 0 Then
                txtHirobaID.Enabled = False
                txtHirobaPassword.Enabled = False
            Else
                txtHirobaID.Enabled = True
                txtHirobaPassword.Enabled = True
            End If

            'ユーザID
            TempText = NStr(CmmBackupInfoDataRow("HirobaUserID"))
            If TempText.Trim.Length <= 0 Then
                If Not HirobaLoginData.HirobaUserID = "" Then
                    TempText = HirobaLoginData.HirobaUserID
                Else
                    TempText = ""
                End If
            End If
            txtHirobaID.Text = TempText

            'パスワード
            TempText = NStr(CmmBackupInfoDataRow("HirobaPassword"))
            If TempText.Trim.Length <= 0 Then
                If Not HirobaLoginData.HirobaPassword = "" Then
                    TempText = HirobaLoginData.HirobaPassword
                Else
                    TempText = ""
                End If
            End If
            txtHirobaPassword.Text = TempText

            '顧問先ﾗｲﾌﾞﾗﾘ
            chkKomonsakiLib.Checked = NBool(CmmBackupInfoDataRow("KomonsakiLibChk"))
            SetUpdateExportFolderPath()

            'ドキュメントフォルダの場合、表示する名称をドキュメントに変更　20101223
            tLocalType = RegUtil.GetSettingString("LocalType", "SystemInfo")
            ' LocalType "2" renames the shared-folder check box; ChkHirobaErr reuses this caption
            ' in its messages.
            If (tLocalType.Equals("2")) Then

                chkJimusho.Text = "ドキュメントフォルダ"
            Else
                chkJimusho.Text = "事務所共有フォルダ"
            End If

            chkJimusho.Checked = NBool(CmmBackupInfoDataRow("JimushoFolderChk"))

            '事務所共有フォルダ
            TempText = ""
            TempText = NStr(CmmBackupInfoDataRow("JimushoFolder"))
            If TempText.Trim.Length <= 0 Then
                If Directory.Exists("D:\share_data") Then
                    TempText = "D:\share_data"
                End If
            End If
            txtJimusho.Text = TempText

            chkFileInfo.Text = "データお預かり所で表示できるファイル情報を確認します"
            chkCapacity.Checked = NBool(CmmBackupInfoDataRow("BackupCapacityChk"))
            chkFileInfo.Checked = NBool(CmmBackupInfoDataRow("FileInfoChk"))

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            FwkHirobaLogicGW = Nothing
            HirobaLoginData = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks Hiroba when Yuri is checked, then copies the Yuri fields from the row. Setting
    ''' optInputSelect raises its ValueChanged handler, which already sets the boxes' enabled state;
    ''' the explicit disable for kind 0 repeats that.
    ''' </summary>
    Private Sub SetDorveraForm()
        Dim TempText As String

        Try
            'バックアップ先チェック


            If chkYuri.Checked = True Then
                chkHiroba.Checked = False
            End If

            '識別番号
            TempText = NStr(CmmBackupInfoDataRow("DiscernmentID"))
            txtNumber.Text = TempText
            '暗号化キー
            TempText = ""
            TempText = NStr(CmmBackupInfoDataRow("EncryptionKey"))
            txtKey.Text = TempText
            'フォルダID
            TempText = ""
            TempText = NStr(CmmBackupInfoDataRow("FolderID"))
            txtFolderID.Text = TempText
            'パスワード
            TempText = ""
            TempText = NStr(CmmBackupInfoDataRow("PassWord"))
            txtPassword.Text = TempText

            chkCapacity.Checked = NBool(CmmBackupInfoDataRow("BackupCapacityChk"))
            chkFileInfo.Checked = NBool(CmmBackupInfoDataRow("FileInfoChk"))

            'ID/パスワード指定
            optInputSelect.CheckedIndex = NInt(NStr(CmmBackupInfoDataRow("IDPasswordKbn")))
            If NInt(NStr(CmmBackupInfoDataRow("IDPasswordkbn"))) = 0 Then
                txtFolderID.Enabled = False
                txtPassword.Enabled = False
            End If

            chkFileInfo.Text = "ゆりかご「データお預かり所」で表示できるファイル情報を確認します"

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
    End Sub
    '//////////////////////////////////////////////////////////////
    ' [ GPD:データお預かり所 ] HBR:開会広場 / YRK:ゆりかご
    '//////////////////////////////////////////////////////////////
    Private Sub SetGPDHirobaYuri()
        ' Shows either the Hiroba ID/password panel or the two Yuri panels. With both unchecked,
        ' the outer group is disabled and the Hiroba panel stays visible but disabled.
        gpbDorveraBackup.Enabled = True

        'チェックボックスON時
        If chkHiroba.Checked = True Then
            gpbHirobaIDPass.Enabled = True              ' 開会広場ID/ﾊﾟｽﾜｰﾄﾞ
            gpbHirobaIDPass.Visible = True
            grbConnectSettei.Visible = False            ' ゆりかご接続設定
            gpbIDPassword.Visible = False               ' ゆりかごID/ﾊﾟｽﾜｰﾄﾞ
        End If

        'ゆりかご側のチェックボックスON時
        If chkYuri.Checked = True Then
            gpbHirobaIDPass.Visible = False              ' 開会広場ID/ﾊﾟｽﾜｰﾄﾞ
            grbConnectSettei.Visible = True              ' ゆりかご接続設定
            gpbIDPassword.Visible = True                 ' ゆりかごID/ﾊﾟｽﾜｰﾄﾞ

            grbConnectSettei.Enabled = True
            gpbIDPassword.Enabled = True
        End If

        'チェックボックスOFF時　｢データお預かり所｣-Start すべてチェックがはずれた場合は全てつかえない
        If chkHiroba.Checked = False AndAlso chkYuri.Checked = False Then
            gpbDorveraBackup.Enabled = False            ' データお預かり所
            gpbHirobaIDPass.Enabled = False              ' 開会広場ID/ﾊﾟｽﾜｰﾄﾞ

            gpbHirobaIDPass.Visible = True
            grbConnectSettei.Visible = False            ' ゆりかご接続設定
            gpbIDPassword.Visible = False               ' ゆりかごID/ﾊﾟｽﾜｰﾄﾞ
        End If
    End Sub

    ''' <summary>
    ''' The Hiroba fields are written only when Hiroba is checked, and the Yuri fields only when
    ''' Yuri is checked, so the other service's stored values stay as they were. The exceptions are
    ''' DiscernmentID and FolderID, which the Hiroba branch overwrites. With input choice 0 the ID
    ''' and password are stored as empty strings.
    ''' </summary>
    Private Sub SetSettingData()
        CmmBackupInfoDataRow("BackupSakiHirobaChk") = chkHiroba.Checked
        CmmBackupInfoDataRow("BackupSakiYuriChk") = chkYuri.Checked


        'データお預かり所チェック
        If chkHiroba.Checked = True Then
            CmmBackupInfoDataRow("HirobaEncryptionKey") = txtHirobaKey.Text
            CmmBackupInfoDataRow("HirobaIDPasswordKbn") = optHirobaInputSelect.CheckedIndex
            If optHirobaInputSelect.CheckedIndex = 0 Then
                CmmBackupInfoDataRow("HirobaUserID") = ""
                CmmBackupInfoDataRow("HirobaPassword") = ""
            Else
                CmmBackupInfoDataRow("HirobaUserID") = txtHirobaID.Text
                CmmBackupInfoDataRow("HirobaPassword") = txtHirobaPassword.Text
            End If
            CmmBackupInfoDataRow("KomonsakiLibChk") = chkKomonsakiLib.Checked
            CmmBackupInfoDataRow("JimushoFolderChk") = chkJimusho.Checked
            CmmBackupInfoDataRow("JimushoFolder") = txtJimusho.Text
            CmmBackupInfoDataRow("BackupCapacityChk") = chkCapacity.Checked
            CmmBackupInfoDataRow("FileInfoChk") = chkFileInfo.Checked

            '2019/05/05
            'バックアップ情報 識別番号DiscernmentID・フォルダIDに暗号化キーからHash化された文字が格納されている問題
            '恒久対応として、BackupUtil.exe　phpCMMBKCTL.CMMBKCTL.FileSearch内で判定しているため仮対応

            CmmBackupInfoDataRow("DiscernmentID") = "z999" '仮
            CmmBackupInfoDataRow("FolderID") = "999999" '仮

        End If

        'ゆりかご側のチェックボックスON時
        If chkYuri.Checked = True Then
            CmmBackupInfoDataRow("DiscernmentID") = Me.txtNumber.Text
            CmmBackupInfoDataRow("EncryptionKey") = Me.txtKey.Text
            If optInputSelect.CheckedIndex = 0 Then
                CmmBackupInfoDataRow("FolderID") = ""
                CmmBackupInfoDataRow("PassWord") = ""
            Else
                CmmBackupInfoDataRow("FolderID") = txtFolderID.Text
                CmmBackupInfoDataRow("PassWord") = txtPassword.Text
            End If
            CmmBackupInfoDataRow("BackupCapacityChk") = chkCapacity.Checked
            CmmBackupInfoDataRow("FileInfoChk") = chkFileInfo.Checked
            CmmBackupInfoDataRow("IDPasswordKbn") = optInputSelect.CheckedIndex

        End If

        '【バックアップ処理】　2010/10/13
        CmmBackupInfoDataRow("BackupSakiDriveChk") = chkDeviceSelect.Checked
        ' SetDevice always selects an item when drives exist, so this guard matters only for an
        ' empty combo.
        If Not cboDeviceSelect.SelectedItem Is Nothing Then

            ' "D:\" is stored as "D:". SetDevice appends the backslash again when loading. Mono's root
            ' "/" is stored as "/.": the backup paths append "\PAPBACK\" ..., and "/\" is a UNC path to Mono.
            CmmBackupInfoDataRow("BackupDrive") = If(CStr(cboDeviceSelect.SelectedItem.Value) = "/", "/.", CStr(cboDeviceSelect.SelectedItem.Value).TrimEnd("\"c))

        End If
    End Sub
    ''' <summary>
    ''' Fills the client library path from the framework's ExportFolderPath setting; errors are
    ''' logged and rethrown to the caller.
    ''' </summary>
    Private Sub SetUpdateExportFolderPath()

        Dim FwkFolderSettingLogicGW As New FwkFolderSettingLogicGW

        Try
            txtKomonsakiLib.Text = FwkFolderSettingLogicGW.GetFolderPath(UserContext, "ExportFolderPath")
        Catch exfil As Exception
            PrvObjCommon.PubSubWriteLog(exfil, "")
            Throw exfil
        Finally
            FwkFolderSettingLogicGW = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the per-day destination columns to match the chosen destinations. It returns
    ''' BS_CONFIRM_001 or BS_CONFIRM_002 when it changed something, else "" or Nothing. With no
    ''' service and no drive, automatic start is switched off. With a service only, day columns
    ''' become "0"; with a drive only, "1". Neither case changes anything while automatic start is
    ''' stored as off. With both a service and a drive, the columns are left alone.
    ''' </summary>
    Private Function ChengeBackupSaki() As String

        Dim BackupSakiColumns As String()
        Dim WorkNewVal As String = Nothing
        Dim OrgBackupType As String = "0" '0:HD
        Dim NewBackupType As String = "1"   '1:他
        Dim IsChk As Boolean = False
        Dim ColumCount As Integer

        BackupSakiColumns = {"SundayBackupSakiKbn", "MondayBackupSakiKbn", "TuesdayBackupSakiKbn", "WednesdayBackupSakiKbn", _
                             "ThursdayBackupSakiKbn", "FridayBackupSakiKbn", "SaturdayBackupSakiKbn", "EverydayBackupSakiKbn"}

        Dim IsHirobaUsed As Boolean = False

        ' データお預かり所を使用するチェックがされている場合、フラグをtrueにセット
        If (chkHiroba.Checked OrElse chkYuri.Checked) Then
            IsHirobaUsed = True
        End If

        ' AutoServiceChk is cleared whenever Hiroba is unchecked, before any branch runs.
        If (Not chkHiroba.Checked) Then
            CmmBackupInfoDataRow("AutoServiceChk") = False
        End If

        ' サーババックアップ、ドライブバックアップ、どちらも使用しない場合
        If (Not IsHirobaUsed AndAlso Not chkDeviceSelect.Checked) Then
            ' バックアップ処理を手動に
            If Not IsDBNull(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                If CBool(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                    CmmBackupInfoDataRow("AutoMaticStartingChk") = False
                    WorkNewVal = "BS_CONFIRM_002"
                End If
            End If

            ' サーババックアップを使用する場合
        ElseIf (IsHirobaUsed AndAlso Not chkDeviceSelect.Checked) Then
            ' バックアップ処理未使用の場合
            If Not IsDBNull(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                If Not CBool(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                    Return ""
                End If
            End If

            ' The loop does not stop at the first change, so all eight columns are updated; for
            ' example, Monday "1" and Everyday "1" both become "0" and the result is
            ' BS_CONFIRM_001.
            For ColumCount = 0 To BackupSakiColumns.Length - 1
                If IsBackupSakiChange(BackupSakiColumns(ColumCount), OrgBackupType) Then IsChk = True
            Next ColumCount

            ' フラグがTrueの場合、Return WorkNewVal
            If IsChk Then WorkNewVal = "BS_CONFIRM_001"

            ' ドライブバックアップの場合
        ElseIf (Not IsHirobaUsed AndAlso chkDeviceSelect.Checked) Then
            If Not IsDBNull(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                If Not CBool(CmmBackupInfoDataRow("AutoMaticStartingChk")) Then
                    Return ""
                End If
            End If

            For ColumCount = 0 To BackupSakiColumns.Length - 1
                If IsBackupSakiChange(BackupSakiColumns(ColumCount), NewBackupType) Then IsChk = True
            Next ColumCount

            ' フラグがTrueの場合、Return WorkNewVal
            If IsChk Then WorkNewVal = "BS_CONFIRM_001"

        End If

        Return WorkNewVal
    End Function

    ' 各バックアップ先にドライブが使用されているかチェック
    Private Function IsBackupSakiChange(ByVal ColumnName As String, ByVal BackupType As String) As Boolean
        ' DBNull columns are left alone and count as unchanged; any other value differing from
        ' BackupType is overwritten in the row and reported.
        If Not IsDBNull(CmmBackupInfoDataRow(ColumnName)) AndAlso CStr(CmmBackupInfoDataRow(ColumnName)) <> BackupType Then
            CmmBackupInfoDataRow(ColumnName) = BackupType
            Return True
        End If
        Return False
    End Function

    'サブ自動処理
    Private Sub PrbSubAutoBackupProcess(ByVal ArgExePath As String, ByVal ArgSVName As String)
        Try
            ' Does nothing when ChkLocalTypeMB is true. The Using block only releases the Process
            ' object; the started program keeps running.
            If CmmCommon.ChkLocalTypeMB Then Exit Sub

            PrvObjCommon.KillProcess(ArgSVName)
            Using StartedProcess As Process = Process.Start(ArgExePath)
            End Using
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
    End Sub

#Region " SetText "
    ''' <summary>
    ''' Sets the sample path and note under the drive combo; nothing happens while no item is
    ''' selected.
    ''' </summary>
    Private Sub SetText()
        Dim ArgStrDrive As String = ""
        Dim ArgStrDriveselect As String = ""

        '2010/10/21
        'バックアップ先に何も選択されていない状態でバックアップ先ドライブが選択された場合、関数内でtextを参照するがエラーがでるため抜ける
        If cboDeviceSelect.SelectedIndex = -1 Then Exit Sub

        'リモートの場合は表示させない　2011/01/20
        If AccessController.Instance.GetRemoteKbn(UserContext) = "0" Then
            lblSampleFile.Visible = False
            lblAnnounce.Visible = False
        Else
            '「サンプルファイル」と「説明」の見え方の設定
            lblSampleFile.Visible = True
            lblAnnounce.Visible = True
            'セットされているテキスト表示
            ArgStrDriveselect = cboDeviceSelect.Text
            ArgStrDrive = NStr(cboDeviceSelect.SelectedItem.Value)
            ' The PAPBACK sample path appears only for a fixed disk formatted NTFS, the same
            ' condition under which SetFolder applies access rights; for "D:\" it reads
            ' "D:\PAPBACK\". Any other drive shows just its root with the warning text.
            If ArgStrDriveselect.IndexOf("ハードディスク") > -1 AndAlso CmmCommon.IsNTFS(ArgStrDrive) Then

                ' 2012/1/11 パス変更
                lblSampleFile.Text = ArgStrDrive & "PAPBACK\"
                lblAnnounce.Text = "※顧問先からは、アクセスできないようにフォルダアクセス権を設定します。"


            Else
                lblSampleFile.Text = ArgStrDrive
                lblAnnounce.Text = "※顧問先からアクセスできる可能性があります。" + Chr(13) + Chr(10) +
                                   "　 外部媒体（DVD、USBメモリ等）の場合は、バックアップ後にサーバから取り出すようにしてください。"

            End If
        End If

    End Sub
#End Region

    '各フォルダのアクセス設定を行う
    Private Function SetFolder() As Boolean
        Dim FlgFolder1 As Boolean
        Dim FlgFolder2 As Boolean
        Dim FlgFolder3 As Boolean
        Dim ArgStrDrive As String = ""
        Dim ArgStrDriveselect As String = ""
        Dim CURRENTDrivePath As String = ""

        ' Each flag stays True unless its step runs and fails, so skipped steps count as success.
        FlgFolder1 = True
        FlgFolder2 = True
        FlgFolder3 = True

        'バックアップ先選択
        ArgStrDriveselect = cboDeviceSelect.Text
        ArgStrDrive = NStr(cboDeviceSelect.SelectedItem.Value)

        ' Drive of the program's own folder: a startup path of "C:\App\Bin" gives "C:".
        CURRENTDrivePath = Mid(Trim(Application.StartupPath), 1, 2)

        'リモートの場合はカレントドライブのみ設定して抜ける　2011/01/20
        If AccessController.Instance.GetRemoteKbn(UserContext) = "0" Then

            ' For remote kind "0" only the program drive is set up, and the drive choice is
            ' ignored.
            FlgFolder1 = CmmCommon.SetFolderAccessSetting2(UserContext, CURRENTDrivePath)

            Return FlgFolder1

        End If


        '選択された"ドライブ"がNTFSなら実行  2011/01/20
        If chkDeviceSelect.Checked Then
            ' Relies on the fixed-disk label added by SetDevice appearing in the combo text.
            If ArgStrDriveselect.IndexOf("ハードディスク") > -1 Then
                If CmmCommon.IsNTFS(ArgStrDrive) = True Then
                    FlgFolder2 = CmmCommon.SetFolderAccessSetting(UserContext, ArgStrDrive)

                    'ドライブNTFSであればPAPBACKフォルダを作成し、アクセス制御
                    FlgFolder1 = CmmCommon.SetFolderAccessSetting2(UserContext, ArgStrDrive)

                End If
            End If
        End If

        'ドライブNTFSであればPAPBACKフォルダを作成し、アクセス制御
        '必要なフォルダ数が3になったため、記載
        If chkHiroba.Checked OrElse chkYuri.Checked Then

            ' When either service is used, the program drive gets the same two access steps,
            ' provided it is NTFS.
            If CmmCommon.IsNTFS(CURRENTDrivePath) = True Then
                FlgFolder3 = CmmCommon.SetFolderAccessSetting(UserContext, CURRENTDrivePath)

                FlgFolder1 = CmmCommon.SetFolderAccessSetting2(UserContext, CURRENTDrivePath)
            End If
        End If

        ' The result is True only when all three flags are True.
        If FlgFolder1 = True Then
            If FlgFolder2 = True Then
                If FlgFolder3 Then
                    Return True
                End If
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Tells whether automatic start is on and any active schedule sends backups to kind ArgChkKbn.
    ''' When the everyday setting is on, it alone decides; otherwise each checked weekday is tested
    ''' until one matches. Example: automatic start on, everyday off, Monday checked with kind 0 and
    ''' ArgChkKbn 0 gives True.
    ''' </summary>
    Private Function ChkBackupSaki(ByVal ArgChkKbn As Integer) As Boolean
        Dim Weeks() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}
        Dim ColumnName As String
        Dim BuCHK As Boolean
        Dim WeekIndex As Integer

        '自動処理がONのときは各チェックボックスと
        '保存先種別チェック

        'バックアップ自動処理チェック
        If Not NBool(CmmBackupInfoDataRow("AutomaticStartingChk")) = True Then
            Return False
        End If

        '毎日チェック
        If NBool(CmmBackupInfoDataRow("EverydayChk")) Then
            If NInt(CmmBackupInfoDataRow("EverydayBackupSakiKbn")) = ArgChkKbn Then
                Return True
            Else
                Return False
            End If
        Else
            For WeekIndex = 0 To Weeks.Length - 1
                ColumnName = Weeks(WeekIndex)
                BuCHK = NBool(CmmBackupInfoDataRow(ColumnName & "Chk"))
                If BuCHK Then
                    If NInt(CmmBackupInfoDataRow(ColumnName & "BackupSakiKbn")) = ArgChkKbn Then
                        Return True
                    End If
                End If
            Next
        End If

        Return False

    End Function

    ''' <summary>
    ''' True only for a path that starts with a drive letter and colon on a drive of type 4. "Z:\x"
    ''' on a mapped drive gives True. A UNC path, a string shorter than two characters, or the
    ''' letter of a missing drive (type 1) gives False.
    ''' </summary>
    Private Function ChkNetDrv(ByVal ArgPath As String) As Boolean
        'ドライブが存在していない場合もエラー
        ' 2015/10/08 存在しないドライブのチェックは通るようにする
        ' 2015/11/06 存在しないドライブをチェックした時にエラーになるバグを修正
        If ArgPath.Length < 2 OrElse Not Mid(ArgPath, 2, 1).Equals(":") Then Return False

        If GetDriveType(Mid(ArgPath, 1, 2)) = 4 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
