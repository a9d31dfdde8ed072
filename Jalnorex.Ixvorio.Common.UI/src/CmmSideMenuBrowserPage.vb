' Side-menu page that hosts a WebBrowser with back, forward and refresh buttons, an address box
' and a select panel whose context menus pick what to show. Callers reach content through the
' public RunNavigate or ShowContextMenu, and both first pass through InitPage, which resets the
' buttons and stops when there is no connection or the browser's major version is below 9. Menu
' item clicks store the item name in row 0 of SideMenuInfoData and derive a URL item key. The
' private RunNavigate turns that key into WebMenuContextData through DorveraUtil before the public
' overload navigates. ShowLastPage replays the stored name against m_ContextMenu, so
' ShowContextMenu has to have chosen that menu first.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
<ClassVersionAttribute("10.3.0")> _
Public Class CmmSideMenuBrowserPage
    Inherits CmmSideMenuPageBase

#Region "Instance Variables"
    ''' <summary>
    ''' Context menu chosen by ShowContextMenu; btnSelect_Click and ShowLastPage show or search it.
    ''' It stays Nothing until ShowContextMenu has set it.
    ''' </summary>
    Private m_ContextMenu As ContextMenuStrip
#End Region
    '--- WindowClosingのイベント ------------------------------------------------------------------
    Public Event WindowClosing(ByVal sender As Object, ByVal e As EventArgs)

#Region "プロパティ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     セレクトパネルが表示されているかどうかを示す値を設定する。 </summary>
    ''' <value>表示されているとき true を設定、非表示なら false を設定</value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/28</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    '''
    Public Property SelectPanelVisible() As Boolean
        Get
            ' Reads the panel's own Visible flag, so the value ShowLastPage tests is exactly what
            ' this property last set.
            Return Me.pnlSelect.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.pnlSelect.Visible = value
        End Set
    End Property
#End Region

#Region "フォーム イベント プロシージャ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     フォームのLoadイベント処理 </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/28</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub CmmSideMenuBrowserPage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The designer also raises Load, so runtime setup is skipped there.
        If (Me.DesignMode) Then
            Exit Sub
        End If

        Try
            '--- フォームの初期設定処理 ---------------------------------------------------------------
            Me.btnGoBack.Enabled = False
            ' Navigation buttons start disabled until InitPage or the CanGo events enable them
            ' from the browser's real history.
            Me.btnGoForward.Enabled = False
            Me.btnRefresh.Enabled = False
        Catch ex As Exception
            ' Every handler in this page catches its own exceptions and reports them through
            ' UIUtil.ShowErrorMessage instead of letting them reach the caller.
            Call UIUtil.ShowErrorMessage("画面起動時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try

    End Sub
#End Region


#Region " コントロールイベントハンドラ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     戻るボタンのクリックイベント処理</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub btnGoBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGoBack.Click
        Try
            ' Enabled only while CanGoBack is true (see webBrowser_CanGoChanged), so a click
            ' normally has history to go back to.
            webBrowser.GoBack()
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("戻るボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     進むボタンのクリックイベント処理</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub btnGoForward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGoForward.Click
        Try
            ' Same guard as going back, driven by CanGoForward.
            webBrowser.GoForward()
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("進むボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     更新ボタンのクリックイベント処理</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        Try
            ' Reloads the current document. The button is enabled by InitPage once the connection
            ' and version checks pass.
            webBrowser.Refresh()
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("更新ボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     選択ボタンのクリックイベント処理</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        Try
            ' Cursor.Position is in screen coordinates, so it is converted to this page's client
            ' coordinates, which is what Show expects when Me is the owner.
            Dim menuPosition As Point = Me.PointToClient(Windows.Forms.Cursor.Position)
            ' Shows whichever menu ShowContextMenu last stored, at the cursor rather than at the
            ' computed spot under the button.
            Me.m_ContextMenu.Show(Me, menuPosition)
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("選択ボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "Webブラウザイベント ハンドラ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     WebBrowser.CanGoBackChangedイベント処理(Webブラウザの戻るボタンのEnabled状態は管理できる) </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub webBrowser_CanGoChanged(ByVal sender As Object, ByVal e As EventArgs) Handles webBrowser.CanGoBackChanged, webBrowser.CanGoForwardChanged
        ' One handler serves both CanGoBackChanged and CanGoForwardChanged, so both buttons are
        ' refreshed whichever flag changed.
        Try
            Me.btnGoBack.Enabled = webBrowser.CanGoBack
            Me.btnGoForward.Enabled = webBrowser.CanGoForward
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("CanGoBack または CanGoFoward の値変更時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     WebBrowser.Navigatedイベント処理(新しいドキュメントの読み込み後に発生するイベント) </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/28</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub webBrowser_Navigated(ByVal sender As Object, ByVal e As WebBrowserNavigatedEventArgs) Handles webBrowser.Navigated
        Try
            ' The blank start page reports "about:blank" as its URI; it is shown as an empty
            ' address box instead.
            If (Me.webBrowser.Url.AbsoluteUri.Equals("about:blank")) Then
                Me.txtAddress.Text = String.Empty
            Else
                ' Any other navigation puts its full absolute URI in the address box, including
                ' the pages reached through history buttons.
                Me.txtAddress.Text = Me.webBrowser.Url.AbsoluteUri
            End If
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("新しいドキュメントの読み込み開始時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     WebBrowser.NewWindow3イベント処理(リンクでjavascript:window.open等を使用した時に処理される) </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/07/04</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub webBrowser_NewWindow3(ByVal sender As Object, ByVal e As Framework.UI.WebBrowserNewWindow3EventArgs) Handles webBrowser.NewWindow3
        ' Declared outside the Try so that the Finally block can restore the value.
        Dim saveReplaceMode As Boolean
        Try
            ' The current AlwaysReplaceForm setting is saved, turned off only for the Open call
            ' below, and put back in Finally, even when Open throws.
            saveReplaceMode = LocalSettings.Instance.AlwaysReplaceForm
            LocalSettings.Instance.AlwaysReplaceForm = False

            ' The holder carries the browser's ppDisp into the popup form and brings back whatever
            ' that form leaves there.
            Dim dtHolder As New CmmSideMenuDataHolder
            dtHolder.ppDisp = e.ppDisp
            ' Opens the popup form by name with this page's parent form as owner. The form works
            ' on dtHolder during this call.
            FormController.Instance.Open("frmCmmSideMenuPopup", Me.ParentFormBase, True, dtHolder)
            ' Handing dtHolder.ppDisp back through the event args decides which browser object
            ' receives the new window's content.
            e.ppDisp = dtHolder.ppDisp
            ' Exiting from inside Try still runs the Finally block, so the setting is restored on
            ' the success path too.
            Exit Sub
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("新しいブラウザを開く時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            LocalSettings.Instance.AlwaysReplaceForm = saveReplaceMode
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     WebBrowser.WindowClosing(AxShdocVw.DWebBrowserEvents2_WindowClosingEventHandlerクラスから呼ばれる) </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/07/04</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub browser_WindowClosing(ByVal sender As Object, ByVal e As EventArgs) Handles webBrowser.WindowClosing
        '-- クローズイベントが通知されたとき、自身のクローズイベントをコール ---------------------
        RaiseEvent WindowClosing(sender, e)
    End Sub

#End Region

#Region "Menuイベント ハンドラ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     広場の税務・労務データベースの当該各項目がクリックされたとき</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub mnuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItemZeihoLink.Click, mnuItemKoyoHoken.Click, mnuItemKoseiNenkin.Click, mnuItemKenpo.Click, mnuItemKaigoHoken.Click, mnuItemRosaiHoken.Click, mnuItemNenrei.Click
        Try
            ' Only the seven database items listed in Handles are wired here, so sender is always
            ' one of those ToolStripMenuItems.
            Dim menu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            '--- 遷移先を更新し、セッション情報に格納 --------------------------------------------
            SideMenuInfoData.M_CmmSideMenuInfo(0).SubContentsName = menu.Name

            '--- URL生成 ------------------------------------------------------------------------
            Dim urlItem = String.Format("ZeimuDB{0}", menu.Name.Replace("mnuItem", String.Empty))
            ' The key is built from the item name. For example, mnuItemKenpo loses its "mnuItem"
            ' prefix to give "Kenpo", which becomes "ZeimuDBKenpo", looked up under category
            ' "HirobaSideMenu" for the Hiroba site. Renaming a menu item therefore changes the URL
            ' key.
            RunNavigate(DorveraUtil.siteShuruiEnum.Hiroba, "HirobaSideMenu", urlItem)
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("広場 税務・労務データベースのコンテキストメニュー押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     集い　無料ツール集の当該各項目がクリックされたとき</summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/06/19</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub mnuTsudoiFreeToolsSozoku_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItemTsudoiFreeToolsInshizei.Click, mnuItemTsudoiFreeToolsLoancalc.Click, mnuItemTsudoiFreeToolsNenrei.Click, mnuItemTsudoiFreeToolsSozoku.Click
        Try
            ' Wired only to the four free-tool items in Handles.
            Dim menu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            '--- 遷移先を更新し、セッション情報に格納 --------------------------------------------
            SideMenuInfoData.M_CmmSideMenuInfo(0).SubContentsName = menu.Name

            '--- URL生成 ------------------------------------------------------------------------
            Dim urlItem = menu.Name.Replace("mnuItemTsudoi", String.Empty)
            ' Here the prefix "mnuItemTsudoi" is removed instead. For example,
            ' mnuItemTsudoiFreeToolsSozoku becomes "FreeToolsSozoku" under category
            ' "TsudoiSideMenu".
            RunNavigate(DorveraUtil.siteShuruiEnum.Tsudoi, "TsudoiSideMenu", urlItem)
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("集い 無料ツール集コンテキストメニュー押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "Publicメソッド"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ログイン済み・ユーザー選択済みにてのみ呼ばれるメソッド</summary>
    ''' <param name="siteShurui">Dorveraが遷移をリクエストする種別を設定</param>
    ''' <param name="urlInfoCategory">Dorveraが遷移するURL情報カテゴリを設定</param>
    ''' <param name="urlInfoItem">Dorveraが遷移するURL情報項目を設定</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/25</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Sub RunNavigate(ByVal siteShurui As DorveraUtil.siteShuruiEnum, ByVal urlInfoCategory As String, ByVal urlInfoItem As String)

        ' Resolves the site, category and item key into WebMenuContextData using the current
        ' UserContext, then hands off to the public overload of the same name, which is picked by
        ' its WebMenuContextData parameter.
        Dim contextData As WebMenuContextData
        Dim yutil As New DorveraUtil
        Try
            ' If the lookup throws, the error is shown and the method returns at once, so no
            ' navigation or page reset happens.
            contextData = yutil.GetWebMenuContext(UserContext, siteShurui, urlInfoCategory, urlInfoItem)
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("URL情報を取得する際にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        End Try

        RunNavigate(siteShurui, contextData)

        ' Runs only after the lookup has succeeded.
        yutil = Nothing
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Navigate処理 </summary>
    ''' <param name="siteShurui">Dorveraが遷移をリクエストする種別を設定</param>
    ''' <param name="webMenuContext">遷移先データを保持するデータオブジェクト</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/28</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    ''' 
    Public Function InitPage(ByVal siteShurui As DorveraUtil.siteShuruiEnum, _
                         ByVal webMenuContext As WebMenuContextData) As Boolean

        '--- 各ボタンの有効･無効を初期化設定 -------------------------------------------------------
        Me.btnGoBack.Enabled = False
        ' InitPage disables all three buttons first, so a failed check leaves them off while the
        ' message page is shown.
        Me.btnGoForward.Enabled = False
        Me.btnRefresh.Enabled = False

        ' When the context reports no internet connection, a fixed message page replaces the
        ' content and False tells the caller to stop.
        If (webMenuContext.IsInternetConnect = False) Then
            '--- インターネットが接続できなかったとき ----------------------------------------------
            Me.webBrowser.DocumentText = "<html><body>インターネットに接続できませんでした。<br/>インターネット設定を確認した後に再度おこなってください。</body></html>"
            Return False
        End If

        ' The hosted browser's major version must be 9 or higher. Below that, a message page is
        ' shown and False is returned.
        If (Me.webBrowser.Version.Major < 9) Then
            '--- IE8以前のとき ---------------------------------------------------------------------
            Me.webBrowser.DocumentText = "<html><body>インターネットエクスプローラ８以前のため利用できません。<br/>インターネットエクスプローラ９以降をセットアップした後に表示してください。</body></html>"
            Return False
        End If

        '--- 各ボタンの有効･無効を再設定(再設定が必要...原因不明) ----------------------------------
        Me.btnGoBack.Enabled = Me.webBrowser.CanGoBack
        Me.btnGoForward.Enabled = Me.webBrowser.CanGoForward
        Me.btnRefresh.Enabled = True
        Return True

    End Function

    ''' <summary>
    ''' Public entry point once a WebMenuContextData is in hand. It returns without navigating
    ''' whenever InitPage refuses.
    ''' </summary>
    Public Sub RunNavigate(ByVal siteShurui As DorveraUtil.siteShuruiEnum, ByVal webMenuContext As WebMenuContextData)

        '--- 遷移前準備 ---------------------------------------------------------------------------
        If Not (InitPage(siteShurui, webMenuContext)) Then
            Exit Sub
        End If

        '--- ページ遷移 ---------------------------------------------------------------------------
        '-- ただ開いただけとき ---
        Me.webBrowser.DocumentText = String.Empty
        ' The document is cleared, reopened and filled with a "fetching" placeholder so that
        ' something shows until the real navigation below replaces it.
        Me.webBrowser.Document.OpenNew(True)
        Me.webBrowser.Document.Write("<html><body>情報取得中です。</body></html>")
        Select Case siteShurui
            ' Hiroba and Tsudoi pick a plain GET to either the auto-login URL or the
            ' non-auto-login URL, depending on IsAutoLogin.
            Case DorveraUtil.siteShuruiEnum.Hiroba, _
                 DorveraUtil.siteShuruiEnum.Tsudoi
                If (webMenuContext.IsAutoLogin) Then
                    '--- 自動ログイン時 ------------------------------------------------------------
                    Me.webBrowser.Navigate(webMenuContext.AutoLoginUrl)
                Else
                    '--- 非自動ログイン時 ----------------------------------------------------------
                    Me.webBrowser.Navigate(webMenuContext.NonAutoLoginUrl)
                End If

            ' Sozokuzei logs in by posting credentials instead of using a plain GET.
            Case DorveraUtil.siteShuruiEnum.Sozokuzei
                If (webMenuContext.IsAutoLogin) Then
                    '--- 自動ログイン時 ------------------------------------------------------------
                    Dim header As String = "Content-Type: application/x-www-form-urlencoded"
                    ' The user ID and password are percent-escaped so that characters such as & or
                    ' = cannot split the cbi and cba form fields.
                    Dim strPostData As String = String.Format("cbi={0}&cba={1}", Uri.EscapeDataString(webMenuContext.UserID), Uri.EscapeDataString(webMenuContext.Password))
                    ' After escaping, the body holds only ASCII characters, so ASCII encoding
                    ' keeps every byte.
                    Dim bytePostData As Byte() = System.Text.Encoding.ASCII.GetBytes(strPostData)

                    ' The null target frame loads into this browser. The byte array is sent as the
                    ' POST body with the urlencoded Content-Type header.
                    Me.webBrowser.Navigate(webMenuContext.AutoLoginUrl, Nothing, bytePostData, header)
                Else
                    '--- 非自動ログイン時 ----------------------------------------------------------
                    Me.webBrowser.Navigate(webMenuContext.NonAutoLoginUrl)
                End If

            ' Any other site value always goes to the non-auto-login URL.
            Case Else
                '--- UNKNOWN ---
                Me.webBrowser.Navigate(webMenuContext.NonAutoLoginUrl)
        End Select


    End Sub

    ''' <summary>
    ''' Prepares the page like RunNavigate, shows a prompt asking the user to choose, and pops up
    ''' the menu matching showContextMenuShurui, remembering it in m_ContextMenu for later clicks
    ''' and replays.
    ''' </summary>
    Public Sub ShowContextMenu(ByVal siteShurui As DorveraUtil.siteShuruiEnum, _
                               ByVal webMenuContext As WebMenuContextData, _
                               ByVal showContextMenuShurui As CmmSideMenuEnum.ContextMenuShurui)

        '--- 遷移前準備 ---------------------------------------------------------------------------
        If Not (InitPage(siteShurui, webMenuContext)) Then
            Exit Sub
        End If

        ' The prompt replaces the content only after InitPage succeeds. A failed check keeps
        ' InitPage's message page.
        Me.webBrowser.DocumentText = "<html><body>選択ボタンにて表示する内容を選択してください。</body></html>"

        ' The point is placed just below the select button. Y adds the parent's offset, the
        ' button's offset and its height; for example, 10 + 5 + 23 gives 38. X uses only the
        ' button's own X.
        Dim menuPostion As Point = New Point(Me.btnSelect.Location.X, _
                                             Me.btnSelect.Parent.Location.Y + Me.btnSelect.Location.Y + Me.btnSelect.Size.Height)
        Select Case showContextMenuShurui
            Case CmmSideMenuEnum.ContextMenuShurui.HirobaZeimuRoumuDB
                ' Database items send their clicks to mnuItem_Click.
                Me.m_ContextMenu = Me.mnuZeimuDB
            Case CmmSideMenuEnum.ContextMenuShurui.TsudoiFreeTools
                ' Free-tool items send their clicks to mnuTsudoiFreeToolsSozoku_Click.
                Me.m_ContextMenu = Me.mnuTsudoiFreeTools
        End Select
        Me.m_ContextMenu.Show(Me, menuPostion)
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     選択ボタンの表示状態を判定し、表示状態でないときは選択ボタンの最後の選択を再表示する </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <para>作         成：2012/05/28</para>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Public Sub ShowLastPage()
        ' Row 0 of M_CmmSideMenuInfo is where the menu handlers store the last chosen item name.
        Dim selectData As CmmSideMenuInfoData.M_CmmSideMenuInfoRow = Me.SideMenuInfoData.M_CmmSideMenuInfo(0)
        ' Replays only when the select panel is showing and a name has been stored.
        If (Me.pnlSelect.Visible = True AndAlso Not selectData.IsSubContentsNameNull) Then
            ' Find searches the current menu and its children by item name. A count of zero means
            ' the stored name belongs to another menu, so nothing is replayed.
            Select Case m_ContextMenu.Items.Find(selectData.SubContentsName, True).Length
                Case 0 : Exit Sub
                ' PerformClick raises the item's Click, which runs the same handler as a user
                ' click and navigates again.
                Case Else : m_ContextMenu.Items(selectData.SubContentsName).PerformClick()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Blocks the caller until the browser reports Complete and is no longer busy, or until the
    ''' retry limit is reached, while still pumping the message loop.
    ''' </summary>
    Public Sub WaitPage()

        Dim i As Integer = 0

        While True
            ' Both conditions must hold together, since a document can report Complete while the
            ' control is still busy.
            If (Me.webBrowser.ReadyState = WebBrowserReadyState.Complete And _
                Me.webBrowser.IsBusy = False) Then
                '--- 表題:完了 ------------------------------------------------------------------
                Exit While
            End If

            ' The limit is reached once i exceeds 300. Counting from 0, that means up to 301 waits
            ' of 100 ms, about 30 seconds plus the time spent in DoEvents.
            If (300 < i) Then
                '--- 規定時間を超過したとき ----------------------------------------------------------
                Exit While
            End If

            ' DoEvents lets the browser and the UI handle pending messages; without it, ReadyState
            ' could not advance on this thread.
            Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            ' Counts one 100 ms wait toward the limit above.
            i += 1
        End While

    End Sub
#End Region

End Class
