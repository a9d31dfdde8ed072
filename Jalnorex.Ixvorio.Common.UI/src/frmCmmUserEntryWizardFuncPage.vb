' Drives the wizard page where a user's function permissions are set: either every function is
' allowed at once, or checkboxes in the sheet are ticked row by row. On each arrival the page
' binds the sheet to the wizard's FuncPermission table and splits the rows into allowed and denied
' index lists. For a user whose KomonsakiUserKbn is set, it locks the radio buttons and leaves
' only the allowed rows editable. Selection, key and edit events keep the two range buttons
' enabled only while more than one row is selected. A custom Tab and Shift+Tab order moves focus
' between the radio buttons, the checkbox column and the buttons. Leaving the page validates it
' and stores the radio choice back into the wizard's user data.
Imports Jalnorex.Ixvorio.Framework.UI

<Framework.Library.Attribute.ClassVersionAttribute("11.2.0")> _
Public Class frmCmmUserEntryWizardFuncPage
    Inherits Framework.UI.TreePageBase2

    ' ------------------------------------------------------------------------------------
    ' 機能使用権限設定列のインデックス定数宣言
    ' ------------------------------------------------------------------------------------
    Private Const ColumnIndexCheckBox As Integer = 1

#Region "プライベート変数"
    '-----------------------------------------------------------------------------
    ' [ 現在⾏が許可されている機能の⾏インデックス ]
    '-----------------------------------------------------------------------------
    Private m_AllowUseRowIndexs() As Integer = {1}

    '-----------------------------------------------------------------------------
    ' [ 現在⾏が許可されていない機能の⾏インデックス ]
    '-----------------------------------------------------------------------------
    Private m_DenyUseRowIndexs() As Integer = New Integer() {}

    '-----------------------------------------------------------------------------
    ' [ 現在要素の⾏インデックス ]
    '-----------------------------------------------------------------------------
    Private m_AllRowIndexs() As Integer = New Integer() {}

    '-----------------------------------------------------------------------------
    ' [ チェックボックス列制限フラグ ]
    '-----------------------------------------------------------------------------
    Private m_hasCheckBoxColumnLimit As Boolean = False

#End Region

    '-----------------------------------------------------------------------------
    ' コンストラクタ
    '-----------------------------------------------------------------------------
    Public Sub New()

        InitializeComponent()

    End Sub

    '-----------------------------------------------------------------------------
    ' フォームロード時
    '-----------------------------------------------------------------------------
    Private Sub frmCmmUserEntryWizardFuncPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Shift + Enter で次ページには行かない
        Me.btnAffirmation.MoveShiftEnter = False

    End Sub

    '-----------------------------------------------------------------------------
    ' ページ遷移後処理
    '-----------------------------------------------------------------------------
    Protected Overrides Sub PageAfterSelect()

        ' Step order matters: Bind2Sheet must add the rows whose FuncID is "MyNumber" to
        ' m_AllowUseRowIndexs before the deny list is built from it.
        Try
            ' The range buttons start disabled, and the sheet's selection events turn them back on
            ' later.
            SetAllButtonEnabled(False)
            ' This runs before the radio handlers are attached, so it changes no checkbox values.
            optSetteiKobetu.Checked = True

            lblUserID.Text = MyParentForm.UserInfoData.UserID
            lblUserName.Text = MyParentForm.UserInfoData.UserName

            Bind2Sheet(MyParentForm.FuncPermissionData, "FuncPermission")

            Dim allRowIndexArrayList As New ArrayList
            Dim denyRowIndexArrayList As New ArrayList

            ' Every row goes into the full list, and each row missing from the allow list goes
            ' into the deny list. With 4 rows and m_AllowUseRowIndexs = {1, 3}, m_AllRowIndexs
            ' becomes {0, 1, 2, 3} and m_DenyUseRowIndexs becomes {0, 2}.
            For i As Integer = 0 To shtFuncList.MaxRows - 1
                allRowIndexArrayList.Add(i)

                If Array.IndexOf(m_AllowUseRowIndexs, i) = -1 Then
                    denyRowIndexArrayList.Add(i)
                End If
            Next i

            m_AllRowIndexs = CType(allRowIndexArrayList.ToArray(GetType(Integer)), Integer())
            m_DenyUseRowIndexs = CType(denyRowIndexArrayList.ToArray(GetType(Integer)), Integer())

            ' Restricted mode: the page is fixed to individual settings, the radio buttons are
            ' disabled and the limit flag is raised for the Tab logic and for
            ' ChangeAllButtonEnabled.
            If MyParentForm.UserInfoData.KomonsakiUserKbn = True Then
                optSetteiKobetu.Checked = True
                SetSetteiEnabled(False)
                m_hasCheckBoxColumnLimit = True
                ' Only the denied rows' cells are disabled, so the checkbox column itself stays
                ' activatable and the Tab handling can still land on an allowed row.
                SetSheetCellEnabled(m_DenyUseRowIndexs, False)
            Else
                SetSetteiEnabled(True)
                ' The handlers are attached only in this branch and are removed in
                ' PageBeforeSelect's Finally, which keeps them from stacking up on repeated
                ' visits.
                AddHandler optSetteiAll.CheckedChanged, AddressOf Me.optSettei_CheckedChanged
                AddHandler optSetteiKobetu.CheckedChanged, AddressOf Me.optSettei_CheckedChanged
                m_hasCheckBoxColumnLimit = False

                If MyParentForm.UserInfoData.FuncPermissionFlg = True Then
                    ' The handler is already attached at this point, so checking this radio at
                    ' once ticks every row and locks the checkbox column.
                    optSetteiAll.Checked = True
                    Me.ActiveControl = optSetteiAll
                Else
                    optSetteiKobetu.Checked = True
                End If
            End If

        Catch ex As Exception
            ' Errors are reported and swallowed, and the page stays shown in whatever state it
            ' reached.
            UIUtil.ShowErrorMessage("ページ遷移時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' ページ遷移前処理
    '-----------------------------------------------------------------------------
    Protected Overrides Function PageBeforeSelect() As Boolean

        Try
            ' PageSave returns True when validation fails and False when it passes. If an
            ' exception is caught, the function falls through and returns the Boolean default,
            ' False.
            Return PageSave()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移前処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' Finally runs on every exit path. In restricted mode no handler was attached, and
            ' RemoveHandler with no matching subscription changes nothing.
            RemoveHandler optSetteiAll.CheckedChanged, AddressOf Me.optSettei_CheckedChanged
            RemoveHandler optSetteiKobetu.CheckedChanged, AddressOf Me.optSettei_CheckedChanged
        End Try

    End Function

    '-----------------------------------------------------------------------------
    ' シートブロック選択時処理
    '-----------------------------------------------------------------------------
    Private Sub shtFuncList_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles shtFuncList.BlockSelected

        Try
            ' Dragging a block can change how many rows are selected, so the button state is
            ' worked out again.
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' シートセル選択時処理
    '-----------------------------------------------------------------------------
    Private Sub shtFuncList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtFuncList.EnteredCell

        Try
            ' Moving the current cell can shrink the selection to one cell, so the button state is
            ' worked out again.
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' シートセル編集時処理
    '-----------------------------------------------------------------------------
    Private Sub shtFuncList_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnterEditEventArgs) Handles shtFuncList.EnterEdit

        Try
            ' Starting an edit re-evaluates the buttons in the same way as a cell change.
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' シートキーアップ時処理
    '-----------------------------------------------------------------------------
    Private Sub shtFuncList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtFuncList.KeyUp

        Try
            ' These are the keys that move the active cell or extend the selection. Other keys
            ' leave the button state alone.
            Dim directionKeyList() As Integer = {System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.End}

            For Each i As Integer In directionKeyList
                ' A key counts when pressed alone, with Shift or with Control. For example,
                ' Shift+Down gives Keys.Down + Keys.Shift and matches, but Ctrl+Shift+Down matches
                ' none of the three tests.
                If e.KeyData = i OrElse e.KeyData = (i + System.Windows.Forms.Keys.Shift) OrElse e.KeyData = (i + System.Windows.Forms.Keys.Control) Then
                    ChangeAllButtonEnabled()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' 範囲内すべてチェックボタン押下時処理
    '-----------------------------------------------------------------------------
    Private Sub btnAllCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAllCheck.Click

        Try
            ' The selection is changed only after the user answers Yes to the message stored under
            ' this key.
            If UIUtil.ShowMessage(MyParentForm.UserContext, "Cmm_User_CheckFunction", "", "", "", "", "", "") = DialogResult.Yes Then
                ' Only rows in the checkbox column's selection are ticked. Rows disabled in
                ' restricted mode can't be reached this way, because the buttons stay disabled
                ' while the limit flag is set.
                SetSheetCheckBoxState(GetSheetSelectionRowIndexs(), True)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてチェック押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' 範囲内すべてクリアボタン押下時処理
    '-----------------------------------------------------------------------------
    Private Sub btnAllClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAllClear.Click

        Try
            If UIUtil.ShowMessage(MyParentForm.UserContext, "Cmm_User_ClearFunction", "", "", "", "", "", "") = DialogResult.Yes Then
                SetSheetCheckBoxState(GetSheetSelectionRowIndexs(), False)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてクリア押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' 確認ボタン押下時処理
    '-----------------------------------------------------------------------------
    Private Sub btnAffirmation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAffirmation.Click

        Try
            ' If validation fails, focus stays on the page and no navigation happens.
            If Not Me.Validate Then Exit Sub

            ' On the last page the confirm button closes the whole wizard instead of advancing.
            If IsLastPage Then
                CType(ParentForm, frmCmmUserEntryWizard).Close()
            Else
                MoveNext()
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("確認ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' 設定ラジオボタン押下時処理
    '-----------------------------------------------------------------------------
    Private Sub optSettei_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' Switching radios raises CheckedChanged on both buttons. The event from the button
            ' being unchecked is skipped, so the work runs once.
            If Not CType(sender, Framework.UI.JalnorexRadioButton).Checked Then Exit Sub

            ' This guard matches PageAfterSelect, which attaches the handler only for users who
            ' aren't restricted.
            If Not MyParentForm.UserInfoData.KomonsakiUserKbn Then
                If optSetteiAll.Checked Then
                    ' Choosing "all" ticks every row and then locks the column, so the user can't
                    ' untick any row afterwards.
                    SetSheetCheckBoxState(m_AllRowIndexs, True)
                    SetSheetCheckBoxColumnEnabled(False)
                    ' With the column locked, range operations make no sense, so the buttons are
                    ' turned off.
                    SetAllButtonEnabled(False)
                ElseIf optSetteiKobetu.Checked Then
                    ' Going back to individual settings only unlocks the column, and the ticks set
                    ' by "all" stay as they are.
                    SetSheetCheckBoxColumnEnabled(True)
                End If
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("設定ラジオボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' Formメソッドのオーバーライド
    '-----------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Try
            ' processFlag records whether this method moved focus itself. If it didn't, the key
            ' goes to the base class.
            Dim processFlag As Boolean = False

            ' Tab out of btnAllClear, or out of btnAffirmation while the range buttons are
            ' disabled, wraps focus back into the sheet or to the selected radio button.
            If keyData = Keys.Tab Then
                If Me.ActiveControl Is btnAllClear OrElse (Me.ActiveControl Is btnAffirmation AndAlso Not btnAllCheck.Enabled) Then
                    If shtFuncList.Columns(ColumnIndexCheckBox).CanActivate Then
                        ' Position takes the column first and then the row, so columnIndex here
                        ' holds a row index, which starts at row 0.
                        Dim columnIndex As Integer = 0

                        If m_hasCheckBoxColumnLimit Then
                            ' In restricted mode the first entry of the allow list is used. That
                            ' entry is the 1 the field starts with, since Bind2Sheet only appends.
                            columnIndex = m_AllowUseRowIndexs(0)
                        End If

                        ' The range buttons are switched off before the sheet gets focus, and the
                        ' sheet events turn them on again once a larger selection is made.
                        SetAllButtonEnabled(False)
                        shtFuncList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(ColumnIndexCheckBox, columnIndex)
                        shtFuncList.Focus()
                    ElseIf optSetteiKobetu.Checked Then
                        Me.ActiveControl = optSetteiKobetu
                    Else
                        Me.ActiveControl = optSetteiAll
                    End If

                    processFlag = True
                End If

            ElseIf keyData = (Keys.Shift + Keys.Tab) OrElse keyData = (Keys.Shift + Keys.Enter) Then
                ' Shift+Tab or Shift+Enter from either radio button goes backwards to the checkbox
                ' of the last row, or of the last allowed row in restricted mode. If the column
                ' can't be activated, focus goes to the confirm button.
                If Me.ActiveControl Is optSetteiKobetu OrElse Me.ActiveControl Is optSetteiAll Then
                    If shtFuncList.Columns(ColumnIndexCheckBox).CanActivate Then
                        Dim columnIndex As Integer = shtFuncList.MaxRows - 1

                        If m_hasCheckBoxColumnLimit Then
                            ' The last allow-list entry is the last "MyNumber" row added by
                            ' Bind2Sheet, or the initial 1 if no row matched.
                            columnIndex = m_AllowUseRowIndexs(m_AllowUseRowIndexs.Length - 1)
                        End If

                        SetAllButtonEnabled(False)
                        shtFuncList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(ColumnIndexCheckBox, columnIndex)
                        shtFuncList.Focus()

                        processFlag = True
                    Else
                        btnAffirmation.Focus()

                        processFlag = True
                    End If
                ElseIf Me.ActiveControl Is btnAffirmation Then
                    ' Both radios are disabled only in restricted mode. Backwards navigation from
                    ' the confirm button then skips the radios and goes into the sheet.
                    If Not optSetteiKobetu.Enabled AndAlso Not optSetteiAll.Enabled Then
                        If shtFuncList.Columns(ColumnIndexCheckBox).CanActivate Then
                            Dim columnIndex As Integer = shtFuncList.MaxRows - 1

                            If m_hasCheckBoxColumnLimit Then
                                columnIndex = m_AllowUseRowIndexs(m_AllowUseRowIndexs.Length - 1)
                            End If

                            SetAllButtonEnabled(False)
                            shtFuncList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(ColumnIndexCheckBox, columnIndex)
                            shtFuncList.Focus()

                            processFlag = True
                        Else
                            btnAffirmation.Focus()

                            processFlag = True
                        End If
                    Else
                        ' When the radios are enabled, focus goes back to whichever of the two is
                        ' currently checked.
                        If optSetteiKobetu.Checked Then
                            optSetteiKobetu.Focus()
                        Else
                            optSetteiAll.Focus()
                        End If

                        processFlag = True
                    End If
                End If
            End If

            ' Returning True marks the key as handled, so standard dialog navigation doesn't move
            ' focus a second time.
            If Not processFlag Then
                Return MyBase.ProcessDialogKey(keyData)
            Else
                Return True
            End If

        Catch ex As Exception
            ' After an error the function returns the Boolean default, False, so the key is
            ' reported as not handled.
            UIUtil.ShowErrorMessage("ProcessDialogKey 処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Function

    '-----------------------------------------------------------------------------
    ' F2キー押下時処理
    '-----------------------------------------------------------------------------
    Private Sub MyPage_F2KeyDown() Handles MyBase.F2KeyDown

        Try
            ' When the sheet has focus, ExitEdit ends any cell edit before the function key goes
            ' on.
            If Me.ActiveControl Is shtFuncList Then
                shtFuncList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.ExitEdit)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub
    '-----------------------------------------------------------------------------
    ' F3キー押下時処理
    '-----------------------------------------------------------------------------
    Private Sub MyPage_F3KeyDown() Handles MyBase.F3KeyDown

        Try
            If Me.ActiveControl Is shtFuncList Then
                shtFuncList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.ExitEdit)
            End If
            ' F3 ends editing as F2 does and then moves focus to the confirm button.
            Me.ActiveControl = btnAffirmation

        Catch ex As Exception
            UIUtil.ShowErrorMessage("F3キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' F12キー押下時処理
    '-----------------------------------------------------------------------------
    Private Sub MyPage_F12KeyDown() Handles MyBase.F12KeyDown

        Try
            If Me.ActiveControl Is shtFuncList Then
                ' Same handling as F2: an open cell edit is ended.
                shtFuncList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.ExitEdit)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("F12キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' プロパティの値との関連付け
    '-----------------------------------------------------------------------------
    Private Sub Bind2Sheet(ByVal sourceDS As DataSet, ByVal sourceTableName As String)

        Try
            ' DataTableCollection returns Nothing for an unknown table name. The following Rows
            ' access then throws, and PageAfterSelect reports that, since this method has no
            ' Catch.
            Dim srcTable As DataTable = sourceDS.Tables(sourceTableName)

            For i As Integer = 0 To srcTable.Rows.Count - 1
                ' NullReplace.NStr turns the FuncID cell into a string before the comparison. Each
                ' matching row index is appended to the allow list.
                If Framework.Library.NullReplace.NStr(srcTable.Rows(i)("FuncID")).Equals("MyNumber") Then
                    ' ReDim Preserve grows the array by one element and keeps the existing
                    ' entries, so the new index goes into the last slot.
                    ReDim Preserve m_AllowUseRowIndexs(m_AllowUseRowIndexs.Length)
                    m_AllowUseRowIndexs(m_AllowUseRowIndexs.Length - 1) = i
                End If
            Next i

            ' The sheet gets one row per source row, so sheet row i lines up with table row i.
            shtFuncList.MaxRows = srcTable.Rows.Count
            ' The column is enabled here, and any per-row locking is applied later by
            ' PageAfterSelect.
            SetSheetCheckBoxColumnEnabled(True)

            ' Redraw stays off while rows are copied and resized, and the Finally block always
            ' turns it back on.
            shtFuncList.Redraw = False

            'コンボボックス用領域作成とデータセット用ののヘッダーをコピー
            For i As Integer = 1 To shtFuncList.MaxRows - 1
                ' The template range is copied into row i with values and formats but without lock
                ' settings, and the row then gets row 0's height.
                shtFuncList.Copy(New GrapeCity.Win.ElTabelle.Range(0, 1, shtFuncList.MaxColumns - 1, 0), New GrapeCity.Win.ElTabelle.Position(0, i), GrapeCity.Win.ElTabelle.DataTransferMode.ValueAndFormatWithoutLock)

                shtFuncList.Rows(i).Height = shtFuncList.Rows(0).Height

                ' The row header caption format is cleared. The same value is set on each pass of
                ' the loop.
                shtFuncList.RowHeaders.GetColumn(0).CaptionFormat = System.String.Empty
            Next i

            shtFuncList.Columns(0).DataField = "FuncName"
            ' The checkbox column binds to the name of the source table's third column, whatever
            ' that name is, while column 0 binds to the fixed field FuncName.
            shtFuncList.Columns(1).DataField = srcTable.Columns(2).ColumnName

            ' Because of this binding, the checkbox values live in the wizard's data set and not
            ' in this page.
            shtFuncList.DataSource = sourceDS
            shtFuncList.DataMember = sourceTableName

            ' Tab moves between cells and Enter moves focus, and ProcessDialogKey builds its
            ' wrap-around navigation on top of these settings.
            shtFuncList.Controller.IsCellMoveOnTab = True
            shtFuncList.Controller.IsFocusMoveOnEnter = True
            shtFuncList.Controller.IsMoveOnTab = True

            shtFuncList.Controller.InitCell()

        Finally
            ' Redraw is restored even when binding throws, so the sheet never stays frozen.
            shtFuncList.Redraw = True
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' 「すべてボタン」有効化処理
    '-----------------------------------------------------------------------------
    Private Sub ChangeAllButtonEnabled()

        ' In restricted mode the range buttons are never enabled, so only the allowed cells can be
        ' changed, one at a time.
        If m_hasCheckBoxColumnLimit Then Return

        ' The buttons are enabled only when the selection covers at least two distinct rows. For
        ' example, rows 2 to 4 give three ranges and enable them, while a single cell gives one
        ' range and disables them.
        If 1 < GetSheetCheckBoxColumnSelectionRange().Length Then
            SetAllButtonEnabled(True)
        Else
            SetAllButtonEnabled(False)
        End If

    End Sub

    '-----------------------------------------------------------------------------
    ' 「すべてボタン」制御処理
    '-----------------------------------------------------------------------------
    Private Sub SetAllButtonEnabled(ByVal isEnabled As Boolean)

        btnAllCheck.Enabled = isEnabled
        btnAllClear.Enabled = isEnabled

    End Sub

    '-----------------------------------------------------------------------------
    ' 「設定ラジオボタン」制御処理
    '-----------------------------------------------------------------------------
    Private Sub SetSetteiEnabled(ByVal isEnabled As Boolean)

        optSetteiAll.Enabled = isEnabled
        optSetteiKobetu.Enabled = isEnabled
        lblSetteiKobetu.Enabled = isEnabled

    End Sub

    '-----------------------------------------------------------------------------
    ' シート末端のチェック列の取得処理
    '-----------------------------------------------------------------------------
    Private Function GetSheetCheckBoxColumnSelectionRange() As GrapeCity.Win.ElTabelle.Range()

        Dim allRangeArrayList As New ArrayList
        ' Each full block of the current selection is read, whatever columns it spans.
        Dim rangeArray() As GrapeCity.Win.ElTabelle.Range = shtFuncList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Full)

        For Each blockRange As GrapeCity.Win.ElTabelle.Range In rangeArray
            For i As Integer = blockRange.TopRow To blockRange.BottomRow
                ' Each selected row becomes a one-cell range in the checkbox column, so a block
                ' spanning several columns counts once per row.
                allRangeArrayList.Add(New GrapeCity.Win.ElTabelle.Range(ColumnIndexCheckBox, i, ColumnIndexCheckBox, i))
            Next
        Next

        ' Overlapping blocks can list the same row more than once, so duplicates are removed
        ' before the length is used as a row count.
        Return RemoveDuplication(CType(allRangeArrayList.ToArray(GetType(GrapeCity.Win.ElTabelle.Range)), GrapeCity.Win.ElTabelle.Range()))

    End Function

    '-----------------------------------------------------------------------------
    ' チェックボックスを重複無しの配列にする
    '-----------------------------------------------------------------------------
    Private Function RemoveDuplication(ByVal ranges() As GrapeCity.Win.ElTabelle.Range) As GrapeCity.Win.ElTabelle.Range()

        Dim filteredAllRangeArrayList As New ArrayList

        For Each blockRange As GrapeCity.Win.ElTabelle.Range In ranges
            ' Contains relies on Range.Equals, so equal one-cell ranges are kept once and in their
            ' first-seen order. The cost grows with the square of the number of selected rows.
            If Not filteredAllRangeArrayList.Contains(blockRange) Then
                filteredAllRangeArrayList.Add(blockRange)
            End If
        Next

        Return CType(filteredAllRangeArrayList.ToArray(GetType(GrapeCity.Win.ElTabelle.Range)), GrapeCity.Win.ElTabelle.Range())

    End Function

    '-----------------------------------------------------------------------------
    ' 範囲の行インデックスの取得処理
    '-----------------------------------------------------------------------------
    Private Function GetSheetSelectionRowIndexs() As Integer()

        Dim rangeArray() As GrapeCity.Win.ElTabelle.Range = GetSheetCheckBoxColumnSelectionRange()
        Dim allRangeArrayList As New ArrayList

        For i As Integer = 0 To rangeArray.Length - 1
            ' Every range here covers a single row, so this adds one row index per range.
            For j As Integer = rangeArray(i).TopRow To rangeArray(i).BottomRow
                allRangeArrayList.Add(j)
            Next
        Next

        Return CType(allRangeArrayList.ToArray(GetType(Integer)), Integer())

    End Function


    '-----------------------------------------------------------------------------
    ' シートのチェックボックスへの設定処理
    '-----------------------------------------------------------------------------
    Private Sub SetSheetCheckBoxState(ByVal targetRowIndexArray() As Integer, ByVal isChecked As Boolean)

        Try
            ' Redraw is suspended while values are written and restored in Finally, so the sheet
            ' repaints once.
            shtFuncList.Redraw = False

            For Each rowIndex As Integer In targetRowIndexArray
                ' Writing the cell value goes through the sheet, which is bound to the wizard's
                ' data set.
                shtFuncList(ColumnIndexCheckBox, rowIndex).Value = isChecked
            Next

        Finally
            shtFuncList.Redraw = True
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' シートのセル制御指定
    '-----------------------------------------------------------------------------
    Private Sub SetSheetCellEnabled(ByVal targetRowIndexArray() As Integer, ByVal isEnabled As Boolean)

        Try
            shtFuncList.Redraw = False

            For Each rowIndex As Integer In targetRowIndexArray
                ' Both Enabled and CanActivate are set, so a disabled row can neither be edited
                ' nor receive the active cell by keyboard.
                shtFuncList(ColumnIndexCheckBox, rowIndex).Enabled = isEnabled
                shtFuncList(ColumnIndexCheckBox, rowIndex).CanActivate = isEnabled
            Next

        Finally
            shtFuncList.Redraw = True
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' シートのチェック列制御指定
    '-----------------------------------------------------------------------------
    Private Sub SetSheetCheckBoxColumnEnabled(ByVal isEnabled As Boolean)

        Try
            shtFuncList.Redraw = False

            ' This switches the whole checkbox column. Per-cell settings are changed only by
            ' SetSheetCellEnabled.
            shtFuncList.Columns(ColumnIndexCheckBox).Enabled = isEnabled
            shtFuncList.Columns(ColumnIndexCheckBox).CanActivate = isEnabled

        Finally
            shtFuncList.Redraw = True
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    ' データの保存
    '-----------------------------------------------------------------------------
    Protected Overrides Function PageSave() As Boolean

        Dim ret As Boolean
        ' ret is inverted, so PageSave returns True when validation fails and False when it
        ' passes.
        ret = Not Validate()

        ' Data is stored only when validation succeeded.
        If ret = False Then
            SavePageData()
        End If

        Return ret

    End Function
    '-----------------------------------------------------------------------------
    ' プロパティの値の保存
    '-----------------------------------------------------------------------------
    Friend Sub SavePageData()

        ' Only the radio choice is persisted here. The checkbox values are already bound to the
        ' FuncPermission table.
        If optSetteiAll.Checked Then
            MyParentForm.UserInfoData.FuncPermissionFlg = True
        Else
            MyParentForm.UserInfoData.FuncPermissionFlg = False
        End If

    End Sub
    '-----------------------------------------------------------------------------
    ' チェック処理
    '-----------------------------------------------------------------------------
    Public Overloads Function Validate() As Boolean
        Dim blKekka As Boolean

        ' This delegates to the container's standard validation, which returns True when every
        ' validated child control passed.
        blKekka = MyBase.Validate()

        Return blKekka
    End Function

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+ Properties
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region "Propaties"
    Private ReadOnly Property MyParentForm() As frmCmmUserEntryWizard
        Get
            ' CType throws InvalidCastException if the page sits in a form of another type, and it
            ' yields Nothing when the page has no parent form.
            Return CType(ParentForm, frmCmmUserEntryWizard)
        End Get
    End Property
#End Region

End Class
