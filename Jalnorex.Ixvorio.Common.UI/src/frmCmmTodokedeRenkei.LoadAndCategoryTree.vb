' Runs the load-time setup of the filing-form link screen and builds its category tree and form
' list. On load, it compares the form-definition version on the server with the one stored
' locally. If the user agrees, it downloads the category, form and tag data and stores them before
' recording the new version. It then builds the search combo and a three-level category tree, in a
' fixed order, from the gateway's major, middle and minor category tables. Selecting a node in
' create mode fills the summary sheet with one combo cell per form group. In edit mode it hands
' the node key to DatalibDisp.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Infragistics.Win
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports GrapeCity.Win.Input
Imports Jalnorex.Ixvorio.Common.UI.net.dorvera.www2
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports System.IO
Imports System.Net
Imports GrapeCity.Win.BaseGrid
Imports Infragistics.Win.UltraWinTree

''' <summary>
''' 届書連携のdllの作成(2知事ver)
''' </summary>
Partial Public Class frmCmmTodokedeRenkei
    Inherits FormBase

    '履歴一覧の列幅

    ''' <summary>
    ''' 帳票の固定情報を取得します。
    ''' </summary>
    Public ReadOnly Property fixGuideData() As FixGuideData
        Get
            ' Holds Nothing until the end of the Load handler assigns the guide data fetched for
            ' this form's ID.
            Return m_fixGuideDate
        End Get
    End Property

    ''' <summary>
    ''' Requires an Owner, since the form is centred over it. For example, an owner at Left 100 and
    ''' Width 800 with this form 400 wide gives Left 100 + (800 - 400) \ 2 = 300.
    ''' </summary>
    Private Sub frmCmmTodokedeRenkei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '表示位置の調整
        Me.Location = New Point((Me.Owner.Left + (Me.Owner.Width - Me.Width) \ 2), (Me.Owner.Top + (Me.Owner.Height - Me.Height) \ 2))

        ' The temp folder must exist before the tag-info download below writes Taginfo.txt into
        ' it.
        Dim TempDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\Temp\"
        '現在のディレクトリ(C:\Documents and Settings\user01\Local Settings\Application Data\JalnorexSoftware\ePAP\Temp\)が存在しない時
        If Not System.IO.Directory.Exists(TempDir) Then
            System.IO.Directory.CreateDirectory(TempDir)
        End If

        ' The subsystem is set before any gateway call below, because each of those calls receives
        ' UserContext.
        UserContext.SubSystemID = "Cmm"
        UserContext.SubSystemVersion = 0

        '届書フォーム定義の更新処理を行う事となったタイミングで行う(HP空き容量不足回避のため)
        'Update2018 届出システムでのみ使用していた定義を、rimeのインストールタイミングを変更したことによりローカルで行うように変更
        Dim cls As New DorveraUtil
        ' The server version is fetched inside the Try below, so a failure here is caught by the
        ' network error handler below.
        Dim FormServerVersion As String

        ' The CategoryData, FormData and FormClientVersion locals are only assigned inside the
        ' Try. A failure anywhere in it jumps to the Catch at the end of this block.
        Dim cmmTodokedeLogicGW As New CmmTodokedeLogicGW
        Dim CategoryData As DataSet
        Dim FormData As DataSet
        Dim TagData As DataSet
        Dim FormClientVersion As String

        Try
            FormServerVersion = cls.GetServerFormUpdate(UserContext)
            TagData = cmmTodokedeLogicGW.GetTodokedeFormUpdateInfo(UserContext)

            ' On a first run there is no stored version. A row of ten zeros is written so that any
            ' server version of ten digits compares as newer, and the label code below reads this
            ' same value as "never updated".
            If TagData.Tables("FormUpdateInfo").Rows.Count = 0 Then
                FormClientVersion = New String("0000000000")
                cmmTodokedeLogicGW.AddTodokedeFormUpdateInfo(UserContext, FormClientVersion)
            Else
                FormClientVersion = CType(TagData.Tables("FormUpdateInfo").Rows(0).Item(0), String)
            End If

            ' The versions are compared as strings, character by character. This matches numeric
            ' order only when both are digit strings of the same length.
            If (FormClientVersion < FormServerVersion) Then
                ' Declining the prompt leaves the stored version unchanged, so the same prompt
                ' appears again on the next load.
                Dim updateanser As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_Update", "", "", "", "", "", "")
                If (updateanser = Windows.Forms.DialogResult.Yes) Then
                    'メッセージを発報する
                    System.Windows.Forms.Application.DoEvents()

                    PrgFrm = New JalnorexProgressDialog
                    PrgFrm.Title = "届出フォームデータ更新"
                    PrgFrm.Message = vbNewLine + "最新のデータに更新します。しばらくお待ちください．．．"
                    PrgFrm.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
                    PrgFrm.TextVisible = True
                    PrgFrm.Show()
                    PrgFrm.Value = 20

                    Try

                        ' This local path is the target of the tag-info download. It is built the
                        ' same way as TempDir above.
                        Dim filename As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) _
                            + "\JalnorexSoftware\ePAP\Temp\" + "Taginfo.txt"

                        Dim retCategory As Result
                        Dim retForm As Result

                        ' フォーム定義を取得
                        Dim dorvera As New formprovider
                        Dim wclt As New WebClient()
                        Dim filepath As String = cls.GettodokedeFormUpdateFolder + "M_CmmTodokedeFormTaginfo.txt"
                        PrgFrm.Value = 30

                        ' Each service result is checked through its Errors member. Exit Try
                        ' leaves only the inner Try: the Finally disposes the progress dialog, and
                        ' Load carries on at BringToFront without storing anything or recording
                        ' the new version.
                        retCategory = dorvera.getCategoryList()
                        If retCategory.Errors Is Nothing Then
                            CategoryData = retCategory.Result1
                        Else
                            '失敗した場合エラーメッセージ表示
                            UIUtil.ShowErrorMessage("ネットワーク上で通信エラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            Logger.Instance.WriteTrace(LogLevel.Debug, retCategory.Errors)
                            Exit Try
                        End If
                        PrgFrm.Value = 40
                        retForm = dorvera.getFormList()
                        If retForm.Errors Is Nothing Then
                            FormData = retForm.Result1
                        Else
                            UIUtil.ShowErrorMessage("ネットワーク上で通信エラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            Logger.Instance.WriteTrace(LogLevel.Debug, retForm.Errors)
                            Exit Try
                        End If

                        ' タグ情報ファイルダウンロード
                        PrgFrm.Value = 50

                        ' The download runs only after both lists were fetched without errors, so
                        ' a failed fetch never leaves a partly refreshed tag file.
                        wclt.DownloadFile(filepath, filename)

                        PrgFrm.Value = 60
                        ' The category, form and tag updates run in this order. The new server
                        ' version is recorded last, at the 90% step, so any exception before that
                        ' leaves the old version stored and the update is offered again on the
                        ' next load.
                        cmmTodokedeLogicGW.CategoryUpdate(UserContext, CategoryData)
                        PrgFrm.Value = 70
                        cmmTodokedeLogicGW.FormInfoUpdate(UserContext, FormData)
                        PrgFrm.Value = 80
                        cmmTodokedeLogicGW.TagInfoUpdate(UserContext)
                        PrgFrm.Value = 90
                        cmmTodokedeLogicGW.SetTodokedeFormUpdateInfo(UserContext, FormServerVersion)
                        PrgFrm.Value = 99
                        ' The dialog is disposed here so the completion message is not shown
                        ' behind it. The Finally disposes it again on every exit path.
                        PrgFrm.Dispose()
                        updateanser = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_UpdateEnd", "", "", "", "", "", "")

                    Finally
                        PrgFrm.Dispose()
                    End Try
                Else
                    updateanser = UIUtil.ShowMessage(UserContext, "Cmm_Todokede_AfterUpdate", "", "", "", "", "", "")
                End If
            End If

            ' Brings this form back in front after the message boxes and the progress dialog have
            ' closed.
            Me.BringToFront()

            ' The version is re-read after a possible update so the label shows what is stored
            ' now. Row 0 is present because the first-run branch above inserts it.
            TagData = cmmTodokedeLogicGW.GetTodokedeFormUpdateInfo(UserContext)
            Dim FormUpdateinfoStr As String = NullReplace.NStr(TagData.Tables("FormUpdateInfo").Rows(0).Item(0))
            If FormUpdateinfoStr = "0000000000" Then
                Me.Updatelbl.Text = ""
            Else
                ' Takes the first eight characters as year, month and day. For example,
                ' "1234567890" is shown as 1234/56/78 after the label prefix.
                Me.Updatelbl.Text = "届出フォーム情報更新日：" + Mid(FormUpdateinfoStr, 1, 4) + "/" + Mid(FormUpdateinfoStr, 5, 2) + "/" + Mid(FormUpdateinfoStr, 7, 2)
            End If

            ' 処理を中止
        Catch ex As Exception
            ' Network and update failures are reported here, and loading then continues, so the
            ' trees and sheet are still built from local data.
            UIUtil.ShowErrorMessage("ネットワーク上で通信エラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
        End Try

        ' The screen opens in create mode. The edit panel is disabled until another mode is
        ' chosen.
        CreateRadioButton.Checked = True
        EditRadioButton.Checked = False
        EditorRadioButton.Checked = False
        EditPanel.Enabled = False

        ' The order matters. Majortree_Make clears the tree and adds the top nodes,
        ' Middletree_Make finds its parents by key among those nodes, and Minortree_Make finds its
        ' parents among the middle nodes.
        KensakuTree_Make()
        Majortree_Make()
        Middletree_Make()
        Minortree_Make()

        '履歴一覧の設定
        SummarySheet.ColumnHeaders(1, 0).Caption = "作成"
        ' Column 0 holds the form combo and is much wider than the three narrow columns after it.
        SummarySheet.Columns(0).Width = 550
        SummarySheet.Columns(1).Width = 70
        SummarySheet.Columns(2).Width = 70
        SummarySheet.Columns(3).Width = 70
        Dim CategoryEditor As ButtonEditor
        ' Assumes column 1 already has a ButtonEditor. The editor is given the caption and
        ' assigned back to the column.
        CategoryEditor = SummarySheet.Columns(1).Editor
        CategoryEditor.Text = "作成"
        SummarySheet.Columns(1).Editor = CategoryEditor
        ' Stores the first column's width and the rest of the form's width beside it. For example,
        ' with a form 900 wide and the column at 550, m_intDiff is 350.
        m_intColWidth = SummarySheet.Columns(0).Width '選択されたColumns(0)の幅 (0902 全角5文字分の長さを変更しました。影響なし)
        m_intDiff = Me.Width - m_intColWidth

        '帳票の固定情報を取得する
        Dim fwkFixGuide As New FwkFixGuideLogicGW         '帳票の固定情報
        ' Fills the backing field of fixGuideData, and the fixed guide text for this screen is
        ' shown from it.
        m_fixGuideDate = fwkFixGuide.GetGuideData(UserContext, Me.FormID)    '帳票の固定データ情報を取得
        lblKoteiGuide.Text = m_fixGuideDate.GetGuideinfo("frmCmmTodokedeRenkei")
    End Sub

    ''' <summary>
    ''' F12 closes only this form. A failure while closing is reported and logged instead of being
    ''' raised.
    ''' </summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Try
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString)
        End Try
    End Sub

    'Shift + F12キーダウン
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' Shift+F12 closes every form through the shared FormController instance.
        Dim FrmController As FormController = FormController.Instance
        FrmController.AllClose()
    End Sub

    '検索ツリーメイク
    Private Sub KensakuTree_Make()
        ' Must run only once per form: the two columns are added without checking whether they
        ' exist, and adding a column name that already exists throws.
        Dim row As DataRow = ComboTable.NewRow

        ComboTable.Columns.Add("CategoryKey", GetType(String))
        ComboTable.Columns.Add("CategoryName", GetType(String))


        ' Row i of ComboTable matches item i of the search combo, so a combo index maps straight
        ' to a category key. Key "0" marks the all-categories entry.
        row = ComboTable.NewRow
        row.Item("CategoryKey") = NullReplace.NStr(0)
        row.Item("CategoryName") = NullReplace.NStr("全ての種類")
        ComboTable.Rows.Add(row)
        ' Each item text starts with a space, and ComboTable keeps the name without it.
        CategorySerchCombo.Items.Add(" " + NullReplace.NStr("全ての種類"))
        Try
            Dim CmmTodokedeLogicGW As New CmmTodokedeLogicGW
            Dim ResultDataSet As New DataSet
            ResultDataSet = CmmTodokedeLogicGW.GetTodokedeMajorCategoryInfo(UserContext)
            For Each MajorCategory As DataRow In ResultDataSet.Tables("TodokedeMajorCategory").Rows
                row = ComboTable.NewRow
                row.Item("CategoryKey") = NullReplace.NStr(MajorCategory.Item("Category1"))
                row.Item("CategoryName") = NullReplace.NStr(MajorCategory.Item("CategoryName"))
                ComboTable.Rows.Add(row)
                CategorySerchCombo.Items.Add(" " + NullReplace.NStr(MajorCategory.Item("CategoryName")))
            Next
            ' Index 0 selects the all-categories entry. An exception while loading is logged,
            ' leaving only the entries added before it.
            CategorySerchCombo.SelectedIndex = 0
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
        End Try
    End Sub
    '第１分類の分類ツリー作成メソッド
    Private Sub Majortree_Make()
        Try
            ' Clears the tree and empties the summary sheet before rebuilding, so no rows from an
            ' earlier selection remain.
            CategoryTree.Nodes.Clear()
            CategoryTree.Show()
            SummarySheet.MaxRows = 0
            Dim CmmTodokedeLogicGW As New CmmTodokedeLogicGW
            Dim ResultDataSet As New DataSet
            ResultDataSet = CmmTodokedeLogicGW.GetTodokedeMajorCategoryInfo(UserContext)
            For Each MajorCategory As DataRow In ResultDataSet.Tables("TodokedeMajorCategory").Rows
                ' Each node key has the form Category1-Category2-Category3. The middle and minor
                ' builders later look up parents by keys of this form.
                Dim tempkey As String = NullReplace.NStr(MajorCategory.Item("Category1")) & "-" & NullReplace.NStr(MajorCategory.Item("Category2")) & "-" & NullReplace.NStr(MajorCategory.Item("Category3"))
                CategoryTree.Nodes.Add(tempkey, NullReplace.NStr(MajorCategory.Item("CategoryName")))
            Next
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
        End Try
    End Sub
    '第2分類の分類ツリー作成メソッド(部門1003のように可変パターン取り込み版)
    Private Sub Middletree_Make()
        Try
            Dim CmmTodokedeLogicGW As New CmmTodokedeLogicGW
            Dim ResultDataSet As New DataSet
            ResultDataSet = CmmTodokedeLogicGW.GetTodokedeMiddleCategoryInfo(UserContext)
            For Each MidleCategory As DataRow In ResultDataSet.Tables("TodokedeMidlleCategory").Rows
                Dim ParentNode As New UltraTreeNode
                ' A middle row's parent is the top node whose key has zeros in the second and
                ' third parts. For example, row (3, 2, 0) goes under "3-0-0" with key "3-2-0".
                Dim PrentKey As String = NullReplace.NStr(MidleCategory.Item("Category1")) & "-" & "0-0"

                ParentNode.Key = NullReplace.NStr(MidleCategory.Item("Category1")) & "-" & NullReplace.NStr(MidleCategory.Item("Category2")) & "-" & NullReplace.NStr(MidleCategory.Item("Category3"))
                ParentNode.Text = NullReplace.NStr(MidleCategory.Item("CategoryName"))
                ' If no node has the parent key, the exception stops this loop and is logged, so
                ' the rows after it are not added.
                CategoryTree.GetNodeByKey(PrentKey).Nodes.Add(ParentNode) 'ノードの追加
            Next

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
        End Try
    End Sub
    '第3分類の分類ツリー作成メソッド
    Private Sub Minortree_Make()
        Try
            Dim CmmTodokedeLogicGW As New CmmTodokedeLogicGW
            Dim ResultDataSet As New DataSet
            ResultDataSet = CmmTodokedeLogicGW.GetTodokedeMinorCategoryInfo(UserContext)
            For Each MinorCategory As DataRow In ResultDataSet.Tables("TodokedeMinorCategory").Rows
                Dim ParentNode As New UltraTreeNode()
                ' A minor row hangs under the middle node whose third part is 0. For example, row
                ' (3, 2, 5) goes under "3-2-0" with key "3-2-5".
                Dim PrentKey As String = NullReplace.NStr(MinorCategory.Item("Category1")) & "-" & NullReplace.NStr(MinorCategory.Item("Category2")) & "-0"
                ParentNode.Key = NullReplace.NStr(MinorCategory.Item("Category1")) & "-" & NullReplace.NStr(MinorCategory.Item("Category2")) & "-" & NullReplace.NStr(MinorCategory.Item("Category3"))
                ParentNode.Text = NullReplace.NStr(MinorCategory.Item("CategoryName"))
                CategoryTree.GetNodeByKey(PrentKey).Nodes.Add(ParentNode) 'ノードの追加
            Next
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
        End Try
    End Sub
    'ノード選択時イベントハンドラ
    Private Sub CategoryTree_AfterSelect(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTree.SelectEventArgs) Handles CategoryTree.AfterSelect
        Dim Category1 As String
        Dim Category2 As String
        Dim Category3 As String
        Dim CheckCategoryID As String
        Dim ResultDataSet As DataSet
        Dim dt As DataTable
        Dim cnt As Integer          '行位置用
        Dim row As DataRow          'seiteiintable用行オブジェクト
        Dim line As Integer         '行数
        Dim TempCategoryID As DataRow
        Dim m_ComboEditor As SuperiorComboEditor

        ' In create mode, the selected node's three key parts choose the forms listed in the
        ' summary sheet.
        If CreateRadioButton.Checked = True Then
            CheckCategoryID = "99_999_99"    '初期化
            Try
                dt = New DataTable
                row = dt.NewRow
                dt.Columns.Add("FormIDKey", GetType(String))
                dt.Columns.Add("HelpIDKey", GetType(String))
                dt.Columns.Add("KisaiKey", GetType(String))

                Dim SelectCategoryID As String = CategoryTree.ActiveNode.Key
                ' Keys without a hyphen end the handler here. Otherwise the key is split into
                ' exactly three parts.
                If InStr(SelectCategoryID, "-") < 1 Then Exit Sub
                Category1 = Split(SelectCategoryID, "-")(0)
                Category2 = Split(SelectCategoryID, "-")(1)
                Category3 = Split(SelectCategoryID, "-")(2)

                Dim CmmTodokedeLogicGW As New CmmTodokedeLogicGW
                ResultDataSet = New DataSet
                ResultDataSet = CmmTodokedeLogicGW.GetTodokedeCategoryInfo(UserContext, NullReplace.NInt(Category1), NullReplace.NInt(Category2), NullReplace.NInt(Category3))
                '届出分類ごとの届書数をカウント
                line = 0 '行数を初期化
                ' Counts one row each time the first nine characters of the form ID change between
                ' consecutive rows. This equals the number of distinct groups only when the rows
                ' arrive grouped by that prefix.
                For Each categoryinfo As DataRow In ResultDataSet.Tables("TodokedeCategory").Rows
                    If CheckCategoryID <> Mid(NullReplace.NStr(categoryinfo.Item("TodokedeFormID")), 1, 9) Then
                        line += 1
                        CheckCategoryID = Mid(NullReplace.NStr(categoryinfo.Item("TodokedeFormID")), 1, 9)
                    End If
                Next
                ' Redraw is off while the rows are resized and filled, and it is turned back on
                ' after InitSheet.
                SummarySheet.Redraw = False  '初めに再描画を遅らし
                SummarySheet.MaxRows = line
                SummarySheet.Rows.SetAllRowsHeight(23)
                Dim NullColumnCnt As Integer = 0
                '見た目に順番なし
                CheckCategoryID = "99_999_99"
                For Each TempCategoryID In ResultDataSet.Tables("TodokedeCategory").Rows
                    If CheckCategoryID <> Mid(NullReplace.NStr(TempCategoryID.Item("TodokedeFormID")), 1, 9) Then
                        ' A new combo editor is built for each new nine-character prefix. Its
                        ' items come from a second query keyed by the trimmed form ID of the
                        ' current row.
                        m_ComboEditor = New SuperiorComboEditor()
                        m_ComboEditor.Editable = False
                        m_ComboEditor.TextBoxStyle = Editors.TextBoxStyle.TextBox
                        m_ComboEditor.DropDownItemsStyle = Editors.DropDownItemsStyle.Comment
                        m_ComboEditor.ImageWidth = 18
                        Dim CmmTodokedeLogicGW2 As New CmmTodokedeLogicGW
                        Dim ResultDataSet2 As DataSet
                        ResultDataSet2 = CmmTodokedeLogicGW2.GetTodokedeFormInfo(UserContext, NullReplace.NInt(Category1), NullReplace.NInt(Category2), NullReplace.NInt(Category3), Trim(NullReplace.NStr(TempCategoryID.Item("TodokedeFormID"))))
                        Dim ComboItem As Editors.ComboItem
                        For Each categoryform As DataRow In ResultDataSet2.Tables("TodokedeForm").Rows
                            ComboItem = New Editors.ComboItem()
                            Dim itemText As String
                            itemText = Trim(NullReplace.NStr(categoryform.Item("TodokedeFormName"))) + "：【 " + Trim(NullReplace.NStr(categoryform.Item("TodokedeReleaseDate"))) + " 】"
                            ' Image 0 from the image list marks forms whose application-support
                            ' flag is "1". Forms whose other flag is "1" get the PDF suffix on
                            ' their text.
                            If NullReplace.NStr(categoryform.Item("TodokedeShinseiTaiouUmu")) = "1" Then
                                ComboItem.Image = ImageList1.Images(0)
                            Else
                                ComboItem.Image = Nothing
                            End If
                            If NullReplace.NStr(categoryform.Item("TodokedeShikibetsuFlug")) = "1" Then
                                itemText += "〔PDF〕"
                            End If
                            ComboItem.Content = itemText
                            ' The trimmed form ID goes into Description, and the name plus the
                            ' release date in brackets goes into Content.
                            ComboItem.Description = Trim(NullReplace.NStr(categoryform.Item("TodokedeFormID")))
                            m_ComboEditor.Items.Add(ComboItem)
                            row = dt.NewRow
                            row.Item("FormIDKey") = NullReplace.NStr(categoryform.Item("TodokedeFormID"))
                            row.Item("HelpIDKey") = NullReplace.NStr(categoryform.Item("TodokedePDFHelpName"))
                            row.Item("KisaiKey") = NullReplace.NStr(categoryform.Item("TodokedeKisaiYoryoName"))
                            dt.Rows.Add(row)

                            ' After the inner loop, CheckCategoryID holds the prefix of the last
                            ' form added. The outer loop then skips further rows of the same
                            ' group.
                            CheckCategoryID = Mid(categoryform.Item("TodokedeFormID"), 1, 9)
                        Next

                        ' Only groups that returned forms take a sheet cell. Value 0 selects the
                        ' first item, and NullColumnCnt is the index of the next free cell.
                        If ResultDataSet2.Tables("TodokedeForm").Rows.Count > 0 Then
                            'Category3に対する項目(ComboTable#0)を追加
                            SummarySheet(0, NullColumnCnt).Editor = m_ComboEditor
                            SummarySheet(0, NullColumnCnt).Value = 0
                            NullColumnCnt += 1
                        End If
                    End If
                Next
                ' Trims the sheet to the number of cells actually filled, which can be fewer than
                ' the count made in the first pass.
                SummarySheet.MaxRows = NullColumnCnt

                Me.SummarySheet.Controller.InitSheet()
                SummarySheet.Redraw = True

            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Debug, ex.ToString())
            End Try
        ElseIf EditRadioButton.Checked = True Then
            ' In edit mode only keys without a hyphen are passed on. A key with a hyphen ends the
            ' handler without a change.
            If InStr(CategoryTree.ActiveNode.Key, "-") > 0 Then Exit Sub
            Call DatalibDisp(CategoryTree.ActiveNode.Key)    '届出分類ごとのｄｌｌデータをdatatableにする

        End If

    End Sub

End Class
