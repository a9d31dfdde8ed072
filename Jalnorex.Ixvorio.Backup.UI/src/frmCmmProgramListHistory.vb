' A form lists the program backup history for one processing kind, held in brKbn, and lets the
' user filter it and delete entries. On load, brKbn is fetched through the gateway and names the
' screen. InitializeForm loads one dataset that holds both the combo menus and the history rows.
' The combos are filled from it, and the sheet is drawn with every filter set to "all". Each combo
' change rebuilds the sheet from the same dataset by calling InitSheetValue through cboSelect. F8
' deletes the selected rows by the IDs in the hidden sixth column, then reloads everything through
' InitializeForm.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports GrapeCity.Win.ElTabelle

<ClassVersionAttribute("1.0.1")> _
Public Class frmCmmProgramListHistory
    Inherits FormBase


#Region "定数"
    ''' <summary>
    ''' These four captions are both the first combo items and the sentinels that InitSheetValue
    ''' compares against the combo Text to decide whether to add a filter, so changing one string
    ''' changes both.
    ''' </summary>
    Private Const AllNendo As String = "すべての年度"
    Private Const FreshNendo As String = "最新年度"
    Private Const AllSystem As String = "すべてのシステム"
    Private Const AllDrive As String = "すべての媒体"

    ''' <summary>
    ''' Sort order used for every row selection, so the newest BRUpdate comes first in the sheet and
    ''' in the latest-year filtering.
    ''' </summary>
    Private Const SortCondition As String = "BRUpdate DESC"

#End Region

#Region "変数"

    Private PrvObjCommon As New CmmCommon
    Private programHistoryDS As CmmBackupProgramHistoryData
    ''' <summary>
    ''' Processing kind returned by GetBRKbn. It is passed back to the gateway when reading and
    ''' deleting history, so it must be set before InitializeForm runs.
    ''' </summary>
    Private brKbn As String
    ''' <summary>
    ''' Maps each year caption shown in the year combo to its raw Nendo value. ListMenuNendo fills
    ''' it and matchNendo reads it.
    ''' </summary>
    Private nendoListArray() As nendoList

    Private logicGW As New CmmProgramListHistoryLogicGW
    Private cmmAction As New CommonAction

    Private Help As HelpController
    Private WithEvents SheetController As JalnorexSheetController

#End Region

    ''' <summary>
    ''' Setup order matters: brKbn first, then the header and column caption, then the sheet layout,
    ''' and only then the data. Errors in data loading go to the inner handler, which also releases
    ''' the gateway through Finish before closing.
    ''' </summary>
    Private Sub frmCmmProgramListHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '処理区分からBackupかRestoreかをDB問い合わせ
            brKbn = logicGW.GetBRKbn(Me.UserContext, CType(DataHolder, CommonBackupDataHolder).ShoriKbn)

            Dim shoriName As String

            ' "0", "1" and "2" pick the caption shown in the header and in the fourth column
            ' heading.
            Select Case brKbn
                Case "0"
                    shoriName = "バックアップ"
                Case "1"
                    shoriName = "復旧"
                Case "2"
                    shoriName = "削除"
            End Select

            'ヘッダーに業務名を設定する
            Me.JalnorexHeaderControl1.GyomuName = shoriName

            ' Column 3 shows BRUpdate, so its heading becomes the processing name followed by the
            ' date-time suffix.
            shtSystemList.ColumnHeaders.Item(3).Caption = shoriName & "日時"

            'シート初期化
            InitializeSheet()

            Try
                '画面初期化
                InitializeForm()

            Catch ex2 As Framework.Library.Pap05DBException
                Me.Finish()
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvObjCommon.PubSubWriteLog(ex2, "")
                ex2 = Nothing
                Me.Close()
                Return
            Catch ex3 As Exception
                Me.Finish()
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvObjCommon.PubSubWriteLog(ex3, "")
                ex3 = Nothing
                Me.Close()
                Return
            End Try

        Catch ex1 As Exception
            ' Reached only for failures before InitializeForm, such as GetBRKbn or sheet setup.
            ' The gateway is not released here, unlike in the inner handlers.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Me.Close()
            Return
        End Try

    End Sub

    Private Sub shtSystemList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shtSystemList.Click
        If HelpController.Instance.IsItemHelp Then
            shtSystemList.Controller.ShowCellHelp("shtSystemList")
        End If
    End Sub

    ''' <summary>
    ''' Reloads the whole dataset and resets all three filters to "all". F8 calls it again after a
    ''' delete, so the user's filter choices are discarded after deleting.
    ''' </summary>
    Private Sub InitializeForm()


        Try

            ' Gateway errors are rewrapped as Pap05Exception so that callers see one exception
            ' type. The combo builders below must run after this, because they all read
            ' programHistoryDS.
            programHistoryDS = logicGW.GetProgramListHistoryData(Me.UserContext, brKbn)

        Catch ex2 As Pap05DBException
            Throw New Pap05Exception(ex2.Message, ex2)
        Catch ex3 As Exception
            Throw New Pap05Exception(ex3.Message, ex3)
        End Try

        'データセットから各コンボボックス要素を更新
        ListMenuNendo()
        ListMenuSubSystem()
        ListMenuDevice()

        '年度コンボに任意に追加する
        cboNendoSelect.Text = AllNendo

        'システム名コンボに任意に追加する
        cboSystemSelect.Text = AllSystem

        '媒体コンボに任意に追加する
        cboDeviceSelect.Text = AllDrive

        'バックアップ履歴・プログラム一覧をシートに設定
        InitSheetValue(AllNendo, AllSystem, AllDrive)

    End Sub

#Region " シート初期化 "
    ''' <summary>
    ''' Six columns: system name, version, year, update date-time, media and path, plus column 5,
    ''' which holds ProgramHistoryID.
    ''' </summary>
    Private Sub InitializeSheet()

        Dim lines As BorderLine = New BorderLine(Color.Black, BorderLineStyle.Thin)

        With shtSystemList

            '列数を設定
            .MaxColumns = 6

            ' Column 5 is hidden but still read by F8 to collect the IDs to delete.
            .Columns(5).Hidden = True

            '行の高さを設定
            .Rows.SetAllRowsHeight(22)

            '行ヘッダーのタイトルを設定(表示しないため設定無し)
            .RowHeaders.GetColumn(0).CaptionFormat = ""

            ' Borders cover only A:E, the visible columns.
            shtSystemList.CellRange = New GrapeCity.Win.ElTabelle.Range("A:E")
            .SetBorder(shtSystemList.CellRange, lines, GrapeCity.Win.ElTabelle.Borders.All)

            .Columns(1).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
            .Columns(2).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            'ロック状態する
            .CellLock = True
            ' Locking and protection stop cell edits while still allowing row selection for
            ' deletion.
            .Protect = True

        End With

    End Sub
#End Region

#Region " 年度コンボにデータ設定 "
    ''' <summary>
    ''' Combo order is: all years, latest year, then each valid year from newest to oldest. For
    ''' example, Nendo "2020" becomes "2020/01/01", passes IsDate, and the ChgWareki result is both
    ''' added to the combo and stored with "2020" in nendoListArray.
    ''' </summary>
    Private Sub ListMenuNendo()

        '年度コンボをクリア
        cboNendoSelect.Items.Clear()

        Me.cboNendoSelect.Items.Add(AllNendo & "")
        Me.cboNendoSelect.Items.Add(FreshNendo & "")

        ' Sorting the DefaultView makes the For Each below walk the years in descending order.
        programHistoryDS.CmmNendoMenuDS.Tables(0).DefaultView.Sort = "Nendo DESC"

        Dim nendoW As String
        Dim nendoS As String

        Dim index As Integer

        ' Sized to the full row count. Rows skipped as blank, "0" or not a date leave empty
        ' trailing entries.
        ReDim nendoListArray(programHistoryDS.CmmNendoMenuDS.Tables(0).Rows.Count - 1)
        index = 0

        For Each dr As DataRowView In programHistoryDS.CmmNendoMenuDS.Tables(0).DefaultView
            nendoW = NullReplace.NStr(dr.Item("Nendo"))

            ' Blank and "0" years produce an empty string, which IsDate rejects, so they never
            ' appear in the combo.
            If Len(nendoW) > 0 And nendoW <> "0" Then

                nendoS = nendoW & "/01/01"
            Else
                nendoS = ""
            End If

            If IsDate(nendoS) Then

                nendoS = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(nendoS), 1)

                Me.cboNendoSelect.Items.Add(nendoS)

                nendoListArray(index).nendoSeireki = nendoW
                nendoListArray(index).nendoWareki = nendoS
                index = index + 1
            End If
        Next dr


    End Sub
#End Region

    ''' <summary>
    ''' One pair per year combo entry: the caption shown and the raw Nendo value used in the row
    ''' filter.
    ''' </summary>
    Private Structure nendoList
        Dim nendoWareki As String
        Dim nendoSeireki As String
    End Structure

#Region " システムコンボにデータ設定 "
    ''' <summary>
    ''' Adds the "all systems" entry, then each non-null SubSystemName in dataset order.
    ''' </summary>
    Private Sub ListMenuSubSystem()

        'システムコンボをクリア
        cboSystemSelect.Items.Clear()

        Me.cboSystemSelect.Items.Add(AllSystem & "")

        For Each dr As DataRow In programHistoryDS.CmmSubSystemNameMenuDS.Tables(0).Rows
            ' Null names are skipped so that CStr never sees DBNull.
            If Not IsDBNull(dr.Item("SubSystemName")) Then
                Me.cboSystemSelect.Items.Add(CStr(dr.Item("SubSystemName")))
            End If
        Next dr

    End Sub
#End Region

#Region " 媒体コンボにデータ設定 "
    ''' <summary>
    ''' Same pattern as the system combo, using the BackupDriveKind column.
    ''' </summary>
    Private Sub ListMenuDevice()

        '媒体コンボをクリア
        cboDeviceSelect.Items.Clear()

        Me.cboDeviceSelect.Items.Add(AllDrive & "")

        For Each dr As DataRow In programHistoryDS.CmmBackupDriveNameMenuDS.Tables(0).Rows
            If Not IsDBNull(dr.Item("BackupDriveKind")) Then
                cboDeviceSelect.Items.Add(CStr(dr.Item("BackupDriveKind")))
            End If
        Next dr

    End Sub
#End Region

#Region " バックアップ履歴・プログラム一覧をシートに設定 "
    ''' <summary>
    ''' Builds a DataTable.Select filter from the three combo texts, optionally narrows the result
    ''' to each system's latest year, and fills the sheet. MaxRows is reset to 0 before any early
    ''' exit, so a filter with no matches or a failed latest-year selection leaves an empty sheet.
    ''' </summary>
    Private Sub InitSheetValue(ByVal nendo As String, ByVal systemName As String, ByVal driveKind As String)

        Dim objDu As DateUtil = New DateUtil
        Dim jpEra As JapaneseEra = Nothing

        '選択されたプロジェクトを取得
        shtSystemList.Select()

        '行数を初期化（再設定用）
        shtSystemList.MaxRows = 0

        Dim strBufSelect As String = ""
        Dim strBufAnd As String = ""
        Dim nendoStr As String
        Dim displayVersionStr As String
        Dim brUpdateStr As String
        Dim backupDriveKindStr As String

        '年度がすべてまたは、最新年度ではない場合
        If Not nendo = AllNendo And Not nendo = FreshNendo Then
            ' strBufAnd is only set once a clause exists, so no leading AND appears. Example: year
            ' value "2020", system "A'B" and media "DVD" give Nendo = 2020 AND SubSystemName =
            ' 'A''B' AND BackupDriveKind = 'DVD'.
            strBufSelect = strBufSelect & "Nendo = " & matchNendo(nendo)
            strBufAnd = " AND "
        End If

        'システムがすべてでは無い場合
        If Not systemName = AllSystem Then
            ' Single quotes are doubled so that names containing an apostrophe stay valid inside
            ' the filter literal.
            strBufSelect = strBufSelect & strBufAnd & "SubSystemName = '" & Replace(systemName, "'", "''") & "'"
            strBufAnd = " AND "
        End If

        '媒体がすべてでは無い場合
        If Not driveKind = AllDrive Then
            strBufSelect = strBufSelect & strBufAnd & "BackupDriveKind = '" & Replace(driveKind, "'", "''") & "'"
        End If

        ' An empty filter string selects every row, which covers the case where all three combos
        ' are set to "all".
        Dim targetRows() As DataRow = programHistoryDS.CmmBackupProgramHistoryDs.Tables(0).Select(strBufSelect, SortCondition)

        '最新年度の場合
        If nendo = FreshNendo And targetRows.Length > 0 Then
            ' The latest-year choice adds no filter clause here. Instead, the already filtered
            ' rows are reduced per system below.
            targetRows = FreshNendoDataSelect(targetRows, systemName)
        End If

        ' FreshNendoDataSelect returns Nothing after it has shown and logged an error.
        If targetRows Is Nothing Then
            Exit Sub
        End If

        '行数の再設定
        Dim maxRown As Integer = targetRows.Length

        If maxRown = 0 Then
            Exit Sub
        End If

        ' Rows are sized once, and BeginUpdate suspends redraw until EndUpdate after the loop.
        shtSystemList.MaxRows = maxRown
        shtSystemList.BeginUpdate()

        Dim index As Integer = 0

        For Each systemNameRow As DataRow In targetRows

            'システム名を画面表示
            systemName = NullReplace.NStr(systemNameRow.Item("SubSystemName"))
            shtSystemList(0, index).Value = systemName

            'バージョン・リビジョンを設定
            displayVersionStr = NullReplace.NStr(systemNameRow.Item("DisplayVersion"))
            ' Version column format is DisplayVersion(Revision), for example 1.2(3). An empty
            ' revision gives 1.2().
            displayVersionStr = displayVersionStr & "("
            displayVersionStr = displayVersionStr & NullReplace.NStr(systemNameRow.Item("Revision"))
            displayVersionStr = displayVersionStr & ")"
            shtSystemList(1, index).Value = displayVersionStr

            '年度を設定
            nendoStr = NullReplace.NStr(systemNameRow.Item("Nendo"))
            If Len(nendoStr) > 0 And nendoStr <> "0" Then

                ' Same year conversion as the year combo, so the cell text matches the combo
                ' captions.
                nendoStr = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(nendoStr & "/01/01"), 1)
            Else
                nendoStr = ""

            End If

            shtSystemList(2, index).Value = nendoStr

            '更新日付を設定
            If Not systemNameRow.Item("BRUpdate") Is DBNull.Value Then
                ' The update time is shown as the formatted ChgWareki date, a space, and the
                ' GetHorMinSec result.
                Dim brUpdate As DateTime = CmmCommon.NullReplaceDate(systemNameRow.Item("BRUpdate"))
                brUpdateStr = CmmCommon.ChgFormatWareki(CmmCommon.ChgWareki(brUpdate, 0), 1, 2, True, "年度") & " " & CmmCommon.GetHorMinSec(brUpdate, 0, True)
            Else
                brUpdateStr = ""
            End If
            shtSystemList(3, index).Value = brUpdateStr

            '媒体・バックアップ先パスを設定
            backupDriveKindStr = NullReplace.NStr(systemNameRow.Item("BackupDriveKind"))
            backupDriveKindStr = backupDriveKindStr & "("
            backupDriveKindStr = backupDriveKindStr & NullReplace.NStr(systemNameRow.Item("BackupDrive"))
            backupDriveKindStr = backupDriveKindStr & ")"
            ' Removes the empty parentheses when BackupDrive is blank. For example, DVD(E:\) stays
            ' as it is, while DVD() becomes DVD.
            backupDriveKindStr = Replace(backupDriveKindStr, "()", "")
            shtSystemList(4, index).Value = backupDriveKindStr

            'バックアップ履歴IDを設定
            shtSystemList(5, index).Value = systemNameRow.Item("ProgramHistoryID")

            '全体の件数をインクリメント
            index = index + 1
        Next systemNameRow

        '再描画をOn
        shtSystemList.EndUpdate()

    End Sub
#End Region

#Region " バックアップ履歴・プログラム一覧 最新年度の時のデータ抽出 "
    ''' <summary>
    ''' Keeps, for each system, only the rows of its highest numeric Nendo. For example, if system X
    ''' has rows for 2019 and 2020 and system Y only for 2018, the result is X's 2020 rows plus Y's
    ''' 2018 rows, sorted by SortCondition.
    ''' </summary>
    Private Function FreshNendoDataSelect(ByVal targetRows() As DataRow, ByVal systemName As String) As DataRow()

        Dim nendoCount As Integer
        Dim sortedData() As DataRow
        Dim buff() As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim selectCommnad As String
        Dim nendoMax As Integer
        Dim dt2 As DataTable
        Dim dt3 As DataTable
        Dim systemNameStr As String

        dt2 = New DataTable
        dt3 = New DataTable

        Try
            ' Copies the source table's schema, then empties both copies. dt2 holds the candidates
            ' and dt3 collects the result.
            dt2 = targetRows(0).Table.Copy
            dt3 = targetRows(0).Table.Copy

            ' Delete only marks rows, so the indexes stay valid through the loop. AcceptChanges
            ' then removes them.
            For i = 0 To dt3.Rows.Count - 1
                dt2.Rows(i).Delete()
                dt3.Rows(i).Delete()
            Next
            'DataRowの状態を「変更なし」にする
            dt2.AcceptChanges()
            dt3.AcceptChanges()

            For i = 0 To targetRows.Length - 1
                dt2.ImportRow(targetRows(i))
            Next i

            ' Systems are taken from the system menu table, so a candidate row whose SubSystemName
            ' is not in that menu is dropped.
            For i = 0 To programHistoryDS.CmmSubSystemNameMenuDS.Tables(0).Rows.Count - 1
                systemNameStr = CStr(programHistoryDS.CmmSubSystemNameMenuDS.Tables(0).Rows(i).Item("SubSystemName"))

                selectCommnad = "SubSystemName = '" & Replace(systemNameStr, "'", "''") & "'"
                buff = dt2.Select(selectCommnad, SortCondition)

                If buff.Length > 0 Then

                    nendoMax = 0
                    ' A non-numeric Nendo counts as 0. A system whose years are all non-numeric
                    ' therefore keeps only rows matching Nendo = 0.
                    For j = 0 To buff.Length - 1
                        If IsNumeric(buff(j).Item("Nendo")) Then
                            nendoCount = CInt(buff(j).Item("Nendo"))
                        Else
                            nendoCount = 0
                        End If
                        If nendoMax < nendoCount Then
                            nendoMax = nendoCount
                        End If
                    Next

                    ' The second Select narrows the same system's rows to its maximum year.
                    selectCommnad = selectCommnad & " And "
                    selectCommnad = selectCommnad & "Nendo = " & CStr(nendoMax)
                    buff = dt2.Select(selectCommnad, SortCondition)

                    For j = 0 To buff.Length - 1
                        dt3.ImportRow(buff(j))
                    Next j
                End If
            Next

            ' Re-sorts the combined rows so that systems interleave by BRUpdate, newest first.
            sortedData = dt3.Select("", SortCondition)
        Catch ex As Exception
            ' On failure the user is told, the error is logged, and Nothing is returned, which
            ' InitSheetValue treats as "show no rows".
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            sortedData = Nothing
        End Try
        Return sortedData
    End Function
#End Region

    Private Sub btnAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllSelect.Click

        Try
            'すべての行を選択する場合
            If 0 < shtSystemList.MaxRows Then
                ' The range covers rows 1 through the row count, which selects every displayed row
                ' for F8.
                shtSystemList.CellRange = New GrapeCity.Win.ElTabelle.Range("1:" & shtSystemList.Rows.Count)
                shtSystemList.UIAction = GrapeCity.Win.ElTabelle.UIAction.SelectCell
                shtSystemList.Select()
            End If
        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected history entries after a confirmation prompt. Any error shows one
    ''' message, and the form stays open.
    ''' </summary>
    Private Sub frmCmmProgramListHistory_F8KeyDown() Handles JalnorexFunctionControl1.F8KeyDown

        Dim prgHistoryIDList As ArrayList
        Dim selectedBlocks() As GrapeCity.Win.ElTabelle.Range
        Dim cntI As Integer
        Dim cntJ As Integer
        Dim cntK As Integer
        Dim logicMessageInfo As FwkMessageInfoLogicGW

        Try
            logicMessageInfo = New FwkMessageInfoLogicGW

            '選択行ID取得
            prgHistoryIDList = New ArrayList

            ' Selected blocks can be several separate ranges, and each range contributes all of
            ' its rows.
            selectedBlocks = shtSystemList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.All)

            '1つも選んでいない場合
            If selectedBlocks.Length = 0 Then
                CmmCommon.ShowMessage(Me.UserContext, "PLH_ERR_001", Nothing, Nothing)
                Return
            End If

            ' Only Cancel aborts, so any other dialog result proceeds with the delete.
            Dim ret As DialogResult = CmmCommon.ShowMessage(Me.UserContext, "PLH_CONFIRM_001", Nothing, Nothing)

            'キャンセルが選ばれた場合
            If ret = DialogResult.Cancel Then
                Return
            End If

            cntK = 0

            ' IDs are collected in selection order, block by block and top to bottom, by reading
            ' the hidden column 5 of each row.
            For cntI = 0 To selectedBlocks.Length - 1
                For cntJ = 0 To selectedBlocks(cntI).RowCount - 1
                    ' Inserting at cntK, which always equals the current count, appends. Rows
                    ' covered by two overlapping blocks are added twice.
                    prgHistoryIDList.Insert(cntK, shtSystemList(5, selectedBlocks(cntI).TopRow + cntJ).Text)
                    cntK = cntK + 1
                Next
            Next

            '履歴削除処理
            Try
                ' A failure releases logicGW, replaces it with a new gateway and is rethrown. The
                ' outer Catch then shows the error.
                logicGW.DeleteProgramListHistoryData(Me.UserContext, prgHistoryIDList, brKbn)
            Catch ex2 As Exception
                Me.Finish()
                logicGW = New CmmProgramListHistoryLogicGW
                Throw New Pap05DBException(ex2.Message, ex2)
            End Try

            logicMessageInfo = Nothing

            ' A successful delete reloads the dataset and resets every filter to "all".
            InitializeForm()

        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

    ''' <summary>
    ''' F12 closes the form without any confirmation.
    ''' </summary>
    Private Sub frmCmmProgramListHistory_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown

        Me.Close()

    End Sub

    ''' <summary>
    ''' All three combos share cboSelect, so changing any one filter reapplies all three current
    ''' texts.
    ''' </summary>
    Private Sub cboNendoSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNendoSelect.SelectedIndexChanged

        Try
            cboSelect()
        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

    Private Sub cboSystemSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSystemSelect.SelectedIndexChanged

        Try
            cboSelect()
        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

    Private Sub cboDeviceSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDeviceSelect.SelectedIndexChanged
        Try
            cboSelect()
        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Reads the Text of each combo rather than its index, which is why the constant captions must
    ''' match exactly.
    ''' </summary>
    Private Sub cboSelect()

        'シートに対して、コンボボックスで選択された条件に合ったデータ設定を行う
        Dim selectedItemNendo As String
        Dim selectedItemSubSystem As String
        Dim selectedItemDevice As String

        '年度コンボが選択されていれば、コンボから年度情報を取得する
        selectedItemNendo = Me.cboNendoSelect.Text

        '選択項目の内容を変数に格納
        selectedItemSubSystem = Me.cboSystemSelect.Text

        '媒体コンボが選択されていれば、コンボから媒体情報を取得する
        selectedItemDevice = Me.cboDeviceSelect.Text

        'シートに検索指定された情報をセット
        InitSheetValue(selectedItemNendo, selectedItemSubSystem, selectedItemDevice)

    End Sub

    ''' <summary>
    ''' Looks up the raw Nendo value for a year caption by scanning nendoListArray in order. The
    ''' first matching caption wins.
    ''' </summary>
    Private Function matchNendo(ByVal nendo As String) As String

        Dim targetData As nendoList

        'comboで選んだ和暦年度と一致するデータを探す
        'マッチしたら戻り値をセットして終了
        For Each targetData In nendoListArray

            If targetData.nendoWareki = nendo Then

                Return targetData.nendoSeireki

            End If
        Next

    End Function

    ''' <summary>
    ''' Shows form-level help. Cell-level help is handled instead on sheet click when item help is
    ''' active.
    ''' </summary>
    Private Sub frmCmmProgramListHistory_F1KeyDown() Handles JalnorexFunctionControl1.F1KeyDown

        Try
            Dim objHelpE As HelpController
            objHelpE = HelpController.Instance
            objHelpE.ShowFormHelp(Me)
        Catch ex1 As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex1, "")
            ex1 = Nothing
            Return
        End Try

    End Sub

#Region " 後始末 "
    ''' <summary>
    ''' Drops the gateway reference. F8 assigns a new gateway after calling this, but after a load
    ''' failure the form closes without one.
    ''' </summary>
    Private Sub Finish()
        '===========================
        'サービスの解放
        '===========================
        logicGW = Nothing

    End Sub
#End Region


End Class
