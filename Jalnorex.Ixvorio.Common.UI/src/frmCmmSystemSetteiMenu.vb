' Backs the system settings menu. On Load it sets up the header and the function keys. It then
' enables, disables or hides buttons based on the OS version, the local type read from the
' registry, the remote category returned by the access-control gateway, admin-group membership, an
' option licence, the cloud/remote mode and the user's group. Each settings button opens its
' target form through NextFormOpen with that button's FormID. A False result, a
' Pap05InvalidOperationException or a FileNotFoundException shows an error box, and any other
' exception is wrapped and rethrown. Tool buttons instead combine the registry install folder with
' a tools subfolder and start a process, passing encrypted connection strings or a flag in cloud
' mode. Several handlers switch UserContext to subsystem "Cmm" version 0 for the next form and put
' the earlier context object back in Finally.
#Region " Imports名 "

Imports System.IO.Path
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

#End Region

Partial Public Class frmCmmSystemSetteiMenu
    Inherits MenuBase

    ''' <summary>
    ''' Layout handed to GetVersionEx. VB structures lay out sequentially, so the field order and
    ''' types here must match the native OSVERSIONINFOEX exactly. Moving or resizing a field shifts
    ''' every field after it. With ANSI marshaling the total is 156 bytes: five Integers (20), 128
    ''' characters (128), three Shorts (6) and two Bytes (2).
    ''' </summary>
    Private Structure osVersionInfoEx
        ' オペレーティングシステムバージョン情報を設定するための構造体
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' ByValTStr with SizeConst 128 embeds a fixed 128-character buffer inline rather than a
        ''' pointer. Changing the size moves all later fields and changes the size that
        ''' Marshal.SizeOf reports.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
            SizeConst:=128)> Public szCSDVersion As String
        Dim wServicePackMajor As Short
        Dim wServicePackMinor As Short
        Dim wSuiteMask As Short
        ''' <summary>
        ''' Read by btnTsAdmin_Click. The value 3 is the server product type in the Win32 definition
        ''' of this field.
        ''' </summary>
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    ''' <summary>
    ''' No CharSet is specified, so the Ansi default applies and the call binds to the ANSI entry
    ''' point, matching the ByValTStr buffer above. The caller must fill dwOSVersionInfoSize before
    ''' calling.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll")> _
        Private Shared Function GetVersionEx(ByRef osVersionInfo As osVersionInfoEx) As Boolean
    End Function

    'メンバ変数の宣言
    Private ERROR_FILE_NOT_FOUND As Integer = 2
    Private ERROR_ACCESS_DENIED As Integer = 5
    Private msgCollection As Framework.Data.MessageInfoCollection
    Private msgGW As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW

#Region "コンストラクタ・Openイベント関連"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' </history>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' 立ち上げ時
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.02              新規作成
    ''' 2010.10.25 #2440
    ''' </history>
    Private Sub frmCmmSystemSetteiMenu_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'ヘッダー設定---------------------------------------------------------------------------------
        Dim header As JalnorexHeaderControl = Me.uclBaseHeader
        ' The header shows only the menu title. The client info area is hidden and the
        ' client-change button is disabled for this screen.
        With header
            .IsDisplayKomonInfo = False             '顧問先情報:非表示
            .EnableBtnChangeKomon = False           '顧問先変更ボタン:使用不可
            .IsDisplayGyomuName = True              '業務名
            .GyomuName = "システム設定メニュー"
        End With
        '---------------------------------------------------------------------------------------------
        'ファンクション設定---------------------------------------------------------------------------
        Dim [function] As JalnorexFunctionControl = Me.uclBaseFunction
        ' Only the keys listed below are turned off. F1, F4, F12 and SF12 are left in the state
        ' they had before Load. F12 and SF12 are bound to the close handlers at the end of the
        ' class.
        With [function]
            .F10Enabled = False                 'F10〜SF12までは使用不可
            .F11Enabled = False
            .F2Enabled = False                  'F4は有効
            .F3Enabled = False
            .F5Enabled = False
            .F6Enabled = False
            .F7Enabled = False
            .F8Enabled = False
            .F9Enabled = False
            .SF10Enabled = False
            .SF11Enabled = False
            .SF1Enabled = False
            .SF2Enabled = False
            .SF3Enabled = False
            .SF4Enabled = False
            .SF5Enabled = False
            .SF6Enabled = False
            .SF7Enabled = False
            .SF8Enabled = False
            .SF9Enabled = False
        End With
        '---------------------------------------------------------------------------------------------
        'OSバージョンがWinXP未満の場合はリモートコントロールボタンを使用不可にする
        If System.Environment.OSVersion.Version.Major < 5 _
            Or (System.Environment.OSVersion.Version.Major = 5 _
                And System.Environment.OSVersion.Version.Minor < 1) Then
            ' Versions up to 5.0 (e.g. 4.x or 5.0) disable remote control. 5.1, 5.2 and anything
            ' with major 6 or higher keep the button. btnControl_Click then chooses a launcher by
            ' major version alone.
            btnControl.Enabled = False
        End If

        'プロブレムステップレコードはWindows7以降で使えるツールなので、
        'Windows7より前のバージョンの場合はボタンを非活性にする
        If System.Environment.OSVersion.Version.Major < 6 _
            Or (System.Environment.OSVersion.Version.Major = 6 _
                And System.Environment.OSVersion.Version.Minor < 1) Then
            ' Same test shifted to 6.1: version 6.0 is disabled, while 6.1, 6.2 and 10.0 stay
            ' enabled. This matches the psr.exe launch in btnProblem_Click.
            btnProblem.Enabled = False
        End If

        'リモート区分の取得
        Dim accessLogic As FwkAccessControllerLogicGW
        Dim remoteKbn As String

        'ローカルリモート区分
        Dim localFlag As FwkConst.LocalType
        ' The registry integer is converted implicitly to FwkConst.LocalType. It is compared
        ' against LOCAL twice below, once for the TS admin button and once for the folder settings
        ' button.
        localFlag = RegUtil.GetSettingInteger("LocalType", "SystemInfo")

        'リモートかどうか
        accessLogic = New FwkAccessControllerLogicGW
        ' The remote category is compared as the exact string "1". It gates both the TS admin
        ' button and the folder settings rule further down.
        remoteKbn = accessLogic.GetRemoteKbn(UserContext)

        'TSアドミン
        If localFlag = FwkConst.LocalType.LOCAL And remoteKbn = "1" Then
            '管理者でない場合、TSアドミン起動ボタンは押下不可
            If Not AccessController.Instance.IsAdminGroup(UserContext) Then
                ' The TS admin button stays enabled only when all three conditions hold: local
                ' type LOCAL, remote category "1" and membership in the admin group. For example,
                ' LOCAL with "1" but a non-admin user disables it here. Any other local type or
                ' category disables it in the Else branch.
                btnTsAdmin.Enabled = False
            End If
        Else
            btnTsAdmin.Enabled = False
        End If

        ' isRemote is the runtime access mode and is separate from remoteKbn. Both can disable
        ' btnFolderSettei. Because the code only ever sets that button to False, whichever rule
        ' fires first wins and a later rule cannot re-enable it.
        If AccessController.Instance.isRemote Then
            '   リモート起動、顧問先User(予定)の場合、顧問先操作ができないので、
            '   以下のボタンの表示制御を実施
            If UserContext.User.IsKomonsakiUser Then
                btnFolderSettei.Enabled = False         'エクスポート・フォルダ設定
                ' Client users in a remote session also lose the capture tool, since neither
                ' button is set back to True anywhere in Load.
                btnMiniCopyControlTool.Enabled = False  'コピー用キャプチャツール
            End If
        End If

        '---------------------------------------------------------------------------------------------

        If remoteKbn = "1" Then
            ' Worked cases: category "1", LOCAL and an admin user leaves the folder button
            ' unchanged. Category "1" with a non-LOCAL type disables it regardless of admin
            ' rights. Any category other than "1" skips this whole block.
            If localFlag = FwkConst.LocalType.LOCAL Then
                '管理者でない場合、エクスポート・フォルダ設定ボタンは押下不可
                If Not AccessController.Instance.IsAdminGroup(UserContext) Then
                    btnFolderSettei.Enabled = False
                End If
            Else
                btnFolderSettei.Enabled = False
            End If
        End If

        ' ログイン中のユーザーが、キーボード設定の権限を持っているか確認
        If AccessController.Instance.HasOptionLicence(UserContext, _
                                                      "Zai", _
                                                      "Ver27").LicenceState <> FwkConst.OptionLicenceKbn.ON_KEY_HAVE Then
            ' Visibility is used here rather than Enabled, so without the licence state
            ' ON_KEY_HAVE the keyboard button is not shown at all.
            btnKeyboardSettei.Visible = False

            '' キーボード設定の権限を持っていた時
        Else
            'リモートの場合
            If AccessController.Instance.isRemote Then
                'リモートドライブ → ローカルの設定が済んでいる場合
                If FwkEPapInputControlData.IsReadyConfigRemoteDrive Then
                    ' With the licence in a remote session, the button appears only after
                    ' IsReadyConfigRemoteDrive reports that the remote drive to local setup is
                    ' done. A non-remote session shows it whenever the licence is present.
                    btnKeyboardSettei.Visible = True
                    'なっていない場合
                Else
                    btnKeyboardSettei.Visible = False
                End If
                'リモートでない場合
            Else
                btnKeyboardSettei.Visible = True
            End If

        End If

        '用品・サプライはログインユーザーが一般権限の場合に注文できない
        If UserContext.User.GroupKbn = "1" Then
            ' Group value "1" disables supply ordering. Any other group value leaves the button in
            ' its prior state.
            btnSupplyOrderRenkei.Enabled = False
        End If

        'ログイン履歴・処理履歴エクセル出力
        If (AccessController.Instance.isRemote = False _
          AndAlso AccessController.Instance.isCloud = False _
          AndAlso UserContext.User.IsKomonsakiUser = False) Then
            ' This line only ever sets True. If the session is remote or cloud, or the user is a
            ' client user, the button keeps the Enabled state it had before Load ran.
            btnLoginHistory.Enabled = True
        End If
    End Sub

#End Region


#Region " ユーザーID/パスワード設定ボタン押下イベント(btnUserSettei_Click) "
    ''' <summary>
    ''' Opens the user ID/password form under the "Cmm" subsystem context. The previous context is
    ''' restored afterwards.
    ''' </summary>
    Private Sub btnUserSettei_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                           Handles btnUserSettei.Click

        Dim res As Boolean
        ' Captures the object that Copy2NewUserContext returns before SubSystemID and
        ' SubSystemVersion are overwritten. The Finally puts that object back as Me.UserContext,
        ' so the "Cmm"/0 values apply only while the next form is being opened.
        Dim tmpUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Me.UserContext.SubSystemID = "Cmm"
        Me.UserContext.SubSystemVersion = 0
        Try
            ' NextFormOpen receives this button's FormID and no extra argument. A False result
            ' produces the same message as the two expected exception types below.
            res = Me.NextFormOpen(btnUserSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            ' Unexpected exceptions are not shown here. They are wrapped with the same message and
            ' rethrown, keeping the original as the inner exception.
            Throw New Pap05CommonUIException("ユーザID/パスワード設定画面を開くことができません。", ex)
        Finally
            ' Runs on every exit path, including the rethrow above, so this menu never keeps the
            ' "Cmm" subsystem settings.
            Me.UserContext = tmpUserContext
        End Try
    End Sub
#End Region
#Region " パスワード設定・静紋設定 ボタン押下イベント(btnUserPasswordSettei_Click) "
    ''' <summary>
    ''' The _1 suffix has no effect on wiring, because the Handles clause binds the method to
    ''' btnUserPasswordSettei.Click. Unlike the user ID handler, it leaves UserContext untouched, so
    ''' the form opens under this menu's current subsystem.
    ''' </summary>
    Private Sub btnUserPasswordSettei_Click_1(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                           Handles btnUserPasswordSettei.Click

        Dim res As Boolean
        Try
            ' Same open-and-report pattern as the other settings buttons: a False result and the
            ' two expected exceptions show a box, and anything else is wrapped.
            res = Me.NextFormOpen(btnUserPasswordSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("パスワード設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("パスワード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("パスワード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            ' Wrapping keeps the original exception as the inner exception for whoever handles it
            ' higher up.
            Throw New Pap05CommonUIException("パスワード設定画面を開くことができません。", ex)
        End Try

    End Sub
#End Region

#Region "エクスポート・フォルダ設定ボタン押下処理(btnFolderSettei_Click)"
    ''' <summary>
    ''' エクスポート・フォルダ設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.09              新規作成
    ''' </history>
    Private Sub btnFolderSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFolderSettei.Click
        ' Load may already have disabled this button for remote client users or for non-admin and
        ' non-LOCAL remote setups, so this handler does not check those rules again.
        Dim res As Boolean 'フォーム遷移成功フラグ
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnFolderSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("エクスポート・フォルダ設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("エクスポート・フォルダ設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("エクスポート・フォルダ設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("エクスポート・フォルダ設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "完了チェック利用設定ボタン押下処理(btnKanryoSettei_Click)"
    ''' <summary>
    ''' 完了チェック利用設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.16              新規作成
    ''' </history>
    Private Sub btnKanryoSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKanryoSettei.Click
        ' Flag for whether the completion-check form opened; False shows the error box below.
        Dim res As Boolean 'フォーム遷移成功フラグ
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnKanryoSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("完了チェック利用設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("完了チェック利用設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("完了チェック利用設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("完了チェック利用設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "サービス連携設定ボタン押下処理(btnDorveraSettei_Click)"
    ''' <summary>
    ''' サービス連携設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.18              新規作成
    ''' </history>
    Private Sub btnDorveraSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDorveraSettei.Click
        Dim res As Boolean 'フォーム遷移成功フラグ
        ' Same save-and-restore pattern as btnUserSettei_Click. Here the "Cmm"/0 assignments sit
        ' inside Try, so the Finally also restores the context if setting them fails.
        Dim tmpUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Try
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0

            'フォームの遷移
            res = Me.NextFormOpen(btnDorveraSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("サービス連携設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("サービス連携設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("サービス連携設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("サービス連携設定画面を開くことができません。", ex)
        Finally
            ' Restores the captured context object on success, on a shown error and on a rethrow
            ' alike.
            Me.UserContext = tmpUserContext
        End Try
    End Sub
#End Region

#Region "出力方法初期値設定ボタン押下処理(btnOutputInitChkSettei_Click)"
    ''' <summary>
    ''' 出力方法初期値設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.12.04              新規作成
    ''' </history>
    Private Sub btnOutputInitChkSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOutputInitChkSettei.Click
        Dim res As Boolean 'フォーム遷移成功フラグ

        ' Unlike the other form-opening handlers, there are no separate catches for
        ' Pap05InvalidOperationException or FileNotFoundException. Those failures are therefore
        ' wrapped and rethrown like any other exception rather than shown as a message box here.
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnOutputInitChkSettei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("出力方法初期値設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Exception
            Throw New Pap05CommonUIException("出力方法初期値設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "サブシステム使用権限設定ボタン押下処理(btnSubSystemPermission_Click)"
    ''' <summary>
    ''' サブシステム使用権限設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.16              新規作成
    ''' </history>
    Private Sub btnSubSystemPermission_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubSystemPermission.Click
        Dim res As Boolean 'フォーム遷移成功フラグ

        ' Standard pattern: open by FormID, show a box on False or on the two expected exception
        ' types, wrap everything else.
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnSubSystemPermission.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("サブシステム使用権限設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("サブシステム使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("サブシステム使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("サブシステム使用権限設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "顧問先使用権限設定ボタン押下処理(btnKomonsakiPermission_Click)"
    ''' <summary>
    ''' 顧問先使用権限設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.16              新規作成
    ''' </history>
    Private Sub btnKomonsakiPermission_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKomonsakiPermission.Click
        Dim res As Boolean 'フォーム遷移成功フラグ

        ' Same pattern as the subsystem permission handler, targeting the client permission form's
        ' FormID.
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnKomonsakiPermission.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("顧問先使用権限設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("顧問先使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("顧問先使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("顧問先使用権限設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "機能使用権限設定ボタン押下処理(btnFuncPermission_Click)"
    ''' <summary>
    ''' 機能使用権限設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.11.16              新規作成
    ''' </history>
    Private Sub btnFuncPermission_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFuncPermission.Click
        Dim res As Boolean 'フォーム遷移成功フラグ

        ' Same pattern again for the function permission form. The UserContext is not switched to
        ' "Cmm" for these permission forms.
        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnFuncPermission.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("機能使用権限設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("機能使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("機能使用権限設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("機能使用権限設定画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "ネットワークの接続確認ボタン押下処理(btnSplnkr_Click)"
    ''' <summary>
    ''' ネットワークの接続確認ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2007.11.13              新規作成
    ''' </history>
    Private Sub btnSplnkr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSplnkr.Click
        Dim executeFile As String = ""          ' 実行fileパス用
        Dim executePath As String = ""          ' 実行fileパスフォルダー用
        Try
            'レジストリからサプライゲートシステムのインストールフォルダを取得
            executeFile = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
            ' The cloud flag chooses which tools tree is used. For example, an install folder of
            ' C:\App resolves to C:\App\<tree>\Tools\Ping, and the next step appends SPLNKR.EXE.
            If AccessController.Instance.isCloud = False Then
                executeFile = Combine(executeFile, "ePAP\Tools\Ping")
            Else
                executeFile = Combine(executeFile, "ePAPCloud\Tools\Ping")
            End If
            'パス作成
            executePath = Combine(executeFile, "SPLNKR.EXE")
            ' プロセスを起動する
            Call System.Diagnostics.Process.Start(executePath)
        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("ネットワークの接続確認画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub


#End Region

#Region "リモートコントロールボタン押下処理処理(btnControl_Click)"
    ''' <summary>
    ''' リモートコントロールボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2007.11.13              新規作成
    ''' </history>
    Private Sub btnControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnControl.Click
        ' Only the remote-session check and the OS major version decide the path here. Load has
        ' already disabled the button below version 5.1.
        Try
            'リモート起動の場合、
            If AccessController.Instance.isRemote Then
                ' In a remote session the invitation list is shown modally through FormController
                ' with this menu as owner. Using disposes the form once the dialog returns.
                Using selectForm As New frmFwkInvitationList
                    FormController.Instance.ShowDialog(selectForm, Me, Nothing)
                End Using
            Else
                ' WindowsVistaより前の場合
                If System.Environment.OSVersion.Version.Major < 6 Then
                    'コマンドプロンプトで"rcimlby.exe -LaunchRA"を発行
                    Shell("rcimlby.exe -LaunchRA", AppWinStyle.MinimizedFocus, False, -1)
                Else
                    'WindowsVista以降
                    'コマンドプロンプトで"msra.exe"を発行
                    System.Diagnostics.Process.Start("msra.exe")
                End If
            End If

        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("リモートコントロール画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region

#Region "クライアント接続状況ボタン押下処理(btnClient_Click)"
    ''' <summary>
    ''' クライアント接続状況ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2007.11.13              新規作成
    ''' </history>
    Private Sub btnClient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClient.Click
        Dim res As Boolean 'フォーム遷移成功フラグ

        Try
            'フォームの遷移
            res = Me.NextFormOpen(btnClient.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("クライアント接続状況画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("クライアント接続状況画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("クライアント接続状況画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("クライアント接続状況画面を開くことができません。", ex)
        End Try
    End Sub
#End Region

#Region "環境設定ボタン押下処理(btnMachineSetting_Click)"

    Private Sub btnMachineSetting_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                           Handles btnMachineSetting.Click

        Dim res As Boolean
        Try
            ' The environment settings form opens with the current UserContext unchanged.
            res = Me.NextFormOpen(btnMachineSetting.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("環境設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("環境設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("環境設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("環境設定画面を開くことができません。", ex)
        End Try

    End Sub
#End Region

#Region "キーボード設定ボタン押下処理(btnKeyboardSettei_Click)"
    Private Sub btnKeyboardSettei_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles btnKeyboardSettei.Click

        Dim res As Boolean
        ' Captured before the "Cmm"/0 overrides so the Finally can put this object back. Load only
        ' makes this button visible when the licence, and in remote sessions the remote drive
        ' setup, allow it.
        Dim tmpUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

        Try
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0

            ' Opened under "Cmm" version 0. A False result shows the box, and the context is still
            ' restored afterwards.
            res = Me.NextFormOpen(btnKeyboardSettei.FormID, Nothing)
            If Not res Then

                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("キーボード設定画面を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("キーボード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("キーボード設定画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("キーボード設定画面を開くことができません。", ex)
        Finally
            Me.UserContext = tmpUserContext
        End Try
    End Sub
#End Region


#Region "問題ステップ記録ボタン押下処理(btnProblem_Click)"
    ''' <summary>
    ''' 問題ステップ記録ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2010.10.22              新規作成
    ''' </history>
    Private Sub btnProblem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProblem.Click

        Try
            ' プロセスを起動する
            Call System.Diagnostics.Process.Start("psr.exe")

            ' 2010.10.25 #2440
        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("問題ステップ記録画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region
#Region "終了ボタン押下時のイベント(JalnorexFunctionControl1_F12KeyDown)"
    ''' <summary>
    ''' F12終了ボタン押下時
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2006.10.23              新規作成
    ''' </history>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Closes only this menu form. Handled through the function control's F12 event rather than
        ' a button click.
        Me.Close()
    End Sub
#End Region

#Region "全画面終了ボタン押下時のイベント(JalnorexFunctionControl1_SF12KeyDown)"
    ''' <summary>
    ''' SF12全画面終了ボタン押下時の処理を実装するハンドラーメソッド
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' 2013.01.10              新規作成
    ''' </remarks>
    ''' <history>
    ''' </history>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' SF12 delegates to FormController.AllClose, which acts on every form it manages rather
        ' than just this one.
        FormController.Instance.AllClose()
    End Sub
#End Region

#Region "用品・サプライ注文連携設定ボタン押下処理(btnSupplyOrderRenkei_Click)"
    ''' <summary>
    ''' 用品・サプライ注文連携設定ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2012.10.03              新規作成
    ''' </history>
    Private Sub btnSupplyOrderRenkei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSupplyOrderRenkei.Click
        Dim res As Boolean 'フォーム遷移成功フラグ
        ' Same save-and-restore of UserContext as the other "Cmm" handlers. Load disables this
        ' button for users whose group value is "1".
        Dim tmpUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

        Try
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0

            'フォームの遷移
            res = Me.NextFormOpen(btnSupplyOrderRenkei.FormID, Nothing)
            If Not res Then
                'エラーメッセージ表示
                UIUtil.ShowErrorMessage("用品・サプライ注文連携設定を開くことができません。", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("用品・サプライ注文連携設定を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("用品・サプライ注文連携設定を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("用品・サプライ注文連携設定を開くことができません。", ex)
        Finally
            Me.UserContext = tmpUserContext
        End Try
    End Sub
#End Region

#Region "リモート接続状況"
    ''' <summary>
    ''' リモート接続状況ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2012.12.14              新規作成
    ''' </history>
    Private Sub btnTsAdmin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTsAdmin.Click
        Dim executionCommand As String = ""
        Dim result As Integer = 0
        Dim osInfo As osVersionInfoEx
        ' GetVersionEx requires the size field to be set before the call. Marshal.SizeOf on this
        ' layout yields 156 bytes under ANSI marshaling.
        osInfo.dwOSVersionInfoSize = System.Runtime.InteropServices.Marshal.SizeOf(osInfo)
        Call GetVersionEx(osInfo)
        ' Windows Server 2008 R2の場合
        If osInfo.dwMajorVersion = 6 _
            And osInfo.dwMinorVersion = 1 _
                And osInfo.wProductType = 3 Then
            executionCommand = "tsadmin.msc"
            ' Both branches run through UIUtil.AdminExcec. This handler has no Try, so an
            ' exception raised by that call propagates to the caller.
            result = UIUtil.AdminExcec(executionCommand)
            ' それ以外の場合
        Else
            executionCommand = "taskmgr.exe"
            result = UIUtil.AdminExcec(executionCommand)
        End If

        ' Zero from AdminExcec is treated as success. Any other value shows the "could not
        ' display" box.
        If result <> 0 Then
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("リモート接続状況は表示できませんでした。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End If
    End Sub
#End Region

#Region "環境一覧取得ボタン押下処理(btnEnvironmentalList_Click)"
    ''' <summary>
    ''' 環境一覧取得ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2017.03.02              新規作成
    ''' </history>
    Private Sub btnEnvironmentalList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnvironmentalList.Click
        Dim executeFile As String = ""          ' 実行fileパス用
        Dim executePath As String = ""          ' 実行fileパスフォルダー用
        Try
            'レジストリからサプライゲートシステムのインストールフォルダを取得
            executeFile = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
            ' Off cloud the tool starts with no arguments. In cloud mode it receives the encrypted
            ' login-database connection string as its only argument.
            If AccessController.Instance.isCloud = False Then
                executeFile = Combine(executeFile, "ePAP\Tools\GetEnvironmentalList")
                'パス作成
                executePath = Combine(executeFile, "GetEnvironmentalList.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath)
            Else
                executeFile = Combine(executeFile, "ePAPCloud\Tools\GetEnvironmentalList")
                'パス作成
                executePath = Combine(executeFile, "GetEnvironmentalList.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath, GetConnectionEncryptString(FwkConst.DataBaseType.SUPPLYGATE_LOGIN))
            End If
        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("環境一覧取得画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region
#Region "顧問先・サブシステム関連情報ボタン押下処理(btnKomonsakiRelationOutput_Click)"
    ''' <summary>
    ''' 顧問先・サブシステム関連情報ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2015.03.02              新規作成
    ''' </history>
    Private Sub btnKomonsakiRelationOutput_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKomonsakiRelationOutput.Click
        Dim executeFile As String = ""          ' 実行fileパス用
        Dim executePath As String = ""          ' 実行fileパスフォルダー用
        Try
            'レジストリからサプライゲートシステムのインストールフォルダを取得
            executeFile = RegUtil.GetSettingString("InstallPosition", "InstallInfo")

            ' Same branching as the environment list tool. The cloud launch passes the encrypted
            ' login-database connection string.
            If AccessController.Instance.isCloud = False Then
                executeFile = Combine(executeFile, "ePAP\Tools\KomonsakiRelationOutput")
                'パス作成
                executePath = Combine(executeFile, "KomonsakiRelationOutput.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath)
            Else
                executeFile = Combine(executeFile, "ePAPCloud\Tools\KomonsakiRelationOutput")
                'パス作成
                executePath = Combine(executeFile, "KomonsakiRelationOutput.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath, GetConnectionEncryptString(FwkConst.DataBaseType.SUPPLYGATE_LOGIN))
            End If
        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("顧問先・サブシステム関連情報を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region
#Region "ログイン履歴・処理履歴エクセル出力ボタン押下処理(btnLoginHistory_Click)"
    ''' <summary>
    ''' ログイン履歴・処理履歴エクセル出力ボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2014.10.16              新規作成
    ''' </history>
    Private Sub btnLoginHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoginHistory.Click
        Dim executeFile As String = ""          ' 実行fileパス用
        Dim executePath As String = ""          ' 実行fileパスフォルダー用
        Try
            'レジストリからサプライゲートシステムのインストールフォルダを取得
            executeFile = RegUtil.GetSettingString("InstallPosition", "InstallInfo")

            ' Off cloud the history tool starts with no arguments. In cloud mode it receives two
            ' encrypted connection strings.
            If AccessController.Instance.isCloud = False Then
                executeFile = Combine(executeFile, "ePAP\Tools\LoginHistory")
                'パス作成
                executePath = Combine(executeFile, "LoginHistory.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath)
            Else
                executeFile = Combine(executeFile, "ePAPCloud\Tools\LoginHistory")
                'パス作成
                executePath = Combine(executeFile, "LoginHistory.exe")

                ' Joins the encrypted login-database string and the encrypted CSV-database string
                ' with a single space. The tool therefore receives them as two separate arguments,
                ' login first and CSV second.
                Dim connectionString As String = String.Format("{0} {1}", GetConnectionEncryptString(FwkConst.DataBaseType.SUPPLYGATE_LOGIN), GetConnectionEncryptString(FwkConst.DataBaseType.CSV))

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath, connectionString)
            End If

        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("ログイン履歴・処理履歴エクセル出力画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region
#Region "画面ハードコピーツールボタン押下処理(btnMiniCopyControlTool_Click)"
    ''' <summary>
    ''' 画面ハードコピーツールボタン押下処理
    ''' </summary>
    ''' <remarks>
    ''' 履歴
    ''' </remarks>
    ''' <history>
    ''' 2013.10.31              新規作成
    ''' </history>
    Private Sub btnMiniCopyControlTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMiniCopyControlTool.Click
        Dim executeFile As String = ""          ' 実行fileパス用
        Dim executePath As String = ""          ' 実行fileパスフォルダー用
        Try
            'レジストリからサプライゲートシステムのインストールフォルダを取得
            executeFile = RegUtil.GetSettingString("InstallPosition", "InstallInfo")

            ' Load disables this button for client users in a remote session, so this handler
            ' assumes that check is already done.
            If AccessController.Instance.isCloud = False Then
                executeFile = Combine(executeFile, "ePAP\Tools\MiniCopyControlTool")
                'パス作成
                executePath = Combine(executeFile, "MiniCopyControlTool.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath)
            Else
                executeFile = Combine(executeFile, "ePAPCloud\Tools\MiniCopyControlTool")
                'パス作成
                executePath = Combine(executeFile, "MiniCopyControlTool.exe")

                ' プロセスを起動する
                Call System.Diagnostics.Process.Start(executePath, "IsCloud")
            End If

        Catch ex As Exception
            'エラーメッセージ表示
            UIUtil.ShowErrorMessage("画面ハードコピーツール画面を開くことができません。", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' 接続文字列の暗号化文字列の取得
    ''' </summary>
    ''' <param name="dbType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetConnectionEncryptString(ByVal dbType As FwkConst.DataBaseType) As String
        ' Gets the connection string for the current UserContext and the requested database type
        ' from AccessController, then encrypts it with Strings.EncryptString. Only the cloud
        ' branches of the tool launchers above use the result, as command-line text.
        Return Framework.Library.Strings.EncryptString(AccessController.Instance.GetConnectionString(Me.UserContext, dbType), "<ENCRYPTION_KEY>")
    End Function

End Class
