' Hosts the side menu window. It holds a Home page, an in-form browser page and an entry page,
' with one shown at a time, plus a banner browser that runs only in cloud mode. On load it reads
' the user's stored side menu record, or creates one, and restores the saved window size. Unless
' the user type is already known, it looks that type up on a background worker before
' InitializeSideMenu shows the last page. Page requests from the child pages arrive in
' HomePage_PageChange, and hiding or showing the Home page resizes the window through
' HomePage_VisibleChanged. On close the Home size and banner preference are written back, and a
' found Hiroba user ID triggers a hidden logout form.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.Drawing

''' <summary>
''' e-PAPサイドメニュー
''' </summary>
Public Class frmCmmSideMenu
    Inherits FormBase

#Region "プロパティー"

#Region "サイドメニュー情報"
    '--------------- サイドメニューインフォデータ
    Private m_SideMenuInfoData As CmmSideMenuInfoData

    '--------------- 現在開いているサイドメニュー情報レコード
    Private ReadOnly Property SideMenuInfoRow() As CmmSideMenuInfoData.M_CmmSideMenuInfoRow
        Get
            '--------------- サイドメニュー情報を取得

            If Not m_SideMenuInfoData Is Nothing AndAlso 0 < m_SideMenuInfoData.M_CmmSideMenuInfo.Count Then
                ' Returns the first record of the loaded data, or Nothing when no data is loaded
                ' or the table is empty; code that runs after OnLoad depends on OnLoad inserting a
                ' record when none exists.
                SideMenuInfoRow = m_SideMenuInfoData.M_CmmSideMenuInfo(0)
            End If
        End Get
    End Property

    '--------------- サイドメニューを閉じた時の幅情報
    Private m_SaveWindowSize As System.Drawing.Size
    ''' <summary>
    ''' The width and height the window uses while the Home page is shown; this is the size
    ''' persisted on close and restored by HomePage_VisibleChanged when Home reappears.
    ''' </summary>
    Private Property SaveWindowSize() As System.Drawing.Size
        Get
            Return Me.m_SaveWindowSize
        End Get
        Set(ByVal Value As System.Drawing.Size)
            Me.m_SaveWindowSize = Value
        End Set
    End Property
#End Region

#Region "フォーム固有サイズ"
    '--------------- フォーム読込完了
    Private isFormLoaded As Boolean

    '--------------- フォーム初期デザインサイズ
    Private m_DefaultSize As System.Drawing.Size

    '--------------- フォームMinSisze
    Private m_MinSize As System.Drawing.Size

    '------------------------------------------------------------------------------
    '   デザインサイズ
    '   @Param None
    '   @Return デザインサイズ
    '------------------------------------------------------------------------------
    Public Overrides ReadOnly Property DesignSize() As System.Drawing.Size
        Get
            Return m_MinSize
        End Get
    End Property

#End Region

#Region "ログアウト処理"
    '--------------- フォームクローズ中
    Private isClosing As Boolean

    '--------------- エラーページ表示中
    Private isErrorPageView As Boolean

    ''' <summary>
    ''' Helper window used only during close: it takes over the side menu's browser control,
    ''' navigates it to the logout site on Load, and closes itself once that page has fully loaded.
    ''' </summary>
    Private Class frmLogout
        Inherits System.Windows.Forms.Form
        Private WithEvents uclBrowser As CmmSideMenuBrowserPage
        Private webContext As Framework.Data.WebMenuContextData

        Public Sub New(ByVal cont As CmmSideMenuBrowserPage, ByVal webData As Framework.Data.WebMenuContextData)
            webContext = webData
            Me.uclBrowser = cont
            AddHandler uclBrowser.webBrowser.DocumentCompleted, AddressOf Me.webBrowser_DocumentCompleted
            ' Adding the control here re-parents it; the Closing handler removes it from the side
            ' menu before passing it in.
            MyBase.Controls.Add(uclBrowser)
        End Sub

        Private Sub frmLogout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            uclBrowser.RunNavigate(DorveraUtil.siteShuruiEnum.SideMenuLogout, webContext)
        End Sub

        Private Sub webBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
            Dim wb As System.Windows.Forms.WebBrowser = DirectCast(sender, System.Windows.Forms.WebBrowser)
            ' DocumentCompleted can fire for each frame, so the form closes only when the browser
            ' reports the whole document as Complete.
            If wb.ReadyState = WebBrowserReadyState.Complete Then
                Me.Close()
            End If
        End Sub
    End Class
#End Region

#Region "代行・ユーザー区分"
    ''' <summary>
    ''' Shared across every instance, so once one side menu has found the user type, later instances
    ''' skip the background lookup in OnLoad; ClearHirobaUserShubetsu resets both shared fields.
    ''' </summary>
    Private Shared m_HirobaUserShubetsu As CmmSideMenuEnum.hirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None
    ''' <summary>
    ''' Hiroba user ID from the last lookup; a non-blank value makes the Closing handler run the
    ''' logout step.
    ''' </summary>
    Private Shared m_HirobaID As String = ""
#End Region

#End Region

#Region " 開発者定義メソッド "

#Region " サイドメニュー ー フォーム処理 "

    '------------------------------------------------------------------------------
    '   サイドメニュー ー 初期化処理
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Any exception in startup shows an error message and closes the form rather than leaving
        ' it half initialized.
        Try
            '------------------------------------------------------------------------------
            '   デザインサイズ退避
            m_DefaultSize = Me.Size

            ' isCloud must be set before BannerInitialize and the other banner helpers run,
            ' because each of them does nothing while it is False.
            isCloud = AccessController.Instance.isCloud()

            ' Cloud mode needs a taller minimum height than local mode; only the height changes,
            ' and the existing minimum width is kept.
            If isCloud Then
                Me.MinimumSize = New Drawing.Size(Me.MinimumSize.Width, 727)
            Else
                Me.MinimumSize = New Drawing.Size(Me.MinimumSize.Width, 582)
            End If


            '------------------------------------------------------------------------------
            '   Form描画イベント補助スタイル設定
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            ' Double buffering together with painting only in WM_PAINT reduces flicker while the
            ' window is resized.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

            '------------------------------------------------------------------------------
            '   サイドメニューに保存した幅を設定する

            ' サイドメニューインフォデータ取得
            Dim sideMenuInfoBL As New Common.UI.ServiceGateway.CmmSideMenuBusinessLogicGW()
            ' Loads the stored record for the current user; the data set is kept for the form's
            ' lifetime and written back by the Closing handler.
            m_SideMenuInfoData = sideMenuInfoBL.GetSideMenuInfoData(Me.UserContext)

            ' サイドメニュー情報が存在しない場合、新規追加
            If m_SideMenuInfoData.M_CmmSideMenuInfo.Count = 0 Then
                ' First run for this user: a record with HomeViewKbn True and no size is inserted
                ' at once, so the update made on close has a row to write.
                Dim sideMenuRow As CmmSideMenuInfoData.M_CmmSideMenuInfoRow
                sideMenuRow = m_SideMenuInfoData.M_CmmSideMenuInfo.NewM_CmmSideMenuInfoRow
                sideMenuRow.NJimushoID = Me.UserContext.JimushoID
                sideMenuRow.NUserID = Me.UserContext.User.UserID
                sideMenuRow.NHomeViewKbn = True
                m_SideMenuInfoData.M_CmmSideMenuInfo.AddM_CmmSideMenuInfoRow(sideMenuRow)
                sideMenuInfoBL.InsertSideMenuInfoData(Me.UserContext, m_SideMenuInfoData)
            End If

            sideMenuInfoBL = Nothing

            ' サイドメニュー情報が存在し、幅の情報が存在する場合
            If SideMenuInfoRow.IsHomeSizeWidthNull OrElse SideMenuInfoRow.IsHomeSizeHeightNull Then
                '　幅の情報が存在しない場合、現在幅を退避
                SaveWindowSize = Me.Size
            Else
                ' A stored size is used only when both width and height are present; otherwise the
                ' current designer size becomes the size to remember.
                Me.SaveWindowSize = New System.Drawing.Size(SideMenuInfoRow.HomeSizeWidth, SideMenuInfoRow.HomeSizeHeight)
            End If

            '------------------------------------------------------------------------------
            '   サイドメニューを起動時表示時、幅を調整

            ' サイドメニュー情報が存在し、幅の情報が存在する場合
            If Not (SideMenuInfoRow.IsHomeSizeWidthNull OrElse SideMenuInfoRow.IsHomeSizeHeightNull) Then
                ' サイドメニュー起動時表示が「True」の場合
                If SideMenuInfoRow.HomeViewKbn = True Then
                    ' The stored size is applied at startup only when the record says the Home
                    ' page was showing; otherwise the window keeps its designer size, the width
                    ' that HomePage_VisibleChanged uses while Home is hidden.
                    Try
                        ' フォームレイアウト停止・サイズ設定・フォームレイアウト開始
                        Me.SuspendLayout()
                        Me.Size = Me.SaveWindowSize
                    Finally
                        ' ResumeLayout sits in Finally so layout does not stay suspended if
                        ' setting Size throws.
                        Me.ResumeLayout()
                    End Try
                End If
            End If

            ' バナー初期化処理
            BannerInitialize()

            '------------------------------------------------------------------------------
            '   初期表示処理

            If m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None Then
                '------------------------------------------------------------------------------
                '   初回表示

                '   ラベルを前面へ
                Me.lblInitInfo.Visible = True
                ' The label covers the pages while the background worker looks up the user type;
                ' InitializeSideMenu hides it again.
                Me.lblInitInfo.BringToFront()
                '   非同期で初期化処理を開始する
                bgworker.RunWorkerAsync()
            Else
                '   本処理
                InitializeSideMenu()
            End If

            ' Raises the Load event; it is reached only when no exception occurred above.
            MyBase.OnLoad(e)

        Catch ex As Exception
            ' エラーメッセージ出力
            UIUtil.ShowErrorMessage("画面起動時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Me.CloseMe()
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー サイズ変更終了イベント処理
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub frmCmmSideMenu_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Size changes during startup are ignored until InitializeSideMenu sets isFormLoaded, so
        ' the designer size and restored size are not recorded as user resizing.
        If Not isFormLoaded Then Return
        Try
            ' ウィンドウサイズに改変があり、Homeページが表示されている場合
            If uclHome.Visible Then
                ' Only sizes taken while the Home page is visible are recorded here. When the
                ' window is minimized, Size holds the minimized dimensions, so RestoreBounds
                ' supplies the normal size instead.
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.SaveWindowSize = Me.RestoreBounds.Size
                Else
                    Me.SaveWindowSize = Me.Size
                End If
            End If
        Catch ex As Exception
            ' エラーメッセージ出力
            UIUtil.ShowErrorMessage("サイズ変更終了時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー Form Close イベント処理
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub frmCmmSideMenu_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '   クローズイベント中であれば終了
        If isClosing Then
            ' A close request that arrives while this handler is still running is cancelled, and
            ' the first close continues.
            e.Cancel = True
        Else
            Try
                ' Before InitializeSideMenu has finished, nothing is saved; returning here still
                ' lets the close proceed.
                Try
                    '------------------------------------------------------------------------------
                    '   フォーム表示完了以前はクローズイベント処理を実行されない為、フラグにて制御
                    If Not isFormLoaded Then Return

                    '   クローズイベント発火中
                    isClosing = True

                    '------------------------------------------------------------------------------
                    '   エラーページ表示中の場合
                    If isErrorPageView Then
                        ' Making Home visible raises HomePage_VisibleChanged, which restores the
                        ' Home size and sets HomeViewKbn True, so the record is saved as if Home
                        ' were showing rather than the error or entry page.
                        uclHome.Visible = True
                    End If

                    '------------------------------------------------------------------------------
                    '   サイドメニュー矩形情報を保存
                    SideMenuInfoRow.HomeSizeWidth = SaveWindowSize.Width
                    ' SaveWindowSize is stored instead of the current size, so a window widened
                    ' for the browser page is saved at its Home size. The banner flag is stored
                    ' inverted because the column records hiding.
                    SideMenuInfoRow.HomeSizeHeight = SaveWindowSize.Height
                    SideMenuInfoRow.IsBannerHide = Not isBannerVisible


                    '------------------------------------------------------------------------------
                    '   サイドメニュー矩形情報を保存
                    Dim sideMenuInfoBL As New Common.UI.ServiceGateway.CmmSideMenuBusinessLogicGW()
                    ' Writes the whole data set, including HomeViewKbn and ContentsName as changed
                    ' during the session.
                    sideMenuInfoBL.UpdateSideMenuInfoData(Me.UserContext, m_SideMenuInfoData)
                    sideMenuInfoBL = Nothing

                    '   履歴情報を保存
                    uclHome.uclLoungeSearch.SaveState()

                    '---------------------------------------------------------------------------------------------------
                    '   代行ログイン時の場合
                    If Not Trim(m_HirobaID) = "" Then
                        ' A non-blank Hiroba user ID from GetHirobaUserShubetsu means a Hiroba
                        ' login setting was found, so a logout page is requested before the window
                        ' goes away.
                        Dim urlUtil As New DorveraUtil()
                        Dim webContext As Framework.Data.WebMenuContextData = Nothing
                        Try
                            webContext = urlUtil.GetWebMenuContext(Me.UserContext, Framework.UI.DorveraUtil.siteShuruiEnum.SideMenuLogout, "HirobaWebMenu", "Logout")
                        Catch ex As Exception
                            UIUtil.ShowErrorMessage("URL情報を取得する際にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            ' Returning here skips the logout but still lets the close proceed,
                            ' and the Finally still clears isClosing.
                            Return
                        End Try
                        If webContext.IsInternetConnect Then
                            ' The browser control is detached from this form and given to
                            ' frmLogout. That form is shown minimized with no taskbar button, so
                            ' the logout navigation runs out of sight and the control is no longer
                            ' a child of the closing form. Without an internet connection the
                            ' logout is skipped.
                            Me.Controls.Remove(uclBrowser)
                            Dim logoutForm As New frmLogout(uclBrowser, webContext)
                            logoutForm.WindowState = FormWindowState.Minimized
                            logoutForm.ShowInTaskbar = False
                            logoutForm.Show()
                        End If
                    End If
                Catch ex As Exception
                    UIUtil.ShowErrorMessage("画面終了時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End Try

            Finally
                '   クローズイベント発火終了
                isClosing = False
            End Try
        End If
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー 各ページ画面遷移イベント処理
    '   @Param sender    イベント発火元コントロール
    '   @Param e         自作イベントアーギュメント（遷移区分・遷移ショートカット）
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub HomePage_PageChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs) Handles uclHome.PageChange, uclBrowser.PageChange, uclHirobaDorveraEntry.PageChange
        ' One handler serves page requests from the Home, browser and entry pages. sender is the
        ' page that asked, and e carries the target kind, site, URL category and item, and the
        ' clicked button.
        Try
            ' SideMenu基本部品
            Dim sideMenu As Common.UI.CmmSideMenuPageBase = CType(sender, Common.UI.CmmSideMenuPageBase)

            Select Case e.PageShurui
                Case CmmSideMenuEventArgs.AfterPageEnum.Home
                    '------------------------------------------------------------------------------
                    '   【 SideMenuを表示】
                    '    パラメータからもらった SideMenu部品を非表示に設定し
                    '    SideMenuのHome画面を表示する
                    sideMenu.Visible = False
                    ' Going back Home clears the forced hide, so once BannerLoad completes,
                    ' brwBanner_DocumentCompleted shows the banner according to the user's
                    ' preference.
                    uclHome.Visible = True
                    isBannerLastHiddenForce = False
                    BannerLoad()

                Case CmmSideMenuEventArgs.AfterPageEnum.Browser
                    '------------------------------------------------------------------------------
                    '   【 Browserを表示】
                    '    パラメータからもらった SideMenu部品を非表示に設定し
                    '    Browser部品を表示する

                    'SideMenuにてページ遷移されたと推測するため、バナー更新
                    BannerRefresh()

                    ' Web情報コンテキスト取得
                    Dim urlUtil As New DorveraUtil()
                    Dim webContext As Framework.Data.WebMenuContextData = Nothing
                    Try
                        ' If the URL context cannot be built, the request is dropped after the
                        ' error message and the current page stays as it is.
                        webContext = urlUtil.GetWebMenuContext(Me.UserContext, e.SiteShurui, e.UrlInfoCategory, e.UrlInfoItem)
                    Catch ex As Exception
                        UIUtil.ShowErrorMessage("URL情報を取得する際にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Return
                    End Try

                    ' CanWebAccess may already have switched to the offline error page or the
                    ' entry page; in those cases it returns False and nothing is navigated here.
                    If CanWebAccess(e.IsEntryOnly, e.SiteShurui, webContext, e.ClickButton.Text) Then
                        '-----------------------------------------------------------------------------------------------------------------
                        '   代行またはユーザー種別が取得されていない場合 (取得済の場合スルー)
                        If (e.SiteShurui = Framework.UI.DorveraUtil.siteShuruiEnum.Hiroba OrElse e.SiteShurui = Framework.UI.DorveraUtil.siteShuruiEnum.Tsudoi) _
                                AndAlso e.IsEntryOnly AndAlso m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None Then
                            ' 処理中メッセージを表示
                            If Not isFormLoaded Then Return
                            ' This branch handles the first entry-only request for Hiroba or
                            ' Tsudoi while the user type is unknown. The type is looked up
                            ' synchronously, the Home buttons are updated, and the result is
                            ' reported. The handler then returns without navigating, so opening
                            ' the site takes a further click.
                            BannerVisibleControl(True)
                            Dim hirobaShubetsu As String
                            If e.SiteShurui = DorveraUtil.siteShuruiEnum.Hiroba Then
                                hirobaShubetsu = "会計事務所の広場"
                            Else
                                hirobaShubetsu = "集い"
                            End If
                            UIUtil.ShowMessage(UserContext, "Cmm_Inf_SideMenuHirobaShubetsuReload", "HirobaOrTsudoi", hirobaShubetsu, "", "", "", "")

                            ' ユーザー種別取得
                            Dim fwkres As ResultData = GetHirobaUserShubetsu()
                            ' サイドメニューボタンの表示状態を更新
                            uclHome.SetButtonProperty(m_HirobaUserShubetsu)

                            ' 処理結果の表示
                            If fwkres.Code = 0 Then
                                ' Code 0 is also returned when no Hiroba user ID is set; the type
                                ' then stays None and the completion message is still shown.
                                UIUtil.ShowMessage(UserContext, "Cmm_Inf_SideMenuHirobaShubetsuReloadComplete", "HirobaOrTsudoi", hirobaShubetsu, "", "", "", "")
                            Else
                                ' Unlike the background path, any non-zero code is reported here,
                                ' including -1 from an exception.
                                UIUtil.ShowErrorMessage("サイドメニューのユーザー認証に失敗しました。" & vbNewLine & vbNewLine & fwkres.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            End If

                            Return
                        End If

                        isErrorPageView = False

                        ' When IsBrowserView is set, the page goes to ShowWeb if
                        ' uclBrowser.InitPage accepts it; otherwise the browser page is shown
                        ' without its selection panel and flagged as an error page. When it is not
                        ' set, the page opens inside uclBrowser.
                        If webContext.IsBrowserView Then

                            '-----------------------------------------------------------------------------------------------------------------
                            '   画面内制御情報の表示非表示
                            If uclBrowser.InitPage(e.SiteShurui, webContext) Then
                                Try
                                    ' バックグラウンドリンクの場合ブラウザ表示無し
                                    urlUtil.ShowWeb(webContext, e.SiteShurui)
                                Catch ex As Exception
                                    UIUtil.ShowErrorMessage("ブラウザ起動時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                                End Try
                            Else
                                uclHome.Visible = False
                                uclBrowser.Visible = True
                                uclBrowser.SelectPanelVisible = False
                                ' isErrorPageView makes the Closing handler bring the Home page
                                ' back before saving.
                                isErrorPageView = True
                            End If
                        Else
                            '-----------------------------------------------------------------------------------------------------------------
                            '   画面内制御情報の表示非表示
                            BannerVisibleControl(True)

                            '-----------------------------------------------------------------------------------------------------------------
                            '   コンテンツ名を矩形情報に設定
                            SideMenuInfoRow.ContentsName = e.ClickButton.Name

                            '   SideMenuを非表示にする
                            uclHome.Visible = False
                            ' Hiding uclHome just above raised HomePage_VisibleChanged, which
                            ' widens the window before the browser page appears. The banner was
                            ' force-hidden above, and it stays hidden after its page loads,
                            ' because isBannerLastHiddenForce remains True until the Home case
                            ' clears it.
                            uclBrowser.Visible = True
                            ' The selection panel appears only when a menu context is requested;
                            ' in that case ShowContextMenu shows the choices instead of navigating
                            ' directly.
                            uclBrowser.SelectPanelVisible = e.IsShowMenuContext
                            If e.IsShowMenuContext Then
                                '   ブラウザにメニューコンテキストを表示するならば
                                uclBrowser.ShowContextMenu(e.SiteShurui, webContext, e.ShowMenuContextShurui)
                            Else
                                '   メニューコンテキスト無ならば目的ページを表示する
                                uclBrowser.RunNavigate(e.SiteShurui, webContext)
                            End If
                        End If
                    Else
                        '   サイドメニューのバナー表示が非表示の場合は表示する
                        BannerVisibleControl(True)
                    End If
                    urlUtil = Nothing
            End Select
        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面切替時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー Homeページの VisibleChanged時の処理
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub HomePage_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uclHome.VisibleChanged
        ' Switches the window between the narrow Home layout and the wider browser layout.
        ' HomeViewKbn records which layout is current, so a repeated change in the same direction
        ' does nothing. The handler does nothing until InitializeSideMenu sets isFormLoaded.
        If Not isFormLoaded Then Return
        Try
            Me.SuspendLayout()

            '------------------------------------------------------------------------------
            '   サイドメニューがホームページを表示する場合
            If uclHome.Visible Then
                '   サイドメニューが閉じている場合
                If Not SideMenuInfoRow.HomeViewKbn Then
                    '   位置情報決定
                    Dim ptPosition As Point = Me.Location
                    ' A saved Home width narrower than the designer width means the window was
                    ' widened, and perhaps shifted left, for the browser page. It shifts back
                    ' right when its right edge lies within expandBorder of the monitor edge.
                    ' Example: designer width 800, saved 300, window at X 1000 and 800 wide,
                    ' monitor right 1920. expandBorder is 500, and 1420 <= 1800, so X becomes
                    ' 1500.
                    If SaveWindowSize.Width < m_DefaultSize.Width Then
                        ' 拡張幅が足りず超える場合、自動移動を行う
                        Dim checkMonitor As Screen = MonitorController.GetMonitor(Me)
                        Dim expandBorder As Integer = Me.Width - SaveWindowSize.Width
                        If (checkMonitor.Bounds.Right - expandBorder) <= Me.Right Then
                            ptPosition = New Point(Me.Location.X + (m_DefaultSize.Width - SaveWindowSize.Width), Me.Location.Y)
                        End If
                    End If
                    ' 情報をセットする
                    Me.Bounds = New Rectangle(ptPosition, SaveWindowSize)
                    ' Marks the Home layout as current so the next hide widens the window again.
                    SideMenuInfoRow.HomeViewKbn = True
                End If
            Else
                '------------------------------------------------------------------------------
                '   サイドメニューがホームページを表示していない場合
                If SideMenuInfoRow.HomeViewKbn Then
                    '   サイドメニューが開いている場合
                    '   サイドメニューが最小化で存在する場合
                    If Me.WindowState = FormWindowState.Minimized Then
                        '   最小化動作を開始する前の矩形情報を設定
                        Me.SaveWindowSize = Me.RestoreBounds.Size
                    Else
                        ' The Home size is recorded just before leaving the Home layout, using
                        ' RestoreBounds when minimized.
                        Me.SaveWindowSize = Me.Size
                    End If

                    ' Only a window narrower than the designer width is widened, to the designer
                    ' width at the saved height, and moved left by the added width if it would
                    ' pass the monitor edge. Example: X 1500, saved 300, designer 800, monitor
                    ' right 1920. 2300 > 1920, so X becomes 1000 and the window spans 1000 to
                    ' 1800, which the show branch reverses.
                    If SaveWindowSize.Width < m_DefaultSize.Width Then
                        ' 標準以下のウィンドウサイズの場合
                        Dim checkMonitor As Screen = MonitorController.GetMonitor(Me)
                        Dim ptPosition As Point = Me.Location
                        If checkMonitor.Bounds.Right < Me.Location.X + m_DefaultSize.Width Then
                            ' モニターを超える場合、自動移動を行う
                            ptPosition = New Point(Me.Location.X - (m_DefaultSize.Width - SaveWindowSize.Width), Me.Location.Y)
                        End If
                        Me.Bounds = New Rectangle(ptPosition.X, ptPosition.Y, m_DefaultSize.Width, SaveWindowSize.Height)
                    End If

                    SideMenuInfoRow.HomeViewKbn = False
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ホーム画面の表示変更時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' Layout resumes even if the resize throws.
            Me.ResumeLayout()
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー ブラウザ画面の閉じるボタン押下時処理
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub uclBrowser_WindowClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uclBrowser.WindowClosing
        Try
            ' Closing the whole side menu runs the Closing handler, which saves the size and may
            ' start the logout form.
            Me.Close()
        Catch ex As Exception
            '   エラーメッセージを出力
            UIUtil.ShowErrorMessage("画面を閉じる時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   Webアクセス可否判定
    '   @Param None
    '   @Return アクセス可否
    '------------------------------------------------------------------------------
    Private Function CanWebAccess(ByVal isEntryOnly As Boolean, ByVal siteShurui As DorveraUtil.siteShuruiEnum, _
                                  ByVal webMenuContext As Framework.Data.WebMenuContextData, _
                                  ByVal clickButtonName As String) As Boolean
        '-----------------------------------------------------------------------------------------------------------------
        '   インターネット接続が可能であるか
        If Not webMenuContext.IsInternetConnect Then
            ' CanWebAccess returns False after showing the browser page in its error state when
            ' there is no internet connection. It also returns False after showing the entry page
            ' for an entry-only request to Hiroba, Dorvera or Tsudoi that lacks a user ID or
            ' password. Other sites with missing credentials fall through and return True.
            uclHome.Visible = False
            uclBrowser.InitPage(siteShurui, webMenuContext)
            uclBrowser.Visible = True
            uclBrowser.SelectPanelVisible = False
            isErrorPageView = True
            Return False
        End If

        If isEntryOnly Then
            '-----------------------------------------------------------------------------------------------------------------
            '   URL情報にユーザー情報が存在するか
            If Trim(webMenuContext.UserID).Equals(String.Empty) OrElse Trim(webMenuContext.Password).Equals(String.Empty) Then
                '-----------------------------------------------------------------------------------------------------------------
                '   ホーム画面から広場またはゆりかごリンクによる入力画面を表示するか
                Select Case siteShurui
                    Case DorveraUtil.siteShuruiEnum.Hiroba, DorveraUtil.siteShuruiEnum.Dorvera, DorveraUtil.siteShuruiEnum.Tsudoi
                        uclHome.Visible = False
                        uclBrowser.Visible = False
                        uclHirobaDorveraEntry.Visible = True
                        uclHirobaDorveraEntry.SetShoriName(clickButtonName)
                        ' These are Boolean comparisons. The entry page shows the Dorvera part or
                        ' the Tsudoi banner only for that site.
                        uclHirobaDorveraEntry.DorveraVisible = siteShurui = DorveraUtil.siteShuruiEnum.Dorvera
                        uclHirobaDorveraEntry.TsudoiBannerVisible = siteShurui = DorveraUtil.siteShuruiEnum.Tsudoi
                        uclHirobaDorveraEntry.SideMenuInfoData = m_SideMenuInfoData
                        ' The entry page counts as an error page for the Closing handler, so Home
                        ' is restored before saving.
                        isErrorPageView = True
                        Return False
                End Select
            End If
        End If

        ' On success any entry page is hidden and the error flag is cleared; the caller then picks
        ' the page to show.
        uclHirobaDorveraEntry.Visible = False
        isErrorPageView = False
        Return True
    End Function

    '------------------------------------------------------------------------------
    '   ユーザー種別取得
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Function GetHirobaUserShubetsu() As ResultData
        ' The returned Code is 0 on success or when there is nothing to look up, 99 when the
        ' service rejects the request, and -1 on an exception. The user type and Hiroba ID are
        ' written to the shared fields along the way. The method touches no controls, so
        ' bgworker_DoWork can run it off the UI thread.
        Dim fwkres As New ResultData
        fwkres.Code = 0
        fwkres.Message = ""

        ' A known type skips the lookup, so repeated calls from PageChange and the background
        ' worker do not query the service again.
        If m_HirobaUserShubetsu <> CmmSideMenuEnum.hirobaUserShubetsu.None Then Return fwkres
        Try
            Dim hirobaBL As New FwkHirobaLogicGW()
            Dim hirobaLoginData As Framework.Data.HirobaLoginData = hirobaBL.GetLoginSetting(Me.UserContext, Me.UserContext.User.UserID)
            ' The Hiroba ID is stored even when blank; a blank ID returns success with the type
            ' left None, so closing later skips the logout step.
            m_HirobaID = hirobaLoginData.HirobaUserID
            If hirobaLoginData.HirobaUserID = "" Then
                Return fwkres
            End If

            '----------------------- クラウドサービスに問い合わせし、ユーザー種別を取得する。
            Dim cloudservice As New Common.UI.net.essamcloud.www.CloudServiceService
            cloudservice.Credentials = New System.Net.NetworkCredential("<SERVICE_USER>", "<SERVICE_PASSWORD>")
            Dim ser As Common.UI.net.essamcloud.www.employeeType = cloudservice.getEmployeeType(hirobaLoginData.HirobaUserID, hirobaLoginData.HirobaPassword)
            ' Return code "00" is success, and employeeType1 "0" selects Jimusho while any other
            ' value selects Kigyo. Any other return code resets the type to None and returns 99
            ' with the service's message.
            If ser.returnCD = "00" Then
                If ser.employeeType1 = "0" Then
                    m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.Jimusho
                Else
                    m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.Kigyo
                End If
            Else
                m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None
                fwkres.Code = 99
                fwkres.Message = ser.returnMsg
            End If

        Catch ex As Exception
            ' Exceptions are only logged here; the caller decides whether to show them, and the
            ' background path does not, because it reports only positive codes.
            Logger.Instance.WriteLine(LogLevel.Warn, "サイドメニュー：広場ユーザー種別取得時にエラーが発生しました。" + vbNewLine + ex.ToString())
            m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None
            fwkres.Code = -1
            fwkres.Message = ex.ToString()
        End Try

        Return fwkres
    End Function

    '------------------------------------------------------------------------------
    '   ユーザー種別取得ー DoWork（非同期処理）
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub bgworker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgworker.DoWork
        ' 非同期処理による代行ログインチェック
        e.Result = GetHirobaUserShubetsu()
    End Sub

    '------------------------------------------------------------------------------
    '   サイドメニュー ー Background実行結果処理（非同期処理）
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Private Sub bgworker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgworker.RunWorkerCompleted
        '------------------------------------------------------------------------------
        '   タイトルバーへのフォーカス防止の為アクティブフォームを保持
        Dim lastActiveForm As Form = Form.ActiveForm
        ' Runs after bgworker_DoWork has put GetHirobaUserShubetsu's result in e.Result. The form
        ' that was active is captured so it can be activated again afterwards. If DoWork itself
        ' failed, reading e.Result throws, and the Catch below reports the error and skips
        ' InitializeSideMenu.
        Try
            '------------------------------------------------------------------------------
            '   非同期処理からの制御取得
            Dim fwkres As ResultData = DirectCast(e.Result, ResultData)

            '------------------------------------------------------------------------------
            '   エラーがある場合
            If fwkres.Code > 0 Then
                '------------------------------------------------------------------------------
                '   エラーメッセージ出力
                UIUtil.ShowErrorMessage("サイドメニューのユーザ認証に失敗しました。" & vbNewLine & vbNewLine & fwkres.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

            ' InitializeSideMenu runs whatever the result; after a failure the user type stays
            ' None and the buttons are set for that.
            InitializeSideMenu()

        Catch ex As Exception
            '   エラーメッセージを出力
            UIUtil.ShowErrorMessage("サイドメニュー画面初期表示時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' Activation returns to the captured form unless a lounge search call is still
            ' pending, and the call data is then cleared even when initialization threw.
            If (Not isLoungeSearchCall) AndAlso (lastActiveForm IsNot Nothing) Then
                '------------------------------------------------------------------------------
                '   取得されたアクティブフォームにフォーカス
                lastActiveForm.Activate()
            End If

            '   呼出情報を初期化
            loungeSearchUsercontext = Nothing
            loungeSearchFormID = String.Empty
            '   不要な呼出を避けるためFalse
            isLoungeSearchCall = False
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   ユーザー種別クリア
    '   @Param None
    '   @Return None
    '------------------------------------------------------------------------------
    Public Shared Sub ClearHirobaUserShubetsu()
        ' Resets the shared user type and Hiroba ID so the next side menu looks them up again on
        ' the background worker.
        m_HirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None
        m_HirobaID = ""
    End Sub

    '呼出引数である履歴検索条件を保持するためのコンテキストデータ
    Private loungeSearchUsercontext As Framework.Data.UserContextData
    '呼出引数である画面IDを保持するための文字列
    Private loungeSearchFormID As String
    ''' <summary>
    ''' True while a lounge search request waits for InitializeSideMenu to apply it.
    ''' </summary>
    Private isLoungeSearchCall As Boolean
    ''' <summary>
    ''' Before InitializeSideMenu has run, the request is stored and later applied in place of
    ''' restoring the last page; after that it is applied at once.
    ''' </summary>
    Public Sub OpenLoungeSearch(ByVal callerUserContext As Framework.Data.UserContextData, ByVal formId As String)
        If (Not isFormLoaded) Then
            ' 呼出画面の選択画面がセットされた段階では呼出画面のユーザーコンテキストにアクセスできないため
            ' SideMenuの初期処理区間にてカテゴリ等の表示変更を行う
            loungeSearchUsercontext = callerUserContext
            loungeSearchFormID = formId
            isLoungeSearchCall = True
        Else
            ' SideMenu表示済み状態を前提としてカテゴリ等の表示変更を行う
            SetLoungeSearchCategory(callerUserContext, formId)
        End If
    End Sub

    Private Sub InitializeSideMenu()
        ' The background worker can complete after the window has closed, so initialization is
        ' skipped for a closed form.
        If IsClosed Then
            ' 画面が閉じられていれば以下の処理は行わない
            Return
        End If

        '------------------------------------------------------------------------------
        '   サイドメニューボタンの表示状態を更新
        uclHome.SetButtonProperty(m_HirobaUserShubetsu)
        Me.lblInitInfo.Visible = False

        '------------------------------------------------------------------------------
        '   SideMenu起動データロード
        uclHome.uclLoungeSearch.UserShubetsu = m_HirobaUserShubetsu

        '------------------------------------------------------------------------------
        '   SideMenuに保存した主務情報をセット
        uclHome.SideMenuInfoData = m_SideMenuInfoData
        uclBrowser.SideMenuInfoData = m_SideMenuInfoData


        '------------------------------------------------------------------------------
        '   ページ進行情報をもとに最新ページ表示（ホーム画面デフォルト）
        If isLoungeSearchCall Then
            ' A pending lounge search replaces restoring the last page.
            SetLoungeSearchCategory(loungeSearchUsercontext, loungeSearchFormID)
        Else
            uclHome.ShowLastPage()
            uclBrowser.ShowLastPage()
        End If

        '------------------------------------------------------------------------------
        '   処理条件によりフォーム表示しない場合の逃げ(History画面等)
        SideMenuInfoRow.HomeViewKbn = uclHome.Visible
        ' HomeViewKbn is taken directly from the page that ended up visible, and isFormLoaded is
        ' set only afterwards. As a result, the visibility and size changes made while restoring
        ' the page bypass HomePage_VisibleChanged and the SizeChanged handler.
        isFormLoaded = True
        '   呼出情報を初期化
        loungeSearchUsercontext = Nothing
        loungeSearchFormID = String.Empty
        '   不要な呼出を避けるためFalse
        isLoungeSearchCall = False
    End Sub

    ''' <summary>
    ''' Brings the Home page forward and hides the other pages, then opens the lounge search through
    ''' its button and sets the category from the caller's context and form ID. After load, showing
    ''' Home raises HomePage_VisibleChanged, which narrows the window back to the Home size.
    ''' </summary>
    Private Sub SetLoungeSearchCategory(ByVal callerUserContext As Framework.Data.UserContextData, ByVal formId As String)
        '   前回のコントロールに操作が行われたまま履歴ボタンが押されることを防ぐ為、
        '   非表示の際等、Homeページ非表示中は描画せず初期化
        If Not uclHome.Visible Then
            uclBrowser.Visible = False
            uclHirobaDorveraEntry.Visible = False
            uclHome.Visible = True
        End If
        '   履歴情報を表示
        uclHome.btnLoungeSearch.PerformClick()
        '   カテゴリー情報の更新
        uclHome.uclLoungeSearch.SetCategoryValue(callerUserContext, formId)
        uclHome.uclLoungeSearch.chkFaq.Focus()

    End Sub

#End Region

#End Region

#Region " バナー表示処理 "
    '------------------------------------------------------------------------------
    '   カテゴリー変更発生時の処理
    '   @Param sender    イベント発火元コントロール
    '   @Param e         自作イベントアーギュメント
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub uclHome_CategoryChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs) Handles uclHome.CategoryChange
        ' Active only in cloud mode with a connected banner context. The clicked button's name
        ' picks the banner category: btnHiroba, btnYuri and btnTsudoi map to their own categories,
        ' and every other button maps to etc.
        Try
            If isCloud AndAlso bannerWebMenuContextData.IsInternetConnect Then
                '   バナー表示カテゴリ依頼取得と、バナー情報等初期時とは異なる場合は変更と認識し処理
                Dim newBannerCategory As String
                Select Case e.ClickButton.Name
                    Case "btnHiroba"
                        newBannerCategory = "hiroba"
                    Case "btnYuri"
                        newBannerCategory = "dorvera"
                    Case "btnTsudoi"
                        newBannerCategory = "tsudoi"
                    Case Else
                        newBannerCategory = "etc"
                End Select

                ' bannerCategory holds no value until the first change, so the first change always
                ' builds the URL and navigates. Later changes navigate only when the category
                ' differs, and otherwise refresh the current banner.
                If Not Me.bannerCategory = newBannerCategory Then
                    ' 呼出情報をセットしロード処理、カテゴリー変更前の条件で表示している場合の反応無しを防ぐ
                    Me.bannerCategory = newBannerCategory
                    ' Example: NonAutoLoginUrl?userid=U001&category=dorvera.
                    Me.bannerURL = String.Format("{0}?userid={1}&category={2}", Me.bannerWebMenuContextData.NonAutoLoginUrl, UserContext.User.UserID, newBannerCategory)
                    BannerLoad()
                Else
                    '   カテゴリーが変更されていない場合Homeページからブラウザページへ移行の場合
                    '   バナーを表示し表示を最新化
                    BannerRefresh()
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("カテゴリー変更処理時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   バナー部品ロード完了時処理
    '   @Param sender    バナー部品のブラウザコントロール
    '   @Param e         自作イベントアーギュメント
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub brwBanner_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles brwBanner.DocumentCompleted
        Try
            Dim brw As JalnorexBrowser = DirectCast(sender, JalnorexBrowser)
            ' Reacts only when the whole banner page has loaded and its document type differs from
            ' the checked literal. A pending forced hide is consumed once. After the Home case the
            ' last forced flag is False, so the banner follows the user's preference. After an
            ' in-form browser page that flag is still True, so the banner stays hidden and the
            ' pending flag is set again.
            If brw.ReadyState = WebBrowserReadyState.Complete AndAlso Not brw.DocumentType.Equals("ファイル") Then
                If Me.isBannerLoadedShow Then
                    Me.isBannerLoadedShow = False
                    BannerVisibleControl(Me.isBannerLastHiddenForce)
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("バナー読込完了処理時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   ブラウザコントロール画面遷移制御イベント
    '   @Param sender    ブラウザコントロール
    '   @Param e         自作イベントアーギュメント
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub webBrowser_NewWindow3(sender As Object, e As WebBrowserNewWindow3EventArgs) Handles brwBanner.NewWindow3
        ' Every new-window request from the banner is cancelled. Only absolute http or https
        ' targets are then opened with the system's default handler through Process.Start, and any
        ' other target is dropped.
        Try
            '   以上Webブラウザで新しいウィンドウが開かれることが無いよう、対応しない場合OS標準ブラウザを自動起動する
            DirectCast(e, System.ComponentModel.CancelEventArgs).Cancel = True
            Dim targetUri As System.Uri = Nothing
            If System.Uri.TryCreate(e.bstrUrl, System.UriKind.Absolute, targetUri) AndAlso _
                    (targetUri.Scheme = System.Uri.UriSchemeHttp OrElse targetUri.Scheme = System.Uri.UriSchemeHttps) Then
                System.Diagnostics.Process.Start(targetUri.AbsoluteUri)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ブラウザ起動時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   バナー非表示ボタンクリック時処理
    '   @Param sender    非表示ボタン
    '   @Param e         アーギュメント
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub btnBannerHide_Click(sender As Object, e As EventArgs) Handles btnBannerHide.Click
        ' The preference takes effect at once through BannerVisibleControl(False), which also ends
        ' any forced hide; the Closing handler saves it as IsBannerHide.
        Try
            ' バナーを非表示に仮設定
            Me.isBannerVisible = False
            ' バナーの表示切り替え
            BannerVisibleControl(False)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("バナー表示処理時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   バナー表示ボタンクリック時処理
    '   @Param sender    表示ボタン
    '   @Param e         アーギュメント
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub btnBannerVisible_Click(sender As Object, e As EventArgs) Handles btnBannerVisible.Click
        ' Counterpart of the hide button: the panel is shown and this show button is hidden by
        ' BannerVisibleControl.
        Try
            ' バナーを表示に仮設定
            Me.isBannerVisible = True
            ' バナーの表示切り替え
            BannerVisibleControl(False)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("バナー非表示処理時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    '------------------------------------------------------------------------------
    '   バナー初期化処理
    '   @Param なし
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub BannerInitialize()
        ' Cloud mode only. Fetches the banner URL context and sets the initial banner preference;
        ' the panel itself is shown or hidden later, by BannerVisibleControl.
        If isCloud Then
            '   バナー参照URL情報取得
            bannerWebMenuContextData = New DorveraUtil().GetWebMenuContext(Me.UserContext, DorveraUtil.siteShuruiEnum.SideMenuLogout, "EtcSideMenu", "Banner")

            '   クラウド操作無料ライセンスの場合表示非表示ボタンを非表示(無料版は常時表示で運用)
            If AccessController.Instance.IsCloudFreeLicence Then
                '   不可視設定でコントロールを隠し、パネル自体の高さを除去
                btnBannerHide.Visible = False
                ' Removing the hide button's height from the panel and moving its top down by the
                ' same amount keeps the panel's bottom edge in place. With the button hidden the
                ' banner cannot be turned off, so the preference is forced on.
                pnlBanner.Height -= btnBannerHide.Height
                pnlBanner.Top += btnBannerHide.Height
                '   バナー表示有り
                isBannerVisible = True
            Else
                '   情報テーブルに登録された値よりバナーの表示し初期表示を行う(変更は可)
                isBannerVisible = Not SideMenuInfoRow.IsBannerHide
            End If
        End If
    End Sub

    '------------------------------------------------------------------------------
    '   バナーロード処理
    '   @Param なし
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub BannerLoad()
        If isCloud Then
            ' bannerURL is built in uclHome_CategoryChange; outside cloud mode, banner loading
            ' does nothing.
            brwBanner.Navigate(bannerURL)
        End If
    End Sub

    '------------------------------------------------------------------------------
    '   バナーリフレッシュ処理
    '   @Param なし
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub BannerRefresh()
        If isCloud Then
            brwBanner.Refresh()
        End If
    End Sub

    '------------------------------------------------------------------------------
    '   バナー表示制御処理
    '   @Param isHiddenForce バナー一時非表示（False:表示制御 True:非表示固定 ※ロード時に表示制御される）
    '   @Return なし
    '------------------------------------------------------------------------------
    Private Sub BannerVisibleControl(Optional ByVal isHiddenForce As Boolean = False)
        ' A forced hide hides both the panel and the show button, and marks the banner to be shown
        ' again by brwBanner_DocumentCompleted once its page loads. Otherwise exactly one of the
        ' panel and the show button is shown, according to isBannerVisible. The flag passed in is
        ' kept in isBannerLastHiddenForce for that completion handler.
        If isCloud Then
            ' 一時非表示 該当ページがロードされるまでの一時非表示（ロード中の表示操作などを防ぐためロード後に表示する為タグをセット）
            If isHiddenForce Then
                pnlBanner.Visible = False
                btnBannerVisible.Visible = False
                Me.isBannerLoadedShow = True
            Else
                ' 領域表示を制御
                If Me.isBannerVisible Then
                    pnlBanner.Visible = True
                    btnBannerVisible.Visible = False
                Else
                    pnlBanner.Visible = False
                    btnBannerVisible.Visible = True
                End If
            End If

            '   一時非表示を行なったかを記録
            Me.isBannerLastHiddenForce = isHiddenForce
        End If
    End Sub
#End Region

#Region " メンバー変数 "
    '   クラウド起動中であるか
    Private isCloud As Boolean
    '   バナーの表示中であるか
    Private isBannerVisible As Boolean
    '   バナー表示中の一時的な非表示を行なっているかを保持する変数
    Private isBannerLoadedShow As Boolean
    '   バナー最終処理にて一時非表示を行なったかを記録する変数
    Private isBannerLastHiddenForce As Boolean
    '   バナー参照URL情報
    Private bannerWebMenuContextData As Framework.Data.WebMenuContextData
    '   バナー表示カテゴリー
    Private bannerCategory As String
    '   表示URL
    Private bannerURL As String
#End Region

End Class
