Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace

''' <summary>
''' Shows the subsystem permission table held by the parent wizard form in an ElTabelle sheet, where
''' the user ticks which subsystems the new user may use. PageAfterSelect binds the sheet, relabels
''' certain rows by the client accounting system type, and locks rows with no licences. While the
''' user ticks boxes, LicenseCalc keeps the remaining-licence column in step, and the select-all and
''' clear-all buttons are enabled only when the selection covers more than one usable checkbox. On
''' leaving the page, PageSave validates and SavePageData copies the remaining count and checkbox
''' value back into the parent's table by row index. The parent form must be set in Load before the
''' page is selected.
''' </summary>
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("11.0.1")> Public Class frmCmmUserEntryWizardSubSytemPage
    Inherits Framework.UI.TreePageBase2

    ''' <summary>
    ''' A row is treated as an accounting-system row when its name equals this constant or contains
    ''' KeiriName; its displayed name is then rewritten in PageAfterSelect.
    ''' </summary>
    Private Const ZaimuName As String = "e-PAP財務会計システム"
    Private Const KeiriName As String = "e-PAP顧問先経理"
    Private Const KeiriHyojiName As String = "e-PAP顧問先経理システム"

    Private Const CheckBoxColumnIndex As Integer = 4 '使用条件チェックボックスの列Index

    Private m_userContext As Framework.Data.UserContextData
    ''' <summary>
    ''' Set from ParentForm in Load; every data access in this page goes through it, so the page
    ''' only works hosted inside frmCmmUserEntryWizard.
    ''' </summary>
    Private m_parentForm As frmCmmUserEntryWizard
    ''' <summary>
    ''' Reset at the start of each SetSheetCheckBoxState call so the licence-over message appears at
    ''' most once per batch, however many rows overflow.
    ''' </summary>
    Private m_ErrorFlag As Boolean

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Friend Property UserContext() As Framework.Data.UserContextData
        Get
            Return Me.m_userContext
        End Get
        Set(ByVal value As Framework.Data.UserContextData)
            Me.m_userContext = value
        End Set
    End Property

    Friend Property MyParentForm() As frmCmmUserEntryWizard
        Get
            Return Me.m_parentForm
        End Get
        Set(ByVal value As frmCmmUserEntryWizard)
            Me.m_parentForm = value
        End Set
    End Property

    Private Sub frmCmmUserEntryWizardSubSytemPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The cast throws if the page is hosted by any other form, and the catch then reports
            ' a load error.
            Me.MyParentForm = CType(Me.ParentForm, frmCmmUserEntryWizard)
            Me.UserContext = MyParentForm.UserContext

            '改行にも反映されるため、チェックは手動にてを行う為、Enterの自動move機能をオフにする
            btnAffirmation.MoveShiftEnter = False

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページロード時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole sheet from the parent's data on every page selection, so edits made
    ''' earlier survive only if SavePageData wrote them back to the table.
    ''' </summary>
    Protected Overrides Sub PageAfterSelect()
        Try

            'バインド作成
            Dim dt As DataTable = Nothing
            Try
                ' All row indexes in this page map one-to-one onto rows of this table;
                ' SavePageData depends on that ordering.
                dt = MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission")

                lblUserID.Text = MyParentForm.UserInfoData.UserID
                lblUserName.Text = MyParentForm.UserInfoData.UserName

                '全ボタングレーアウト設定
                SetAllButtonEnabled(False)

                ' Sizing the sheet to the table's row count makes the later loops and SavePageData
                ' cover exactly the table's rows; an empty table gives zero rows and all loops are
                ' skipped.
                shtSubSytemList.MaxRows = dt.Rows.Count
                shtSubSytemList.Redraw = False

                ' Row 0 is the template: its cell values and height are copied into rows 1 onward
                ' before binding.
                For Row As Integer = 1 To shtSubSytemList.MaxRows - 1
                    Me.shtSubSytemList.Copy(New GrapeCity.Win.ElTabelle.Range(0, 1, shtSubSytemList.MaxColumns - 1, 0), New GrapeCity.Win.ElTabelle.Position(0, Row), GrapeCity.Win.ElTabelle.DataTransferMode.Value)
                    shtSubSytemList.Rows(Row).Height = shtSubSytemList.Rows(0).Height
                    shtSubSytemList.RowHeaders.GetColumn(0).CaptionFormat = String.Empty
                Next

                shtSubSytemList.Columns(0).DataField = "SubSystemName"
                shtSubSytemList.Columns(1).DataField = "LicenseInfo"
                shtSubSytemList.Columns(2).DataField = "LicenseCountAll"
                shtSubSytemList.Columns(3).DataField = "LicenseCountNokori"
                ' The checkbox column binds to the table's sixth column, the same column
                ' SavePageData writes back as Item(5).
                shtSubSytemList.Columns(CheckBoxColumnIndex).DataField = dt.Columns(5).ColumnName

                ' DataSource is assigned after the DataField mappings so the binding picks up the
                ' column mappings above.
                shtSubSytemList.DataSource = MyParentForm.SubSystemPermissionData
                shtSubSytemList.DataMember = "SubSystemPermission"

                Dim Count As Integer = 0
                For Row As Integer = Count To shtSubSytemList.MaxRows - 1

                    ' Matching uses the bound database value, not the displayed text, so a row
                    ' still matches after its display text has been rewritten.
                    If _
                        ZaimuName.Equals(shtSubSytemList.GetDBValue(New GrapeCity.Win.ElTabelle.Position(0, Row)).ToString) OrElse _
                        shtSubSytemList.GetDBValue(New GrapeCity.Win.ElTabelle.Position(0, Row)).ToString.IndexOf(KeiriName, 0) <> -1 Then

                        '顧問先のインストールされているシステムにより表示する名称を変更する
                        Select Case MyParentForm.UserInfoData.KeiriSystemKbn
                            Case FwkConst.ZaiSystemKbn.e_PAP顧問先経理公会計システムV
                                shtSubSytemList.Item(0, Row).Text = KeiriHyojiName & FwkConst.ZaiSystemKbn.e_PAP顧問先経理公会計システムV.ToString
                            Case FwkConst.ZaiSystemKbn.e_PAP顧問先経理標準システムBF
                                shtSubSytemList.Item(0, Row).Text = KeiriHyojiName & FwkConst.ZaiSystemKbn.e_PAP顧問先経理標準システムBF.ToString
                            Case FwkConst.ZaiSystemKbn.e_PAP顧問先経理内蔵システム_振込用
                                shtSubSytemList.Item(0, Row).Text = KeiriHyojiName & FwkConst.ZaiSystemKbn.e_PAP顧問先経理内蔵システム_振込用.ToString
                            Case FwkConst.ZaiSystemKbn.e_PAP顧問先経理内蔵システム_不動産用
                                shtSubSytemList.Item(0, Row).Text = KeiriHyojiName & FwkConst.ZaiSystemKbn.e_PAP顧問先経理内蔵システム_不動産用.ToString
                            ' Any system type other than the four listed shows the plain
                            ' financial-accounting name, even for a row that matched on KeiriName.
                            Case Else
                                shtSubSytemList.Item(0, Row).Text = ZaimuName
                        End Select
                    End If

                    ' The total licence count is compared as text; a row whose total shows "0"
                    ' cannot be ticked or focused, and in the cloud environment it is also hidden
                    ' by setting its height to 0.
                    If "0".Equals(shtSubSytemList.Item(2, Row).Text) Then
                        shtSubSytemList.Rows(Row).Enabled = False
                        shtSubSytemList.Item(CheckBoxColumnIndex, Row).CanActivate = False
                        If Framework.UI.AccessController.Instance.isCloud Then
                            shtSubSytemList.Rows(Row).Height = 0
                        End If
                    Else
                        shtSubSytemList.Rows(Row).Enabled = True
                        shtSubSytemList.Item(CheckBoxColumnIndex, Row).CanActivate = True
                        If Framework.UI.AccessController.Instance.isCloud Then
                            shtSubSytemList.Rows(Row).Height = 20
                        End If
                    End If

                Next


                '顧問先ユーザならばシートの契約数、残数列を非編集にする
                If MyParentForm.UserInfoData.KomonsakiUserKbn Then
                    ' Client users cannot edit the total or remaining counts, and LicenseCalc
                    ' skips its arithmetic for them.
                    shtSubSytemList.Columns(2).Enabled = False
                    shtSubSytemList.Columns(3).Enabled = False
                    lblLicenseInfo.Visible = True
                Else
                    shtSubSytemList.Columns(2).Enabled = True
                    shtSubSytemList.Columns(3).Enabled = True
                    lblLicenseInfo.Visible = False
                End If

                shtSubSytemList.Controller.IsFocusMoveOnEnter = True
                shtSubSytemList.Controller.IsCellMoveOnTab = True
                shtSubSytemList.Controller.IsMoveOnTab = True
                shtSubSytemList.Controller.InitCell()


                '一行目からのチェックON
                If GetCanActivateRow(True) = -1 Then
                    ' When no row has an activatable checkbox, focus goes straight to the confirm
                    ' button.
                    ActiveControl = btnAffirmation
                End If

            Catch ex As Exception
                UIUtil.ShowErrorMessage("ページ遷移時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End Try
        Finally
            ' Redraw is restored in Finally so the sheet never stays frozen, even after a binding
            ' error.
            shtSubSytemList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns PageSave's result, which is True when validation failed; an exception also yields
    ''' True.
    ''' </summary>
    Protected Overrides Function PageBeforeSelect() As Boolean
        Try
            Return PageSave()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移前の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Return True
        End Try
    End Function

#Region "ボタンのEanbled制御"
    ''' <summary>
    ''' Selection changes by mouse, cell entry, edit start and movement keys all rerun the same
    ''' enable check for the select-all and clear-all buttons.
    ''' </summary>
    Private Sub shtSubSytemList_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles shtSubSytemList.BlockSelected
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtSubSytemList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles shtSubSytemList.CellNotify
        Try
            Select Case e.Name
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CheckChanged
                    ' The Enter action runs before the active cell is read, so that NBool sees the
                    ' newly toggled value; that value is then re-applied through
                    ' SetSheetCheckBoxState so LicenseCalc adjusts the remaining count.
                    shtSubSytemList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.Enter)
                    SetSheetCheckBoxState(New Integer() {e.Position.Row}, NBool(shtSubSytemList.ActiveCell.Value))
            End Select
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ライセンス設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtSubSytemList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtSubSytemList.EnteredCell
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtSubSytemList_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.EnterEditEventArgs) Handles shtSubSytemList.EnterEdit
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtSubSytemList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtSubSytemList.KeyUp
        Try

            'ブロック変更に影響のあるキー入力が行なわれた場合、範囲内すべてチェック・クリアボタンの有効無効を設定する。
            Dim moveKeyArray As Integer() = New Integer() {
                                                Keys.Up,
                                                Keys.Down,
                                                Keys.Left,
                                                Keys.Right,
                                                Keys.PageUp,
                                                Keys.PageDown,
                                                Keys.Home,
                                                Keys.End}

            ' Shift or Control combined with a movement key is also checked, because these change
            ' the selected block; adding the modifier to the key code sets a separate bit.
            For Each moveKey As Integer In moveKeyArray
                'シフトキー＋移動キー、コントロールキー＋移動キーも含む
                If e.KeyData = moveKey OrElse e.KeyData = Keys.Shift + moveKey OrElse e.KeyData = Keys.Control + moveKey Then
                    Me.ChangeAllButtonEnabled()
                    Exit For
                End If
            Next moveKey
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Only rows whose checkbox is enabled and not already ticked are passed on, so the remaining
    ''' count is decremented once per row that actually changes.
    ''' </summary>
    Private Sub btnAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click
        Try
            If UIUtil.ShowMessage(UserContext, "Cmm_User_CheckSubSystem", "", "", "", "", "", "") = DialogResult.Yes Then
                SetSheetCheckBoxState(GetUpdateSheetSelectionRowIndexs(GetSheetSelectionRowIndexs, True), True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてチェックボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub btnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
        Try
            If UIUtil.ShowMessage(UserContext, "Cmm_User_ClearSubSystem", "", "", "", "", "", "") = DialogResult.Yes Then
                SetSheetCheckBoxState(GetUpdateSheetSelectionRowIndexs(GetSheetSelectionRowIndexs, False), False)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてクリアボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' The wizard advances only when validation succeeds.
    ''' </summary>
    Private Sub btnAffirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAffirmation.Click
        Try
            If Not Validate() Then
                Return
            End If
            MoveNext()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("確認ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#Region "フォーカス・オブジェクト移動"
    ''' <summary>
    ''' Keys handled here return True, and the base dialog-key processing is then skipped; any other
    ''' key falls through to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim rtn As Boolean
            rtn = False

            Dim rowIndex As Integer = -1

            If keyData = Keys.Tab Then '十字キー下移動[↓]（EnterのくせにTabが指定されている）

                If Me.ActiveControl Is btnAllClear OrElse (Me.ActiveControl Is btnAffirmation AndAlso btnAllClear.Enabled = False) Then '確認ボタンにフォーカスがある状態ならば一行目のチェックボックスをアクティブにする
                    SetAllButtonEnabled(False)
                    ' Moving forward from the buttons lands on the first activatable checkbox row;
                    ' if none exists, focus returns to the confirm button and the key is still
                    ' consumed.
                    rowIndex = GetCanActivateRow(True)
                    If rowIndex = -1 Then
                        '次の行がなければ確認ボタンにフォーカス
                        btnAffirmation.Focus()
                        rtn = True
                    Else
                        Me.shtSubSytemList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(CheckBoxColumnIndex, rowIndex)
                        Me.shtSubSytemList.Focus()
                        rtn = True
                    End If
                End If

            ElseIf (keyData = (Keys.Tab Or Keys.Shift)) OrElse _
                   (keyData = (Keys.Enter Or Keys.Shift)) Then '十字キー上移動[↑]（Shift付きのTab・Enter）

                ' Shift+Tab or Shift+Enter on the confirm button moves up into the sheet at the
                ' last activatable checkbox row.
                If Me.ActiveControl Is btnAffirmation Then

                    SetAllButtonEnabled(False)
                    rowIndex = GetCanActivateRow(False)
                    If rowIndex = -1 Then
                        '次の行がなければ確認ボタンにフォーカス
                        btnAffirmation.Focus()
                        rtn = True
                    Else
                        Me.shtSubSytemList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(CheckBoxColumnIndex, rowIndex)
                        Me.shtSubSytemList.Focus()
                        rtn = True
                    End If

                End If

            End If

            Return rtn OrElse MyBase.ProcessDialogKey(keyData)

    End Function
#End Region

#Region "F2key押下時の処理"

    ''' <summary>
    ''' F2, F3 and F12 are each turned into an Enter action on the sheet while it has focus; with
    ''' focus elsewhere they do nothing here.
    ''' </summary>
    Private Sub frmCmmUserEntryWizardSubSytemPage_F2KeyDown() Handles MyBase.F2KeyDown
        Try
            If Me.ActiveControl Is shtSubSytemList Then
                Me.shtSubSytemList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.Enter)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "F3key押下時の処理"

    Private Sub frmCmmUserEntryWizardSubSytemPage_F3KeyDown() Handles MyBase.F3KeyDown
        Try
            If Me.ActiveControl Is shtSubSytemList Then
                Me.shtSubSytemList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.Enter)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F3キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "F12key押下時の処理"

    Private Sub frmCmmUserEntryWizardSubSytemPage_F12KeyDown() Handles MyBase.F12KeyDown
        Try
            If Me.ActiveControl Is shtSubSytemList Then
                Me.shtSubSytemList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.Enter)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F12キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns True on validation failure, the reverse of Validate; page data is written back only
    ''' when validation passes.
    ''' </summary>
    Protected Overrides Function PageSave() As Boolean
        Dim Errors As Boolean = False

        Errors = Not (Me.Validate())
        If Not Errors Then
            Me.SavePageData()
        End If
        Return Errors
    End Function

    ''' <summary>
    ''' Writes the sheet's remaining-count column (3) into table column 4 and the checkbox into
    ''' table column 5, row by row, assuming MaxRows still equals the table's row count set in
    ''' PageAfterSelect.
    ''' </summary>
    Friend Sub SavePageData()
        Dim dt As DataTable = MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission")
        For Row As Integer = 0 To shtSubSytemList.MaxRows - 1
            dt.Rows(Row).Item(4) = shtSubSytemList.GetDBValue(New GrapeCity.Win.ElTabelle.Position(3, Row))
            dt.Rows(Row).Item(5) = NBool(shtSubSytemList.GetDBValue(New GrapeCity.Win.ElTabelle.Position(CheckBoxColumnIndex, Row)))
        Next
    End Sub

#Region "クラス内共通メソッド"

#Region "ボタンのEanbled制御"
    ''' <summary>
    ''' The buttons are enabled only when the deduplicated selection has at least two activatable
    ''' checkbox cells; a single-cell selection, or one covering only locked rows, disables them.
    ''' </summary>
    Private Sub ChangeAllButtonEnabled()

        If 1 < GetSheetCheckBoxColumnSelectionRange.Length Then
            Me.SetAllButtonEnabled(True)
        Else
            Me.SetAllButtonEnabled(False)
        End If

    End Sub
#End Region

#Region "全てチェック・クリアボタンのグレーアウト設定 "

    ''' <summary>
    ''' 全てチェック・クリアボタンのグレーアウト設定
    ''' </summary>
    ''' <param name="isEnabled">True：利用可　Flase：利用不可</param>
    ''' <remarks></remarks>
    ''' <history>登録　2011/5/17</history>
    Private Sub SetAllButtonEnabled(ByVal isEnabled As Boolean)
        btnAllCheck.Enabled = isEnabled
        btnAllClear.Enabled = isEnabled
    End Sub

#End Region

#End Region


#Region "クラス内共通関数"
#Region "【005】範囲取得・重複削除"
    ''' <summary>
    ''' 選択範囲(列）を取得する。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>登録　2011/5/17</history>
    Private Function GetSheetCheckBoxColumnSelectionRange() As GrapeCity.Win.ElTabelle.Range()

        '配列の宣言
        Dim aryRange As System.Collections.ArrayList = New System.Collections.ArrayList
        ' Each clip block may span many rows and columns; every row in it becomes one single-cell
        ' range in the checkbox column (index 4), whatever columns the block covers.
        Dim ranges As GrapeCity.Win.ElTabelle.Range() = Me.shtSubSytemList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Clip)

        For Each currentRange As GrapeCity.Win.ElTabelle.Range In ranges
            'Rangeの行数分ループする
            For row As Integer = currentRange.TopRow To currentRange.BottomRow
                'チェックボックス列の範囲を配列にセットする
                aryRange.Add(New GrapeCity.Win.ElTabelle.Range(4, row, 4, row))
            Next
        Next currentRange

        ' Overlapping blocks can add the same row twice, so duplicates are removed here before
        ' counting.
        Return RemoveDuplication(CType(aryRange.ToArray(GetType(GrapeCity.Win.ElTabelle.Range)), GrapeCity.Win.ElTabelle.Range()))

    End Function
    ''' <summary>
    ''' 単一行の範囲が重複しないように削除する。
    ''' </summary>
    ''' <param name="ranges"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>登録　2011/5/17</history>
    Private Function RemoveDuplication(ByVal ranges As GrapeCity.Win.ElTabelle.Range()) As GrapeCity.Win.ElTabelle.Range()

        '配列の宣言
        Dim aryRange As System.Collections.ArrayList = New System.Collections.ArrayList

        For Each range As GrapeCity.Win.ElTabelle.Range In ranges
            ' Equality is as judged by ArrayList.Contains on Range values; rows whose checkbox
            ' cannot activate are dropped as well, so disabled or hidden rows never reach the
            ' buttons' actions.
            If (aryRange.Contains(range) = False) Then 'セルが配列の中に存在するかチェック
                If (Me.shtSubSytemList.Item(4, range.Position.Row).CanActivate) Then 'フォーカスが移動できるか（表示／非表示、行の有効／無効）をチェックする。
                    aryRange.Add(range)
                End If
            End If
        Next range

        Return CType(aryRange.ToArray(GetType(GrapeCity.Win.ElTabelle.Range)), GrapeCity.Win.ElTabelle.Range())

    End Function
#End Region

#Region "シートの選択範囲を取得する"
    ''' <summary>
    ''' Each range from GetSheetCheckBoxColumnSelectionRange covers one row, so this yields one
    ''' distinct row index per usable selected row, in selection order.
    ''' </summary>
    Public Function GetSheetSelectionRowIndexs() As Integer()

        Dim aryRowIndex As System.Collections.ArrayList = New System.Collections.ArrayList

        For Each range As GrapeCity.Win.ElTabelle.Range In GetSheetCheckBoxColumnSelectionRange()
            For rowIndex As Integer = range.TopRow To range.BottomRow
                aryRowIndex.Add(rowIndex)
            Next
        Next

        Return CType(aryRowIndex.ToArray(GetType(Integer)), Integer())

    End Function
#End Region

#Region "選択行シートのチェックボックスのステータスをセットする"
    ''' <summary>
    ''' Each value is set before LicenseCalc runs for that row, because LicenseCalc reads the
    ''' checkbox to decide whether to add or subtract a licence.
    ''' </summary>
    Private Sub SetSheetCheckBoxState(ByVal targetRowIndexArray As Integer(), ByVal setValue As Boolean)

        Try
            shtSubSytemList.Redraw = False
            m_ErrorFlag = False
            For Each rowIndex As Integer In targetRowIndexArray
                'チェックボックス更新
                shtSubSytemList.Item(CheckBoxColumnIndex, rowIndex).Value = setValue
                'ライセンス数表示項目更新
                LicenseCalc(rowIndex)
            Next rowIndex
        Finally
            shtSubSytemList.Redraw = True
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Keeps only rows whose checkbox cell is enabled and whose current value differs from flag;
    ''' for example, with rows 1 to 3 selected and row 2 already ticked, checking all returns rows 1
    ''' and 3.
    ''' </summary>
    Public Function GetUpdateSheetSelectionRowIndexs(ByVal rowIndex As Integer(), ByVal flag As Boolean) As Integer()

        Dim aryRowIndex As System.Collections.ArrayList = New System.Collections.ArrayList

        For Each rowIndex2 As Integer In rowIndex
            'ライセンスチェックOK かつ 更新対象行の更新値と異なるなら更新対象リストに追加する
            If Me.shtSubSytemList.Item(CheckBoxColumnIndex, rowIndex2).Enabled AndAlso _
               NBool(Me.shtSubSytemList.Item(CheckBoxColumnIndex, rowIndex2).Value) <> flag Then
                aryRowIndex.Add(rowIndex2)
            End If
        Next

        Return CType(aryRowIndex.ToArray(GetType(Integer)), Integer())

    End Function

    ''' <summary>
    ''' For non-client users, a ticked box takes one licence and a cleared box returns one, in
    ''' remaining-count column 3; client users are not counted.
    ''' </summary>
    Private Sub LicenseCalc(ByVal row As Integer)
        Dim CalcWk As Integer = 0
        'ライセンスの計算
        If Not MyParentForm.UserInfoData.KomonsakiUserKbn Then
            If NBool(Me.shtSubSytemList.Item(CheckBoxColumnIndex, row).Value) Then
                CalcWk = -1
            Else
                CalcWk = 1
            End If

            ' When the remaining count would drop below zero, for example when ticking a row with
            ' 0 remaining (0 - 1 = -1), the tick is undone and the count is left unchanged.
            If NInt(Me.shtSubSytemList.Item(3, row).Value) + CalcWk < 0 Then
                ' The message is shown only for the first overflowing row of the current batch.
                If m_ErrorFlag = False Then
                    UIUtil.ShowMessage(MyParentForm.UserContext, "Cmm_User_SubSystemLicenseOver", "", "", "", "", "", "")
                End If
                m_ErrorFlag = True

                ' The value is written through the controller and committed with Enter; the count
                ' is not touched, because the row never took a licence.
                Me.shtSubSytemList.Controller.SetDBValue(New GrapeCity.Win.ElTabelle.Position(CheckBoxColumnIndex, row), False)
                Me.shtSubSytemList.KeyAction(GrapeCity.Win.ElTabelle.KeyAction.Enter)
            Else
                ' Example: remaining 3 and the box just cleared gives 3 + 1 = 4; ticked gives 3 -
                ' 1 = 2.
                Me.shtSubSytemList.Item(3, row).Value = NInt(Me.shtSubSytemList.Item(3, row).Value) + CalcWk
            End If
        End If
    End Sub

#Region "次移動可能な行取得"

    ''' <summary>
    ''' Returns the first row whose checkbox can be activated, scanning top-down when flag is True
    ''' and bottom-up when False, or -1 if none; an empty sheet runs no iterations and returns -1.
    ''' </summary>
    Private Function GetCanActivateRow(ByVal flag As Boolean) As Integer

        Dim rowTo As Integer
        Dim rtn As Integer = -1
        Dim dillection As Integer
        Dim st As Integer

        If flag Then
            dillection = +1
            st = 0
            rowTo = Me.shtSubSytemList.MaxRows - 1
        Else
            dillection = -1
            st = Me.shtSubSytemList.MaxRows - 1
            rowTo = 0
        End If

        For row As Integer = st To rowTo Step dillection
            If Me.shtSubSytemList.Item(CheckBoxColumnIndex, row).CanActivate Then
                rtn = row
                Exit For
            End If
        Next

        Return rtn
    End Function

#End Region
#End Region

#Region "pageValidate"
    ''' <summary>
    ''' Shadows the base Validate but only forwards to it, so the page's checks are the container's
    ''' standard control validation.
    ''' </summary>
    Public Overloads Function Validate() As Boolean
        Dim rtn As Boolean = False

        rtn = MyBase.Validate()

        Return rtn
    End Function
#End Region

End Class
