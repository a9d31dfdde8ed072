' Sets up the top menu when it loads and opens the business menus from it. The load handler shows,
' hides, enables or disables the logos, function keys and menu buttons. It goes by whether the
' access controller reports a remote or a cloud setup, and then by the user's group, whether the
' user is an advisory client, and the LocalType registry value. It then runs any pending top-menu
' conversions, or waits for another run to finish, and checks license limits. CheckLisence stores
' the license status, limit list and client deadline in class fields, and the link-label handler
' reads them later. The three menu buttons share one flow: open the client-select dialog, then
' open the next form.
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

Partial Public Class frmCmmTopMenu
    Inherits Framework.UI.MenuBase

#Region "メンバ変数の宣言"

#End Region

#Region "フォームロード処理"
    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    Private Sub frmTopMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '認可制御
        AddHandler Framework.UI.Pap05Main.ShowTopMenu, AddressOf Me.CheckPermission
        '権限をチェック
        Dim isRemote As Boolean = AccessController.Instance.isRemote
        ' Remote setup: the product logos and the speed-check tool are hidden, and F11 becomes an
        ' enabled log-off key with the remote icon loaded from an embedded resource.
        If isRemote Then
            JalnorexPictureBox1.Visible = False
            picEpapCloud1.Visible = False
            picEpapCloudPremium.Visible = False

            Me.uclBaseFunction.F11KeyText = "ログオフ"
            Me.uclBaseFunction.F11Enabled = True
            Me.Icon = New Icon(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.ePapRS.ico"))
            picSpeedChkTool.Visible = False
            picSpeedChkTool.Enabled = False

        ElseIf AccessController.Instance.isCloud Then
            ' Cloud setup: F11 is cleared and disabled, and the speed-check tool is shown and
            ' enabled, unlike the other two branches.
            JalnorexPictureBox1.Visible = False
            JalnorexPictureBox2.Visible = False

            Me.uclBaseFunction.F11KeyText = ""
            Me.uclBaseFunction.F11Enabled = False
            Me.Icon = New Icon(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.ePAPCloud.ico"))
            picSpeedChkTool.Visible = True
            picSpeedChkTool.Enabled = True
            picEpapCloudPremium.Visible = False

            ' Premium contracts swap the standard cloud logo for the premium one, which the lines
            ' above hid by default.
            If AccessController.Instance.getIsPremium Then
                '契約状況：premium版
                picEpapCloud1.Visible = False
                picEpapCloudPremium.Visible = True
            End If

            If Me.UserContext.User.GroupKbn = "1" Then
                'アカウント権限が「経理担当者」の場合
                ' 経理広場lounge小　非表示
                picKaikeiHirobaLoungePage.Visible = False
                ' 経理広場lounge中　非表示
                picKaikeiHirobaPage.Visible = False

                'クラウド版の画面の設定を経理担当者用に変更する(M資料 コントロールの種類:イメージ)
                ' 会計Rトップその他ボタンは表示しない
                Me.picDorveraTopPage.Visible = False

                ' トップメニューの法人/個人ボタンを会計R用に切り替える
                Me.btnHojinShinkoku.Appearance.ImageBackground = My.Resources.K_top_01
                ' Each button gets all three images (normal, disabled, hot-track) so it looks
                ' consistent in every state.
                Me.btnHojinShinkoku.Appearance.ImageBackgroundDisabled = My.Resources.K_top_gr_01
                Me.btnHojinShinkoku.HotTrackAppearance.ImageBackground = My.Resources.K_top_on_01

                Me.btnKojinShinkoku.Appearance.ImageBackground = My.Resources.K_top_02
                Me.btnKojinShinkoku.Appearance.ImageBackgroundDisabled = My.Resources.K_top_gr_02
                Me.btnKojinShinkoku.HotTrackAppearance.ImageBackground = My.Resources.K_top_on_02

            End If


            ' Inside the cloud branch, an advisory-client user loses each of the four menu buttons
            ' whose Use flag is False; this only disables and never re-enables.
            Dim IsKomonsakiUser As Boolean = Me.UserContext.User.IsKomonsakiUser
            If IsKomonsakiUser Then
                If Framework.UI.AccessController.Instance.UseHojinMenu = False Then
                    Me.btnHojinShinkoku.Enabled = False
                End If
                If Framework.UI.AccessController.Instance.UseKojinMenu = False Then
                    Me.btnKojinShinkoku.Enabled = False
                End If
                If Framework.UI.AccessController.Instance.UseNenmatsuMenu = False Then
                    Me.btnNenmatsuchosei.Enabled = False
                End If
                If Framework.UI.AccessController.Instance.UseSozokuMenu = False Then
                    Me.btnSozokuZoyo.Enabled = False
                End If
            End If
        Else
            ' Any setup that is neither remote nor cloud keeps only the first logo, disables F11
            ' and hides the speed-check tool.
            JalnorexPictureBox2.Visible = False
            picEpapCloud1.Visible = False
            picEpapCloudPremium.Visible = False

            Me.uclBaseFunction.F11KeyText = ""
            Me.uclBaseFunction.F11Enabled = False
            Me.Icon = New Icon(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.Ixvorio.ico"))
            picSpeedChkTool.Visible = False
            picSpeedChkTool.Enabled = False
        End If

        ' Runs after every setup branch, so a missing "Szk" permission disables the button in any
        ' mode, even where the branch above left it enabled.
        If Not HasSubSystemPermission("Szk") Then
            Me.btnSozokuZoyo.Enabled = False
        End If

        Me.uclBaseHeader.IsDisplayKomonInfo = False
        ' The top menu belongs to no subsystem, so its version is reset to 0 before any menu form
        ' is opened from here.
        Me.UserContext.SubSystemVersion = 0
        ' 電算コード、顧問先コード、事業年度、決算期、端末コードを非表示にする
        Me.uclBaseHeader.Visible = False
        ' 6.32-決算申告対応 start （支払調書・年末調整メニューの非表示対応対応）
        btnSupplyDisplay()
        ' 6.32-決算申告対応 end   （支払調書・年末調整メニューの非表示対応対応）
        ' 下記コードで設定値に応じてフォームを閉じるモードを変更する
        Me.chkAlwaysReplaceForm2.Checked = Not (Framework.UI.LocalSettings.Instance.AlwaysReplaceForm)

        ' F2 gets a two-line caption; F1, F2 and F11 are not touched in the With block below, so
        ' F11 keeps the state the setup branch gave it.
        Me.uclBaseFunction.F2KeyText = "ｵﾝﾗｲﾝ" & vbCrLf & "ﾏﾆｭｱﾙ"
        With Me.uclBaseFunction
            .F3Enabled = False
            .F4Enabled = False
            .F5Enabled = False
            .F6Enabled = False
            .F7Enabled = False
            .F8Enabled = False
            .F9Enabled = False
            .F10Enabled = False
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
            .SF10Enabled = False
            .SF11Enabled = False
        End With

        Dim LocalTypeStr As String
        ' The registry value is read as a string, and the assignment below converts it implicitly;
        ' a non-numeric value makes that conversion throw an InvalidCastException.
        LocalTypeStr = Framework.Library.RegUtil.GetSettingString("LocalType", "SystemInfo")
        Dim LocalType As Int32 = LocalTypeStr

        'モバイル起動ボタン
        If LocalType = 2 Then
            ' LocalType 2 disables the mobile button.
            btnCmmMobile.Enabled = False
        End If

        'バックアップ起動ボタン
        If LocalType = 0 OrElse LocalType = 4 Then
            ' LocalType 0 or 4 disables the backup button; other values leave it as designed.
            btnBackup.Enabled = False
        End If

        'コンバートフラグ更新処理
        ConvertManagement = Me.ConvertManagementGW.GetConvertManagementInfo(Me.UserContext)
        ' Conversion work happens only when the management table has at least one row; otherwise
        ' load continues straight on.
        If ConvertManagement.Tables("ConvertManagement").Rows.Count > 0 Then
            ' When ChangeConvertFlg returns False, no other run is converting, so this instance
            ' runs the conversions itself; True sends it to the waiting branch.
            If Not Me.ConvertControlGW.ChangeConvertFlg(Me.UserContext) Then
                'コンバート中でなければ、コンバート処理を行う。
                PrgFrm = New JalnorexProgressDialog
                With PrgFrm
                    .Title = "トップメニューコンバート処理中"
                    .TextVisible = True
                    .UseWaitMessage = True
                    .Show()
                End With

                Dim Cnt As Int32
                Dim row As DataRow

                'コンバートを実行する。
                Try
                    ' Rows are processed in table order, one conversion call per row, with the
                    ' progress text updated before each call.
                    For Cnt = 0 To ConvertManagement.Tables("ConvertManagement").Rows.Count - 1

                        row = ConvertManagement.Tables("ConvertManagement").Rows(Cnt)

                        PrgFrm.Message = vbNewLine & NullReplace.NStr(row.Item("ConvertName")) & "コンバート中．．．" & vbNewLine & "しばらくお待ちください。"

                        ' Each call receives the row's conversion ID, DLL name, logic class,
                        ' method, subsystem ID and version; NullReplace turns DB nulls into usable
                        ' values.
                        Result = Me.ConvertControlGW.SetConvertControl(Me.UserContext, NullReplace.NInt(row.Item("ConvertID")), NullReplace.NStr(row.Item("ConvertDllName")), _
                                                                       NullReplace.NStr(row.Item("ConvertLogicClassName")), NullReplace.NStr(row.Item("ConvertMethodName")), _
                                                                       NullReplace.NStr(row.Item("SubSystemID")), NullReplace.NInt(row.Item("SubSystemVersion")))

                    Next
                Finally
                    ' In Finally, so the dialog closes and the flag is reset even if a conversion
                    ' throws; without this, later instances would wait forever.
                    CloseProgress()
                    'コンバートフラグを0に戻す
                    Me.ConvertControlGW.SetConvertFlg(Me.UserContext)
                End Try
            Else
                ' Another run holds the conversion flag, so this instance shows a waiting dialog
                ' instead of converting.
                PrgFrm = New JalnorexProgressDialog
                With PrgFrm
                    .Title = "トップメニューコンバート処理終了待機中"
                    .TextVisible = True
                    .UseWaitMessage = True
                    .Message = "コンバート処理中、お待ちください。"
                    .Show()
                    .Value = 0
                End With
                Dim flg As Boolean = False
                'コンバートが終了するまで処理を停止する
                While flg = False
                    ' Polls once per second on the UI thread until the flag reads False; the form
                    ' stays in its load handler the whole time.
                    If Not NullReplace.NBool(Me.ConvertControlGW.GetConvertFlg(Me.UserContext)) Then
                        flg = True
                        CloseProgress()
                    Else
                        Threading.Thread.Sleep(1000)
                    End If
                End While
            End If
        End If

        ' The e-Tax check runs for non-cloud setups, or for cloud non-client users in group "0";
        ' every other cloud user reaches the Else and has the button disabled.
        If AccessController.Instance.isCloud = False OrElse (AccessController.Instance.isCloud = True AndAlso AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False AndAlso Me.UserContext.User.GroupKbn = "0") Then
            ' The button is disabled only when none of Kkt, Hts, Nen or Szk is installed and
            ' isZaimu is not 1, 2 or 8; an installed Gsk then re-enables it. For example, with
            ' only Gsk installed and isZaimu 3, the button is disabled and then enabled again.
            If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                '税務署e-Tax対象システム確認ボタン
                If AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Kkt") Or _
                   AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Hts") Or _
                   AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Nen") Or _
                   AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Szk") Then
                ElseIf AccessController.Instance.isZaimu(Me.UserContext) <> 1 AndAlso _
                       AccessController.Instance.isZaimu(Me.UserContext) <> 2 AndAlso _
                       AccessController.Instance.isZaimu(Me.UserContext) <> 8 Then
                    Me.btnDssEtaxMenu.Enabled = False
                End If
                If AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Gsk") Then
                    Me.btnDssEtaxMenu.Enabled = True
                End If
            End If
        Else
            Me.btnDssEtaxMenu.Enabled = False
        End If


        ' Advisory-client users lose access to the lounge pages in every setup.
        If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
            '' 顧問先ユーザーの場合、経理広場のボタンを非活性にする
            picKaikeiHirobaPage.Enabled = False
            picKaikeiHirobaLoungePage.Enabled = False
            ' Remote client users also lose the top-page, order and search buttons.
            If AccessController.Instance.isRemote Then
                picDorveraTopPage.Enabled = False
                '支払い/注文ボタン非活性
                btnSupplyOrder.Enabled = False
                '郵便番号/住所/法人番号検索ボタン非活性
                btnSearch.Enabled = False
            End If
            ' Cloud client users in group "0" have these pages hidden as well as disabled.
            If AccessController.Instance.isCloud AndAlso Me.UserContext.User.GroupKbn = "0" Then
                'クラウド顧問先画面でのみ、ボタンの表示・非表示
                picKaikeiHirobaPage.Visible = False
                picKaikeiHirobaLoungePage.Visible = False
                picDorveraTopPage.Visible = False

            End If
        End If

        ' ChkbtnMyNumKanri decides this button's state, so its result overrides whatever the
        ' designer set.
        Me.btnCmmMyNumberKanri.Enabled = ChkbtnMyNumKanri()

        Dim legalPerson As New Framework.UI.ServiceGateway.FwkMyNumberUtilLogicGW()
        ' The download is requested only when an authority ID has been entered, LocalType is not 3
        ' and the user is not an advisory client.
        If legalPerson.IsInputAuthiID(MyBase.UserContext) Then
            If LocalType = 3 OrElse Me.UserContext.User.IsKomonsakiUser Then
            Else
                'マイナンバー保管庫のダウンロード処理を行う
                Me.MyNumberHokankoDownloadRequest()
            End If
        End If

        ' Client users never run CheckLisence, so the license fields read by the link handler keep
        ' their defaults for them.
        If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
            Me.lblSubsystemLimit.Visible = False
        Else
            '' ライセンスの契約期限を確認する
            CheckLisence()
        End If
        'DSS対応追記

        ''コンバートフラグ更新処理
        CommonUIUtil.CheckDssDBConvert(Me.UserContext)
    End Sub
#End Region

#Region "顧問先ライセンスの契約期限を確認する"
    ''' <summary>
    ''' 顧問先ライセンスの契約期限を確認する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckLisence()
        '' 制約情報出力
        Dim komonsakiJyoho As Boolean = False

        Dim LisenceData As New SubSystemLisenceLimitData
        Dim KomonsakiLicenseData As New KomonsakiLicenseLimitData

        ' Subsystem licenses and the advisory-client license are checked separately; each returns
        ' its own status.
        LisenceData = AccessController.Instance.CheckSubsystemLisenceLimit(UserContext)

        KomonsakiLicenseData = AccessController.Instance.CheckKomonsakiLisenceLimit(UserContext)


        ' These fields are kept for lblSubsystemLimit_LinkClicked, which reads them when the label
        ' is clicked later.
        lisenceLimitData = LisenceData.LimitDateList
        lisenceStatus = LisenceData.Status
        komonsakistatus = KomonsakiLicenseData.Status

        komonsakiKigen = KomonsakiLicenseData.ToKigen

        ' Hidden first, so any status other than 2 or 3 from both sources leaves the label hidden.
        lblSubsystemLimit.Visible = False

        ' Status 2 (deadline near) is tested before 3 (expired), so a subsystem status of 3 with a
        ' client status of 2 still shows the near-deadline text.
        If LisenceData.Status = 2 Or KomonsakiLicenseData.Status = 2 Then
            lblSubsystemLimit.Width = 555
            lblSubsystemLimit.Height = 20
            lblSubsystemLimit.Text = "重要：システムの契約期限が近づいています。　クリックすると詳しい情報を確認できます。"
            lblSubsystemLimit.Visible = True
        ElseIf LisenceData.Status = 3 Or KomonsakiLicenseData.Status = 3 Then
            ' The label is narrower here because the expired text is shorter.
            lblSubsystemLimit.Width = 527
            lblSubsystemLimit.Height = 20
            lblSubsystemLimit.Text = "重要：システムの契約期限が過ぎました。　クリックすると詳しい情報を確認できます。"
            lblSubsystemLimit.Visible = True
        End If

    End Sub
#End Region

#Region "ライセンス期限"
    ''' <summary>
    ''' ライセンス期限
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblSubsystemLimit_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblSubsystemLimit.LinkClicked
        ' Both notices can appear one after the other: first the subsystem-limit dialog, then the
        ' client-license message.
        If lisenceStatus = 2 Or lisenceStatus = 3 Then
            Dim frm As New frmCmmLisenceLimit
            '' 子画面に制約情報を渡す
            frm.LisenceLimit = lisenceLimitData
            frm.Status = lisenceStatus
            Try
                ' The form is disposed in Finally, so it is released even if the dialog throws.
                FormController.Instance.ShowDialog(frm, Me, Nothing)
            Finally
                frm.Dispose()
            End Try
        End If

        If komonsakistatus = 2 Or komonsakistatus = 3 Then

            Dim MsgStt As String = ""

            ' Only 2 and 3 reach this point because of the If above, so MsgStt is always filled.
            Select Case komonsakistatus
                Case 2
                    ' The deadline is shown as year, month and day, with the date format built
                    ' from Japanese unit characters.
                    MsgStt = "顧問先ライセンスの契約期限が近づいています。" & vbCrLf &
                             "ご利用を継続される場合は、顧問先ライセンスの更新が必要です。" & vbCrLf &
                             "担当の当社営業所までご連絡ください。" & vbCrLf & vbCrLf & vbCrLf &
                             "【期限：" + Format(komonsakiKigen, "yyyy年MM月dd日") + "】"
                Case 3
                    MsgStt = "顧問先ライセンスの契約期限が過ぎました。" & vbCrLf &
                             "ご利用を継続される場合は、顧問先ライセンスの更新が必要です。" & vbCrLf &
                             "担当の当社営業所までご連絡ください。" & vbCrLf &
                             "※この通知は、期限後1ヶ月経過まで表示します。" & vbCrLf & vbCrLf &
                             "【期限切れ：" + Format(komonsakiKigen, "yyyy年MM月dd日") + "】"
            End Select

            ' Passes a title, the message, an OK button and a warning icon; the final False is a
            ' framework flag whose meaning is not shown here.
            Dim msgboxform As New Framework.UI.frmFwkMessageInfo("ライセンスの有効期限を確認してください",
                                                                 MsgStt,
                                                                 MessageBoxButtons.OK,
                                                                 MessageBoxIcon.Exclamation,
                                                                 False)
            ' Disposed right after the modal dialog closes; this pair is not wrapped in Try.
            msgboxform.ShowDialog(Me)
            msgboxform.Dispose()
        End If
    End Sub
#End Region

#Region "申告メニューへの遷移処理"
    ''' <summary>
    ''' 申告メニューへの遷移処理
    ''' </summary>
    Private Sub btnHojinShinkoku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHojinShinkoku.Click
        Dim ret As System.Windows.Forms.DialogResult

        ' The user context is reset before the selection dialog, so the client and fiscal year
        ' picked there start from a fresh context.
        InitUserContext()

        Dim frm As New frmCmmKomonsakiSelect(Me)

        ' "H" makes the selection dialog list clients for the corporate business; the two sibling
        ' handlers pass "K" and "N".
        frm.BusinessKbn = "H"
        frm.MultiSelect = False
        frm.NendoEnabled = True

        Try
            ' Shown through FormController with this form as owner; only Cancel stops the
            ' navigation.
            ret = Framework.UI.FormController.Instance.ShowDialog(frm, Me, Nothing)

            If ret = Windows.Forms.DialogResult.Cancel Then
                ' Exit Sub still runs the Finally block, so the dialog is disposed on cancel too.
                Exit Sub
            End If
            ' NextFormOpen opens the form registered on the button's FormID; False means it could
            ' not be opened, and the user sees a message.
            Dim bln As Boolean = MyBase.NextFormOpen(btnHojinShinkoku.FormID, Nothing)

            If bln = False Then
                UIUtil.ShowErrorMessage("法人申告メニューを開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            ' Invalid-operation and missing-file errors are reported in a message box; any other
            ' exception is wrapped and rethrown at the Catch below.
            UIUtil.ShowErrorMessage("法人申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As IO.FileNotFoundException
            UIUtil.ShowErrorMessage("法人申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("法人申告メニューを開けません。", ex)
        Finally
            ' Disposed on every path: cancel, success, handled error or rethrow.
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub
#End Region

#Region "個人申告メニューへの遷移処理"
    ''' <summary>
    ''' 個人申告メニューへの遷移処理
    ''' </summary>
    Private Sub btnKojinShinkoku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKojinShinkoku.Click
        Dim ret As System.Windows.Forms.DialogResult

        InitUserContext()

        Dim frm As New frmCmmKomonsakiSelect(Me)

        ' "K" selects the personal business in the selection dialog.
        frm.BusinessKbn = "K"
        frm.MultiSelect = False
        frm.NendoEnabled = True              ' 6.32-決算申告対応 add （支払調書・年末調整メニューの非表示対応対応）

        Try
            ret = Framework.UI.FormController.Instance.ShowDialog(frm, Me, Nothing)

            If ret = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' As with the corporate button, a False result shows an error message instead of
            ' throwing.
            Dim bln As Boolean = MyBase.NextFormOpen(btnKojinShinkoku.FormID, Nothing)

            If bln = False Then
                UIUtil.ShowErrorMessage("個人申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            ' This handler shows the full exception text in a plain box before the standard error
            ' message; the other two handlers show only the message.
            MsgBox(ex.ToString)
            UIUtil.ShowErrorMessage("個人申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As IO.FileNotFoundException
            MsgBox(ex.ToString)
            UIUtil.ShowErrorMessage("個人申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("個人申告メニュー画面を開けません。", ex)
        Finally
            ' The dialog is disposed on every path.
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub
#End Region

#Region "支払調書・年末調整メニューへの遷移処理"
    ''' <summary>
    ''' 支払調書・年末調整メニューへの遷移処理
    ''' </summary>
    Private Sub btnNenmatsuchosei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNenmatsuchosei.Click
        Dim ret As System.Windows.Forms.DialogResult

        InitUserContext()

        Dim frm As New frmCmmKomonsakiSelect(Me)

        ' "N" selects the payment-record and year-end adjustment business in the selection dialog.
        frm.BusinessKbn = "N"
        frm.MultiSelect = False
        frm.NendoEnabled = True                   ' 6.32-決算申告対応 add

        Try
            ret = Framework.UI.FormController.Instance.ShowDialog(frm, Me, Nothing)

            If ret = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' NextFormOpen uses this button's FormID; a False result shows the error message.
            Dim bln As Boolean = MyBase.NextFormOpen(btnNenmatsuchosei.FormID, Nothing)

            If bln = False Then
                UIUtil.ShowErrorMessage("支払調書・年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            ' Handled the same way as in the corporate handler: the two known exception types are
            ' shown as messages, and others are wrapped and rethrown.
            UIUtil.ShowErrorMessage("支払調書・年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As IO.FileNotFoundException
            UIUtil.ShowErrorMessage("支払調書・年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("支払調書・年末調整メニュー画面を開けません。", ex)
        Finally
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub
#End Region


End Class
