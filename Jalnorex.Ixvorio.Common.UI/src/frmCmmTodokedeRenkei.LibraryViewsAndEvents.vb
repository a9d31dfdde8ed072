' Drives the library side of the notification-form screen: radio buttons switch between a keyword
' search over forms (create mode), the client's saved form files on disk (edit mode), and a
' history view handed to DorveraUtil. In edit mode, KomonsakiLibraryDisp clears CategoryTree and
' calls LoadHardDriveData. LoadHardDriveData makes sure the client's 届出フォーム folder exists, fills
' the tree through LoadSubFolders, then fills SummarySheet through DatalibDisp. Every row added to
' SummarySheet gets its own combo editor whose single item keeps the form ID or file path in
' Description. Errors go to the trace log and the action ends without a message to the user.
Imports System.IO
Imports GrapeCity.Win.ElTabelle.Editors
Imports Infragistics.Win.UltraWinTree
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Partial Public Class frmCmmTodokedeRenkei
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' Starts the external upload tool for the given file, passing the user's Dorvera login as
    ''' command-line arguments.
    ''' </summary>
    Private Sub ShowPdfRenkei(ByVal strFName As String)
        Dim dorveraLogicGW As New FwkDorveraLogicGW
        Dim LoginData As DorveraLoginData
        ' The login is read before the Try, so a failure here is not caught by this method's
        ' handler.
        LoginData = dorveraLogicGW.GetLoginSetting(UserContext, UserContext.User.UserID)

        Dim PDFCmd As String
        PDFCmd = ""
        Try
            '環境設定からのインストール先取得
            Dim strInstallPos As String = RegUtil.GetSettingString("InstallPosition", "InstallInfo")

            ' Builds the argument string: the file name in double quotes so it survives spaces,
            ' then the user ID and the password, separated by spaces.
            PDFCmd = """" & strFName & """ " & LoginData.DorveraUserID & " " & LoginData.DorveraPassword

            ' The install position is joined to the relative path with no separator added, so the
            ' registry value must already end with one. Cloud and on-premise installs keep the
            ' tool under different subfolders.
            If Not AccessController.Instance.isCloud() Then
                Diagnostics.Process.Start(strInstallPos & "ePAP\Tools\XmlUploadTray\upload.exe", PDFCmd)
            Else
                Diagnostics.Process.Start(strInstallPos & "ePAPCloud\Tools\XmlUploadTray\upload.exe", PDFCmd)
            End If


        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            ' A failed start is only logged; the caller gets no indication of it.
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Hands the resource string to DorveraUtil together with the current user; any exception is
    ''' logged and swallowed.
    ''' </summary>
    Private Sub ShowFormRenkei(ByVal strRes As String)

        Dim viewRenkei As New DorveraUtil
        Try
            viewRenkei.ShowFormRenkei(UserContext, UserContext.User.UserID, strRes)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            Exit Sub
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   ハードディスクからデータの取り込み
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LoadHardDriveData()

        ' ディレクトリ＞サブディレクトリの選択
        Dim TodokedeFolder As String
        ' The folder path ends in a backslash, so the subfolder name is appended directly.
        Try
            'エクスポート先フォルダパス取得
            Dim folderSettingGW As New FwkFolderSettingLogicGW
            TodokedeFolder = folderSettingGW.GetFolderPath(UserContext, ColumnExportFolderPath) + "\" + UserContext.Komonsaki.KomonsakiID + "\"

            ' 届出情報保存用フォルダの作成
            If Not Directory.Exists(TodokedeFolder) Then
                ' If the client folder is missing, the form subfolder is created beneath it. The
                ' check at 68 covers the other case, where the client folder exists but the
                ' subfolder does not. Either way, the subfolder exists before DatalibDisp reads
                ' it.
                MkDir(TodokedeFolder & "届出フォーム")
            End If

            If Directory.Exists(TodokedeFolder) AndAlso Not Directory.Exists(TodokedeFolder & "届出フォーム") Then
                MkDir(TodokedeFolder & "届出フォーム")
            End If

            ' The tree is rooted at the client folder, not at the form subfolder, so the root
            ' node's key is that path with its trailing backslash.
            LoadSubFolders(New DirectoryInfo(TodokedeFolder))

            ' ディレクトリ＞サブディレクトリ＞ファイルの選択
            Dim FormFolder As String = TodokedeFolder & "届出フォーム"

            ' The sheet lists only the files directly inside the form subfolder.
            DatalibDisp(FormFolder)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            Exit Sub
        End Try

    End Sub


    '再帰呼び出しで、起点フォルダ以下すべてのサブフォルダーを登録する(5階層をすべて表示)
    Private Sub LoadSubFolders(ByVal ParentFolder As DirectoryInfo, Optional ByVal ParentNode As UltraTreeNode = Nothing)
        ' Each node's key is the folder's full path, which lets callers find a node again with
        ' GetNodeByKey. A folder added under a parent that already has a child with the same key
        ' makes Add throw.
        Dim key As String
        Dim text As String
        text = ParentFolder.Name
        key = ParentFolder.FullName
        If ParentNode Is Nothing Then
            ParentNode = CategoryTree.Nodes.Add(key, text)
        Else
            ParentNode = ParentNode.Nodes.Add(key, text)
            ' A node at level 5 or deeper is added, but its subfolders are not walked, which
            ' bounds the depth of the recursion.
            If ParentNode.Level >= 5 Then
                Return
            End If
        End If

        Dim subfolder As DirectoryInfo
        ' A subfolder that fails, for example one the user may not read, is logged and skipped,
        ' and its siblings are still loaded. A failure in GetDirectories on the root itself
        ' reaches LoadHardDriveData's handler instead.
        For Each subfolder In ParentFolder.GetDirectories()
            Try
                LoadSubFolders(subfolder, ParentNode)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            End Try
        Next

        ParentNode.ExpandAll()

    End Sub
    ''' <summary>
    ''' Runs whenever either button's Checked value changes, both when it is set and when it is
    ''' cleared. Clearing EditorRadioButton below raises this handler again.
    ''' </summary>
    Private Sub CreateRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        CreateRadioButton.CheckedChanged, EditorRadioButton.CheckedChanged

        ' Redraw is turned off while the columns and rows are rebuilt, which avoids repainting at
        ' every step.
        SummarySheet.Redraw = False

        If CreateRadioButton.Checked Then

            EditorRadioButton.Checked = False
            EditRadioButton.Checked = False
            CenterRadioButton.Checked = False

            ' Create mode disables EditPanel and shows columns 2 and 3, and the button column
            ' reads "作成".
            EditPanel.Enabled = False

            ' 作成
            Dim FileNameEditor As ButtonEditor
            FileNameEditor = SummarySheet.Columns(1).Editor

            FileNameEditor.Text = "作成"
            SummarySheet.Columns(1).Editor = FileNameEditor

            ' Clears the rows. Create mode shows nothing until a search fills the sheet.
            SummarySheet.MaxRows = 0

            SummarySheet.ColumnHeaders(0, 0).Caption = "フォーム名称：【リリース日】"
            SummarySheet.ColumnHeaders(1, 0).Caption = "作成"

            SummarySheet.Columns(2).Hidden = False
            SummarySheet.Columns(3).Hidden = False

            ' Column 0 takes the form width less m_intDiff. Edit mode gives it 140 more because
            ' two columns are hidden there.
            SummarySheet.Columns(0).Width = Me.Width - m_intDiff
            Majortree_Make()
            Middletree_Make()
            Minortree_Make()

        ElseIf EditorRadioButton.Checked Then
            ' KomonsakiLibraryDisp checks EditRadioButton and unchecks CreateRadioButton. It then
            ' rebuilds the tree and sheet from disk.
            KomonsakiLibraryDisp()

            Dim folderSettingGW As New FwkFolderSettingLogicGW
            Dim TodokedeFolder As String
            'エクスポート先フォルダパス取得
            TodokedeFolder = folderSettingGW.GetFolderPath(UserContext, ColumnExportFolderPath) & _
                "\" & UserContext.Komonsaki.KomonsakiID & "\届出フォーム"

            ' Selects the node whose key is the form subfolder path; nothing is selected if the
            ' tree has no such node.
            CategoryTree.ActiveNode = CategoryTree.GetNodeByKey(TodokedeFolder)
            If CategoryTree.ActiveNode IsNot Nothing Then
                CategoryTree.ActiveNode.Selected = True
            End If

            EditorRadioButton.Focus()
        End If

        SummarySheet.Redraw = True

    End Sub

    ''' <summary>
    ''' Checking CreateRadioButton first switches the sheet to create mode (through CheckedChanged
    ''' if the mode changes) before the keyword is validated.
    ''' </summary>
    Private Sub SerchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerchButton.Click

        CreateRadioButton.Checked = True
        EditorRadioButton.Checked = False
        EditRadioButton.Checked = False
        CenterRadioButton.Checked = False

        If SerchTextBox.Text = "" Then
            UIUtil.ShowMessage(UserContext, "Cmm_Todokede_KeyWord")

            Exit Sub
        End If

        ' Keywords shorter than three characters are rejected; "ab" stops here, "abc" goes on to
        ' the search.
        If Len(SerchTextBox.Text) < 3 Then
            UIUtil.ShowMessage(UserContext, "Cmm_Todokede_KeyWordLess")
            Exit Sub
        End If

        Try
            Dim intSerchIndex As Integer
            ' The combo index picks a row of ComboTable. A SelectedIndex of -1 throws, and the
            ' catch below logs it.
            intSerchIndex = CategorySerchCombo.SelectedIndex

            Dim Category1 As String
            Category1 = ComboTable.Rows(intSerchIndex).Item(0)
            Dim Category2 As String
            Category2 = ComboTable.Rows(intSerchIndex).Item(1)
            Dim strSerchKeyWord As String
            strSerchKeyWord = SerchTextBox.Text


            ' テーブルを宣言します
            Dim dT As New DataTable
            Dim dR As DataRow = dT.NewRow
            Dim RowCnt As Integer = 0
            Dim rowWork As DataRow

            ' ファイルIDカラムを追加します
            dT.Columns.Add("FormIDKey", Type.GetType("System.String"))
            dT.Columns.Add("HelpIDKey", Type.GetType("System.String"))
            dT.Columns.Add("KisaiKey", Type.GetType("System.String"))

            Dim todokedeGW As New CmmTodokedeLogicGW
            Dim todokedeDataSet As New DataSet

            SummarySheet.MaxRows = 0
            SummarySheet.Rows.SetAllRowsHeight(23)
            SummarySheet.Columns(2).Hidden = False
            SummarySheet.Columns(3).Hidden = False

            Dim gwTodokedeEngine As New CmmTodokedeLogicGW
            Dim strPreFormIDKey As String
            ' Holds the form ID of the last row added. Consecutive result rows with the same form
            ' ID therefore produce just one sheet row, so the results must be grouped by form ID
            ' for this to remove repeats.
            strPreFormIDKey = "99_999_99_99x"
            todokedeDataSet = todokedeGW.GetSerchFormInfo(UserContext, NullReplace.NStr(strSerchKeyWord))
            SummarySheet.Redraw = False
            For Each rowWork In todokedeDataSet.Tables("SerchForm").Rows

                ' ComboBoxEditor生成
                Dim superiorCombo As New SuperiorComboEditor
                superiorCombo.Editable = False
                superiorCombo.ShowDropDown = Visibility.Always
                superiorCombo.TextBoxStyle = TextBoxStyle.Flat
                superiorCombo.DropDownItemsStyle = DropDownItemsStyle.ListViewStyle
                superiorCombo.ImageWidth = 18

                ' A Category1 of "0" accepts every row; any other value keeps only rows whose
                ' Category1 matches it.
                If Category1 = "0" Or Category1 = NullReplace.NStr(rowWork.Item("Category1")) Then
                    ' 大分類名が同じなら
                    If strPreFormIDKey <> Trim(NullReplace.NStr(rowWork.Item("TodokedeFormID"))) Then
                        'データを設定
                        SummarySheet.MaxRows = RowCnt + 1
                        Dim item As ComboItem = New ComboItem()
                        Dim strComboItem As String
                        strComboItem = Trim(NullReplace.NStr(rowWork.Item("TodokedeFormName"))) & "：【 " & Trim(NullReplace.NStr(rowWork.Item("TodokedeReleaseDate"))) & " 】"

                        If NullReplace.NStr(rowWork.Item("TodokedeShinseiTaiouUmu")) = "1" Then
                            item.Image = ImageList1.Images(0)
                        Else
                            item.Image = Nothing
                        End If

                        If NullReplace.NStr(rowWork.Item("TodokedeShikibetsuFlug")) = "1" Then
                            strComboItem = strComboItem & "〔PDF〕 "
                        End If

                        item.Content = strComboItem
                        ' The trimmed form ID goes in Description, so it travels with the cell.
                        item.Description = Trim(NullReplace.NStr(rowWork.Item("TodokedeFormID")))
                        superiorCombo.Items.Add(item)

                        SummarySheet.Item(0, RowCnt).Editor = superiorCombo
                        ' Value 0 selects the combo's only item, so the cell shows the text built
                        ' above.
                        SummarySheet.Item(0, RowCnt).Value = 0

                        dR = dT.NewRow

                        dR.Item("FormIDKey") = NullReplace.NStr(rowWork.Item("TodokedeFormID"))
                        dR.Item("HelpIDKey") = NullReplace.NStr(rowWork.Item("TodokedePDFHelpName"))
                        dR.Item("KisaiKey") = NullReplace.NStr(rowWork.Item("TodokedeKisaiYoryoName"))

                        dT.Rows.Add(dR)

                        RowCnt += 1
                        strPreFormIDKey = Trim(NullReplace.NStr(rowWork.Item("TodokedeFormID")))
                    End If
                End If
            Next

            ' InitSheet runs after all rows are set, so it sees the final row count.
            Me.SummarySheet.Controller.InitSheet()
            SummarySheet.Redraw = True
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            Exit Sub
        End Try
    End Sub

    Private Sub FormTopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormTopButton.Click

        Dim viewRenkei As New DorveraUtil
        viewRenkei.ShowTodokede(UserContext, UserContext.User.UserID)

    End Sub

    ''' <summary>
    ''' In create and edit modes, column 0 follows the form width but never drops below
    ''' m_intColWidth. For example, with width 1000, m_intDiff 300 and m_intColWidth 600, column 0
    ''' becomes 700 (840 in edit mode). At width 800 it stays at 600 (740 in edit mode).
    ''' </summary>
    Private Sub SummarySheet_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummarySheet.Resize

        If CreateRadioButton.Checked Then
            If m_intColWidth < Me.Width - m_intDiff Then
                SummarySheet.Columns(0).Width = Me.Width - m_intDiff
            Else
                SummarySheet.Columns(0).Width = m_intColWidth
            End If
        ElseIf EditRadioButton.Checked Then
            If m_intColWidth < Me.Width - m_intDiff Then
                SummarySheet.Columns(0).Width = Me.Width - m_intDiff + 140
            Else
                SummarySheet.Columns(0).Width = m_intColWidth + 140
            End If

        End If

    End Sub

    ''' <summary>
    ''' History mode empties the tree and the sheet, then leaves the display to DorveraUtil.
    ''' </summary>
    Private Sub CenterRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterRadioButton.Click


        Me.CategoryTree.Nodes.Clear()
        SummarySheet.MaxRows = 0
        Dim viewRenkei As New DorveraUtil
        viewRenkei.ShowFormRireki(UserContext, UserContext.User.UserID)

    End Sub

    ''' <summary>
    ''' Fills SummarySheet with one row per form file in FormFolder. The file type is judged only by
    ''' the last three characters of the name.
    ''' </summary>
    Private Sub DatalibDisp(ByVal FormFolder As String)

        ' ディレクトリ内のファイル一覧取得
        Dim strDipText As String = String.Empty
        Dim xmlDoc As XML.XmlDocument = New XML.XmlDocument()
        ' Turning off the resolver stops XmlDocument from fetching external DTDs or entities while
        ' files are parsed.
        xmlDoc.XmlResolver = Nothing
        Dim c As Integer = 0
        Try
            ' スプレッド初期化  開く、ファイル名、作成日時
            SummarySheet.MaxRows = 0
            SummarySheet.Rows.SetAllRowsHeight(23)
            ' The pattern "*.x*" returns .xml, .xfd and other .x files. Names ending in anything
            ' other than "xml" or "xfd", such as "lsx" from ".xlsx", add no row.
            For Each strFName As String In Directory.GetFiles(FormFolder, "*.x*")
                Try
                    Dim superiorCombo As New SuperiorComboEditor
                    superiorCombo.Editable = False
                    superiorCombo.ShowDropDown = Visibility.Always
                    superiorCombo.TextBoxStyle = TextBoxStyle.Flat
                    superiorCombo.DropDownItemsStyle = DropDownItemsStyle.ListViewStyle
                    superiorCombo.ImageWidth = 0

                    Dim strExtension As String = ""
                    strExtension = Microsoft.VisualBasic.Right(strFName, 3).ToLower
                    ' XMLファイルの取り込み
                    If strExtension = "xml" Then

                        ' Load only checks that the file parses. A file that does not parse throws
                        ' before MaxRows grows, so it is logged and skipped with no empty row left
                        ' behind.
                        xmlDoc.Load(strFName)
                        ' Files ending in .xml get the " 〔PDF〕" mark; .xfd files show the bare
                        ' file name.
                        strDipText = System.IO.Path.GetFileName(strFName) & " 〔PDF〕"

                        SummarySheet.MaxRows = c + 1
                        Dim item As ComboItem = New ComboItem()
                        item.Image = Nothing
                        item.Content = strDipText
                        ' The full path goes in Description, unlike search mode, which stores a
                        ' form ID there.
                        item.Description = strFName
                        superiorCombo.Items.Add(item)

                        SummarySheet.Item(0, c).Editor = superiorCombo
                        SummarySheet.Item(0, c).Value = 0


                        ' c counts only the rows actually added, so it is always the next free row
                        ' index.
                        c = c + 1
                    ElseIf strExtension = "xfd" Then

                        xmlDoc.Load(strFName)
                        strDipText = System.IO.Path.GetFileName(strFName)

                        SummarySheet.MaxRows = c + 1
                        Dim item As ComboItem = New ComboItem()
                        item.Image = Nothing
                        item.Content = strDipText
                        item.Description = strFName

                        superiorCombo.Items.Add(item)

                        SummarySheet.Item(0, c).Editor = superiorCombo
                        SummarySheet.Item(0, c).Value = 0

                        c = c + 1

                    End If
                Catch ex As Exception
                    Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                    Continue For
                End Try
            Next
            Me.SummarySheet.Controller.InitSheet()
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Redraw is off around the whole switch to edit mode, so the sheet repaints once.
    ''' </summary>
    Private Sub EditRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRadioButton.Click

        SummarySheet.Redraw = False
        KomonsakiLibraryDisp()

        SummarySheet.Redraw = True

    End Sub

    Private Sub KomonsakiLibraryDisp()

        ' EditorRadioButton is left as it is; only the other three buttons are set.
        CreateRadioButton.Checked = False
        EditRadioButton.Checked = True
        CenterRadioButton.Checked = False

        EditPanel.Enabled = True

        ' 開く
        Dim FileNameEditor As ButtonEditor
        ' Reuses the column's existing ButtonEditor and puts it back with the caption "開く".
        FileNameEditor = SummarySheet.Columns(1).Editor

        FileNameEditor.Text = "開く"
        SummarySheet.Columns(1).Editor = FileNameEditor

        SummarySheet.ColumnHeaders(0, 0).Caption = "ファイル名：【フォーム名称】"
        SummarySheet.ColumnHeaders(1, 0).Caption = "開く"

        SummarySheet.Columns(2).Hidden = True
        SummarySheet.Columns(3).Hidden = True

        SummarySheet.Columns(0).Width = Me.Width - m_intDiff + 140
        ' The tree must be cleared before LoadHardDriveData adds the root node again, or the old
        ' nodes stay alongside the new ones.
        Me.CategoryTree.Nodes.Clear()
        LoadHardDriveData()

        Dim folderSettingGW As New FwkFolderSettingLogicGW
        Dim TodokedeFolder As String
        'エクスポート先フォルダパス取得
        TodokedeFolder = folderSettingGW.GetFolderPath(UserContext, ColumnExportFolderPath) & _
            "\" & UserContext.Komonsaki.KomonsakiID & "\届出フォーム"

        ' Selects the node keyed by the form subfolder path, so the tree highlights the folder
        ' whose files the sheet shows.
        CategoryTree.ActiveNode = CategoryTree.GetNodeByKey(TodokedeFolder)
        If CategoryTree.ActiveNode IsNot Nothing Then
            CategoryTree.ActiveNode.Selected = True
        End If

        EditorRadioButton.Focus()

    End Sub

    ''' <summary>
    ''' Enter in the tree moves focus to whichever mode button is checked; in other modes focus does
    ''' not move.
    ''' </summary>
    Private Sub CategoryTree_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CategoryTree.KeyDown
        If e.KeyCode = Keys.Enter Then
            If CreateRadioButton.Checked = True Then
                CreateRadioButton.Focus()
            ElseIf EditorRadioButton.Checked = True Then
                EditorRadioButton.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Enter on EditorRadioButton moves focus on to FormTopButton.
    ''' </summary>
    Private Sub EditorRadioButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditorRadioButton.KeyDown
        If e.KeyCode = Keys.Enter Then
            FormTopButton.Focus()
        End If
    End Sub

    ''' <summary>
    ''' While item-help mode is on, a mouse press on the sheet shows the cell's help text instead of
    ''' starting any other action.
    ''' </summary>
    Private Sub SummarySheet_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SummarySheet.MouseDown
        If HelpController.Instance.IsItemHelp = True Then
            SummarySheet.Controller.ShowCellHelp("SummarySheet")
        End If
    End Sub


End Class
