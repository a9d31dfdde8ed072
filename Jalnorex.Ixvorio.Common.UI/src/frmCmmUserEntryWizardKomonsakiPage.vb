' Shows the parent wizard's KomonsakiPermission table in a sheet where the user ticks the
' Komonsaki rows to grant, filters the rows by the first kana of Kensakukey, and writes the choice
' back to the parent form when the page is left. PageAfterSelect binds the table through a
' DataView and attaches the radio-button handlers. PageBeforeSelect saves through PageSave and
' detaches them, so those handlers run only while the page is shown. Every rebind goes through
' Bind2Sheet, which resets the columns from the defaults captured in the constructor. When
' UserInfoData.KomonsakiUserKbn is set, ticking a row asks the business-logic gateway whether
' other users already hold that Komonsaki and shows a warning listing them.
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' ユーザー登録ウィザード - 顧問先ページフォーム
''' </summary>
<Attribute.ClassVersion("11.0.0")> Public Class frmCmmUserEntryWizardKomonsakiPage

#Region " 定数 "

    ''' <summary>
    ''' Sheet column positions: 0 is the ID, 1 the name, 2 the check box. The backup arrays hold
    ''' three entries each, so Bind2Sheet's loop over Columns.Count needs the sheet to have no more
    ''' than these three columns, in this order.
    ''' </summary>
    Private Const ColumnIndexKomonsakiID As Integer = 0
    Private Const ColumnIndexKomonsakiName As Integer = 1
    Private Const ColumnIndexCheckBox As Integer = 2
    ''' <summary>
    ''' Height applied to every sheet row on each rebind.
    ''' </summary>
    Private Const RowHeight As Integer = 20
    ''' <summary>
    ''' These are positions in the KomonsakiPermission DataTable, not in the sheet. The check value
    ''' sits at data column 3 although it is shown in sheet column 2, so data-side code uses
    ''' DataColumnIndexCheckBox and sheet-side code uses ColumnIndexCheckBox.
    ''' </summary>
    Private Const DataColumnIndexKomonsakiID As Integer = 0
    Private Const DataColumnIndexCheckBox As Integer = 3

#End Region

#Region " メンバ変数 "

    ''' <summary>ColumnのDefault属性バックアップ用:HorizontalAlignment</summary>
    Private m_originalColumnAlignHorizontal() As GrapeCity.Win.ElTabelle.AlignHorizontal

    ''' <summary>ColumnのDefault属性バックアップ用:VerticalAlignment</summary>
    Private m_originalColumnAlignVertical() As GrapeCity.Win.ElTabelle.AlignVertical

    ''' <summary>ColumnのDefault属性バックアップ用:CanActivate</summary>
    Private m_originalColumnCanActive() As Boolean

    ''' <summary>ColumnのDefault属性バックアップ用:Editor</summary>
    Private m_originalColumnEditor() As Editors.GridEditor

    ''' <summary>ColumnのDefault属性バックアップ用:Enabled</summary>
    Private m_originalColumnEnabled() As Boolean

    ''' <summary>ColumnのDefault属性バックアップ用:Font</summary>
    Private m_originalColumnFont() As Drawing.Font

    ''' <summary>ColumnのDefault属性バックアップ用:ForeColor</summary>
    Private m_originalColumnForeColor() As Drawing.Color

    ''' <summary>ColumnのDefault属性バックアップ用:ImeMode</summary>
    Private m_originalColumnImeMode() As Windows.Forms.ImeMode

    ''' <summary>ColumnのDefault属性バックアップ用:Width</summary>
    Private m_originalColumnWidth() As Integer

    ''' <summary>
    ''' Kana groups for the search-key filter, indexed by the number at the end of the
    ''' optAkasatanaNN radio button names. Entry 0 is a single empty string, which becomes an empty
    ''' RowFilter and so shows every row. Entries 1 to 10 list the plain and voiced kana a key may
    ''' start with. Index 11 has no entry and is built as "starts with none of these".
    ''' </summary>
    Private m_SearchKanaListArray As String()() = _
                    {New String() {String.Empty}, _
                     New String() {"あ", "い", "う", "え", "お"}, _
                     New String() {"か", "き", "く", "け", "こ", "が", "ぎ", "ぐ", "げ", "ご"}, _
                     New String() {"さ", "し", "す", "せ", "そ", "ざ", "じ", "ず", "ぜ", "ぞ"}, _
                     New String() {"た", "ち", "つ", "て", "と", "だ", "ぢ", "づ", "で", "ど"}, _
                     New String() {"な", "に", "ぬ", "ね", "の"}, _
                     New String() {"は", "ひ", "ふ", "へ", "ほ", "ば", "び", "ぶ", "べ", "ぼ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ"}, _
                     New String() {"ま", "み", "む", "め", "も"}, _
                     New String() {"や", "ゆ", "よ"}, _
                     New String() {"ら", "り", "る", "れ", "ろ"}, _
                     New String() {"わ", "を", "ん"}}

    ''' <summary>
    ''' True only while btnAllCheck_Click runs, and cleared in its Finally. While it is set,
    ''' CellNotify returns early, so the other-user warnings for a bulk check are collected into one
    ''' message instead of one per row.
    ''' </summary>
    Private m_AllCheck As Boolean = False

#End Region

#Region " 作成・破棄 "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.BackupSheetDesignSettings()

    End Sub

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Parent wizard that holds UserInfoData, KomonsakiPermissionData and UserContext. The cast
    ''' throws InvalidCastException if the page is hosted in another form type.
    ''' </summary>
    Private ReadOnly Property MyParentForm() As frmCmmUserEntryWizard
        Get
            Return CType(Me.ParentForm, frmCmmUserEntryWizard)
        End Get
    End Property

#End Region

#Region " イベント "

    Private Sub frmCmmUserEntryWizardKomonsakiPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        btnAffirmation.MoveShiftEnter = False
    End Sub

    ''' <summary>
    ''' Runs each time the page is shown and rebinds the whole table unfiltered. The default radio
    ''' states are set before the CheckedChanged handlers are attached, so those assignments trigger
    ''' no filter or bulk check. PageBeforeSelect removes the handlers again, which keeps them from
    ''' stacking up on repeated visits.
    ''' </summary>
    Protected Overrides Sub PageAfterSelect()
        Try
            lblUserID.Text = MyParentForm.UserInfoData.UserID
            lblUserName.Text = MyParentForm.UserInfoData.UserName
            SetAllButtonEnabled(False)
            ' Unfiltered view over the parent's table. The kana filter later replaces it with a
            ' filtered view over the same table, so ticks made under any filter land in the same
            ' rows.
            Dim sourceDV As New DataView
            sourceDV.Table = MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission")
            Bind2Sheet(sourceDV)
            SetAllButtonEnabled(False)
            optSetteiKobetu.Checked = True
            optAkasatana00.Checked = True
            AddHandler optAkasatana00.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana01.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana02.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana03.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana04.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana05.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana06.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana07.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana08.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana09.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana10.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            AddHandler optAkasatana11.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            ' With KomonsakiUserKbn set, the setting options are disabled and left on individual
            ' setting, and the optSettei handlers are never attached. The matching RemoveHandler
            ' calls in PageBeforeSelect then have nothing to remove.
            If MyParentForm.UserInfoData.KomonsakiUserKbn Then
                optSetteiKobetu.Checked = True
                SetSetteiEnabled(False)
            Else
                SetSetteiEnabled(True)
                AddHandler optSetteiAll.CheckedChanged, AddressOf optSettei_CheckedChanged
                AddHandler optSetteiKobetu.CheckedChanged, AddressOf optSettei_CheckedChanged
                ' The settei handlers are attached before the saved flag is restored. Checking
                ' optSetteiAll therefore runs optSettei_CheckedChanged, which ticks every row and
                ' locks the check column. optSetteiKobetu was already checked above, so choosing
                ' it raises no event, and the column keeps the enabled state Bind2Sheet restored.
                If MyParentForm.UserInfoData.KomonsakiPermissionFlg Then
                    optSetteiAll.Checked = True
                Else
                    optSetteiKobetu.Checked = True
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Saves before leaving and detaches the handlers in Finally, even when saving throws. Returns
    ''' PageSave's value, which is True when validation failed. If an exception is caught, result
    ''' stays False.
    ''' </summary>
    Protected Overrides Function PageBeforeSelect() As Boolean
        Dim result As Boolean
        Try
            result = PageSave()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移前処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            RemoveHandler optSetteiAll.CheckedChanged, AddressOf optSettei_CheckedChanged
            RemoveHandler optSetteiKobetu.CheckedChanged, AddressOf optSettei_CheckedChanged
            RemoveHandler optAkasatana00.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana01.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana02.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana03.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana04.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana05.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana06.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana07.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana08.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana09.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana10.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
            RemoveHandler optAkasatana11.CheckedChanged, AddressOf optYomiganaShiborikomi_CheckedChanged
        End Try
        Return result
    End Function

    ''' <summary>
    ''' BlockSelected, EnteredCell, EnterEdit and navigation-key KeyUp all recompute the bulk button
    ''' state from the current selection.
    ''' </summary>
    Private Sub shtKomonsakiList_BlockSelected(ByVal sender As Object, ByVal e As BlockSelectedEventArgs) Handles shtKomonsakiList.BlockSelected
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtFuncList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtKomonsakiList.EnteredCell
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtKomonsakiList_EnterEdit(ByVal sender As Object, ByVal e As EnterEditEventArgs) Handles shtKomonsakiList.EnterEdit
        Try
            ChangeAllButtonEnabled()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Only navigation keys count, alone or with a single Shift or Control modifier; any other key
    ''' leaves the buttons as they are. Adding Keys.Shift to a key code equals Or-ing it, because
    ''' the modifier bits do not overlap key codes: Shift+Down is 65536 + 40. A Ctrl+Shift
    ''' combination matches none of the three forms.
    ''' </summary>
    Private Sub shtFuncList_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles shtKomonsakiList.KeyUp
        Dim moveKeyArray() As Integer
        Try
            moveKeyArray = New Integer() {Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End}
            For Each keyCode As Integer In moveKeyArray
                If CInt(e.KeyData) = keyCode OrElse CInt(e.KeyData) = Keys.Shift + keyCode OrElse CInt(e.KeyData) = Keys.Control + keyCode Then
                    ChangeAllButtonEnabled()
                    Return
                End If
            Next
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Warns when a Komonsaki just ticked is already assigned to other users. It does nothing
    ''' unless KomonsakiUserKbn is set. It also does nothing during a bulk check, because
    ''' btnAllCheck_Click gathers those warnings itself.
    ''' </summary>
    Private Sub shtKomonsakiList_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles shtKomonsakiList.CellNotify
        Try
            If Not MyParentForm.UserInfoData.KomonsakiUserKbn OrElse m_AllCheck Then
                Return
            End If
            ' Acts only for the notification kind compared here, and only when the active cell now
            ' reads as true, so unticking never queries the gateway. The row for ID and name comes
            ' from the event position, while the tick state is read from the active cell.
            If e.Name = CType(11, CellNotifyEvents) AndAlso NullReplace.NBool(shtKomonsakiList.ActiveCell.Value) Then
                Dim gw As New ServiceGateway.CmmUserEntryWizardBusinessLogicGW
                Dim komonsakiID As String = NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiID, e.Position.Row).Value)
                Dim komonsakiName As String = NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiName, e.Position.Row).Value)
                ' Asks the gateway which other users hold this Komonsaki, excluding the current
                ' user ID. Any row in OtherKomonsakiUser counts as a conflict.
                Dim resultDS As DataSet = gw.CheckOtherKomonsakiUser(MyParentForm.UserContext, MyParentForm.UserInfoData.UserID, NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiID, e.Position.Row).Value))
                If 0 < resultDS.Tables("OtherKomonsakiUser").Rows.Count Then
                    Dim message As New System.Text.StringBuilder
                    ' The message has one header line with the Komonsaki number and name, then one
                    ' indented line per other user. A Komonsaki held by two other users gives
                    ' three lines.
                    message.AppendFormat("・顧問先No.:{0}　{1}", komonsakiID, komonsakiName)
                    For Each row As DataRow In resultDS.Tables("OtherKomonsakiUser").Rows
                        message.AppendFormat(vbCrLf & "　ユーザID :{0}　{1}", NullReplace.NStr(row("UserID")), NullReplace.NStr(row("UserName")))
                    Next
                    UIUtil.ShowBigMessage(MyParentForm.UserContext, "Cmm_Wrn_OtherUseKomonsaki", "KomonsakiList", message.ToString(), "", "", "", "")
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("使用する顧問先の切替処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation and ticks every row covered by the selection blocks. For
    ''' KomonsakiUserKbn users it then checks each of those rows against the gateway and shows all
    ''' conflicts in one message.
    ''' </summary>
    Private Sub btnAllCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click
        Try
            ' Set before the ticks are written so CellNotify stays silent for them. The Finally
            ' clears it again on a declined confirmation or an error.
            m_AllCheck = True
            If UIUtil.ShowMessage(MyParentForm.UserContext, "Cmm_User_CheckKomonsaki", "", "", "", "", "", "") = System.Windows.Forms.DialogResult.Yes Then
                SetSheetCheckBoxState(GetSheetSelectionRowIndexs(), True)
                If MyParentForm.UserInfoData.KomonsakiUserKbn Then
                    Dim messageList As New ArrayList
                    Dim gw As New ServiceGateway.CmmUserEntryWizardBusinessLogicGW
                    ' One gateway call per selected row. Rows that were already ticked before the
                    ' bulk check are queried and reported as well.
                    For Each rowIndex As Integer In GetSheetSelectionRowIndexs()
                        Dim komonsakiID As String = NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiID, rowIndex).Value)
                        Dim komonsakiName As String = NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiName, rowIndex).Value)
                        Dim resultDS As DataSet = gw.CheckOtherKomonsakiUser(MyParentForm.UserContext, MyParentForm.UserInfoData.UserID, NullReplace.NStr(shtKomonsakiList(ColumnIndexKomonsakiID, rowIndex).Value))
                        If 0 < resultDS.Tables("OtherKomonsakiUser").Rows.Count Then
                            Dim message As New System.Text.StringBuilder
                            message.AppendFormat("・顧問先No.:{0}　{1}", komonsakiID, komonsakiName)
                            For Each row As DataRow In resultDS.Tables("OtherKomonsakiUser").Rows
                                message.AppendFormat(vbCrLf & "　ユーザID :{0}　{1}", NullReplace.NStr(row("UserID")), NullReplace.NStr(row("UserName")))
                            Next
                            messageList.Add(message.ToString())
                        End If
                    Next
                    If 0 < messageList.Count Then
                        ' Conflicts for different rows are joined with a blank line between them.
                        UIUtil.ShowBigMessage(MyParentForm.UserContext, "Cmm_Wrn_OtherUseKomonsaki", "KomonsakiList", String.Join(vbCrLf & vbCrLf, CType(messageList.ToArray(GetType(String)), String())), "", "", "", "")
                    End If
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてチェック押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            m_AllCheck = False
        End Try
    End Sub

    ''' <summary>
    ''' Unticks the selected rows after confirmation. Clearing needs no gateway check.
    ''' </summary>
    Private Sub btnAllClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
        Try
            If UIUtil.ShowMessage(MyParentForm.UserContext, "Cmm_User_ClearKomonsaki", "", "", "", "", "", "") = System.Windows.Forms.DialogResult.Yes Then
                SetSheetCheckBoxState(GetSheetSelectionRowIndexs(), False)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("範囲内すべてクリア押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 確認
    ''' </summary>
    Private Sub btnAffirmation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAffirmation.Click
        Try
            ' A validation failure keeps the user on the page. On the last page the wizard form is
            ' closed directly; otherwise the base class moves on to the next page.
            If Not Me.Validate() Then
                Return
            End If
            If MyBase.IsLastPage Then
                CType(Me.ParentForm, frmCmmUserEntryWizard).Close()
                Return
            End If
            MyBase.MoveNext()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("確認ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to the radio button that became checked, since the one being unchecked raises
    ''' the same event. With KomonsakiUserKbn set nothing happens, matching the disabled options.
    ''' </summary>
    Private Sub optSettei_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not CType(sender, JalnorexRadioButton).Checked Then
                Return
            End If
            If Not MyParentForm.UserInfoData.KomonsakiUserKbn Then
                If optSetteiAll.Checked Then
                    ' All-setting ticks every row of the underlying table, including rows hidden
                    ' by the kana filter. It then locks the check column and disables the bulk
                    ' buttons. Switching back to individual setting unlocks the column but leaves
                    ' the ticks in place.
                    SetCheckedInDataSet()
                    SetSheetCheckBoxColumnEnabled(False)
                    SetAllButtonEnabled(False)
                ElseIf optSetteiKobetu.Checked Then
                    SetSheetCheckBoxColumnEnabled(True)
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("設定ラジオボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter from the chosen kana group and rebinds the sheet with it. It
    ''' then reapplies the check-column lock for the current setting mode, because Bind2Sheet has
    ''' reset the column to its backed-up defaults. Sender.Checked is not tested, so the button
    ''' being unchecked also triggers a rebind with its own group's filter.
    ''' </summary>
    Private Sub optYomiganaShiborikomi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim rowFilter As String = String.Empty
            ' The group index is the numeric suffix of the sender's name. For example,
            ' optAkasatana03 gives 3, the さ group, which produces "Kensakukey LIKE 'さ%' OR
            ' Kensakukey LIKE 'し%' OR ..." with ten terms. A name without a numeric suffix throws,
            ' and the Catch reports it.
            Dim kanaIndex As Integer = Convert.ToInt32(CType(sender, JalnorexRadioButton).Name.Replace("optAkasatana", String.Empty))
            If kanaIndex = 0 Then
                rowFilter = m_SearchKanaListArray(kanaIndex)(0)
            ElseIf kanaIndex = 11 Then
                ' Index 11 ANDs a NOT LIKE test for every kana in groups 1 to 10 into one
                ' parenthesised clause. It then ORs in rows whose Kensakukey is null or empty, so
                ' rows without a key appear under this button.
                Dim condition As New System.Text.StringBuilder
                condition.Append("(")
                For i As Integer = 1 To m_SearchKanaListArray.Length - 1
                    ' The AND between groups is written here, while CreateSearchCondition joins
                    ' the terms within a group, so the result is one flat AND chain.
                    If 2 <= i Then
                        condition.Append(" AND ")
                    End If
                    condition.AppendFormat(CreateSearchCondition(m_SearchKanaListArray(i), "Kensakukey NOT LIKE '{0}%'", " AND "))
                Next
                condition.Append(")")
                condition.Append(" OR (Kensakukey IS NULL) OR (Kensakukey = '')")
                rowFilter = condition.ToString()
            Else
                rowFilter = CreateSearchCondition(m_SearchKanaListArray(kanaIndex), "Kensakukey LIKE '{0}%'", " OR ")
            End If
            ' Makes string comparisons in the filter ignore case. The setting is made on the
            ' shared table, so it stays in effect for every later view over it.
            MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").CaseSensitive = False
            Dim sourceDV As New DataView
            sourceDV.Table = MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission")
            sourceDV.RowFilter = rowFilter
            Bind2Sheet(sourceDV)
            SetAllButtonEnabled(False)
            If optSetteiAll.Checked Then
                SetSheetCheckBoxColumnEnabled(False)
            Else
                SetSheetCheckBoxColumnEnabled(True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("絞り込みラジオボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Custom Tab and Enter order, forward and with Shift, between the kana buttons, the sheet's
    ''' check column, the setting options and the confirm button. Returns True for handled keys so
    ''' the base class does not also move focus; other keys go to the base class. On error it
    ''' reports the error and returns False.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Try
            Dim isProcessed As Boolean = False
            If keyData = Keys.Tab OrElse keyData = Keys.Enter Then
                If Me.ActiveControl Is optAkasatana00 OrElse _
                   Me.ActiveControl Is optAkasatana01 OrElse _
                   Me.ActiveControl Is optAkasatana02 OrElse _
                   Me.ActiveControl Is optAkasatana03 OrElse _
                   Me.ActiveControl Is optAkasatana04 OrElse _
                   Me.ActiveControl Is optAkasatana05 OrElse _
                   Me.ActiveControl Is optAkasatana06 OrElse _
                   Me.ActiveControl Is optAkasatana07 OrElse _
                   Me.ActiveControl Is optAkasatana08 OrElse _
                   Me.ActiveControl Is optAkasatana09 OrElse _
                   Me.ActiveControl Is optAkasatana10 OrElse _
                   Me.ActiveControl Is optAkasatana11 Then
                    ' Forward from a kana button goes into the first row's check cell when there
                    ' are rows and the column is activatable; under all-setting the column is not
                    ' activatable. Otherwise it goes to the confirm button if the setting options
                    ' are disabled, else to whichever setting option is checked.
                    If 1 <= shtKomonsakiList.Rows.Count AndAlso shtKomonsakiList.Columns(ColumnIndexCheckBox).CanActivate Then
                        SetAllButtonEnabled(False)
                        shtKomonsakiList.ActivePosition = New Position(ColumnIndexCheckBox, 0)
                        shtKomonsakiList.Focus()
                    ElseIf Not optSetteiAll.Enabled Then
                        Me.ActiveControl = MyBase.btnAffirmation
                    ElseIf optSetteiAll.Checked Then
                        Me.ActiveControl = optSetteiAll
                    Else
                        Me.ActiveControl = optSetteiKobetu
                    End If
                    isProcessed = True
                End If
            ElseIf keyData = (Keys.Shift Or Keys.Tab) OrElse keyData = (Keys.Shift Or Keys.Enter) Then
                ' Backward from a setting option goes into the last row's check cell if that cell
                ' is reachable. Otherwise it returns to the checked kana button, found by name
                ' pattern among gpbAkasatana's children.
                If Me.ActiveControl Is optSetteiKobetu OrElse Me.ActiveControl Is optSetteiAll Then
                    If 1 <= shtKomonsakiList.Rows.Count AndAlso shtKomonsakiList.Columns(ColumnIndexCheckBox).CanActivate Then
                        SetAllButtonEnabled(False)
                        shtKomonsakiList.ActivePosition = New Position(ColumnIndexCheckBox, shtKomonsakiList.MaxRows - 1)
                        shtKomonsakiList.Focus()
                    Else
                        For Each ctrl As Control In gpbAkasatana.Controls
                            If System.Text.RegularExpressions.Regex.IsMatch(ctrl.Name, "^(optAkasatana)\d+$") AndAlso CType(ctrl, JalnorexRadioButton).Checked Then
                                Me.ActiveControl = ctrl
                                Exit For
                            End If
                        Next
                    End If
                    isProcessed = True
                ElseIf Me.ActiveControl Is btnAffirmation Then
                    If Not optSetteiKobetu.Enabled AndAlso Not optSetteiAll.Enabled Then
                        If 1 <= shtKomonsakiList.Rows.Count AndAlso shtKomonsakiList.Columns(ColumnIndexCheckBox).CanActivate Then
                            SetAllButtonEnabled(False)
                            shtKomonsakiList.ActivePosition = New Position(ColumnIndexCheckBox, shtKomonsakiList.MaxRows - 1)
                            shtKomonsakiList.Focus()
                        Else
                            For Each ctrl As Control In gpbAkasatana.Controls
                                If System.Text.RegularExpressions.Regex.IsMatch(ctrl.Name, "^(optAkasatana)\d+$") AndAlso CType(ctrl, JalnorexRadioButton).Checked Then
                                    Me.ActiveControl = ctrl
                                    Exit For
                                End If
                            Next
                        End If
                        isProcessed = True
                    Else
                        If optSetteiKobetu.Checked Then
                            optSetteiKobetu.Focus()
                        Else
                            optSetteiAll.Focus()
                        End If
                        isProcessed = True
                    End If
                End If
            End If
            If Not isProcessed Then
                Return MyBase.ProcessDialogKey(keyData)
            End If
            Return True
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ProcessDialogKey処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' F2, F3 and F12 do the same thing: when the sheet has focus they send it the same key action,
    ''' then validate the page. Nothing else follows the validation.
    ''' </summary>
    Private Sub MyPage_F2KeyDown() Handles MyBase.F2KeyDown
        Try
            If Me.ActiveControl Is shtKomonsakiList Then
                shtKomonsakiList.KeyAction(CType(16, GrapeCity.Win.ElTabelle.KeyAction))
            End If
            If Not Me.Validate() Then
                Return
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub MyPage_F3KeyDown() Handles MyBase.F3KeyDown
        Try
            If Me.ActiveControl Is shtKomonsakiList Then
                shtKomonsakiList.KeyAction(CType(16, GrapeCity.Win.ElTabelle.KeyAction))
            End If
            If Not Me.Validate() Then
                Return
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F3キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub MyPage_F12KeyDown() Handles MyBase.F12KeyDown
        Try
            If Me.ActiveControl Is shtKomonsakiList Then
                shtKomonsakiList.KeyAction(CType(16, GrapeCity.Win.ElTabelle.KeyAction))
            End If
            If Not Me.Validate() Then
                Return
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F12キー押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' Records the sheet's column defaults once, from the constructor, so Bind2Sheet can restore
    ''' them on every rebind after SetSheetCheckBoxColumnEnabled has changed them. Each array has
    ''' one entry per sheet column in ColumnIndex order. Only the check column is activatable, and
    ''' the widths are 70, 480 and 150.
    ''' </summary>
    Private Sub BackupSheetDesignSettings()
        Me.m_originalColumnAlignHorizontal = New GrapeCity.Win.ElTabelle.AlignHorizontal() { _
            CType(2, GrapeCity.Win.ElTabelle.AlignHorizontal), _
            CType(-1, GrapeCity.Win.ElTabelle.AlignHorizontal), _
            CType(2, GrapeCity.Win.ElTabelle.AlignHorizontal)}
        Me.m_originalColumnAlignVertical = New GrapeCity.Win.ElTabelle.AlignVertical() { _
            CType(2, GrapeCity.Win.ElTabelle.AlignVertical), _
            CType(2, GrapeCity.Win.ElTabelle.AlignVertical), _
            CType(2, GrapeCity.Win.ElTabelle.AlignVertical)}
        Me.m_originalColumnCanActive = New Boolean() {False, False, True}
        ' The editor instances are created once here and reassigned to the same columns on every
        ' rebind.
        Me.m_originalColumnEditor = New Editors.GridEditor() { _
            New Editors.TextEditor, _
            New Editors.TextEditor, _
            New Editors.CheckBoxEditor}
        Me.m_originalColumnEnabled = New Boolean() {True, True, True}
        Me.m_originalColumnFont = New System.Drawing.Font() { _
            New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), _
            New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), _
            New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))}
        Me.m_originalColumnForeColor = New System.Drawing.Color() { _
            System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText), _
            System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText), _
            System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)}
        Me.m_originalColumnImeMode = New System.Windows.Forms.ImeMode() { _
            System.Windows.Forms.ImeMode.Disable, _
            System.Windows.Forms.ImeMode.Disable, _
            System.Windows.Forms.ImeMode.Disable}
        Me.m_originalColumnWidth = New Integer() {70, 480, 150}
    End Sub

    ''' <summary>
    ''' The selection range holds one entry per selected row, so the bulk buttons turn on only when
    ''' two or more rows are selected. For example, a block over rows 2 to 4 gives three entries and
    ''' enables them; a single cell gives one and disables them.
    ''' </summary>
    Private Sub ChangeAllButtonEnabled()
        If 1 < GetSheetCheckBoxColumnSelectionRange().Length Then
            SetAllButtonEnabled(True)
        Else
            SetAllButtonEnabled(False)
        End If
    End Sub

    Private Sub SetAllButtonEnabled(ByVal isEnabled As Boolean)
        btnAllCheck.Enabled = isEnabled
        btnAllClear.Enabled = isEnabled
    End Sub

    Private Sub SetSetteiEnabled(ByVal isEnabled As Boolean)
        optSetteiAll.Enabled = isEnabled
        optSetteiKobetu.Enabled = isEnabled
        lblSetteiKobetu.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Keeps the first occurrence of each item in input order. It compares with ArrayList.Contains,
    ''' which relies on Equals, and the linear scan makes the work grow with the square of the item
    ''' count.
    ''' </summary>
    Private Function RemoveDuplication(ByVal ranges() As Range) As Range()
        Dim list As New ArrayList
        For Each rangeItem As Range In ranges
            If Not list.Contains(rangeItem) Then
                list.Add(rangeItem)
            End If
        Next
        Return CType(list.ToArray(GetType(Range)), Range())
    End Function

    ''' <summary>
    ''' Same first-occurrence de-duplication for strings, compared with String.Equals, which is
    ''' ordinal and case-sensitive.
    ''' </summary>
    Private Function RemoveDuplication(ByVal strings() As String) As String()
        Dim list As New ArrayList
        For Each item As String In strings
            If Not list.Contains(item) Then
                list.Add(item)
            End If
        Next
        Return CType(list.ToArray(GetType(String)), String())
    End Function

    ''' <summary>
    ''' Turns every selection block into single-cell ranges in the check column, one per row,
    ''' whatever columns the block spans. Overlapping blocks name a row twice, so the list goes
    ''' through RemoveDuplication. For example, blocks over rows 1 to 2 and 2 to 3 yield rows 1, 2,
    ''' 2 and 3 before that step.
    ''' </summary>
    Private Function GetSheetCheckBoxColumnSelectionRange() As Range()
        Dim blocks() As Range
        Dim list As New ArrayList
        blocks = shtKomonsakiList.GetBlocks(CType(0, BlocksType))
        For Each block As Range In blocks
            For rowIndex As Integer = block.TopRow To block.BottomRow
                list.Add(New Range(ColumnIndexCheckBox, rowIndex, ColumnIndexCheckBox, rowIndex))
            Next
        Next
        Return RemoveDuplication(CType(list.ToArray(GetType(Range)), Range()))
    End Function

    ''' <summary>
    ''' Works on the DataView's underlying table rather than the visible rows, so every row is
    ''' ticked, including rows hidden by the kana filter. Only rows whose value does not already
    ''' read as true are written.
    ''' </summary>
    Private Sub SetCheckedInDataSet()
        Dim sourceTable As DataTable = CType(shtKomonsakiList.DataSource, DataView).Table
        For Each row As DataRow In sourceTable.Rows
            If Not NullReplace.NBool(row(DataColumnIndexCheckBox)) Then
                row(DataColumnIndexCheckBox) = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' One check-column range for each row whose sheet check cell reads as true.
    ''' </summary>
    Private Function GetSheetCheckedRange() As Range()
        Dim checkedRowIndexs() As Integer
        Dim list As New ArrayList
        checkedRowIndexs = GetSheetCheckedRowIndexs()
        For Each rowIndex As Integer In checkedRowIndexs
            list.Add(New Range(ColumnIndexCheckBox, rowIndex, ColumnIndexCheckBox, rowIndex))
        Next
        Return CType(list.ToArray(GetType(Range)), Range())
    End Function

    ''' <summary>
    ''' Expands the selection ranges back into row indices. Each range covers one row, so this
    ''' yields one index per range.
    ''' </summary>
    Public Function GetSheetSelectionRowIndexs() As Integer()
        Dim list As New ArrayList
        For Each rangeItem As Range In GetSheetCheckBoxColumnSelectionRange()
            For rowIndex As Integer = rangeItem.TopRow To rangeItem.BottomRow
                list.Add(rowIndex)
            Next
        Next
        Return CType(list.ToArray(GetType(Integer)), Integer())
    End Function

    ''' <summary>
    ''' Every row index from 0 to MaxRows - 1; the result is empty when the sheet has no rows.
    ''' </summary>
    Public Function GetSheetAllRowIndexs() As Integer()
        Dim list As New ArrayList
        For rowIndex As Integer = 0 To shtKomonsakiList.MaxRows - 1
            list.Add(rowIndex)
        Next
        Return CType(list.ToArray(GetType(Integer)), Integer())
    End Function

    ''' <summary>
    ''' Scans only the sheet's rows, so under a kana filter only the ticked rows of the current view
    ''' are returned.
    ''' </summary>
    Private Function GetSheetCheckedRowIndexs() As Integer()
        Dim list As New ArrayList
        For rowIndex As Integer = 0 To shtKomonsakiList.Rows.Count - 1
            If NullReplace.NBool(shtKomonsakiList(ColumnIndexCheckBox, rowIndex).Value) Then
                list.Add(rowIndex)
            End If
        Next
        Return CType(list.ToArray(GetType(Integer)), Integer())
    End Function

    ''' <summary>
    ''' Writes the values into the sheet's check cells with redraw suspended. Finally turns redraw
    ''' back on even if a row index is out of range.
    ''' </summary>
    Private Sub SetSheetCheckBoxState(ByVal targetRowIndexArray() As Integer, ByVal isChecked As Boolean)
        Try
            shtKomonsakiList.Redraw = False
            For Each rowIndex As Integer In targetRowIndexArray
                shtKomonsakiList(ColumnIndexCheckBox, rowIndex).Value = isChecked
            Next
        Finally
            shtKomonsakiList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the sheet to a view. The data source is cleared first, the row count is set to the
    ''' view's count, and the column defaults are restored. Row 0 is then formatted and its format
    ''' copied to each later row; only after that are the data fields mapped and the view attached.
    ''' Finally turns redraw back on.
    ''' </summary>
    Private Sub Bind2Sheet(ByVal sourceDV As DataView)
        Try
            shtKomonsakiList.Redraw = False
            shtKomonsakiList.DataSource = Nothing
            shtKomonsakiList.MaxRows = sourceDV.Count
            For columnIndex As Integer = 0 To shtKomonsakiList.Columns.Count - 1
                shtKomonsakiList.Columns(columnIndex).AlignHorizontal = m_originalColumnAlignHorizontal(columnIndex)
                shtKomonsakiList.Columns(columnIndex).AlignVertical = m_originalColumnAlignVertical(columnIndex)
                shtKomonsakiList.Columns(columnIndex).CanActivate = m_originalColumnCanActive(columnIndex)
                shtKomonsakiList.Columns(columnIndex).Editor = m_originalColumnEditor(columnIndex)
                shtKomonsakiList.Columns(columnIndex).Enabled = m_originalColumnEnabled(columnIndex)
                shtKomonsakiList.Columns(columnIndex).Font = m_originalColumnFont(columnIndex)
                shtKomonsakiList.Columns(columnIndex).ForeColor = m_originalColumnForeColor(columnIndex)
                shtKomonsakiList.Columns(columnIndex).ImeMode = m_originalColumnImeMode(columnIndex)
                shtKomonsakiList.Columns(columnIndex).Width = m_originalColumnWidth(columnIndex)
            Next
            ' With an empty view there is no row 0 to format, and the copy loop below does not
            ' run.
            If 0 < shtKomonsakiList.Rows.Count Then
                shtKomonsakiList.Rows(0).Height = RowHeight
                shtKomonsakiList(ColumnIndexCheckBox, 0).BackColor = System.Drawing.Color.Empty
            End If
            shtKomonsakiList.GridLine = New GridLine(CType(6, GridLineStyle), System.Drawing.Color.SteelBlue)
            ' Row 0 is the template: each later row receives a copy of it across all columns.
            For rowIndex As Integer = 1 To shtKomonsakiList.MaxRows - 1
                shtKomonsakiList.Copy(New Range(0, 0, shtKomonsakiList.MaxColumns - 1, 0), New Position(0, rowIndex), CType(2, DataTransferMode))
                shtKomonsakiList.RowHeaders.GetColumn(0).CaptionFormat = String.Empty
                shtKomonsakiList.Rows(rowIndex).Height = RowHeight
            Next
            ' ID and name are bound by column name, while the check box is bound to whichever
            ' column sits at data position 3.
            shtKomonsakiList.Columns(ColumnIndexKomonsakiID).DataField = "KomonsakiID"
            shtKomonsakiList.Columns(ColumnIndexKomonsakiName).DataField = "KomonsakiName"
            shtKomonsakiList.Columns(ColumnIndexCheckBox).DataField = sourceDV.Table.Columns(DataColumnIndexCheckBox).ColumnName
            shtKomonsakiList.DataSource = sourceDV
            shtKomonsakiList.Controller.IsCellMoveOnTab = True
            shtKomonsakiList.Controller.IsFocusMoveOnEnter = True
            shtKomonsakiList.Controller.IsMoveOnTab = True
            shtKomonsakiList.Controller.InitCell()
        Finally
            shtKomonsakiList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Locks or unlocks both editing and cell activation of the check column. ProcessDialogKey
    ''' reads CanActivate to decide whether focus may enter the sheet.
    ''' </summary>
    Private Sub SetSheetCheckBoxColumnEnabled(ByVal isEnabled As Boolean)
        Try
            shtKomonsakiList.Redraw = False
            shtKomonsakiList.Columns(ColumnIndexCheckBox).Enabled = isEnabled
            shtKomonsakiList.Columns(ColumnIndexCheckBox).CanActivate = isEnabled
        Finally
            shtKomonsakiList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when validation fails, and saves only when it succeeds.
    ''' </summary>
    Protected Overrides Function PageSave() As Boolean
        Dim isError As Boolean = Not Me.Validate()
        If Not isError Then
            SavePageData()
        End If
        Return isError
    End Function

    ''' <summary>
    ''' Stores the setting mode in UserInfoData and calls AcceptChanges on the table. This makes the
    ''' current values the rows' original values and marks the rows Unchanged.
    ''' </summary>
    Friend Sub SavePageData()
        If optSetteiAll.Checked Then
            MyParentForm.UserInfoData.KomonsakiPermissionFlg = True
        Else
            MyParentForm.UserInfoData.KomonsakiPermissionFlg = False
        End If
        MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Formats each item with formatExpression and joins the results with conjunction. For example,
    ''' {"や","ゆ","よ"} with "Kensakukey LIKE '{0}%'" and " OR " gives three LIKE terms joined by OR.
    ''' An empty or Nothing format appends nothing, so the result stays empty.
    ''' </summary>
    Private Function CreateSearchCondition(ByVal conditionArray() As String, ByVal formatExpression As String, ByVal conjunction As String) As String
        Dim condition As New System.Text.StringBuilder
        For Each item As String In conditionArray
            If 0 < condition.Length Then
                condition.Append(conjunction)
            End If
            If formatExpression IsNot Nothing AndAlso formatExpression <> String.Empty Then
                condition.AppendFormat(formatExpression, item)
            End If
        Next
        Return condition.ToString()
    End Function

    ''' <summary>
    ''' Gives the same result as GetSheetAllRowIndexs: every row index below MaxRows.
    ''' </summary>
    Private Function GetCurrentRowIndexs() As Integer()
        Dim list As New ArrayList
        For rowIndex As Integer = 0 To shtKomonsakiList.MaxRows - 1
            list.Add(rowIndex)
        Next
        Return CType(list.ToArray(GetType(Integer)), Integer())
    End Function

    ''' <summary>
    ''' Overloads hides the base Validate with the same signature. This version returns the base
    ''' result unchanged, so callers on this page get the base validation.
    ''' </summary>
    Public Overloads Function Validate() As Boolean
        Dim result As Boolean = False
        result = MyBase.Validate()
        Return result
    End Function

#End Region

End Class
