' Shows a grid with one row per subsystem and one checkbox column per user, keeps a
' remaining-licence count for each row, and saves the checkboxes when the form closes. Load first
' registers an exclusion entry with CommonExclusionUtil; if that is refused, it sets the flags so
' the close path neither saves nor shows the close notice. Otherwise it binds the
' PermissionDataSet to Sheet1 and paints the header of each user column for which IsKomonsakiUser
' is True. It then computes each row's remaining count and disables rows that are expired or have
' no licences. The header colour is state shared with LicenseCalc and the three option handlers,
' which treat the system colour "Control" as the mark of a counted user column. Closing calls
' Entry to save, and Closed passes the same exclusion parameters back to CommonExclusionUtil.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports System.ComponentModel

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("11.0.0")> _
Public Class frmCmmSubSystemPermission
    Inherits FormBase

    ''' <summary>
    ''' Bound to Sheet1 and sent to the save call in Entry. Its table "SubSystemPermission" must
    ''' have five fixed columns followed by one column per user.
    ''' </summary>
    Private myDataSet As DataSet
    Private myDataSetSave As DataSet
    ''' <summary>
    ''' Filled once in Load, including a fresh GUID, and passed unchanged to ExclusionDelOptTrue in
    ''' the Closed handler, so both calls see the same values.
    ''' </summary>
    Private exclusionDataParam As ExclusionResultData.ExclusionParameters
    ''' <summary>
    ''' Cleared only when the exclusion registration fails, so that the Closing handler skips Entry
    ''' and nothing is saved from a form that never loaded data.
    ''' </summary>
    Private entryFlg As Boolean = True      '更新有無
    ''' <summary>
    ''' Set only on exclusion failure. The Closing handler reads it to suppress the notice about
    ''' changes taking effect after the next login.
    ''' </summary>
    Private ExclusionFlg As Boolean = False '排他書き込み判定

#Region "【画面表示】"
    ''' <summary>
    ''' 画面表示
    ''' </summary>
    ''' <param name="sender">呼出し元コントロール</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub frmCmmSubSystemPermission_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '------------------------------------------------------------
            '表示データ取得
            '------------------------------------------------------------
            Dim msgInfo As New FwkMessageInfoLogicGW
            ' With NaibuID at 0 and empty DateTime values for the year fields, the entry is scoped
            ' to the office, user and subsystem "Cmm" under function "UstM", not to a fiscal-year
            ' range.
            exclusionDataParam.JimushoID = UserContext.JimushoID
            exclusionDataParam.UserID = UserContext.User.UserID
            exclusionDataParam.ExclusionGuid = Guid.NewGuid.ToString
            exclusionDataParam.NaibuID = 0                  '非表示の場合
            exclusionDataParam.SubSystemID = "Cmm"
            exclusionDataParam.FromNendo = New DateTime    '非表示の場合
            exclusionDataParam.ToNendo = New DateTime      '非表示の場合
            exclusionDataParam.SystemFromNendo = New DateTime
            exclusionDataParam.SystemToNendo = New DateTime

            exclusionDataParam.DetailesFuncID = "UstM"

            '排他書き込み実行
            Dim JimushoExclusion As Boolean = CommonExclusionUtil.JimushoExclusionAdd(UserContext, exclusionDataParam, "UstM")
            ' On refusal the form shows the message, sets both flags and closes before any grid
            ' setup. The Closing and Closed handlers still run on this path.
            If JimushoExclusion = False Then
                'エラーメッセージ　"Exclusion_Err_Jimusho"
                Dim msgData As New MessageInfoData
                Dim msgLogicGW As New FwkMessageInfoLogicGW
                msgData = msgLogicGW.GetMessageInfo(UserContext, "Exclusion_Err_Jimusho", "", "", "", "", "", "")
                UIUtil.ShowErrorMessage(msgData.MessageContents, MessageBoxButtons.OK, _
                                                  MessageBoxIcon.Error, False)
                ExclusionFlg = True
                entryFlg = False
                '画面を閉じる
                Me.CloseMe()
                Exit Sub
            End If

            Sheet1.ExitOnArrows = True      'セルの端で方向キーを押した時に終端のセルに移動する
            Sheet1.Controller.IsMoveOnTab = True
            Sheet1.Controller.IsCellMoveOnTab = True
            Sheet1.LastEnter = 1

            ' The five fixed columns (ID, name, licence info, total, remaining) cannot be
            ' activated, so Tab and the arrow keys move only among the user checkbox columns.
            Sheet1.Columns(0).CanActivate = False
            Sheet1.Columns(1).CanActivate = False

            Sheet1.Columns(2).CanActivate = False

            Sheet1.Columns(3).CanActivate = False

            Sheet1.Columns(4).CanActivate = False

            JalnorexHeaderControl1.EnableBtnChangeKomon = False
            Sheet1.FreezeLine = GrapeCity.Win.ElTabelle.GridLine.Empty
            With JalnorexFunctionControl1
                .F11Enabled = False
                .F2Enabled = False
                .F3Enabled = False
                .F4Enabled = False
                .F5Enabled = False
                .F6Enabled = False
                .F7Enabled = False
                .F8Enabled = False
                .F9Enabled = False
                .F10Enabled = False
                .F11Enabled = False
                .SF11Enabled = False
                .SF1Enabled = False
                .SF2Enabled = False
                .SF3Enabled = False
                .SF4Enabled = False
                .SF5Enabled = False
                .SF6Enabled = False
                .SF7Enabled = False
                .SF8Enabled = False
                .SF9Enabled = False
                .SF10Enabled = False
                .SF11Enabled = False
            End With

            ' Binds the Enter key to the single-entry action list {12} on the sheet's shortcut
            ' table.
            Dim KeyCodes(0) As Integer
            KeyCodes(0) = 12
            Sheet1.ShortCuts.Add(Keys.Enter, KeyCodes)

            Dim PermissionDataSet As New CmmSubSystemPermissionLogicGW

            Dim PermissionData As New PermissionResultData

            PermissionData = PermissionDataSet.mySubSystemPermission(UserContext)

            myDataSet = PermissionData.PermissionDataSet

            ' A snapshot of the data as loaded, taken before the grid is bound and can edit
            ' myDataSet.
            myDataSetSave = myDataSet.Copy

            Sheet1.DataShowHeadings = False

            Sheet1.GridLine = New GrapeCity.Win.ElTabelle.GridLine(GrapeCity.Win.ElTabelle.GridLineStyle.Default, Color.Black)

            Sheet1.Columns(0).DataField = "SubSystemID"
            Sheet1.Columns(1).DataField = "SubSystemName"
            Sheet1.Columns(2).DataField = "LicenseInfo"
            Sheet1.Columns(3).DataField = "LicenseCountAll"
            Sheet1.Columns(4).DataField = "LicenseCountNokori"

            Sheet1.Columns(0).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
            Sheet1.Columns(1).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Left
            Sheet1.Columns(2).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
            Sheet1.Columns(3).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
            Sheet1.Columns(4).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            Sheet1.HighlightColor = Color.FromArgb(244, 226, 189)
            '既存
            Sheet1.Columns(0).Hidden = True
            ' The grid is widened to the table's column count so that every user column from index
            ' 5 onward gets a header, a merged two-row caption, a checkbox editor and a binding to
            ' its data column.
            Sheet1.MaxColumns = myDataSet.Tables("SubSystemPermission").Columns.Count
            Dim i As Integer
            For i = 5 To myDataSet.Tables("SubSystemPermission").Columns.Count - 1         ' カラム数分繰り返し
                ' The header caption comes from the DataColumn Caption, while DataField uses
                ' ColumnName. This lets the server supply display names separately from field
                ' names.
                Sheet1.ColumnHeaders(i, 0).Caption = myDataSet.Tables("SubSystemPermission").Columns(i).Caption  'キャプション
                Sheet1.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(i, 0, i, 1, GrapeCity.Win.ElTabelle.RangeStyle.AddNew)) '1行目と2行目結合
                Sheet1.Columns(i).Editor = New GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor
                Sheet1.Columns(i).DataField = myDataSet.Tables("SubSystemPermission").Columns(i).ColumnName   ' データフィールド名
                Sheet1.Columns(i).Width = 100
                Sheet1.Columns(i).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            Next i
            Sheet1.Rows.SetAllRowsHeight(32)


            'データセットのデータテーブルからシートにデータを設定

            Sheet1.MaxRows = 1
            ' Sets the row-header caption format to empty so that no row numbers are shown.
            Dim c As Integer
            For c = 0 To Sheet1.MaxRows - 1
                Sheet1.RowHeaders.GetColumn(0).CaptionFormat = ""
            Next
            Sheet1.DataSource = myDataSet
            Sheet1.DataMember = "SubSystemPermission"

            For row As Integer = 0 To Sheet1.MaxRows - 1
                ' A licence-info text containing the expired marker disables the whole row, so its
                ' checkboxes cannot be changed.
                Dim kigenNoCount As Integer = Sheet1.Item(2, row).Text.IndexOf("期限切れ")
                If kigenNoCount > -1 Then
                    Sheet1.Rows(row).Enabled = False
                End If
                Dim checkCount As Integer = 0
                For col As Integer = 5 To Sheet1.MaxColumns - 1
                    ' Only users for whom IsKomonsakiUser is False count against the licence. For
                    ' the other users, the column header is recoloured once (on row 0), and later
                    ' code relies on that colour, not on a new call to AccessController.
                    If Not AccessController.Instance.IsKomonsakiUser(UserContext, Sheet1.Columns(col).DataField.ToString) Then
                        If CBool(Sheet1.Item(col, row).Value) Then
                            checkCount = checkCount + 1
                        End If
                    Else
                        If row = 0 Then
                            Sheet1.ColumnHeaders(col, 0).BackColor = Color.FromArgb(246, 246, 140)
                        End If
                    End If
                Next
                'ライセンス数
                Sheet1.Item(4, row).Value = CInt(Sheet1.Item(3, row).Value) - checkCount
            Next

            For row As Integer = 0 To Sheet1.MaxRows - 1
                ' A row whose licence total is 0 is relabelled, disabled and has its checkboxes
                ' blanked. On cloud its height is set to 0, which hides it, and ScrollBar (called
                ' later) then counts that height as 0.
                If CInt(Sheet1.Item(3, row).Text) = 0 Then
                    Sheet1.Item(2, row).Text = "ライセンスがありません。"
                    Sheet1.Rows(row).Enabled = False
                    Sheet1.RowHeaders.GetColumn(0).CaptionFormat = ""
                    For col As Integer = 5 To Sheet1.MaxColumns - 1
                        Sheet1.Item(col, row).Text = ""
                    Next
                    If AccessController.Instance.isCloud Then
                        Sheet1.Rows(row).Height = 0
                    End If
                End If
            Next

            ' Freezing the first five columns keeps the subsystem name and licence counts in view
            ' while scrolling across many user columns.
            Sheet1.FreezeColumns = 5
            If Sheet1.MaxRows > 0 Then
                Sheet1.FreezeRows = 0
            End If
            Sheet1.FreezeLine = GrapeCity.Win.ElTabelle.GridLine.Empty


            ScrollBar()

            If Sheet1.MaxRows > 0 Then

                ' Draws thin borders on every cell of the bound range. This is skipped when there
                ' are no rows, because the range would end at row -1.
                Sheet1.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, Sheet1.MaxColumns - 1, Sheet1.MaxRows - 1, GrapeCity.Win.ElTabelle.RangeStyle.AddNew), New GrapeCity.Win.ElTabelle.BorderLine(Color.Empty, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), GrapeCity.Win.ElTabelle.Borders.AllBorder)

            End If

            'ヘッダーコントロールの設定
            JalnorexHeaderControl1.IsDisplayKomonInfo = False  '顧問先名表示なし
            JalnorexHeaderControl1.IsDisplayGyomuName = True
            JalnorexHeaderControl1.GyomuName = "サブシステム使用権限設定"

            '共通ファンクション処理（タイトル等）-------------------------
            Sheet1.Controller.InitSheet()  'シートの初期化


            ' AndAlso binds tighter than OrElse, so the user-type group appears when the remote
            ' flag is "1", or when running on cloud with GroupKbn "0". Setting an option's Checked
            ' to True raises its CheckedChanged handler, which applies the column filter for that
            ' choice.
            If AccessController.Instance.GetRemoteKbn(UserContext) = "1" OrElse AccessController.Instance.isCloud AndAlso UserContext.User.GroupKbn = "0" Then
                grpUserGroup.Visible = True
                optGrpJimusho.Checked = True
            Else
                grpUserGroup.Visible = False
                optGrpAll.Checked = True
            End If


        Catch ex As Exception
            UIUtil.ShowErrorMessage("サブシステム使用権限設定画面の表示に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region

#Region "[プルダウンから選択]"

#Region "【サブシステム名】"
    ''' <summary>
    ''' Every value change in a cell is routed to LicenseCalc with the cell's position, so the
    ''' remaining count stays current while checkboxes are toggled.
    ''' </summary>
    Private Sub Sheet1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles Sheet1.CellNotify
        Select Case e.Name
            Case GrapeCity.Win.ElTabelle.CellNotifyEvents.ValueChanged
                LicenseCalc(e.Position.Column, e.Position.Row)
        End Select
    End Sub

    ''' <summary>
    ''' Recounts the checked, counted user columns in the given row. The column argument is not
    ''' read, because the active cell is found through ActivePosition instead.
    ''' </summary>
    Private Sub LicenseCalc(ByVal column As Integer, ByVal row As Integer)  'xcalumn yrow
        Dim cnt As Integer = 0
        For c As Integer = 5 To Sheet1.MaxColumns - 1
            ' For the cell being edited, the value is read from ActiveCell instead of Item, so the
            ' count includes the value the user has just set.
            If Sheet1.ActivePosition.Column = c And Sheet1.ActivePosition.Row = row Then
                ' Only columns whose header still has the "Control" colour are counted. This
                ' matches the rule Load used, so the two totals agree.
                If Sheet1.ColumnHeaders(c).BackColor.Name.ToString = "Control" Then
                    cnt += CType(Sheet1.ActiveCell.Value, Integer)
                End If
            Else
                If Sheet1.ColumnHeaders(c).BackColor.Name.ToString = "Control" Then
                    cnt += CType(Sheet1.Item(c, row).Value, Integer)
                End If
            End If
        Next

        ' Disabled rows (expired or without licences) are skipped. For example, a total of 2 with
        ' two boxes already checked becomes 2 - 3 = -1 when a third box is checked; the message
        ' then appears and that box is unchecked again.
        If Sheet1.Item(4, row).Enabled Then
            Sheet1.Item(4, row).Value = CInt(Sheet1.Item(3, row).Value) - cnt
            If CInt(Sheet1.Item(4, row).Value) < 0 Then
                UIUtil.ShowInfomationMessage("ライセンス数オーバーです。", MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information, False)
                Sheet1.ActiveCell.Value = False
            End If
        End If

    End Sub

#End Region

#End Region

#Region "[スクロールバー表示]"
    ''' <summary>
    ''' Picks the scroll bars from the content size compared with the control size, less margins of
    ''' 22 and 5 pixels. The height is twice the first header row's height plus every row height.
    ''' The width is the row-header width plus the widths of columns 1 onward, leaving out hidden
    ''' column 0.
    ''' </summary>
    Private Sub ScrollBar()
        Dim SheetHight As Integer = Sheet1.ColumnHeaders.GetRow(0).Height + Sheet1.ColumnHeaders.GetRow(0).Height
        Dim SheetWidth As Integer = Sheet1.RowHeaders.GetColumn(0).Width

        Sheet1.ScrollOnThumbTrack = GrapeCity.Win.ElTabelle.ScrollOnThumbTrack.Yes

        For i As Integer = 0 To Sheet1.MaxRows - 1
            SheetHight += Sheet1.Rows(i).Height
        Next

        For i As Integer = 1 To Sheet1.MaxColumns - 1
            SheetWidth += Sheet1.ColumnHeaders.GetColumn(i).Width
        Next

        '排他処理で追加したグリッドの変動に合わせてスクロールにする。
        If SheetHight > Sheet1.Height - 22 Then
            If SheetWidth > Sheet1.Width - 5 Then
                Sheet1.ScrollBars = ScrollBars.Both
            Else
                Sheet1.ScrollBars = ScrollBars.Vertical
            End If

        Else
            If SheetWidth > Sheet1.Width - 5 Then
                Sheet1.ScrollBars = ScrollBars.Horizontal
            Else
                Sheet1.ScrollBars = ScrollBars.None
            End If

        End If
    End Sub
    ''' <summary>
    ''' Resizing the control, a row or a column changes one side of the comparison in ScrollBar, so
    ''' each of these handlers calls it again.
    ''' </summary>
    Private Sub Sheet1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Resize
        Try

            ScrollBar()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("グリッドリサイズ処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
                                           MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub Sheet1_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.RowHeightChanged
        Try

            ScrollBar()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("行の高さ変更処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
                                           MessageBoxIcon.Error, False)
        End Try

    End Sub

    Private Sub Sheet1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.ColumnWidthChanged
        Try

            ScrollBar()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("列の幅変更処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
                                           MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "【[終了]クリック時の処理】"
    ''' <summary>
    ''' [終了]クリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Try

            '画面を閉じる
            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error, False)
        End Try
    End Sub
#End Region

#Region "[登録ボタン押下の処理]"
    ''' <summary>
    ''' Saves only if no enabled row has a negative remaining count. On failure it shows an error
    ''' and returns without saving; the caller does not cancel the close, so those edits are
    ''' dropped.
    ''' </summary>
    Private Sub Entry()


        For c As Integer = 0 To Sheet1.MaxRows - 1
            If Sheet1.Item(4, c).Enabled Then
                If CInt(Sheet1.Item(4, c).Value) < 0 Then
                    MessageBox.Show("ライセンス数オーバー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        Next
        If Sheet1.MaxRows > 0 Then
            Dim SubSystemPermission As New CmmSubSystemPermissionLogicGW
            ' Any in-progress cell edit is ended before UpdateData writes the grid values into
            ' myDataSet. Without this, the last toggled checkbox could be missing from the save.
            Sheet1.EditState = False
            Sheet1.EditType = GrapeCity.Win.ElTabelle.EditType.Add
            Sheet1.UpdateData()
            ' The gateway receives a copy of the bound data set, not myDataSet itself.
            SubSystemPermission.mySubSystemPermissionSave(UserContext, myDataSet.Copy)
            Sheet1.EditType = GrapeCity.Win.ElTabelle.EditType.NotAllowEdit
        End If
    End Sub
#End Region

#Region "【終了時のファンクションキー制御】"
    ''' <summary>
    ''' Runs for every close, including F12 and the close during a failed load. The save runs unless
    ''' entryFlg was cleared, and e.Cancel is never set, so errors are reported but the form still
    ''' closes.
    ''' </summary>
    Private Sub frmCmmSubSystemPermission_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.entryFlg = True Then

                Call Entry()

            End If

            If ExclusionFlg = False Then

                '20200403 排他機能実行中はメッセージを表示させない add start
                UIUtil.ShowInfomationMessage("変更した設定がすぐには反映されない場合がありますので、一旦、ｅ-ＰＡＰを終了し、再度ログインすると、変更した設定が反映されます。", MessageBoxButtons.OK, _
                               MessageBoxIcon.Information, False)
                '20200403 排他機能実行中はメッセージを表示させない add end

            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
            MessageBoxIcon.Error, False)
        End Try

    End Sub

    ''' <summary>
    ''' Closes every open form through FormController, not just this one.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        '全て閉じる
        FormController.Instance.AllClose()
    End Sub
#End Region

#Region "[メソッド]"

    ''' <summary>
    ''' クリック時のヘルプ表示
    ''' </summary>
    ''' <param name="sender">呼出し元コントロール</param>
    ''' <remarks></remarks>
    Private Sub Sheet1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Click
        ' Cell help is shown only when item-level help mode is on in HelpController.
        If HelpController.Instance.IsItemHelp Then
            Sheet1.Controller.ShowCellHelp("Sheet1")
        End If
    End Sub
    ''' <summary>
    ''' Runs even when the exclusion registration failed, because the form closes through the normal
    ''' path in that case too.
    ''' </summary>
    Private Sub frmCmmSubSystemPermission_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

        Try
            Dim ExclusionDel As Boolean = CommonExclusionUtil.ExclusionDelOptTrue(UserContext, exclusionDataParam)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("排他処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error, False)
        End Try


    End Sub

    ''' <summary>
    ''' Shows every user column and moves the cursor to the first one, column 5 of row 0.
    ''' </summary>
    Private Sub optGrpAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpAll.CheckedChanged
        If optGrpAll.Checked = False Then Exit Sub

        Sheet1.Redraw = False

        For i As Integer = 5 To Sheet1.MaxColumns - 1
            Sheet1.Columns(i).Hidden = False
        Next

        If Sheet1.MaxColumns > 4 Then
            Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(5, 0)
        End If
        Sheet1.Redraw = True
    End Sub

    Private Sub optGrpJimusho_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpJimusho.CheckedChanged
        Try

            ' Leaving the office-user view asks for confirmation. Answering No re-checks this
            ' option, which runs this handler again with Checked True and reapplies the office
            ' filter. On Yes the handler exits, and the newly checked option's own handler applies
            ' its filter.
            If optGrpJimusho.Checked = False Then

                Dim msgData As MessageInfoData
                Dim msgLogicGW As New FwkMessageInfoLogicGW
                msgData = msgLogicGW.GetMessageInfoEX(UserContext, "Cmm_Wrn_ChangeUserType", Nothing)
                Dim infoForm As New frmFwkMessageInfo(msgData.MessageTitle, msgData.MessageContents, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, False, Nothing)
                If infoForm.ShowDialog() = System.Windows.Forms.DialogResult.No Then
                    optGrpJimusho.Checked = True
                End If
                Exit Sub
            End If

            Sheet1.Redraw = False

            For i As Integer = 5 To Sheet1.MaxColumns - 1

                ' The office view shows only columns whose header keeps the "Control" colour,
                ' meaning users counted against the licence.
                If Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control" Then
                    Sheet1.Columns(i).Hidden = True
                Else
                    Sheet1.Columns(i).Hidden = False
                End If
            Next
            If Sheet1.MaxColumns > 4 Then
                Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(5, 0)
            End If
            Sheet1.Redraw = True

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ユーザ種別切り替え時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' In the Finally block, the licence label is hidden while the office view is selected
            ' and shown otherwise. This happens even when the switch was refused or raised an
            ' error.
            If optGrpJimusho.Checked Then
                lblLicenseInfo.Visible = False
            Else
                lblLicenseInfo.Visible = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The reverse of the office filter: only user columns whose header was recoloured at load stay
    ''' visible.
    ''' </summary>
    Private Sub optGrpKomonsaki_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpKomonsaki.CheckedChanged
        If optGrpKomonsaki.Checked = False Then Exit Sub

        Sheet1.Redraw = False

        For i As Integer = 5 To Sheet1.MaxColumns - 1

            If Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control" Then
                Sheet1.Columns(i).Hidden = False
            Else
                Sheet1.Columns(i).Hidden = True
            End If
        Next
        If Sheet1.MaxColumns > 4 Then
            Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(5, 0)
        End If
        Sheet1.Redraw = True
    End Sub
#End Region

End Class
