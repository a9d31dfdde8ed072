' A side-menu page that opens web sites from its banners and opens the service linkage settings
' form from a button. Each banner handler passes a site kind and a category/item pair to
' ShowBrowser. ShowBrowser uses these to look up web menu context, stops if the lookup fails or
' there is no internet connection, and otherwise opens the site and switches the menu to its home
' view. The settings button briefly changes the shared UserContext and restores a copy of it
' afterwards. The two visibility properties switch the page's panel and banners on or off.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI

Public Class CmmSideMenuHirobaDorveraEntryPage
    Inherits CmmSideMenuPageBase

    ''' <summary>
    ''' ゆりかご倶楽部への入会を促すページを表示するか
    ''' </summary>
    Public Property DorveraVisible() As Boolean
        Get
            Return Me.pnlDorvera.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.pnlDorvera.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' 集いバナーを表示するか
    ''' </summary>
    Public Property TsudoiBannerVisible() As Boolean
        Get
            Return Me.picMeeting.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.picMeeting.Visible = value
            ' The two banners are shown one at a time: True shows the meeting banner and hides the
            ' accounting-office banner, and False does the reverse. The getter reads only
            ' picMeeting.
            Me.picKaikeiHirobaPage.Visible = Not value
        End Set
    End Property


    ''' <summary>
    ''' 会計事務所の広場バナー押下時イベント
    ''' </summary>
    Private Sub picKaikeiHirobaPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picKaikeiHirobaPage.Click

        Try
            ' WebURL（会計事務所の広場）情報を取得し、新規ブラウザを開く
            ShowBrowser(DorveraUtil.siteShuruiEnum.Hiroba, "HirobaSideMenu", "EntryPage")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("会計事務所の広場バナー押下時にエラーが発生しました。", ex)
        End Try

    End Sub

    ''' <summary>
    ''' 集いバナー押下時のイベント
    ''' </summary>
    Private Sub picMeeting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMeeting.Click

        Try
            ' WebURL（集い）情報を取得し、新規ブラウザを開く
            ShowBrowser(DorveraUtil.siteShuruiEnum.Meeting, "TsudoiSideMenu", "EntryPage")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("集いバナー押下時にエラーが発生しました。", ex)
        End Try

    End Sub

    ''' <summary>
    ''' ゆりかご倶楽部トップページバナー押下時のイベント
    ''' </summary>
    Private Sub picDorveraTopPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDorveraTopPage.Click

        Try
            ' WebURL（ゆりかご倶楽部）情報を取得し、新規ブラウザを開く
            ShowBrowser(DorveraUtil.siteShuruiEnum.Dorvera, "DorveraSideMenu", "EntryPage")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ゆりかご倶楽部バナー押下時にエラーが発生しました。", ex)
        End Try

    End Sub

    ''' <summary>
    ''' サービス連携設定ボタン押下時のイベント
    ''' </summary>
    Private Sub btnRenkeiSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenkeiSettei.Click

        ' The copy is taken before UserContext is changed below, so the Finally block has
        ' something to restore.
        Dim newUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

        Try

            ' The settings form is opened under subsystem "Cmm", version 0, which changes the
            ' page's own context. This is why that context is replaced afterwards.
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0

            Dim ret As Boolean = SideMenuController.OpenePAPForm("frmCmmAutoLoginSetting")
            If ret = False Then
                UIUtil.ShowErrorMessage("サービス連携設定画面を開くことができません。")
            End If

            ' The menu returns to its home view even when the form could not be opened and the
            ' error message has been shown.
            btnHomeView.PerformClick()

        Catch ex As Exception

            UIUtil.ShowErrorMessage("サービス連携設定画面を開くときにエラーが発生しました。", ex)

        Finally

            ' The context is replaced with the earlier copy rather than reset field by field. This
            ' drops the SubSystemID and version changes, and any other changes made while the form
            ' was opening.
            Me.UserContext = newUserContext

        End Try


    End Sub

    ''' <summary>
    ''' ブラウザを新しく開く
    ''' </summary>
    ''' <param name="siteShurui">サイトフラグ</param>
    ''' <param name="urlInfoCategory">参照するURL情報テーブルのカテゴリ</param>
    ''' <param name="urlInfoItem">参照するURL情報テーブルのアイテム</param>
    Private Sub ShowBrowser(ByVal siteShurui As DorveraUtil.siteShuruiEnum, ByVal urlInfoCategory As String, ByVal urlInfoItem As String)

        Dim util As New DorveraUtil
        Dim webMenuCtx As WebMenuContextData
        '-------------------------------------------------------------------------
        ' WebURL情報を取得する
        '-------------------------------------------------------------------------
        Try
            webMenuCtx = util.GetWebMenuContext(UserContext, siteShurui, urlInfoCategory, urlInfoItem)
        Catch ex As Exception
            ' Exiting here means webMenuCtx is only read after a successful lookup.
            UIUtil.ShowErrorMessage("URL情報を取得する際にエラーが発生しました。", ex)
            Exit Sub
        End Try
        '-------------------------------------------------------------------------
        ' インターネット未接続の場合はエラーメッセージを表示し、処理を中断する
        '-------------------------------------------------------------------------
        If webMenuCtx.IsInternetConnect = False Then
            ' The message is looked up by the key "Cmm_Err_Internet" through UserContext, so no
            ' browser is started.
            UIUtil.ShowMessage(UserContext, "Cmm_Err_Internet")
            Exit Sub
        End If
        '-------------------------------------------------------------------------
        ' Webブラウザを起動する
        '-------------------------------------------------------------------------
        Try
            util.ShowWeb(webMenuCtx, siteShurui)
            ' The home view is shown only after ShowWeb returns without an exception. If it
            ' throws, the error is shown and the page stays as it is.
            btnHomeView.PerformClick()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ブラウザ起動時にエラーが発生しました。", ex)
        End Try
        util = Nothing

    End Sub

    ''' <summary>
    ''' 処理名を設定
    ''' </summary>
    Public Sub SetShoriName(ByVal shoriName As String)
        ' Only CR+LF pairs are removed, so a two-line name such as "A" CrLf "B" is shown as 『AB』.
        ' A lone CR or LF is left in place.
        Me.lblShoriName.Text = String.Format("『{0}』", shoriName.Replace(ControlChars.CrLf, String.Empty))
    End Sub


End Class
