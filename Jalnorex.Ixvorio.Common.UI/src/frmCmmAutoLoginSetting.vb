' Loads, edits and saves one user's link settings for several outside services: the Dorvera login
' and membership, the office-wide client link kind with its ID and password, the Hiroba login, the
' client BOX membership and the Freee login. Load reads each section through its gateway object,
' copies it into the controls and keeps the loaded IDs and passwords so later edits can be
' detected. The Result object is shared by every handler. The link radio buttons write its
' KomonsakiRenkeiKbn, and the connection check, the F9 key and the Closing handler write it back
' through FwkDorveraLogicGW. Validation and saving happen in the Closing handler, so closing the
' form is what commits edits.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.Runtime.InteropServices
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports System.ComponentModel

Public Class frmCmmAutoLoginSetting

    ''' <summary>
    ''' Link kind as last applied through DorveraUtil.SetJimushoRenkeiKbn. It is compared with
    ''' Result.KomonsakiRenkeiKbn so that the call runs only when the kind has changed, and it is
    ''' moved forward after each successful call.
    ''' </summary>
    Private prerenkeikbn As FwkConst.JimushoRenkeiKbn

    ''' <summary>ゆりかご倶楽部ログインデータ</summary>
    ''' <remarks></remarks>
    Private Result As New DorveraLoginData
    ''' <summary>ヒロバログインデータ</summary>
    ''' <remarks></remarks>
    Private ResultHiroba As New HirobaLoginData
    ''' <summary>freeeログインデータ</summary>
    ''' <remarks></remarks>
    Private ResultFreee As New FreeeLoginData
    ''' <summary>共通ユーザー設定データ</summary>
    ''' <remarks></remarks>
    Private cmmresult As UserSetteiData

    ''' <summary>ゆりかご倶楽部ID(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveDorveraUserID As String

    ''' <summary>ゆりかご倶楽部パスワード(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveDorveraPassword As String

    ''' <summary>ヒロバID(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveHirobaUserID As String

    ''' <summary>ヒロバパスワード(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveHirobaPassword As String

    ''' <summary>freeeメールアドレス(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveFreeeMailAddress As String

    ''' <summary>freeeパスワード(更新有無判定に使用)</summary>
    ''' <remarks></remarks>
    Private saveFreeePassword As String


#Region "インターネット接続状態を取得するAPI"
    ''' <summary> インターネット接続: モデム経由</summary>
    Public Const INTERNET_CONNECTION_MODEM As Long = &H1
    ''' <summary> インターネット接続: LAN 経由</summary>
    Public Const INTERNET_CONNECTION_LAN As Long = &H2
    ''' <summary> インターネット接続: プロキシ経由</summary>
    Public Const INTERNET_CONNECTION_PROXY As Long = &H4
    ''' <summary> インターネット接続: モデムがビジー </summary>
    Public Const INTERNET_CONNECTION_MODEM_BUSY As Long = &H8
    ''' <summary> インターネット接続: RAS インストール済み </summary>
    Public Const INTERNET_RAS_INSTALLED As Long = &H10

    ''' <summary> インターネット接続: オフライン</summary>
    Public Const INTERNET_CONNECTION_OFFLINE As Long = &H20
    ''' <summary> インターネット接続: 設定済み</summary>
    Public Const INTERNET_CONNECTION_CONFIGURED As Long = &H40

    Private KmnBoxFlag As Boolean = False

    ''' <summary>
    '''ローカルシステムのインターネット接続状態を取得します。
    ''' </summary>
    ''' <param name="lpdwFlags">状態を受け取る変数へのポインタ</param>
    ''' <param name="dwReserved">予約領域</param>
    ''' <returns>成功したかどうか</returns>
    ''' <remarks></remarks>
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

#End Region

    ''' <summary>
    ''' Fills every section in a fixed order inside one Try. An exception in any section shows the
    ''' error message and leaves the later sections with their designer values. Their Save* fields
    ''' then stay Nothing, which Trim treats as empty.
    ''' </summary>
    Private Sub frmCmmAutoLoginSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dorverakohsIF As New FwkDorveraLogicGW
        Dim hirobaIF As New FwkHirobaLogicGW
        Dim freeeIF As New FwkFreeeLogicGW

        Dim localinfo As FwkConst.LocalType
        ' The local type read here decides whether the connection check button may be enabled.
        ' Only the add-on server and single modes count as local.
        localinfo = RegUtil.GetSettingInteger("LocalType", "SystemInfo")
        Dim cmmgw As New CmmUserSetteiBusinessLogicGW
        Dim cmmgw2 As New CmmUserSetteiBusinessLogicGW
        Try

            '#################################
            '共通
            '#################################
            '顧問先ユーザーの場合はゆりかご倶楽部ログイン設定・集い連携設定・顧問先BOXを使用不可にする

            If AccessController.Instance.IsKomonsakiUser(UserContext, UserContext.User.UserID) Then
                ' Client users lose these groups here, and nothing later in Load re-enables them,
                ' so the cloud block below can only disable more.
                grpDorveraLogin.Enabled = False
                grpMeetingLinkSetting.Enabled = False
                optKmnBoxNo.Checked = True
                grpKomonsakiBox.Enabled = False
            Else
                grpDorveraLogin.Enabled = True
                grpMeetingLinkSetting.Enabled = True
                grpKomonsakiBox.Enabled = True
            End If

            If AccessController.Instance.isCloud Then
                ' In the cloud setup, automatic linking and the Hiroba login cannot be edited.
                ' Users with GroupKbn "1" also lose the Dorvera login and client BOX groups.
                optAutoRenkei.Enabled = False
                optHirobaMember.Enabled = False
                optHirobaNotMember.Enabled = False
                txtHirobaUserID.Enabled = False
                txtHirobaPassword.Enabled = False
                '一般ユーザーの場合はゆりかごログイン設定を使用不可にする
                If UserContext.User.GroupKbn = "1" Then
                    grpDorveraLogin.Enabled = False
                    grpKomonsakiBox.Enabled = False
                End If
            End If

            'ログインユーザーの情報を引き出す
            cmmresult = cmmgw2.GetUserEntry(UserContext, UserContext.User.UserID)

            '所長モードして起動されている場合
            If cmmresult.AdminiPermission Then

                ' The client-link group is shown only with admin permission. The same flag also
                ' gates the link save in Closing and the meeting button in the Hiroba handler.
                grpKomonsakiRenkei.Visible = True

                'クラウドで一般ユーザーならゆりかご倶楽部の顧問先連携設定グループを編集不可に
                If AccessController.Instance.isCloud Then
                    If UserContext.User.GroupKbn = "1" Then
                        grpKomonsakiRenkei.Enabled = False
                    End If
                End If
            Else

                grpKomonsakiRenkei.Visible = False

            End If

            '#################################
            'ゆりかご
            '#################################
            Result = dorverakohsIF.GetLoginSetting(UserContext, UserContext.User.UserID)

            txtUserID.Text = Result.DorveraUserID
            txtPassword.Text = Result.DorveraPassword

            ' These loaded values are kept in the Save* fields. Closing compares them with the
            ' textbox contents after Trim to decide whether the side menu must be refreshed.
            saveDorveraUserID = txtUserID.Text
            saveDorveraPassword = txtPassword.Text

            ' Unknown or unset member settings fall back to NotMember. Closing then rejects any
            ' non-empty ID or password until the user picks Member.
            Select Case Result.DorveraMemberSetting
                Case FwkConst.DorveraMember.Member
                    optMember.Checked = True
                    optMember.Focus()
                Case FwkConst.DorveraMember.NotMember
                    optNotMember.Checked = True
                    optNotMember.Focus()
                Case Else
                    optNotMember.Checked = True
            End Select

            '共通のシステム情報を取得する 【所長モードでないと取得できない】
            Dim ds As DataSet
            ' Only row 0 of the first table is read below. The code expects that row to exist; if
            ' it is missing, the exception goes to the catch.
            ds = dorverakohsIF.GetSystemInfo(UserContext)

            ' An empty KomonsakiRenkeiKbn is treated as no link. F9 is switched off here directly
            ' because setting a radio button that is already checked raises no CheckedChanged, so
            ' Renkei_CheckedChanged may not run.
            If ds.Tables(0).Rows(0)("KomonsakiRenkeiKbn").ToString = "" Then
                optNoRenkei.Checked = True
                Result.KomonsakiRenkeiKbn = 0
                optNoRenkei.Checked = True
                uclBaseFunction.F9Enabled = False
                uclBaseFunction.F9KeyText = ""
            Else
                ' Checking a radio below raises Renkei_CheckedChanged when its state changes,
                ' which re-derives Result.KomonsakiRenkeiKbn and turns F9 on for the manual and
                ' automatic kinds. The admin check further down turns F9 off again for non-admins,
                ' so it must stay after this block.
                Result.KomonsakiRenkeiKbn = ds.Tables(0).Rows(0)("KomonsakiRenkeiKbn")
                '顧問先連携区分によりゆりかご倶楽部設定の表示状態を切り替える 
                Select Case Result.KomonsakiRenkeiKbn
                    Case FwkConst.JimushoRenkeiKbn.NoRenkei
                        optNoRenkei.Checked = True

                        uclBaseFunction.F9Enabled = False
                        uclBaseFunction.F9KeyText = ""
                    Case FwkConst.JimushoRenkeiKbn.AutoRenkei
                        optAutoRenkei.Checked = True
                    Case FwkConst.JimushoRenkeiKbn.Renkei
                        optRenkei.Checked = True
                End Select
            End If

            txtRenkeiID.Text = ds.Tables(0).Rows(0)("KomonsakiRenkeiID").ToString
            If ds.Tables(0).Rows(0)("KomonsakiRenkeiPassword").ToString = "" Then
                txtRenkeiPassword.Text = ""
            Else
                ' The stored link password is decrypted for display with DecryptString. An empty
                ' stored value is shown as empty without calling it.
                txtRenkeiPassword.Text = Framework.Library.Strings.DecryptString(NullReplace.NStr(ds.Tables(0).Rows(0)("KomonsakiRenkeiPassword").ToString), "<DecryptionKey>")
            End If

            ' The snapshot is taken after the radio handlers have run, so both values agree at
            ' this point.
            prerenkeikbn = Result.KomonsakiRenkeiKbn

            '所長以外の場合は顧問先連携設定は使用不可
            If cmmresult.AdminiPermission = False Then

                '所長権限がついていない場合はF9機能を不可に
                uclBaseFunction.F9Enabled = False
                uclBaseFunction.F9KeyText = ""

            End If

            'ローカルシステムでかつ、自動連携の場合のみ接続確認ボタン有効
            btnConnectionCheck.Enabled = False
            ' Example: single mode with automatic linking checked enables the button, while any
            ' other local type leaves it disabled.
            If (localinfo = FwkConst.LocalType.アドオンサーバー Or localinfo = FwkConst.LocalType.シングルモード) _
            AndAlso optAutoRenkei.Checked Then
                btnConnectionCheck.Enabled = True
            End If

            '#################################
            'ヒロバログイン設定
            '#################################
            ResultHiroba = hirobaIF.GetLoginSetting(UserContext, UserContext.User.UserID)

            txtHirobaUserID.Text = ResultHiroba.HirobaUserID
            txtHirobaPassword.Text = ResultHiroba.HirobaPassword

            saveHirobaUserID = txtHirobaUserID.Text
            saveHirobaPassword = txtHirobaPassword.Text

            ' Checking a Hiroba radio raises optHirobaNotMember_CheckedChanged. That handler reads
            ' cmmresult, which is already loaded by this point, and sets the meeting button and
            ' BOX radio states.
            Select Case ResultHiroba.HirobaMemberSetting
                Case FwkConst.HirobaMember.Member
                    optHirobaMember.Checked = True
                    optHirobaMember.Focus()
                Case FwkConst.HirobaMember.NotMember
                    optHirobaNotMember.Checked = True
                    optHirobaNotMember.Focus()
                Case Else
                    optHirobaNotMember.Checked = True
            End Select

            '顧問先BOXの会員設定を取得する（顧問先ユーザーの場合はやらない）
            If AccessController.Instance.IsKomonsakiUser(UserContext, UserContext.User.UserID) = False Then
                ' Client users skip this block, so their BOX choice stays at the No set at the top
                ' of Load. Otherwise the gateway result decides the final choice.
                optKmnBoxNo.Checked = True
                If hirobaIF.GetKomonsakiBoxMember(UserContext, UserContext.User.UserID) Then
                    optKmnBoxYes.Checked = True
                    optKmnBoxYes.Focus()
                Else
                    optKmnBoxNo.Checked = True
                    optKmnBoxNo.Focus()
                End If
            End If

            '#################################
            'freeeログイン設定
            '#################################
            ResultFreee = freeeIF.GetLoginSetting(UserContext, UserContext.User.UserID)

            txtFreeeMailAddress.Text = ResultFreee.FreeeMailAddress
            txtFreeePassword.Text = ResultFreee.FreeePassword

            ' Besides change detection, these two values decide whether Closing shows the Freee
            ' change message.
            saveFreeeMailAddress = txtFreeeMailAddress.Text
            saveFreeePassword = txtFreeePassword.Text


        Catch ex As Exception
            UIUtil.ShowErrorMessage("サービス連携設定画面の表示に失敗しました。")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Closing the form raises the Closing handler, which validates and saves. If that handler
    ''' cancels, the form stays open.
    ''' </summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Try
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
        End Try

    End Sub

    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        FormController.Instance.AllClose()

    End Sub

    ''' <summary>
    ''' All saving happens when the form closes, and each failed check cancels the close by setting
    ''' e.Cancel. The four member checks run before any write. The link ID, password and link-list
    ''' checks further down run only after the Dorvera, Hiroba, client BOX and freee settings have
    ''' been written, so cancelling there keeps the screen open but does not undo those writes.
    ''' </summary>
    Private Sub frmCmmAutoLoginSetting_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim saveIF As New FwkDorveraLogicGW
        Dim hirobaIF As New FwkHirobaLogicGW
        Dim freeeIF As New FwkFreeeLogicGW

        ' Textbox values are copied into the shared result objects before validation, so those
        ' objects are updated even when a check below cancels the close.
        Result.DorveraUserID = txtUserID.Text
        Result.DorveraPassword = txtPassword.Text

        ' ゆりかご顧問先連携設定の更新
        ' 連携ID
        Result.KomonsakiRenkeiID = txtRenkeiID.Text

        '連携パスワード
        Result.KomonsakiRenkeiPassword = txtRenkeiPassword.Text

        ' ヒロバログイン設定の更新
        ResultHiroba.HirobaUserID = txtHirobaUserID.Text
        ResultHiroba.HirobaPassword = txtHirobaPassword.Text

        ' freeeログイン設定の更新
        ResultFreee.FreeeMailAddress = txtFreeeMailAddress.Text
        ResultFreee.FreeePassword = txtFreeePassword.Text
        ' The app ID and secret are assigned on every close, but they reach the service only when
        ' the Freee write below runs.
        ResultFreee.FreeeAppID = "<FreeeAppId>"
        ResultFreee.FreeeSecret = "<FreeeClientSecret>"

        '会員設定が非会員の場合は未入力であること
        If optNotMember.Checked = True And txtUserID.Text > "" Then
            UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_NotDorveraIDInput")
            e.Cancel = True
            Exit Sub
        End If
        If optNotMember.Checked = True And txtPassword.Text > "" Then
            UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_NotDorveraPassInput")
            e.Cancel = True
            Exit Sub
        End If

        If optHirobaNotMember.Checked = True And txtHirobaUserID.Text > "" Then
            UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_NotHirobaIDInput")
            e.Cancel = True
            Exit Sub
        End If
        If optHirobaNotMember.Checked = True And txtHirobaPassword.Text > "" Then
            UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_NotHirobaPassInput")
            e.Cancel = True
            Exit Sub
        End If

        Try

            'ゆりかご
            If optMember.Checked Then
                Result.DorveraMemberSetting = FwkConst.DorveraMember.Member
            Else
                Result.DorveraMemberSetting = FwkConst.DorveraMember.NotMember
            End If
            'ヒロバ
            If optHirobaMember.Checked Then
                ResultHiroba.HirobaMemberSetting = FwkConst.HirobaMember.Member
            Else
                ResultHiroba.HirobaMemberSetting = FwkConst.HirobaMember.NotMember
            End If

            ' Dorvera, Hiroba and BOX settings are written on every close that passes the checks
            ' above, whether or not anything changed.
            saveIF.SetLoginSetting(UserContext, UserContext.User.UserID, Result)
            hirobaIF.SetLoginSetting(UserContext, UserContext.User.UserID, ResultHiroba)

            hirobaIF.SetKomonsakiBoxMember(UserContext, UserContext.User.UserID, optKmnBoxYes.Checked)

            ' The Freee record is written only when the trimmed address or password differs from
            ' the loaded one, and the stored refresh token is cleared with it. For example, loaded
            ' "user1" against a textbox of " user1 " compares equal, so nothing is written.
            If Trim(saveFreeeMailAddress) <> Trim(txtFreeeMailAddress.Text) _
                    OrElse Trim(saveFreeePassword) <> Trim(txtFreeePassword.Text) Then
                ResultFreee.FreeeRefreshToken = String.Empty
                freeeIF.SetLoginSetting(UserContext, UserContext.User.UserID, ResultFreee)
            End If

            ' ゆりかご顧問先連携設定の更新

            '所長モードの場合のみ更新する
            Dim renkeiupdateflg As Boolean
            ' Non-admins skip this whole block, so their link ID, password and kind are not saved
            ' here even though Result carries them.
            If cmmresult.AdminiPermission Then

                ' "連携する（手動、自動）" 選択時はIDとパスワードの入力と顧問先連携状態をチェック

                If Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei Then

                ElseIf Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.AutoRenkei _
                    Or Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.Renkei Then

                    ' These checks apply only to the manual and automatic kinds. NoRenkei goes
                    ' straight to the save without them.
                    If txtRenkeiID.Text = "" Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_RenkeiIDInput")
                        e.Cancel = True
                        Exit Sub
                    End If

                    If txtRenkeiPassword.Text = "" Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_RenkeiPassInput")
                        e.Cancel = True
                        Exit Sub
                    End If
                    '顧問先連携状態の取得処理、取得できない場合に警告
                    Dim listds As DataSet
                    ' A link list with zero rows cancels the close.
                    listds = saveIF.GetKomonsakiRenkeiList(UserContext)
                    If listds.Tables(0).Rows.Count = 0 Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_RenkeiNoSetting")
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                '顧問先連携設定の更新
                saveIF.SetJimushoRenkeiInfo(UserContext, Result)

                ' 連携区分の変更(実ファイル編集）
                If prerenkeikbn <> Result.KomonsakiRenkeiKbn Then

                    ' A failure here cancels the close after SetJimushoRenkeiInfo has already
                    ' stored the new settings, and prerenkeikbn keeps its old value so the next
                    ' close tries again.
                    Dim dorverautil As New DorveraUtil
                    Try
                        dorverautil.SetJimushoRenkeiKbn(UserContext, Result.KomonsakiRenkeiKbn)
                        prerenkeikbn = Result.KomonsakiRenkeiKbn
                    Catch ex As Exception
                        UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
                        Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                        e.Cancel = True
                        Exit Sub
                    End Try
                End If


            End If

            'freeeの設定が変更されている場合、メッセージを表示する。
            renkeiupdateflg = False
            ' The Freee message needs a previously stored value. For example, a loaded address of
            ' "" and a new address of "abc" writes the record above but shows no message.
            If Trim(saveFreeeMailAddress) <> "" Then

                If Trim(saveFreeeMailAddress) <> Trim(txtFreeeMailAddress.Text) Then
                    renkeiupdateflg = True
                End If
            End If

            If Trim(saveFreeePassword) <> "" Then

                If Trim(saveFreeePassword) <> Trim(txtFreeePassword.Text) Then
                    renkeiupdateflg = True
                End If

            End If

            If renkeiupdateflg Then
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_ServiceRenkeiIDChange2")
            End If

            ' The flag is reused, so it is reset here. From this point it covers only the Dorvera
            ' and Hiroba IDs and passwords, compared after Trim.
            renkeiupdateflg = False
            If Trim(saveDorveraUserID) <> Trim(txtUserID.Text) Then
                renkeiupdateflg = True
            End If
            If Trim(saveDorveraPassword) <> Trim(txtPassword.Text) Then
                renkeiupdateflg = True
            End If

            If Trim(saveHirobaUserID) <> Trim(txtHirobaUserID.Text) Then
                renkeiupdateflg = True
            End If
            If Trim(saveHirobaPassword) <> Trim(txtHirobaPassword.Text) Then
                renkeiupdateflg = True
            End If

            ' Any trimmed change to a Dorvera or Hiroba ID or password leads to the side-menu
            ' reset and, when the side menu is open, to its reload below.
            If renkeiupdateflg Then
                frmCmmSideMenu.ClearHirobaUserShubetsu()

            End If

            ' The open side menu is closed and reopened after the message so it uses the new IDs.
            ' Me.Activate then brings this form, still inside its Closing handler, back to the
            ' front.
            If SideMenuController.IsShowSideMenu Then
                If renkeiupdateflg Then
                    UIUtil.ShowMessage(UserContext, "Cmm_Inf_ServiceRenkeiIDChange")
                    SideMenuController.CloseSideMenu()
                    SideMenuController.OpenSideMenu(UserContext, True)

                    Me.Activate()

                End If

            End If

        Catch ex As Exception
            ' An exception here leaves e.Cancel unset, so the form closes after the message,
            ' keeping whatever writes finished before the failure.
            UIUtil.ShowErrorMessage("終了処理に失敗しました。")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves both password boxes and strips single quotes. Replacing the text raises
    ''' TextChanged again, but that pass finds no quote. Example: typing ' after "ab" gives "ab'"
    ''' with the caret at 3; the quote is removed and the caret is set to 2.
    ''' </summary>
    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged, txtRenkeiPassword.TextChanged

        Dim iCursor As Integer

        If txtPassword.Text.IndexOf("'") >= 0 Then

            iCursor = txtPassword.SelectionStart - 1
            txtPassword.Text = txtPassword.Text.Replace("'", "")
            txtPassword.SelectionStart = iCursor

        End If

        If txtRenkeiPassword.Text.IndexOf("'") >= 0 Then

            iCursor = txtRenkeiPassword.SelectionStart - 1
            txtRenkeiPassword.Text = txtRenkeiPassword.Text.Replace("'", "")
            txtRenkeiPassword.SelectionStart = iCursor

        End If

    End Sub

    ''' <summary>
    ''' Saves the current link ID, password and kind immediately. A non-empty attestation key from
    ''' DorveraUtil counts as a working connection, after which the Windows service named in the
    ''' ServiceController is started if needed. Unlike F9, this does not call SetJimushoRenkeiKbn,
    ''' so prerenkeikbn is unchanged and Closing still applies a changed kind.
    ''' </summary>
    Private Sub btnConnectionCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectionCheck.Click

        Try
            'なし、手動、自動チェック
            If Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei Then

                Exit Sub
            End If


            'ゆりかご倶楽部チェック
            If txtRenkeiID.Text = "" Then
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_RenkeiIDInput")
                Exit Sub
            End If
            If txtRenkeiPassword.Text = "" Then
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_RenkeiPassInput")
                Exit Sub
            End If

            Dim saveIF As New FwkDorveraLogicGW
            Dim dorveraUtil As DorveraUtil

            Result.KomonsakiRenkeiID = txtRenkeiID.Text
            Result.KomonsakiRenkeiPassword = txtRenkeiPassword.Text
            ' The kind is taken from the radios again before saving, matching what
            ' Renkei_CheckedChanged already stored.
            If optNoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei
            ElseIf optAutoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.AutoRenkei
            ElseIf optRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.Renkei
            End If

            '顧問先連携設定の更新
            saveIF.SetJimushoRenkeiInfo(UserContext, Result)

            dorveraUtil = New DorveraUtil
            Try
                Dim attestation As String
                ' An empty key falls through to the failure message below, while a non-empty key
                ' leads to the service step.
                attestation = dorveraUtil.GetAttestationKey(UserContext)
                If attestation <> "" Then
                    Try
                        'ゆりかごサービスを有効にする
                        Using sc As New System.ServiceProcess.ServiceController("ePAPDorveraService")
                            If sc.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                                sc.Start()
                            End If
                            ' WaitForStatus throws if the service is not running within 30
                            ' seconds. The inner Catch reports that as a service start error.
                            sc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
                        End Using
                        UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectSuccess")
                        Exit Sub
                    Catch ex As Exception
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_DorveraServiceStartError")
                        Logger.Instance.WriteTrace(LogLevel.Error, "ePAP Dorvera Serviceの開始に失敗しました。")
                        Exit Sub
                    End Try
                End If
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
                Logger.Instance.WriteTrace(LogLevel.Error, "自動連携の接続確認に失敗しました。")
                Exit Sub

            Catch ex As Exception
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            End Try

        Catch ex As Exception
            UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the client-link settings dialog only after three steps succeed: saving the link
    ''' settings, applying a changed kind and passing IsDorveraKomonsakiUnlimited. Each failure
    ''' shows a message and returns without opening the dialog.
    ''' </summary>
    Private Sub uclBaseFunction_F9KeyDown() Handles uclBaseFunction.F9KeyDown
        Try

            Dim rc As Boolean
            rc = True

            '事前チェック

            ' なし、手動、自動チェック
            If Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei Then

                Exit Sub
            End If

            'ゆりかご倶楽部チェック
            If txtRenkeiID.Text = "" Then
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_RenkeiIDInput")
                Exit Sub
            End If
            If txtRenkeiPassword.Text = "" Then
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_RenkeiPassInput")
                Exit Sub
            End If

            Dim saveIF As New FwkDorveraLogicGW
            Dim dorveraUtil As DorveraUtil

            Result.KomonsakiRenkeiID = txtRenkeiID.Text
            Result.KomonsakiRenkeiPassword = txtRenkeiPassword.Text
            If optNoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei
            ElseIf optAutoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.AutoRenkei
            ElseIf optRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.Renkei
            End If

            '顧問先連携設定の更新
            saveIF.SetJimushoRenkeiInfo(UserContext, Result)

            dorveraUtil = New DorveraUtil

            ' 連携区分の変更を行う。 連携区分は更新時にチェックする。
            If prerenkeikbn <> Result.KomonsakiRenkeiKbn Then

                Try
                    dorveraUtil.SetJimushoRenkeiKbn(UserContext, Result.KomonsakiRenkeiKbn)
                    prerenkeikbn = Result.KomonsakiRenkeiKbn
                Catch ex As Exception
                    UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
                    Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                    Exit Sub
                End Try
            End If

            ' ゆりかご倶楽部から無制限接続のチェックを取得する
            Try
                ' A False result checks optNoRenkei, and Renkei_CheckedChanged then sets the kind
                ' to NoRenkei and disables F9. prerenkeikbn still holds the kind applied above, so
                ' the next Closing by an admin sees the difference and applies NoRenkei.
                rc = dorveraUtil.IsDorveraKomonsakiUnlimited(UserContext)
                If rc = False Then
                    UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_DorveraUnlimitedError")
                    optNoRenkei.Checked = True
                    Exit Sub
                End If
            Catch ex As Exception
                UIUtil.ShowMessage(UserContext, "Cmm_Inf_AutoLoginSetting_ConnectFailure")
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                Exit Sub
            End Try

            Dim frmRenkei As New frmCmmKomonsakiRenkeiSettei
            Try

                FormController.Instance.ShowDialog(frmRenkei, Me)

            Finally
                ' Disposed in Finally so the dialog is released even if ShowDialog throws.
                frmRenkei.Dispose()
            End Try

        Catch ex As Exception
            UIUtil.ShowErrorMessage("顧問先連携設定画面を開けませんでした。")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' The handler runs for both the radio being unchecked and the one being checked. Only the
    ''' checked one passes a branch, so Result.KomonsakiRenkeiKbn follows the current choice.
    ''' </summary>
    Private Sub Renkei_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAutoRenkei.CheckedChanged, optRenkei.CheckedChanged, optNoRenkei.CheckedChanged

        Try

            If optNoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.NoRenkei
                btnConnectionCheck.Enabled = False
                uclBaseFunction.F9Enabled = False
                uclBaseFunction.F9KeyText = ""
            ElseIf optAutoRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.AutoRenkei

                Dim localinfo As FwkConst.LocalType
                ' The local type is read again on each change rather than reused from Load.
                localinfo = RegUtil.GetSettingInteger("LocalType", "SystemInfo")

                'ローカルシステムの場合のみ接続確認ボタン有効
                If localinfo = FwkConst.LocalType.アドオンサーバー Or localinfo = FwkConst.LocalType.シングルモード Then
                    btnConnectionCheck.Enabled = True
                Else
                    btnConnectionCheck.Enabled = False
                End If
                uclBaseFunction.F9Enabled = True
                uclBaseFunction.F9KeyText = "顧問先" & vbCrLf & "連携"
            ElseIf optRenkei.Checked Then
                Result.KomonsakiRenkeiKbn = FwkConst.JimushoRenkeiKbn.Renkei
                btnConnectionCheck.Enabled = False
                uclBaseFunction.F9Enabled = True
                uclBaseFunction.F9KeyText = "顧問先" & vbCrLf & "連携"
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("顧問先連携連携区分の変更に失敗しました。")
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
        End Try

    End Sub
    Private Sub optHirobaNotMember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHirobaMember.CheckedChanged, optHirobaNotMember.CheckedChanged
        Try
            ' Client users keep the state Load gave them.
            If AccessController.Instance.IsKomonsakiUser(UserContext, UserContext.User.UserID) = True Then
                Exit Sub
            End If

            If optHirobaMember.Checked = True Then

                'ログインユーザーが所長の場合のみ活性
                If cmmresult.AdminiPermission Then
                    btnMeetingLinkSetting.Enabled = True
                Else
                    btnMeetingLinkSetting.Enabled = False
                End If
                optKmnBoxYes.Enabled = True
                optKmnBoxNo.Enabled = True
            End If

            If optHirobaNotMember.Checked = True Then
                btnMeetingLinkSetting.Enabled = False

                ' Non-members are forced to BOX No and the choice is locked, so Closing then
                ' writes False for the BOX membership.
                optKmnBoxNo.Checked = True
                optKmnBoxYes.Enabled = False
                optKmnBoxNo.Enabled = False
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("会計事務所の広場/集いの選択処理に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
            Logger.Instance.WriteTrace(Framework.Library.LogLevel.Error, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the unsaved Hiroba login from the textboxes to the meeting dialog. Both values must
    ''' be non-blank after Trim.
    ''' </summary>
    Private Sub btnMeetingLinkSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMeetingLinkSetting.Click

        Dim frmSetting As New frmCmmMeetingLinkSetting

        Try

            If txtHirobaUserID.Text.Trim.Length = 0 Then
                UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_DorveraIDInput")
                Exit Sub
            End If

            If txtHirobaPassword.Text.Trim.Length = 0 Then
                UIUtil.ShowMessage(UserContext, "Cmm_Err_AutoLoginSetting_DorveraPasswordInput")
                Exit Sub
            End If

            frmSetting.UserID = txtHirobaUserID.Text
            frmSetting.PassWord = txtHirobaPassword.Text
            FormController.Instance.ShowDialog(frmSetting, Me)

        Catch ex As Exception

            UIUtil.ShowErrorMessage("集い連携設定の起動に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)

        Finally
            frmSetting = Nothing
        End Try

    End Sub

    Private Sub picMeeting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMeeting.Click

        Dim dorveraUtil As New DorveraUtil

        Try

            ' Uses the current Hiroba ID and password from the textboxes, saved or not.
            dorveraUtil.ShowTsudoi(UserContext, UserContext.User.UserID, txtHirobaUserID.Text, txtHirobaPassword.Text)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("集いサイトの起動に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            dorveraUtil = Nothing
        End Try

    End Sub

    Private Sub llbMeeting_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbMeeting.LinkClicked

        Dim dorveraUtil As New DorveraUtil

        Try

            ' Called with empty user and login values, unlike picMeeting_Click.
            dorveraUtil.ShowTsudoi(UserContext, "", "", "")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("集いとはの起動に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            ex = Nothing
        End Try

    End Sub

End Class
