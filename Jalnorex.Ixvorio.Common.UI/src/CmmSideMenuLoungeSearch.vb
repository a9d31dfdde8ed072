' A side-menu panel that searches a lounge website by content kind, category and free text, then
' opens the built address through DorveraUtil. InitializeData must run before a search can build a
' URL: it caches the web menu context and reads the search settings from an XML file named in
' config. InitializeCategoryItems fills the category combo for the current UserShubetsu, and
' SetCategoryValue picks a category for the calling form. SaveState copies the inputs into Shared
' fields, which the next InitializeData run without a cached context copies back.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Text

Public Class CmmSideMenuLoungeSearch

    ''' <summary>
    ''' Set once by InitializeData. While it is not Nothing, later InitializeData calls only refresh
    ''' the categories.
    ''' </summary>
    Private m_WebMenuContext As WebMenuContextData

    ''' <summary>
    ''' Deserialized search settings. It stays Nothing when there is no internet connection or
    ''' loading fails, and the category methods then return early.
    ''' </summary>
    Private m_LoungeSearchInfo As CmmLoungeSearchModel

    ''' <summary>
    ''' These fields are Shared, so one set of saved inputs is used by every instance of this
    ''' control.
    ''' </summary>
    Private Shared m_CategoryText As String = String.Empty
    Private Shared m_FaqChecked As Boolean = False
    Private Shared m_OnepointAdviceChecked As Boolean = False
    Private Shared m_VideoManualChecked As Boolean = False
    Private Shared m_SearchText As String = String.Empty
    ''' <summary>
    ''' The last user kind the combo was filled for. It starts at -1, so the first fill runs unless
    ''' UserShubetsu also equals -1.
    ''' </summary>
    Private beforeUserShubetsu As CmmSideMenuEnum.hirobaUserShubetsu = -1

    Private ReadOnly Property UserContext As UserContextData
        Get
            ' The implicit conversion means UserContext works only when the control sits on a
            ' frmCmmSideMenu.
            Dim parentFrmCmmSideMenu As frmCmmSideMenu = Me.ParentForm
            Return parentFrmCmmSideMenu.UserContext
        End Get
    End Property

    Public Property UserShubetsu As CmmSideMenuEnum.hirobaUserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.None

    '----------------------------------------------------------------------
    ' 機能：検索ボタンクリック処理
    ' 引数：なし
    ' 機能説明：入力された文字列でカテゴリーごとに検索する。
    ' 備考：
    '----------------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' The content-kind checkboxes are checked before the text. Each failed check focuses the
        ' control to fix and stops the search.
        If Not chkFaq.Checked AndAlso _
            Not chkOnepointAdvice.Checked AndAlso _
            Not chkVideoManual.Checked Then
            UIUtil.ShowInfomationMessage("１つ以上にチェックを入れてください。")
            chkFaq.Focus()
            Return
        End If

        If String.IsNullOrEmpty(txtSearchText.Text.Trim()) = True Then
            UIUtil.ShowInfomationMessage("検索する文字を入力してください。")
            txtSearchText.Focus()
            Return
        End If

        Try

            ' All later edits, such as the {url} substitution, go to the Clone result instead of
            ' the cached field.
            Dim ctxt As WebMenuContextData = m_WebMenuContext.Clone()

            ' Without auto login, the context is shown as is and no search parameters are added.
            If ctxt.IsAutoLogin Then

                Dim UTF8CS As New System.Text.UTF8Encoding()

                ' Blog kinds are matched without regard to case. A checked kind missing from
                ' IncludeBlogs is skipped, so the joined ID list can be empty.
                Dim listCkecked As New List(Of String)
                If chkFaq.Checked Then
                    Dim fuaq As CmmLoungeSearchModel.BlogModel = m_LoungeSearchInfo.IncludeBlogs.FirstOrDefault(Function(x) x.BlogShurui.ToLower() = "faq".ToLower())
                    If fuaq IsNot Nothing Then
                        listCkecked.Add(fuaq.BlogID)
                    End If
                End If
                If chkOnepointAdvice.Checked Then
                    Dim OpSuppoert As CmmLoungeSearchModel.BlogModel = m_LoungeSearchInfo.IncludeBlogs.FirstOrDefault(Function(x) x.BlogShurui.ToLower() = "opsupport".ToLower())
                    If OpSuppoert IsNot Nothing Then
                        listCkecked.Add(OpSuppoert.BlogID)
                    End If
                End If
                If chkVideoManual.Checked Then
                    Dim VideoManual As CmmLoungeSearchModel.BlogModel = m_LoungeSearchInfo.IncludeBlogs.FirstOrDefault(Function(x) x.BlogShurui.ToLower() = "videomanual".ToLower())
                    If VideoManual IsNot Nothing Then
                        listCkecked.Add(VideoManual.BlogID)
                    End If
                End If
                ' SearchUrl receives {0} the comma-joined blog IDs, {1} BlogID, {2} the category
                ' value and {3} the untrimmed search text. Only the search text is escaped on its own.
                Dim url As String = String.Format(m_LoungeSearchInfo.SearchUrl, _
                                                  Join(listCkecked.ToArray(), ","), _
                                                  m_LoungeSearchInfo.BlogID, _
                                                  cboCategory.SelectedItem.Value, _
                                                  System.Uri.EscapeDataString(txtSearchText.Text))
                ' An empty category value removes the literal "&category=". For example, a
                ' template part "&category={2}" formatted with an empty value drops out entirely.
                If String.IsNullOrEmpty(NullReplace.NStr(cboCategory.SelectedItem.Value)) Then
                    url = Replace(url, "&category=", String.Empty)
                End If
                ' The whole URL is escaped again, so text "a b" goes from "a%20b" to "a%2520b".
                ' The result is then Base64 encoded from UTF-8 bytes and put in place of {url}.
                url = System.Uri.EscapeDataString(url)
                '-- 1回だけｴﾝｺｰﾄﾞ変換処理
                url = Convert.ToBase64String(UTF8CS.GetBytes(url))
                ctxt.AutoLoginUrl = ctxt.AutoLoginUrl.Replace("{url}", url)

            End If

            Dim dorveRa As New DorveraUtil
            dorveRa.ShowWeb(ctxt, DorveraUtil.siteShuruiEnum.LOUNGE)

            ctxt = Nothing
            dorveRa = Nothing
        Catch ex As Exception
            ' Any failure while building or opening the URL ends the click with an error message.
            UIUtil.ShowErrorMessage("検索処理中にエラーが発生しました。", ex)
            Return
        End Try

    End Sub

    '----------------------------------------------------------------------
    ' 機能：初期データ取得
    ' 引数：なし
    ' 機能説明：
    ' 備考：
    '----------------------------------------------------------------------
    Public Sub InitializeData()

        ' Once the context is cached, restoring the inputs and reloading the settings are skipped,
        ' and the combo is rebuilt only if the user kind changed.
        If m_WebMenuContext IsNot Nothing Then
            InitializeCategoryItems()
            Return
        End If

        ' These restore the inputs saved by SaveState.
        chkFaq.Checked = m_FaqChecked
        chkOnepointAdvice.Checked = m_OnepointAdviceChecked
        chkVideoManual.Checked = m_VideoManualChecked
        txtSearchText.Text = m_SearchText

        Try
            Dim dorveRa As New DorveraUtil
            m_WebMenuContext = dorveRa.GetWebMenuContext(UserContext, DorveraUtil.siteShuruiEnum.LOUNGE, _
                                                          "HirobaSideMenu", "LoungeFaqSearch")


            '-- インターネット未接続の場合、非表示にする処理
            If Not m_WebMenuContext.IsInternetConnect Then
                ' The context stays cached here, so later calls do not query the connection again.
                pnlMain.Visible = False
                lblNotInternetConnect.Visible = True
                lblNotInternetConnect.Location = pnlMain.Location
                Return
            End If

            ' The appSettings value under key LoungeSearchUrl is passed to XmlReader.Create as the
            ' location of the settings XML.
            Dim serializeFilePath As String = ConfigUtil.GetConfigElement("appSettings", "add", "key", "LoungeSearchUrl", "value", "")
            Using reader As XmlReader = XmlReader.Create(serializeFilePath)
                ' XML データの逆シリアル化を実行します
                Dim serializer As New XmlSerializer(GetType(CmmLoungeSearchModel))
                m_LoungeSearchInfo = CType(serializer.Deserialize(reader), CmmLoungeSearchModel)
            End Using

            InitializeCategoryItems()

            lblNotInternetConnect.Visible = False

        Catch ex As Exception
            ' On failure, the panel is hidden as in the offline case. If the context was already
            ' obtained, it also stays cached.
            pnlMain.Visible = False
            lblNotInternetConnect.Visible = True
            lblNotInternetConnect.Location = pnlMain.Location
            UIUtil.ShowErrorMessage("FAQ検索情報取得時にエラーが発生しました。", ex)
            Return
        End Try

    End Sub


    '----------------------------------------------------------------------
    ' 機能：カテゴリー項目の初期化
    ' 引数：なし
    ' 機能説明：カテゴリー項目を初期化する
    ' 備考：
    '----------------------------------------------------------------------
    Public Sub InitializeCategoryItems()

        ' The combo is rebuilt only when the user kind differs from the kind of the last fill.
        If beforeUserShubetsu = UserShubetsu Then
            Return
        End If

        If m_LoungeSearchInfo Is Nothing Then
            Return
        End If

        cboCategory.Items.Clear()

        ' This is recorded before the loop, so an exception while filling still counts as a fill.
        beforeUserShubetsu = UserShubetsu
        ' Items are ordered by ID. Kigyo users only get categories flagged ViewKigyoUser.
        For Each categoryModel In m_LoungeSearchInfo.Categories.OrderBy(Function(x) x.ID)
            '-- ユーザーの種別
            If UserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.Kigyo AndAlso _
                Not categoryModel.ViewKigyoUser Then
                Continue For
            End If
            ' The category Value stored here is what btnSearch_Click reads through
            ' SelectedItem.Value.
            cboCategory.Items.Add(New GrapeCity.Win.Input.ComboItem(0, Nothing, categoryModel.Name, Nothing, categoryModel.Value))
        Next

        ' The saved text is used when it matches an item. If it is empty or matches nothing, the
        ' first item is selected.
        If String.IsNullOrEmpty(m_CategoryText) Then
            ' 先頭を選択状態にする
            cboCategory.SelectedIndex = 0
        Else
            cboCategory.Text = m_CategoryText
            If cboCategory.SelectedIndex = -1 Then
                ' 先頭を選択状態にする
                cboCategory.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' A category is chosen in this order: a Dss match for frmDss forms, the default for the two
    ''' top menus, a match on the caller's SubSystemID, a match on the client business kind, then
    ''' the default.
    ''' </summary>
    Public Sub SetCategoryValue(callerUserContext As UserContextData, formId As String)
        InitializeData()

        If m_LoungeSearchInfo Is Nothing Then
            Return
        End If

        Dim selectIndex As Integer
        ' The default is the last item for Kigyo users and the first item otherwise.
        If UserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.Kigyo Then
            selectIndex = cboCategory.Items.Count - 1
        Else
            selectIndex = 0
        End If

        ' Form IDs are compared in lower case, so "frmDssAbc" takes this branch.
        If formId.ToLower().StartsWith("frmdss") Then
            Dim searchResult As CmmLoungeSearchModel.CategoryModel = FindCategory("Dss")

            If searchResult IsNot Nothing Then
                cboCategory.Text = searchResult.Name
                Return
            End If

        End If

        If formId.ToLower() = "frmcmmtopmenu" OrElse formId.ToLower() = "frmcmmcloudkigyomenu" Then
            cboCategory.SelectedIndex = selectIndex
            Return
        End If

        Dim sslSearchResult As CmmLoungeSearchModel.CategoryModel = FindCategory(callerUserContext.SubSystemID)

        If sslSearchResult IsNot Nothing Then
            cboCategory.Text = sslSearchResult.Name
            Return
        End If

        Dim komonsakiKeyword As String
        ' A business kind outside h, k, n and s gives an empty keyword. FindCategory never matches
        ' an empty keyword because it skips blank IDs.
        Select Case callerUserContext.Komonsaki.BusinessKbn.ToLower()
            Case "h"
                komonsakiKeyword = "hojin"
            Case "k"
                komonsakiKeyword = "kojin"
            Case "n"
                komonsakiKeyword = "nencho"
            Case "s"
                komonsakiKeyword = "sozoku"
            Case Else
                komonsakiKeyword = ""
        End Select

        sslSearchResult = FindCategory(komonsakiKeyword)

        If sslSearchResult IsNot Nothing Then
            cboCategory.Text = sslSearchResult.Name
            Return
        End If

        cboCategory.SelectedIndex = selectIndex

    End Sub


    '----------------------------------------------------------------------
    ' 機能：状態を保存する
    ' 引数：なし
    ' 機能説明：
    ' 備考：
    '----------------------------------------------------------------------
    Public Sub SaveState()

        ' These values go to Shared fields, so they outlive this instance and are restored by a
        ' later InitializeData.
        m_CategoryText = cboCategory.Text
        m_FaqChecked = chkFaq.Checked
        m_OnepointAdviceChecked = chkOnepointAdvice.Checked
        m_VideoManualChecked = chkVideoManual.Checked
        m_SearchText = txtSearchText.Text

    End Sub

    ''' <summary>
    ''' Returns the first category, in settings order rather than the combo's ID order, that has a
    ''' subsystem ID equal to the keyword after trimming and ignoring case. Kigyo users get the same
    ''' filter as the combo, so the match is always a listed item.
    ''' </summary>
    Private Function FindCategory(keyword As String) As CmmLoungeSearchModel.CategoryModel

        For Each categoryModel In m_LoungeSearchInfo.Categories

            '-- ユーザーの種別
            If UserShubetsu = CmmSideMenuEnum.hirobaUserShubetsu.Kigyo AndAlso _
                Not categoryModel.ViewKigyoUser Then
                Continue For
            End If

            For Each strSslID In categoryModel.SubSystemIDs.Where(Function(x) Not (x Is Nothing OrElse x.Trim() = ""))
                If strSslID.ToLower().Trim() = keyword.ToLower().Trim() Then
                    Return categoryModel
                End If
            Next strSslID
        Next categoryModel

        Return Nothing

    End Function

End Class
