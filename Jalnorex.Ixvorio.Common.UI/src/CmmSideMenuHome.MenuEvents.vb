' Drives a side menu of category buttons, each paired with a content panel, and the content
' buttons inside those panels. On load, buttons are hidden or disabled according to the user and
' the system mode. A category click shows the matching panel, marks its button as pressed and
' records the category in the first row of SideMenuInfoData. A content click packs site, entry
' mode and last-page keys into a CmmSideMenuEventArgs and raises OnPageChange. ShowLastPage
' replays the stored category and content by clicking them, with lastPageFlag set so the replay
' leaves the stored row alone.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Report.Engine
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class CmmSideMenuHome
    Inherits CmmSideMenuPageBase

#Region " サイドメニュー制御 "

    '画面起動時処理
    Private Sub CmmSideMenuHome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stops here in the designer so the access checks below run only at run time.
        If (Me.DesignMode = True) Then
            Exit Sub
        End If

        Try

            ' All seven panels fill the same area and overlap; which one is seen depends only on
            ' ChangePanelVisible hiding the others.
            pnlHiroba.Dock = DockStyle.Fill
            pnlYuri.Dock = DockStyle.Fill
            pnlTsudoi.Dock = DockStyle.Fill
            pnlLink.Dock = DockStyle.Fill
            pnlePap.Dock = DockStyle.Fill
            pnlLounge.Dock = DockStyle.Fill
            pnlLoungeSearch.Dock = DockStyle.Fill
            ' Order matters: this branch disables the lounge, but the cloud checks below can
            ' enable it again for a client login or a GroupKbn "1" user, so later checks override
            ' earlier ones.
            If (AccessController.Instance.IsKomonsakiSystem(Me.UserContext)) Then
                '顧問先システムの場合
                Me.btnHiroba.Visible = False
                Me.btnYuri.Visible = False
                Me.btnLounge.Enabled = False
            End If

            ' In cloud mode up to three independent checks can hit the same user, and each only
            ' hides or disables buttons apart from the lounge; outside cloud mode only the two
            ' e-PAP licence buttons are hidden.
            If (AccessController.Instance.isCloud()) Then
                ' A login group that differs from the working group is treated as a client login.
                If (Not Me.UserContext.GroupID = Me.UserContext.LoginGroupID) Then
                    '顧問先の場合
                    'Eパップメニューは顧問先ログインでは利用できない
                    Me.btnePapTsuikaLicence.Visible = False
                    Me.btnePapRiyoLicence.Visible = False
                    'ユーザーラウンジは参照可能
                    Me.btnLounge.Enabled = True
                    'テクニカルグループのニュースも見れない
                    Me.btnLoungeTecNews.Visible = False
                    '顧問先の場合テクニカルグループの河原も見れない
                    Me.btnLoungeTecKawara.Visible = False
                End If

                ' GroupKbn is compared as a string; "1" hides the same lounge news buttons as the
                ' client case, so a user matching both ends in the same state.
                If (Me.UserContext.User.GroupKbn = "1") Then
                    '企業提携ユーザは、会計事務所の広場が利用できない
                    Me.btnHiroba.Visible = False
                    '会計事務所・金融機関が見れない
                    Me.btnYuri.Visible = False
                    'JalnorexPAPリンク集にも行けない
                    Me.btnLink.Visible = False
                    '顧問先ボックスも行けない
                    Me.btnTsudoiKomonsakiBox.Enabled = False
                    'ユーザーラウンジは参照可能
                    Me.btnLounge.Enabled = True
                    'テクニカルグループのニュースも見れない
                    Me.btnLoungeTecNews.Visible = False
                    '顧問先の場合テクニカルグループの河原も見れない
                    Me.btnLoungeTecKawara.Visible = False
                End If

                ' Checked per user ID rather than per group, so it can apply even when the login
                ' and working groups match.
                If (AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID)) Then
                    '顧問先ユーザはゆりかご倶楽部が利用できない
                    Me.btnYuri.Visible = False
                    'JalnorexPAPリンク集にも行けない
                    Me.btnLink.Visible = False
                End If
            Else
                'ASPモードでは、Eパップメニューは利用できない
                Me.btnePapTsuikaLicence.Visible = False
                Me.btnePapRiyoLicence.Visible = False

            End If

        Catch ex As Exception
            ' A failure partway leaves the buttons handled so far in their new state and the rest
            ' at their designer defaults.
            UIUtil.ShowErrorMessage("サイドメニュー画面起動時にエラーが発生しました。", ex)
        End Try
    End Sub

    '大分類ボタンクリック時処理
    Private Sub btnCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTsudoi.Click, btnLounge.Click, btnHiroba.Click, btnYuri.Click, btnLink.Click, btnePap.Click, btnLoungeSearch.Click


        Try

            ' Every handled control must be a JalnorexButton; another type makes this cast throw
            ' and the error message is shown.
            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)

            ' The chosen category is written to the first row so ShowLastPage can restore it;
            ' during that replay lastPageFlag is True and the row is left as is. Clearing the
            ' content names means a new category starts with no content remembered. The table must
            ' hold a row, since an empty table throws here and the error message is shown.
            If lastPageFlag = False AndAlso SideMenuInfoData IsNot Nothing Then
                Dim SideMenuInfo As CmmSideMenuInfoData.M_CmmSideMenuInfoRow
                SideMenuInfo = SideMenuInfoData.M_CmmSideMenuInfo(0)
                SideMenuInfo.CategoryName = clickBtn.Name
                SideMenuInfo.NContentsName = DBNull.Value
                SideMenuInfo.NSubContentsName = DBNull.Value
                SideMenuInfo = Nothing
            End If

            lblTitle.Text = clickBtn.Text

            'ボタンに対応するパネル(btnHiroba = pnlHiroba)を対象のパネルとする
            Dim targetPanelName As String = clickBtn.Name.Replace("btn", "pnl")
            ' Replace swaps every "btn" in the name, e.g. btnLoungeSearch gives pnlLoungeSearch;
            ' ContainsKey looks only at direct children of this control, so a name with no such
            ' panel leaves the current panel showing.
            If (Me.Controls.ContainsKey(targetPanelName) = True) Then
                Me.ChangePanelVisible(CType(Me.Controls(targetPanelName), JalnorexPanel))
            End If

            ' The tags hold each button's normal images while it shows its pressed image; a button
            ' with both tags set is already the selected one, so clicking it again skips the swap.
            If IsNothing(clickBtn.Appearance.Tag) OrElse IsNothing(clickBtn.HotTrackAppearance.Tag) Then
                Dim c As JalnorexButton
                ' Every button in pnlLeft holding a stashed image gets it back, so only one
                ' category looks pressed at a time.
                For Each pnl As System.Windows.Forms.Control In pnlLeft.Controls
                    If TypeOf pnl Is JalnorexButton Then
                        c = CType(pnl, JalnorexButton)
                        If TypeOf c.Appearance.Tag Is System.Drawing.Image Then
                            c.Appearance.ImageBackground = CType(c.Appearance.Tag, System.Drawing.Image)
                            c.Appearance.Tag = Nothing
                        End If
                        If TypeOf c.HotTrackAppearance.Tag Is System.Drawing.Image Then
                            c.HotTrackAppearance.ImageBackground = CType(c.HotTrackAppearance.Tag, System.Drawing.Image)
                            c.HotTrackAppearance.Tag = Nothing
                        End If
                        c = Nothing
                    End If
                Next

                ' The normal images are saved into the tags before being replaced, otherwise they
                ' would be lost and the restore loop above would have nothing to put back. Normal
                ' and hover states both take the pressed image, so hovering does not make the
                ' selection look unselected.
                With clickBtn
                    .Appearance.Tag = .Appearance.ImageBackground
                    .HotTrackAppearance.Tag = .HotTrackAppearance.ImageBackground

                    .Appearance.ImageBackground = .PressedAppearance.ImageBackground
                    .HotTrackAppearance.ImageBackground = .PressedAppearance.ImageBackground
                End With
            End If

            ' OnCategoryChange is raised after the panel and images are updated, so listeners see
            ' the new state together with the clicked button.
            Dim myEventArgs As New CmmSideMenuEventArgs
            myEventArgs.ClickButton = clickBtn
            Me.OnCategoryChange(Me, myEventArgs)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("カテゴリボタン押下時にエラーが発生しました。", ex)
        End Try

    End Sub

#Region " 会計事務所の広場 "

    '会計事務所の広場(広場、ゆりかご、集い、リンク集)の各コンテンツボタン押下時処理
    Private Sub btnHirobaContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHirobaJohoTokkyubin.Click, btnHirobaTopPage.Click, btnHirobaZeimuDB.Click, btnHirobaSchedule.Click, btnHirobaZaiseki.Click, btnHirobaKeieiKakushin.Click

        ' Item keys are the button name with "btnHiroba" removed, e.g. btnHirobaSchedule gives
        ' "Schedule" under "HirobaSideMenu".
        Try

            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)
            '税務労務データベースボタンかチェック
            Dim IsHirobaZeimuRoumuDatabase As Boolean = False
            Dim ContextuMenuShurui As CmmSideMenuEnum.ContextMenuShurui = CmmSideMenuEnum.ContextMenuShurui.None
            'TOPページ
            Dim isEntryOnly As Boolean = True
            '最終ページ記憶用カテゴリー
            Dim urlInfoCategory As String = "HirobaSideMenu"
            '最終ページ記憶用アイテム
            Dim urlInfoItem As String = clickBtn.Name.Replace(btnHiroba.Name, String.Empty)

            ' Only the top page and the tax database open with isEntryOnly False; the database
            ' also asks for its context menu and clears both keys, so it is not kept as a last
            ' page.
            If clickBtn.Equals(btnHirobaTopPage) Then
                isEntryOnly = False
            ElseIf clickBtn.Equals(btnHirobaZeimuDB) Then
                IsHirobaZeimuRoumuDatabase = True
                ContextuMenuShurui = CmmSideMenuEnum.ContextMenuShurui.HirobaZeimuRoumuDB
                isEntryOnly = False
                urlInfoCategory = String.Empty
                urlInfoItem = String.Empty
            End If

            Me.OnPageChange(IsHirobaZeimuRoumuDatabase, ContextuMenuShurui, DorveraUtil.siteShuruiEnum.Hiroba, isEntryOnly, urlInfoCategory, urlInfoItem, clickBtn)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("会計事務所の広場のコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try

    End Sub

#End Region

#Region " ゆりかご倶楽部 "

    'ゆりかご倶楽部(広場、ゆりかご、集い、リンク集)の各コンテンツボタン押下時処理
    Private Sub btnDorveraContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYuriKodaichi.Click, btnYuriTopPage.Click, btnYuriZeimuDB.Click, btnYuriKakuzuke.Click, btnYuriJimushoNippo.Click, btnYuriTodokede.Click

        Try

            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)

            'TOPページ
            Dim isEntryOnly As Boolean = Not clickBtn.Equals(btnYuriTopPage)
            '最終ページ記憶用アイテム
            Dim urlInfoItem As String = clickBtn.Name.Replace(btnYuri.Name, String.Empty)

            Me.OnPageChange(False, CmmSideMenuEnum.ContextMenuShurui.None, DorveraUtil.siteShuruiEnum.Yuri, isEntryOnly, "DorveraSideMenu", urlInfoItem, clickBtn)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ゆりかご倶楽部のコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try

    End Sub

#End Region

#Region " 集い "

    '集い(広場、ゆりかご、集い、リンク集)の各コンテンツボタン押下時処理
    Private Sub btnTsudoiContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTsudoiTopPage.Click, btnTsudoiCloudKyuyo.Click, btnTsudoiKomonsakiBox.Click, btnTsudoiJohoTokkyubin.Click, btnTsudoiZaiseki.Click, btnTsudoiSchedule.Click, btnTsudoiFreeTools.Click

        Try
            ' Works like the Hiroba handler with "btnTsudoi" stripped, e.g. btnTsudoiZaiseki gives
            ' "Zaiseki" under "TsudoiSideMenu", and only the top page opens with isEntryOnly
            ' False.
            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)
            'フリーツールかチェック
            Dim IsFreeTools As Boolean = False
            Dim ContextuMenuShurui As CmmSideMenuEnum.ContextMenuShurui = CmmSideMenuEnum.ContextMenuShurui.None

            'TOPページかチェック
            Dim isEntryOnly As Boolean = Not clickBtn.Equals(btnTsudoiTopPage)

            '最終ページ記憶用カテゴリー
            Dim urlInfoCategory As String = "TsudoiSideMenu"
            'フリーツールの場合は対象外
            '最終ページ記憶用アイテム
            Dim urlInfoItem As String = clickBtn.Name.Replace(btnTsudoi.Name, String.Empty)

            ' Free tools open a context menu and clear both keys, so they are not kept as a last
            ' page; isEntryOnly is set to True though any button other than the top page already
            ' has it.
            If clickBtn.Equals(btnTsudoiFreeTools) Then
                IsFreeTools = True
                ContextuMenuShurui = CmmSideMenuEnum.ContextMenuShurui.TsudoiFreeTools
                isEntryOnly = True
                urlInfoCategory = String.Empty
                urlInfoItem = String.Empty
            End If

            Me.OnPageChange(IsFreeTools, ContextuMenuShurui, DorveraUtil.siteShuruiEnum.Tsudoi, isEntryOnly, urlInfoCategory, urlInfoItem, clickBtn)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("集いのコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try

    End Sub

    '集いの利用者情報CSVエディタボタン押下時処理
    Private Sub btnTsudoiRiyoshaCSV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTsudoiRiyoshaCSVEditor.Click
        ' Starts the external editor from a registry install path only when a login setting
        ' exists; every other outcome falls back to btnTsudoiContents_Click.
        Try
            'ログイン設定情報を取得する。
            Dim hirobaLogic As New FwkHirobaLogicGW()
            ' A blank or whitespace-only HirobaUserID counts as no login setting.
            Dim hirobaData As HirobaLoginData = hirobaLogic.GetLoginSetting(Me.UserContext, Me.UserContext.User.UserID)
            'ログイン設定情報が登録されている場合
            If Not Trim(hirobaData.HirobaUserID).Equals(String.Empty) Then
                '会社設定情報の取得
                Dim BaseInstallPosition As String = RegUtil.GetGeneralSettingString("HKEY_LOCAL_MACHINE\SOFTWARE\JalnorexHiroba\JalnorexEmployeeEditor", "InstallPosition")

                '会社設定情報が取得できた場合
                If Not BaseInstallPosition Is Nothing Then
                    'CSVエディタの存在チェック
                    If System.IO.File.Exists(IO.Path.Combine(BaseInstallPosition, "JalnorexEmployeeEditor.exe")) Then
                        '存在する場合、CSVエディタ画面を呼び出す。
                        'ファイルを実行する。
                        System.Diagnostics.Process.Start(IO.Path.Combine(BaseInstallPosition, "JalnorexEmployeeEditor.exe"))
                        ' Exit Sub keeps control from reaching the shared fallback at the end, so
                        ' starting the editor and a fallback never both happen.
                        Exit Sub
                    Else
                        '存在しない場合、集い サイドメニューのTopページを呼び出す。
                        Me.btnTsudoiContents_Click(sender, e)
                        ' Each fallback passes this handler's own sender, so
                        ' btnTsudoiContents_Click sees btnTsudoiRiyoshaCSVEditor: not the top
                        ' page, so isEntryOnly is True and the item key is "RiyoshaCSVEditor".
                        Exit Sub
                    End If
                Else
                    '会社設定情報が取得できない場合、
                    '集い サイドメニューのTopページを呼び出す。
                    Me.btnTsudoiContents_Click(sender, e)
                    Exit Sub
                End If
            End If
            'ログイン設定情報が登録されていない場合、
            '集い サイドメニューのTopページを呼び出す。
            Me.btnTsudoiContents_Click(sender, e)
        Catch ex As Exception
            ' Covers failures in the login lookup, the registry read, the file check and the
            ' process start; the text also shows ex.Message.
            UIUtil.ShowErrorMessage("利用者情報ＣＳＶエディタの情報取得中にエラーが発生しました。" & _
                            ControlChars.NewLine & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " リンク集 "

    'リンク集(広場、ゆりかご、集い、リンク集)の各コンテンツボタン押下時処理
    Private Sub btnLinkContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLinkPlaza.Click

        Try

            ' The link list has one fixed item, "Plaza", under "DorveraSideMenu".
            Me.OnPageChange(False, CmmSideMenuEnum.ContextMenuShurui.None, DorveraUtil.siteShuruiEnum.Link, False, "DorveraSideMenu", "Plaza", CType(sender, JalnorexButton))

        Catch ex As Exception
            UIUtil.ShowErrorMessage("リンク集のコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try

    End Sub

#End Region

#Region " Eパップメニュー "
    Private Sub btnePapSystemSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnePapSystemSettei.Click
        ' The copy is taken before switching to the "Cmm" subsystem so Finally can put the
        ' caller's context back, whether the form opened, could not open, or threw.
        Dim currentUserInfoBuff As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Try
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0
            ' OpenePAPForm runs while UserContext holds SubSystemID "Cmm" and version 0; on False
            ' a message is shown, and Exit Sub still passes through Finally.
            If (SideMenuController.OpenePAPForm("frmCmmSystemSetteiMenu") = False) Then
                UIUtil.ShowErrorMessage("システム設定メニューを開くことができません。")
                Exit Sub
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("e-PAPのコンテンツボタン押下時にエラーが発生しました。", ex)
        Finally
            Me.UserContext = currentUserInfoBuff
        End Try
    End Sub

    Private Sub btnePapKeieiJikoShindanCRD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnePapKeieiJikoShindanCRD.Click
        Try
            ' Fixed item "KeieiJikoShindanCRD" under "EtcSideMenu", opened with isEntryOnly False.
            Me.OnPageChange(False, CmmSideMenuEnum.ContextMenuShurui.None, DorveraUtil.siteShuruiEnum.KeieiJikoShindanCRD, False, "EtcSideMenu", "KeieiJikoShindanCRD", CType(sender, JalnorexButton))

        Catch ex As Exception
            UIUtil.ShowErrorMessage("e-PAPのコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for both licence buttons; the key pairs the button with GroupKbn, where "0"
    ''' picks the Jimusho page and any other value picks the Kigyo page, e.g. the Riyo button with
    ''' GroupKbn "1" gives "RiyoLicenceKigyo". Both open the ePapLicence site under "TsudoiSideMenu"
    ''' with isEntryOnly True.
    ''' </summary>
    Private Sub btnePapTsuikaLicence_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnePapRiyoLicence.Click, btnePapTsuikaLicence.Click
        Try
            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)
            Dim urlInfoItem As String
            If clickBtn.Name = btnePapTsuikaLicence.Name Then
                If UserContext.User.GroupKbn = "0" Then
                    urlInfoItem = "TsuikaLicenceJimusho"
                Else
                    urlInfoItem = "TsuikaLicenceKigyo"
                End If
            Else
                If UserContext.User.GroupKbn = "0" Then
                    urlInfoItem = "RiyoLicenceJimusho"
                Else
                    urlInfoItem = "RiyoLicenceKigyo"
                End If
            End If
            Me.OnPageChange(False, CmmSideMenuEnum.ContextMenuShurui.None, DorveraUtil.siteShuruiEnum.ePapLicence, True, "TsudoiSideMenu", urlInfoItem, CType(sender, JalnorexButton))

        Catch ex As Exception
            UIUtil.ShowErrorMessage("e-PAPのコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try
    End Sub

#End Region

#Region "ユーザーラウンジ"

    Private Sub btnLounge_Click(sender As Object, e As EventArgs) Handles btnLoungeOnePoint.Click, btnLoungeTecNews.Click, btnLoungeTecKawara.Click, _
                                                                        btnLoungeVideo.Click, btnLoungeLecture.Click, btnLoungeFAQ.Click, btnLoungeTopPage.Click
        Try
            ' Every lounge button, the top page included, opens the Hiroba site with isEntryOnly
            ' False under "HirobaSideMenu"; the item key is cut from the button name by MidB from
            ' position 4.
            Dim clickBtn As JalnorexButton = CType(sender, JalnorexButton)
            '最終ページ記憶用カテゴリー
            Dim urlInfoCategory As String = "HirobaSideMenu"
            '最終ページ記憶用アイテム
            Dim urlInfoItem As String = Framework.Library.Strings.MidB(clickBtn.Name, 4, 0)

            Me.OnPageChange(False, CmmSideMenuEnum.ContextMenuShurui.None, DorveraUtil.siteShuruiEnum.Hiroba, False, urlInfoCategory, urlInfoItem, clickBtn)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ユーザーラウンジのコンテンツボタン押下時にエラーが発生しました。", ex)
        End Try
    End Sub

#End Region

#Region " Privateメソッド群 "

    ''' <summary>
    ''' パネルの表示を切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangePanelVisible(ByVal contentsPanel As JalnorexPanel)

        ' All panels are hidden first so that only the target is visible when the Select Case
        ' below runs.
        pnlHiroba.Visible = False
        pnlYuri.Visible = False
        pnlTsudoi.Visible = False
        pnlLink.Visible = False
        pnlePap.Visible = False
        pnlLounge.Visible = False
        pnlLoungeSearch.Visible = False

        contentsPanel.Visible = True
        ' flmContents is pointed at the shown panel as its container.
        flmContents.ContainerControl = contentsPanel

        ' Select Case True runs the first Case whose expression is True, which is the branch for
        ' the panel just shown; any other panel falls to Case Else.
        Select Case True '一応何か条件を設定しなくてはならなかったので、騙し的にTrue
            Case pnlHiroba.Visible
                ' Each BringToFront moves a button to the front of the z-order, so the last call
                ' ends frontmost, e.g. btnHirobaTopPage here; changing the order changes how these
                ' buttons stack.
                Me.btnHirobaKeieiKakushin.BringToFront()
                Me.btnHirobaZeimuDB.BringToFront()
                Me.btnHirobaJohoTokkyubin.BringToFront()
                Me.btnHirobaZaiseki.BringToFront()
                Me.btnHirobaSchedule.BringToFront()
                Me.btnHirobaTopPage.BringToFront()
            Case pnlYuri.Visible
                Me.btnYuriKodaichi.BringToFront()
                Me.btnYuriKakuzuke.BringToFront()
                Me.btnYuriZeimuDB.BringToFront()
                Me.btnYuriJimushoNippo.BringToFront()
                Me.btnYuriTodokede.BringToFront()
                Me.btnYuriTopPage.BringToFront()
            Case pnlTsudoi.Visible
                Me.btnTsudoiRiyoshaCSVEditor.BringToFront()
                Me.btnTsudoiCloudKyuyo.BringToFront()
                Me.btnTsudoiKomonsakiBox.BringToFront()
                Me.btnTsudoiFreeTools.BringToFront()
                Me.btnTsudoiJohoTokkyubin.BringToFront()
                Me.btnTsudoiZaiseki.BringToFront()
                Me.btnTsudoiSchedule.BringToFront()
                Me.btnTsudoiTopPage.BringToFront()
            Case pnlLink.Visible
                Me.btnLinkPlaza.BringToFront()
            Case pnlePap.Visible
                Me.btnePapRiyoLicence.BringToFront()
                Me.btnePapTsuikaLicence.BringToFront()
                Me.btnePapKeieiJikoShindanCRD.BringToFront()
                Me.btnePapSystemSettei.BringToFront()
            Case pnlLounge.Visible
                Me.btnLoungeLecture.BringToFront()
                Me.btnLoungeTecKawara.BringToFront()
                Me.btnLoungeTecNews.BringToFront()
                Me.btnLoungeVideo.BringToFront()
                Me.btnLoungeOnePoint.BringToFront()
                Me.btnLoungeFAQ.BringToFront()
                Me.btnLoungeTopPage.BringToFront()
            Case pnlLoungeSearch.Visible
                ' The search panel has no buttons to reorder; its control is reinitialized every
                ' time the panel is shown.
                Me.uclLoungeSearch.InitializeData()
            Case Else
                '何もしない
        End Select
    End Sub

    ''' <summary>
    ''' CmmSideMenuメニューの表示モード
    ''' </summary>
    ''' <param name="isShowContext"></param>
    ''' <param name="showContextMenuShurui"></param>
    ''' <param name="siteShurui"></param>
    ''' <param name="isEntryOnly"></param>
    ''' <remarks>ブラウザーにてのメニュー表示モード</remarks>
    Private Overloads Sub OnPageChange(ByVal isShowContext As Boolean, ByVal showContextMenuShurui As CmmSideMenuEnum.ContextMenuShurui, _
                             ByVal siteShurui As DorveraUtil.siteShuruiEnum, ByVal isEntryOnly As Boolean, _
                             ByVal urlInfoCategory As String, ByVal urlInfoItem As String, _
                             ByVal clickButton As JalnorexButton)
        ' Builds browser-page event args from the flat parameters and hands them to the
        ' OnPageChange(sender, args) overload; every content handler above goes through here.
        Dim eventArgs As New CmmSideMenuEventArgs()
        eventArgs.PageShurui = CmmSideMenuEventArgs.AfterPageEnum.Browser
        eventArgs.IsShowMenuContext = isShowContext
        eventArgs.ShowMenuContextShurui = showContextMenuShurui
        eventArgs.SiteShurui = siteShurui
        eventArgs.IsEntryOnly = isEntryOnly
        eventArgs.UrlInfoCategory = urlInfoCategory
        eventArgs.UrlInfoItem = urlInfoItem
        eventArgs.ClickButton = clickButton
        Me.OnPageChange(Me, eventArgs)
    End Sub

#End Region

    ''' <summary>
    ''' 最終ページ表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowLastPage()

        ' Set before any click so btnCategory_Click keeps the stored row during the replay; it is
        ' cleared again at the end.
        lastPageFlag = True
        Dim sideMenuInfo As CmmSideMenuInfoData.M_CmmSideMenuInfoRow
        ' Reads the first row, so the table must already hold one.
        sideMenuInfo = SideMenuInfoData.M_CmmSideMenuInfo(0)

        ' The category is restored only when its name is set, a control of that name exists
        ' anywhere below this one, and the first match is visible, so buttons hidden at load are
        ' not reopened.
        Dim clickbtn As JalnorexButton

        'カテゴリーの存在チェック＆表示可能状態か
        If Not sideMenuInfo.IsCategoryNameNull AndAlso _
           0 < Me.Controls.Find(sideMenuInfo.CategoryName, True).Length AndAlso _
           Me.Controls.Find(sideMenuInfo.CategoryName, True)(0).Visible Then

            clickbtn = CType(Me.Controls.Find(sideMenuInfo.CategoryName, True)(0), JalnorexButton)
            ' The click shows the category's panel and raises OnCategoryChange, as a user click
            ' would.
            clickbtn.PerformClick()
            clickbtn.Focus()

            'コンテンツの存在チェック
            If Not sideMenuInfo.IsContentsNameNull AndAlso _
               0 < Me.Controls.Find(sideMenuInfo.ContentsName, True).Length Then

                ' The content is looked up by ContentsName and clicked only when that is set and
                ' found; the click raises the same OnPageChange as a user click.
                Dim clickBtnContents As JalnorexButton = CType(Me.Controls.Find(sideMenuInfo.ContentsName, True)(0), JalnorexButton)
                clickBtnContents.PerformClick()

                'ボタンのデフォルトのタブインデックスが0なので
                'ボタンにフォーカス移動できない
            End If
        Else
            ' Without a usable stored category, Hiroba is shown if visible, otherwise Tsudoi; the
            ' name is written here because the click ran with lastPageFlag True and left the row
            ' unchanged.
            If btnHiroba.Visible Then
                btnHiroba.PerformClick()
                sideMenuInfo.CategoryName = btnHiroba.Name
            Else
                btnTsudoi.PerformClick()
                sideMenuInfo.CategoryName = btnTsudoi.Name
            End If

        End If

        sideMenuInfo = Nothing
        lastPageFlag = False

    End Sub

    ''' <summary>
    ''' ボタンのプロパティに使用者属性に応じた制限を設定する
    ''' </summary>
    ''' <param name="userShubetsu">使用者属性</param>
    ''' <remarks></remarks>
    Public Sub SetButtonProperty(ByVal userShubetsu As CmmSideMenuEnum.hirobaUserShubetsu)
        ' Jimusho disables three Tsudoi buttons; Kigyo hides btnHiroba and switches to Tsudoi if
        ' the Hiroba panel is showing; any other value changes nothing.
        Select Case userShubetsu
            Case CmmSideMenuEnum.hirobaUserShubetsu.Jimusho
                btnTsudoiSchedule.Enabled = False
                btnTsudoiZaiseki.Enabled = False
                btnTsudoiJohoTokkyubin.Enabled = False
            Case CmmSideMenuEnum.hirobaUserShubetsu.Kigyo
                btnHiroba.Visible = False
                If pnlHiroba.Visible = True Then
                    ' Clicking btnTsudoi swaps panels so the hidden category's content is not left
                    ' on screen.
                    btnTsudoi.PerformClick()
                End If
        End Select
    End Sub
#End Region

End Class
