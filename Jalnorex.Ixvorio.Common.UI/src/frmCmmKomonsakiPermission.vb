' Shows a grid where each row is a client (komonsaki) and each column from index 2 onward is a
' user, with check boxes saying which user may use which client, and saves the result plus a
' change log when the form closes. Load takes an office-level exclusion lock, reads the permission
' data set, binds it, marks full-permission users by disabling their column, and takes snapshots
' of the starting state. The buttons and option buttons only edit or filter the grid; nothing is
' written until Closing runs the multi-user checks, PermissionSave and the logging, after which
' Closed releases the lock. A column header whose BackColor name is not "Control" marks a
' client-side user column, and every handler uses that color as its test, so the color set in Load
' also serves as the column classification.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

''' <summary>
''' 顧問先使用権限設定
''' </summary>
''' <remarks>
''' </remarks>
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("11.2.2")> _
Public Class frmCmmKomonsakiPermission
    Inherits FormBase

#Region "Windows フォーム デザイナで生成されたコード "
	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
#End Region

#Region "プライベート変数"
	'グリッドデータ
	Private myDataSet As DataSet
	''' <summary>
	''' Copy of the loaded data set, taken right after loading and before the grid is bound to
	''' myDataSet and edited.
	''' </summary>
	Private myDataSetSave As DataSet

	'デフォルト設定排他用
	Private exclusionDataParam As ExclusionResultData.ExclusionParameters
	''' <summary>
	''' Load clears it when the lock or startup fails, so Closing never calls PermissionSave for a
	''' form that did not finish loading.
	''' </summary>
	Private entryFlg As Boolean = True '初期表示したかどうかのフラグ。TrueならDBに対する更新をおこないます
	''' <summary>
	''' Set together with entryFlg when Load fails; Closing then skips the multi-user checks, the
	''' save and the closing notice.
	''' </summary>
	Private ExclusionFlg As Boolean = False
	'初期表示したときはTrue
	Private DialogResultFlg As Boolean = False
	''' <summary>
	''' 顧問先マルチ権限プログレスフォーム
	''' </summary>
	''' <remarks></remarks>
	Private PrgFrm As JalnorexProgressDialog

	'==========================================
	'機能拡張改善要望対応 2016.4~
	'==========================================
	Private beforeAllPermission() As Boolean
	''' <summary>
	''' Starting check state of each user column, indexed (grid column - 2, row). PermissionSave
	''' compares it with the grid to log only the cells that changed; it stays Nothing when there
	''' are no user columns, and PermissionSave then writes no log.
	''' </summary>
	Private aryMyNumberChk(,) As Boolean = Nothing
	''' <summary>
	''' Gateway that receives the collected change log entries at the end of PermissionSave.
	''' </summary>
	Private myNumberLogic As New FwkMyNumberUtilLogicGW
	''' <summary>
	''' Built fresh in each PermissionSave and set back to Nothing once the entries have been sent.
	''' </summary>
	Private myNumberLogCollect As CmmNumberLogInfoCollection
	''' <summary>
	''' Read once from the SystemInfo registry section; when it is Mobile, every log entry gets an
	''' extra remark naming the mobile environment.
	''' </summary>
	Dim localType As FwkConst.LocalType = CType(RegUtil.GetSettingString("LocalType", "SystemInfo"), FwkConst.LocalType)
#End Region

#Region "フォームイベント"
	''' <summary>
	''' 画面起動
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>
	''' </remarks>
	Private Sub frmKomonsakiKengen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'初期表示したフラグをたてます。
		'この場合、保存の時にDB更新をかけます
		DialogResultFlg = True

		' Any exception below is shown and closes the form with both failure flags set; the
		' Finally block still resumes layout and closes the progress dialog.
		Try

			Dim msgLogic As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
			' Parameters of the office-level exclusion record; this same field is passed later to
			' ExclusionDelOptTrue, so the GUID created here links taking and releasing the lock.
			With exclusionDataParam
				.JimushoID = UserContext.JimushoID
				.UserID = UserContext.User.UserID
				.ExclusionGuid = Guid.NewGuid.ToString
				.NaibuID = 0
				.SubSystemID = "Cmm"
				.FromNendo = Nothing
				.ToNendo = Nothing
				.SystemFromNendo = Nothing
				.SystemToNendo = Nothing
				.DetailesFuncID = "UstM"
			End With

			' When another session already holds the lock for this function, the form closes
			' without loading any data.
			Dim Result As Boolean = CommonExclusionUtil.JimushoExclusionAdd(UserContext, exclusionDataParam, "UstM")

			If Result = False Then
				Dim data As New MessageInfoData
				Dim logic As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
				data = logic.GetMessageInfo(UserContext, "Exclusion_Err_Jimusho", "", "", "", "", "", "")
				UIUtil.ShowErrorMessage(data.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
				' DialogResultFlg is already True at this point, so Closing still runs but skips
				' the save because of these flags, and Closed still runs its release call.
				ExclusionFlg = True
				entryFlg = False
				Me.CloseMe()
				Exit Sub
			End If

			' Created only after the lock succeeds, so it is still Nothing in Finally when the
			' lock fails.
			PrgFrm = New JalnorexProgressDialog
			PrgFrm.Title = "顧問先使用権限"
			PrgFrm.UseWaitMessage = True
			PrgFrm.Message = "顧問先使用権限画面を起動中です。" + vbCrLf + "しばらくお待ちください．．．"
			PrgFrm.Show()
			With Me.Sheet1
				.SuspendLayout()

				'選択セルを移動できるようにする
				.ExitOnArrows = True

				Me.Sheet1.Controller.IsMoveOnTab = True
				Me.Sheet1.Controller.IsCellMoveOnTab = True
				Me.Sheet1.LastEnter = JalnorexSheetEx.LastCellEnter.MoveOff

				'顧問先ID・顧問先名は選択不可
				.Columns(0).CanActivate = False
				' Columns 0 and 1 hold the client ID and name; every bulk operation also starts at
				' column 2, so these two columns are never edited.
				.Columns(1).CanActivate = False

				' The buttons start disabled; EnteredCell and BlockSelected enable them once a
				' selection shows which kind of user column is targeted.
				Me.JalnorexHeaderControl1.EnableBtnChangeKomon = False
				Me.btnAllCheck.Enabled = False
				Me.btnAllClear.Enabled = False
				Me.btnUserKobetu.Enabled = False
				Me.btnUserAll.Enabled = False

				'ファンクションキーを使用不可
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

				Dim usstr() As Integer = {12} 'キーが押されていることを知らせます。

				Me.Sheet1.ShortCuts.Add(Keys.Return, usstr)

				'取得処理
				Dim myLogic As New CmmKomonsakiPermissionLogicGW
				Dim JimushoResultData As New PermissionResultData
				Me.Sheet1.GridLine = New GridLine(GridLineStyle.All, Color.Black)

				' The returned data set is read here through two tables: KomonsakiPermission, with
				' one row per client and one Boolean column per user, and KomonsakiAll, with one
				' row per UserID carrying KomonsakiPermissionFlg.
				JimushoResultData = myLogic.myKomonsakiPermission(UserContext)

				'読込データをDataSetに詰め直してバインドします

				myDataSet = JimushoResultData.PermissionDataSet
				myDataSetSave = myDataSet.Copy

				.DataShowHeadings = False

				'2010/03/26 顧問先使用権限設定のソート修正
				'KomonsakiIDを基準にソートするようにする
				.Columns(0).DataField = ("KomonsakiID")
				.Columns(1).DataField = "KomonsakiName"
				.Columns(0).AlignHorizontal = AlignHorizontal.Right
				.Columns(1).AlignHorizontal = AlignHorizontal.Left
				Dim myColumnCount As Integer = 0

				'最大列数を設定
				.MaxColumns = myDataSet.Tables("KomonsakiPermission").Columns.Count
				'列見出しの指定
				For myColumnCount = 2 To myDataSet.Tables("KomonsakiPermission").Columns.Count - 1
					' Each user column gets the data column's caption, a check box editor, and a
					' DataField equal to the column name; later steps treat that DataField as the
					' UserID.
					.ColumnHeaders(myColumnCount).Caption = myDataSet.Tables("KomonsakiPermission").Columns(myColumnCount).Caption
					.Columns(myColumnCount).Editor = New CheckBoxEditor
					.Columns(myColumnCount).DataField = myDataSet.Tables("KomonsakiPermission").Columns(myColumnCount).ColumnName
					.Columns(myColumnCount).Width = 100
					.Columns(myColumnCount).AlignHorizontal = AlignHorizontal.Right
				Next

				.Rows.SetAllRowsHeight(25)
				'行数の設定
				.MaxRows = 1

				'行ヘッダの設定
				Dim myRowCount As Integer = 0
				For myRowCount = 0 To Me.Sheet1.MaxRows - 1
					Me.Sheet1.RowHeaders.GetColumn(0).CaptionFormat = "選択"
				Next

				'Sheetにデータバインドをおこないます
				.DataSource = myDataSet
				.DataMember = "KomonsakiPermission"

				' One True for each row; it becomes the ValueBlock of a full-permission column so
				' that every client shows as checked.
				Dim rowsEnabled(.Rows.Count - 1) As Object
				For myRowCount = 0 To rowsEnabled.Length - 1
					rowsEnabled(myRowCount) = True
				Next

				'アクセス可能かどうかを調べます
				.TransformEditor = False
				For myColumnCount = 2 To myDataSet.Tables("KomonsakiPermission").Columns.Count - 1

					' Looks up this column's user in KomonsakiAll; the user ID is escaped before
					' it goes inside the quoted filter.
					Dim LogDataArray() As DataRow = _
					JimushoResultData.PermissionDataSet.Tables("KomonsakiAll").Select(String.Format("UserID='{0}'", Framework.Library.Strings.EscapeQ(.Columns(myColumnCount).DataField, False)))
					' A user flagged with full permission gets a disabled column with every row
					' checked. A disabled cell is how the rest of the form recognises full
					' permission: ValueChanged, btnUserKobetu and PermissionSave all test Enabled.
					If LogDataArray.Length <> 0 AndAlso DirectCast(LogDataArray(0)("KomonsakiPermissionFlg"), Boolean) Then
						.Columns(myColumnCount).Enabled = False
						.Columns(myColumnCount).ValueBlock = rowsEnabled
					End If
				Next

				.TransformEditor = True


				'2016/09/23 場所変更

				'マルチユーザ機能の場合、色を変更する
				For i As Integer = 2 To .MaxColumns - 1
					' Client-side users get a yellow header. From here on the header color, and
					' not any data field, decides whether a column is an office user (Control) or
					' a client-side user.
					If AccessController.Instance.IsKomonsakiUser(UserContext, .Columns(i).DataField.ToString()) = True Then
						.ColumnHeaders(i).BackColor = Color.FromArgb(246, 246, 140)
					End If
				Next


				'顧問先が０件のとき
				If .Rows.Count = 0 Then
					'顧問先が登録されていない場合は、以下のメッセージを表示して、画面を閉じます。
					UIUtil.ShowInfomationMessage("顧問先が１件も登録されておりません。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
					'顧問先を登録していない場合は、排他は外しておきます
					CommonExclusionUtil.ExclusionDelOptTrue(UserContext, exclusionDataParam)
					' The lock has already been released on the line above, so clearing this flag
					' makes Closing and Closed return at once without saving or releasing again.
					Me.DialogResultFlg = False
					Me.CloseMe()
					Exit Sub
				End If

				'ウィンドウ枠の固定と、隠し線の指定
				.FreezeColumns = 2
				.FreezeRows = 0
				.FreezeLine = GridLine.Empty

				'罫線を指定
				Me.Sheet1.SetBorder(New GrapeCity.Win.ElTabelle.Range(0, 0, .MaxColumns - 1, .MaxRows - 1, RangeStyle.Block), _
									New BorderLine(Color.Empty, BorderLineStyle.Solid), Borders.All)
				'スクロールバーの設定
				Call ScrollBar()

				'セルの初期化
				Me.Sheet1.Controller.InitCell()

				'DSの端末区分が「1:WEB」の場合、ログインしているユーザを事務所にする。
				'それ以外は、ログインユーザの種別で表示を変更する
				If AccessController.Instance.GetRemoteKbn(UserContext) = "1" OrElse (AccessController.Instance.isCloud() AndAlso UserContext.User.GroupKbn = "0") Then
					' Only remote sessions (RemoteKbn "1") and cloud sessions of users with
					' GroupKbn "0" see the user-type filter and start in office-only mode; Closing
					' runs the multi-user checks under the same test. Checking optGrpJimusho
					' raises its handler, which hides the client-side columns.
					Me.grpUserGroup.Visible = True
					Me.optGrpJimusho.Checked = True
				Else
					' All other sessions keep every column visible and never see the filter.
					Me.grpUserGroup.Visible = False
					Me.optGrpAll.Checked = True
				End If

				'機能拡張改善要望対応 2016.4~
				If .MaxColumns > 2 Then
					' With 3 user columns MaxColumns is 5, so aryMyNumberChk is sized (0..2,
					' 0..MaxRows-1) and beforeAllPermission (0..2); both arrays are indexed by
					' grid column minus 2.
					ReDim aryMyNumberChk(.MaxColumns - 2 - 1, .MaxRows - 1)


					ReDim beforeAllPermission(.MaxColumns - 3)

					For scolIdx As Integer = 2 To .MaxColumns - 1
						' False here means the user had full permission when the form opened.
						beforeAllPermission(scolIdx - 2) = .Columns(scolIdx).Enabled
					Next

					For scolIdx As Integer = 2 To .MaxColumns - 1
						' The values are read through ValueBlock so the snapshot holds the bound
						' values before any edit; CBool turns each value into the Boolean that
						' PermissionSave compares.
						Dim aryTemp() As Object = .Columns(scolIdx).ValueBlock
						For srowIdx As Integer = 0 To .MaxRows - 1
							aryMyNumberChk(scolIdx - 2, srowIdx) = CBool(aryTemp(srowIdx))
						Next
					Next
				End If

			End With

		Catch ex As Exception
			'例外の場合
			UIUtil.ShowErrorMessage("顧問先使用権限設定画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
			ExclusionFlg = True
			entryFlg = False
			Me.CloseMe()
		Finally
			Me.Sheet1.ResumeLayout()
			' When the lock fails, PrgFrm was never created in this run, so this block is skipped.
			If PrgFrm IsNot Nothing Then
				PrgFrm.Close()
				PrgFrm.Dispose()
				Me.Activate()
			End If
		End Try

	End Sub


	''' <summary>
	''' 全チェックボタン押下
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>
	''' </remarks>
	Private Sub btnAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click

		'2010/03/26 ID・名称にチェックを入れないようにする
		Dim TableColumn As Integer = 0

		Try
			' Only a Yes answer touches the grid. Every selected cell block is processed, hidden
			' (filtered-out) columns are left unchanged, and the selected rows are respected.
			If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し顧問先権限のチェックを入れます。", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then

				Dim blocks() As GrapeCity.Win.ElTabelle.Range = Me.Sheet1.GetBlocks(BlocksType.Cell)
				For Each blocks_Item As GrapeCity.Win.ElTabelle.Range In blocks
					Sheet1.CellRange = blocks_Item
					TableColumn = blocks_Item.LeftColumn
					' Example: a block spanning columns 0 to 4 is processed as columns 2 to 4, so
					' the ID and name cells are never set.
					If TableColumn < 2 Then
						TableColumn = 2
					End If
					For SiyouColumn As Integer = TableColumn To blocks_Item.RightColumn
						For SiyouRow As Integer = blocks_Item.TopRow To blocks_Item.BottomRow
							If Sheet1.Columns(SiyouColumn).Hidden = False Then
								Sheet1(SiyouColumn, SiyouRow).Value = True
							End If
						Next
					Next
				Next

			End If
		Catch ex As Exception
			UIUtil.ShowErrorMessage("範囲内全チェックに失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' 全クリアボタン押下
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>
	''' </remarks>
	Private Sub btnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClear.Click

		'2010/03/26 ID・名称にチェックを入れないようにする
		Dim TableColumn As Integer = 0
		Try
			' Same walk as btnAllCheck but sets False; full permission is removed only through
			' btnUserKobetu, which re-enables the cells.
			If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し顧問先権限のチェックをクリアします。", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then
				Dim blocks() As GrapeCity.Win.ElTabelle.Range = Me.Sheet1.GetBlocks(BlocksType.Cell)
				For Each blocks_Item As GrapeCity.Win.ElTabelle.Range In blocks
					Sheet1.CellRange = blocks_Item
					TableColumn = blocks_Item.LeftColumn
					' Example: a block spanning columns 1 to 3 is processed as columns 2 to 3.
					If TableColumn < 2 Then
						TableColumn = 2
					End If
					For SiyouColumn As Integer = TableColumn To blocks_Item.RightColumn
						For SiyouRow As Integer = blocks_Item.TopRow To blocks_Item.BottomRow
							If Sheet1.Columns(SiyouColumn).Hidden = False Then
								Sheet1(SiyouColumn, SiyouRow).Value = False
							End If
						Next
					Next
				Next
			End If
		Catch ex As Exception
			UIUtil.ShowErrorMessage("範囲内全クリアに失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' 指定ユーザ全権限付与ボタン押下
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>
	''' </remarks>
	Private Sub btnUserAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserAll.Click

		'2010/03/26 ID・名称にチェックを入れないようにする
		Dim TableColumn As Integer

		Try

			'事務所以外にしか顧問先が設定されていないユーザがいるかチェック
			Dim Koteifound As Boolean = False


			Dim blocks() As GrapeCity.Win.ElTabelle.Range = Me.Sheet1.GetBlocks(BlocksType.Cell)

			' Only the first selected block is checked for client-side columns, and the result
			' only decides whether the notice below is shown.
			For colIdx As Integer = blocks(0).LeftColumn To blocks(0).RightColumn
				If Not Me.Sheet1.ColumnHeaders(colIdx).BackColor.Name.ToString = "Control" Then
					Koteifound = True
					Exit For
				End If
			Next

			If UIUtil.ShowConfirmMessage("指定したユーザに対し顧問先の全使用権限を与えます。", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then
				For Each blocks_Item As GrapeCity.Win.ElTabelle.Range In blocks
					Sheet1.CellRange = blocks_Item
					'2010/03/26 ID・名称にチェックを入れないようにする
					TableColumn = blocks_Item.LeftColumn
					If TableColumn < 2 Then
						TableColumn = 2
					End If
					For SiyouColumn As Integer = TableColumn To blocks_Item.RightColumn
						' Unlike check and clear, this ignores the selected rows and covers every
						' client row of each chosen column.
						For SiyouRow As Integer = 0 To Me.Sheet1.MaxRows - 1
							'ゴーストコラム以外
							If Me.Sheet1.Columns(SiyouColumn).Hidden = False Then
								' Only office-user columns (header Control) get full permission;
								' client-side columns in the selection are skipped.
								If Me.Sheet1.ColumnHeaders(SiyouColumn).BackColor.Name.ToString = "Control" Then
									' A disabled cell in row 0 is what PermissionSave reads as
									' full permission for that user.
									Me.Sheet1(SiyouColumn, SiyouRow).Enabled = False
									Me.Sheet1(SiyouColumn, SiyouRow).Value = True
								End If
							End If
						Next
					Next
					' When client-side columns are visible and the first block included one, a
					' notice says that they could not be given full permission; the notice is
					' shown once per selected block.
					If optGrpJimusho.Checked = False Then
						If Koteifound Then
							UIUtil.ShowMessage(UserContext, "Cmm_KomonsakiUser_Unavailable", "", "", "", "", "", "")
						End If
					End If
				Next
			End If

		Catch ex As Exception
			UIUtil.ShowErrorMessage("指定ユーザ全使用権限付与に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try

	End Sub

	''' <summary>
	''' 指定ユーザ個別設定ボタン押下
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>
	''' </remarks>
	Private Sub btnUserKobetu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserKobetu.Click

		Try

			If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し顧問先の個別設定を行います。", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) = DialogResult.Yes Then

				'チェックを戻すためのデータバインディングを仕掛ける
				Dim myDsAllRow As DataSet

				'グリッドに取った範囲
				Dim sheetRanges() As GrapeCity.Win.ElTabelle.Range = Me.Sheet1.GetBlocks(BlocksType.ColumnHeader)
				Dim sheetRange As GrapeCity.Win.ElTabelle.Range
				Dim myColName As String

				' データの読込
				Dim myDataLogic As New CmmKomonsakiPermissionLogicGW
				Dim JimushoResultData As New PermissionResultData
				' Reloads the stored permissions through the gateway, so each released column gets
				' back its saved per-client checks instead of staying all True.
				JimushoResultData = myDataLogic.myKomonsakiPermission(UserContext)

				myDsAllRow = JimushoResultData.PermissionDataSet

				'チェックをクリアする
				For Each sheetRange In sheetRanges

					'列のループ
					For SiyouColumn As Integer = sheetRange.LeftColumn To sheetRange.RightColumn

						' 列名の取得
						myColName = Me.Sheet1.Columns(SiyouColumn).DataField

						'行のループ
						For SiyouRow As Integer = 0 To Me.Sheet1.MaxRows - 1

							'ゴーストコラム以外
							If Me.Sheet1.Columns(SiyouColumn).Hidden = False Then

								'排他ユーザ列以外
								If Me.Sheet1.ColumnHeaders(SiyouColumn).BackColor.Name.ToString = "Control" AndAlso Me.Sheet1(SiyouColumn, SiyouRow).Enabled = False Then
									' Only disabled cells in office columns are restored, so
									' columns that are already individual keep any unsaved edits.
									Me.Sheet1(SiyouColumn, SiyouRow).Enabled = True
									' Rows are matched by index, which relies on the reloaded
									' table listing clients in the same order as the grid.
									Me.Sheet1(SiyouColumn, SiyouRow).Value = myDsAllRow.Tables("KomonsakiPermission").Rows(SiyouRow).Item(myColName)
								End If
							End If
						Next

					Next

				Next
			End If
		Catch ex As Exception
			UIUtil.ShowErrorMessage("指定ユーザ個別設定に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try

	End Sub

	''' <summary>
	''' F12キー押下
	''' </summary>
	''' <remarks>
	''' </remarks>
	Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
		Try

			' Close raises the Closing handler, where the checks, the save and the closing notice
			' run.
			Me.Close()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("終了処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' データの保存
	''' </summary>
	''' <remarks>
	''' </remarks>
	Private Sub PermissionSave()

		'保存処理
		Dim myLogic As New CmmKomonsakiPermissionLogicGW

		' The first pass rebuilds KomonsakiPermissionFlg in KomonsakiAll: each user is reset to
		' False, then set to True when that user's column has a disabled cell in row 0. Example:
		' if column 3 has DataField U01 and cell (3,0) is disabled, the row with UserID U01 gets
		' True.
		Dim myKomonsakiDargRow As DataRow
		'全てのチェックが外れているときにフラグを反映させようと考えていたコード。更新していたフラグを
		'外すときに２重ループになりちょっと動作が重くなる
		For Each myKomonsakiDargRow In myDataSet.Tables("KomonsakiAll").Rows

			'フラグを初期化
			myKomonsakiDargRow("KomonsakiPermissionFlg") = False
			Dim ColumnCount As Integer
			'列をループ
			For ColumnCount = 2 To Sheet1().MaxColumns - 1
				' 全使用権限が付与されていればフラグを設定する
				If Sheet1.Columns(ColumnCount).DataField = DirectCast(myKomonsakiDargRow("UserID"), String) AndAlso Not Sheet1()(ColumnCount, 0).Enabled Then
					myKomonsakiDargRow("KomonsakiPermissionFlg") = True
					Exit For
				End If
			Next
		Next

		'更新内容をコミットする
		Me.Sheet1.EditState = False
		' Ending edit mode and switching to read-only before UpdateData pushes any pending cell
		' edit into myDataSet, so the copy sent to the save includes it.
		Me.Sheet1.EditType = EditType.ReadOnly
		Sheet1.UpdateData()

		' The save receives a copy of the whole data set, both the edited grid table and the
		' rebuilt KomonsakiAll flags.
		myLogic.myKomonsakiPermissionSave(UserContext, myDataSet.Copy)

		'勝手が変わったので
		Me.Sheet1.EditType = EditType.Normal


		' Logging runs only when Load built the snapshots, that is, when at least one user column
		' existed.
		If aryMyNumberChk IsNot Nothing Then
			myNumberLogCollect = New CmmNumberLogInfoCollection
			Dim column As Integer
			Dim row As Integer
			Dim wkOldFlg As Boolean
			Dim wkNewFlg As Boolean

			For column = 2 To Sheet1.MaxColumns - 1
				' Old and new state of the column, where True means individual (enabled) and False
				' means full permission (disabled).
				wkOldFlg = beforeAllPermission(column - 2)
				wkNewFlg = Sheet1()(column, 0).Enabled

				' Individual to full permission: one entry for the user, with blank client fields.
				If wkOldFlg = True AndAlso wkNewFlg = False Then
					'echo 追加情報
					Dim dataInput As New CmmNumberLogInfoInputData
					'ログID	ログ出力日時	処理日時	画面項目ID	画面項目名	システム区分	顧問先区分	顧問先ID	顧問先名	処理内容	個人番号	アカウント名
					With dataInput
						.Shoribi = Now
						.Shori = "顧問先使用権限"
						.KomonsakiID = String.Empty
						.KomonsakiName = String.Empty
						.AccountName = Environment.UserName
						.Naiyo = String.Format("{0}すべて設定（{1}：{2}）", "[設定]", Sheet1.Columns(column).DataField, Sheet1.ColumnHeaders(column).Value.ToString)

						If localType = FwkConst.LocalType.Mobile Then
							.Biko = New String() {"処理環境：モバイル"}
						End If
					End With

					myNumberLogCollect.Add(dataInput)
					'echo 追加情報

				ElseIf wkOldFlg = False AndAlso wkNewFlg Then

					' Full permission removed: one entry per client row, labelled set or released
					' from the cell's current value.
					For row = 0 To Sheet1.MaxRows - 1

						'echo 追加情報
						Dim dataInput As New CmmNumberLogInfoInputData
						'ログID	ログ出力日時	処理日時	画面項目ID	画面項目名	システム区分	顧問先区分	顧問先ID	顧問先名	処理内容	個人番号	アカウント名
						With dataInput
							.Shoribi = Now
							.Shori = "顧問先使用権限"
							.KomonsakiID = Sheet1()(0, row).Text
							.KomonsakiName = Sheet1()(1, row).Text
							.AccountName = Environment.UserName
							If NullReplace.NBool(Sheet1()(column, row).Value) Then
								.Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[設定]", Sheet1.Columns(column).DataField, Sheet1.ColumnHeaders(column).Value.ToString)
							Else
								.Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[解除]", Sheet1.Columns(column).DataField, Sheet1.ColumnHeaders(column).Value.ToString)
							End If

							If localType = FwkConst.LocalType.Mobile Then
								.Biko = New String() {"処理環境：モバイル"}
							End If
						End With

						myNumberLogCollect.Add(dataInput)
						'echo 追加情報

					Next

				ElseIf wkOldFlg = True AndAlso wkNewFlg = True Then
					' 全て設定可で変更されていなければ(OLD:全てtrue,NEW:全てtrue)何もしない
					Dim seachArray() As Object
					' Still individual: each row is compared with the snapshot and only changed
					' cells are logged. The label comes from the old value, so an old False logs a
					' set and an old True logs a release. Columns that were and still are full
					' permission produce no entries.
					seachArray = Sheet1.Columns(column).ValueBlock

					For row = 0 To Sheet1.MaxRows - 1
						If aryMyNumberChk(column - 2, row) <> CBool(seachArray(row)) Then
							'echo 追加情報
							Dim dataInput As New CmmNumberLogInfoInputData
							'ログID	ログ出力日時	処理日時	画面項目ID	画面項目名	システム区分	顧問先区分	顧問先ID	顧問先名	処理内容	個人番号	アカウント名
							With dataInput
								.Shoribi = Now
								.Shori = "顧問先使用権限"
								.KomonsakiID = Sheet1()(0, row).Text
								.KomonsakiName = Sheet1()(1, row).Text
								.AccountName = Environment.UserName
								If Not NullReplace.NBool(aryMyNumberChk(column - 2, row)) Then
									.Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[設定]", Sheet1.Columns(column).DataField, Sheet1.ColumnHeaders(column).Value.ToString)
								Else
									.Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[解除]", Sheet1.Columns(column).DataField, Sheet1.ColumnHeaders(column).Value.ToString)
								End If

								If localType = FwkConst.LocalType.Mobile Then
									.Biko = New String() {"処理環境：モバイル"}
								End If
							End With

							myNumberLogCollect.Add(dataInput)
							'echo 追加情報
						End If
					Next
				End If
			Next

			' When nothing changed, no log call is made.
			If 0 < myNumberLogCollect.Count Then
				myNumberLogic.LogRegist(UserContext, myNumberLogCollect)
			End If
			myNumberLogCollect = Nothing
		End If

	End Sub


	''' <summary>
	''' シートの値が変わった時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Sheet1_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles Sheet1.ValueChanged
		' Keeps every disabled (full-permission) cell checked: whenever a change is reported
		' there, the top-left cell of the changed range is put back to True.
		Try

			'チェックを外した時に非表示の場合、チェックを戻す
			If Me.Sheet1()(e.Range.LeftColumn, e.Range.TopRow).Enabled = False Then
				Me.Sheet1()(e.Range.LeftColumn, e.Range.TopRow).Value = True
			End If

		Catch ex As Exception
			UIUtil.ShowErrorMessage("チェック操作に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' スクロールバーの設定
	''' </summary>
	Private Sub ScrollBar()
		Dim cgHeight As Integer '列とセルのサイズを格納
		Dim cgWidth As Integer '行とセルのサイズを格納
		Dim SiyouRow As Integer
		Dim SiyouColumn As Integer

		'列ヘッダーの高さと行ヘッダーの幅の取得
		cgHeight = Me.Sheet1.ColumnHeaders.GetRow(0).Height
		cgWidth = Me.Sheet1.RowHeaders.GetColumn(0).Width

		'行の高さの取得
		For SiyouRow = 0 To Me.Sheet1.MaxRows - 1
			' cgHeight ends as the header height plus all row heights, and cgWidth as the
			' row-header width plus all column widths; each is then compared with the sheet size
			' less a fixed margin.
			cgHeight = cgHeight + Me.Sheet1.Rows(SiyouRow).Height
		Next

		'列の幅の取得
		For SiyouColumn = 0 To Me.Sheet1.MaxColumns - 1
			cgWidth = cgWidth + Me.Sheet1.ColumnHeaders.GetColumn(SiyouColumn).Width
		Next

		' Example: a header of 25 plus 10 rows of 25 gives 275; on a 200-high sheet 275 > 178, so
		' a vertical bar is shown, and both bars appear if the width also overflows Width - 5.
		If cgHeight > Me.Sheet1.Height - 22 Then
			If cgWidth > Me.Sheet1.Width - 5 Then
				Me.Sheet1.ScrollBars = ScrollBars.Both
			Else
				Me.Sheet1.ScrollBars = ScrollBars.Vertical
			End If
		Else
			If cgWidth > Me.Sheet1.Width - 5 Then
				Me.Sheet1.ScrollBars = ScrollBars.Horizontal
			Else
				Me.Sheet1.ScrollBars = ScrollBars.None
			End If
		End If
	End Sub

	''' <summary>
	''' セルが移動した時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>ボタンのグレーアウト処理</remarks>
	Private Sub Sheet1_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.EnteredCell

		' Enables buttons from the first selected column-header block: an office column allows all
		' four, a client-side column allows only check and clear, and having no column-header
		' selection disables all four.
		Try
			Dim blocks() As GrapeCity.Win.ElTabelle.Range

			'列ヘッダーのブロックを取得
			blocks = Me.Sheet1.GetBlocks(BlocksType.ColumnHeader)

			'データがある場合
			If blocks.Length > 0 Then
				'事務所ユーザの列の場合
				If Me.Sheet1.ColumnHeaders(blocks(0).LeftColumn).BackColor.Name.ToString = "Control" Then
					'すべてのボタンを使用可
					Me.btnAllCheck.Enabled = True
					Me.btnAllClear.Enabled = True
					Me.btnUserKobetu.Enabled = True
					Me.btnUserAll.Enabled = True
				Else
					'全チェック・クリアのみ使用可
					Me.btnAllCheck.Enabled = True
					Me.btnAllClear.Enabled = True
					Me.btnUserKobetu.Enabled = False
					Me.btnUserAll.Enabled = False
				End If
			Else
				'すべてのボタンを使用不可
				Me.btnAllCheck.Enabled = False
				Me.btnAllClear.Enabled = False
				Me.btnUserKobetu.Enabled = False
				Me.btnUserAll.Enabled = False
			End If

		Catch ex As Exception
			UIUtil.ShowErrorMessage("ボタンのグレーアウトに失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' ブロックを取った時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks> ボタンのグレーアウト処理 </remarks>
	Private Sub Sheet1_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles Sheet1.BlockSelected
		' A row-header selection allows only check and clear. A column-header selection allows all
		' four as soon as any column in the first block is an office column. When both kinds of
		' selection exist, the column-header result wins because it is applied last.
		Try
			Dim blocks() As GrapeCity.Win.ElTabelle.Range

			' Stays True unless an office column is found in the selected range.
			Dim GouFound As Boolean = True  '初期選択可(True)
			'行ヘッダーを取った時
			blocks = Me.Sheet1.GetBlocks(BlocksType.RowHeader)
			If blocks.Length > 0 Then
				'全チェック・クリアのみ使用可
				Me.btnAllCheck.Enabled = True
				Me.btnAllClear.Enabled = True
				Me.btnUserKobetu.Enabled = False
				Me.btnUserAll.Enabled = False
			End If

			'列ヘッダーを取った時
			blocks = Me.Sheet1.GetBlocks(BlocksType.ColumnHeader)
			If blocks.Length > 0 Then


				For colIdx As Integer = blocks(0).LeftColumn To blocks(0).RightColumn
					If Me.Sheet1.ColumnHeaders(colIdx).BackColor.Name.ToString = "Control" Then
						GouFound = False
						Exit For
					End If
				Next
				If GouFound = False Then
					Me.btnAllCheck.Enabled = True
					Me.btnAllClear.Enabled = True
					Me.btnUserKobetu.Enabled = True
					Me.btnUserAll.Enabled = True
				Else
					Me.btnAllCheck.Enabled = True
					Me.btnAllClear.Enabled = True
					Me.btnUserKobetu.Enabled = False
					Me.btnUserAll.Enabled = False
				End If

			End If


		Catch ex As Exception
			UIUtil.ShowErrorMessage("ボタンのグレーアウトに失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' リサイズの時（幅）の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>スクロールバーの設定</remarks>
	Private Sub Sheet1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Resize
		'スクロールバー設定
		Try
			' Recalculated whenever the sheet size, a row height or a column width changes, since
			' each of these can change whether the content fits.
			Call ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("グリッドリサイズ処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' 行の高さが変わった時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>スクロールバーの設定</remarks>
	Private Sub Sheet1_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.RowHeightChanged
		'スクロールバー設定
		Try
			Call ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("行の高さ変更処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' 列の幅が変わった時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks>スクロールバーの設定</remarks>
	Private Sub Sheet1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.ColumnWidthChanged
		'スクロールバー設定
		Try
			Call ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("列の幅変更処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

	''' <summary>
	''' 終了処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmKomonsakiPermissio(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		'画面の表示中にエラーが起こって、Closedイベントから呼ばれた場合は、確認メッセージが出ないようにする
		'画面が起動してからEambledをTrueにしているため、起動中にエラーが起きた場合はClosedイベントが２回起動するため
		If Not DialogResultFlg Then
			Exit Sub
		End If

		Try
			' A failed load skips everything below, so nothing is saved after a lock or startup
			' failure.
			If ExclusionFlg = False Then 'マルチユーザならマルチユーザ権限を調べる。
				' Same session test as in Load; only these sessions check for clients shared by
				' several client-side users and for client-side users with several clients.
				If AccessController.Instance.GetRemoteKbn(UserContext) = "1" OrElse (AccessController.Instance.isCloud() AndAlso UserContext.User.GroupKbn = "0") Then
					If PermissionCheck() = False Then
						' Answering Yes in either warning cancels the close so that the settings
						' can be corrected; No goes on to save.
						e.Cancel = True
						Exit Sub
					End If
					If PermissionCheckByEpapUser() = False Then
						e.Cancel = True
						Exit Sub
					End If
				End If

				PrgFrm = New JalnorexProgressDialog
				PrgFrm.Title = "顧問先使用権限"
				PrgFrm.UseWaitMessage = True
				PrgFrm.Message = "顧問先使用権限画面を終了中です。" + vbCrLf + "しばらくお待ちください．．．"
				PrgFrm.Show()
				'顧問先が０件のときは保存しない
				If Me.Sheet1.Rows.Count <> 0 Then
					' Nothing is saved when there are no client rows or when the load did not
					' complete.
					If entryFlg Then
						Call PermissionSave()
					End If
				End If
				PrgFrm.Close()
				PrgFrm.Dispose()
				Me.Activate()

				UIUtil.ShowInfomationMessage("変更した設定がすぐには反映されない場合がありますので、一旦、ｅ-ＰＡＰを終了し、再度ログインすると、変更した設定が反映されます。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
			End If
		Catch ex As Exception
			UIUtil.ShowErrorMessage("終了処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		Finally
			' Disposing again here covers an exception between Show and the normal Close above.
			If PrgFrm IsNot Nothing Then
				PrgFrm.Dispose()
			End If
		End Try

	End Sub

	''' <summary>
	''' 通知時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Sheet1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles Sheet1.CellNotify
		Try
			'すべてのボタンを使用不可
			Me.btnAllCheck.Enabled = False
			Me.btnAllClear.Enabled = False
			Me.btnUserKobetu.Enabled = False
			Me.btnUserAll.Enabled = False

		Catch ex As Exception
			UIUtil.ShowErrorMessage("ボタンの非表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try
	End Sub

#End Region

#Region "関数"
#Region "マルチユーザの権限チェック"
	''' <summary>
	''' マルチユーザの権限チェック
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function PermissionCheck() As Boolean
		' Lists client rows that are checked for two or more client-side users and asks the user.
		' It returns False when Yes is chosen, which makes Closing cancel the close.
		Dim CheckKomonsaki As New ArrayList
		Dim ErrKomonsaki As String = String.Empty
		Dim index As Integer
		Dim Count As Integer
		Dim Row As Integer
		Dim KomonColumn As Integer
		For index = 2 To Me.Sheet1.MaxColumns - 1
			'選択されているユーザの抽出
			If Me.Sheet1.ColumnHeaders(index).BackColor.Name.ToString <> "Control" Then
				CheckKomonsaki.Add(index)
			End If
		Next
		'ユーザ１人の時はチェックを行わない
		If CheckKomonsaki.Count <= 1 Then
			Return True
		End If

		'選択されているユーザだけでチェック
		For Row = 0 To Me.Sheet1.MaxRows - 1 '行数分（１人目）
			Count = 0
			For Each KomonColumn In CheckKomonsaki '列数分（２人目）
				'チェックがあれば
				If NullReplace.NBool(Sheet1()(KomonColumn, Row).Value) Then
					Count = Count + 1
				End If
				' Example: with client-side columns 3, 5 and 6 and a row checked in 3 and 5, Count
				' reaches 2 at column 5, so that client's ID and name are appended once and the
				' row loop moves on.
				If Count = 2 Then
					'ユーザ名を退避
					If 0 < ErrKomonsaki.Length Then
						ErrKomonsaki = ErrKomonsaki & vbCrLf
					End If
					ErrKomonsaki = ErrKomonsaki & Me.Sheet1()(0, Row).Text & "　" & Sheet1()(1, Row).Text
					Exit For
				End If
			Next
		Next
		'他のユーザが使用中
		If ErrKomonsaki <> String.Empty Then
			' The joined list, one client per line, fills the KomonsakiList placeholder of the
			' stored warning message.
			Dim params(0) As MessageParameter
			params(0) = New MessageParameter
			params(0).Parameter = "KomonsakiList"
			params(0).ChangeString = ErrKomonsaki
			Dim data As MessageInfoData
			Dim msgLogic As New FwkMessageInfoLogicGW
			data = msgLogic.GetMessageInfoEX(UserContext, "Cmm_Wrn_OtherKomonsakiUsed", params)
			Using frm As frmFwkBigMessageInfo = New frmFwkBigMessageInfo( _
			data.MessageTitle, data.MessageContents, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, False, Nothing)
				If frm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
					Return False
				End If
			End Using

		End If
		Return True
	End Function

	''' <summary>
	''' 他のユーザがデータを使用していないかチェック
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function PermissionCheckByEpapUser() As Boolean
		' Mirrors PermissionCheck by column: lists client-side users checked for two or more
		' clients and returns False when Yes is chosen.
		Dim CheckKomonsaki As New ArrayList
		Dim ErrKomonsaki As String = String.Empty
		Dim index As Integer
		Dim Count As Integer
		Dim Row As Integer
		Dim KomonColumn As Integer
		For index = 2 To Me.Sheet1.MaxColumns - 1
			'選択されているユーザの抽出  '2010/3/30 チェックする列の判定は文字列でなく色で判断
			Dim fc As Color = Me.Sheet1.ColumnHeaders(index).BackColor
			If fc.Name.ToString <> "Control" Then
				CheckKomonsaki.Add(index)
			End If
		Next
		'1件もないときは終了
		If CheckKomonsaki.Count <= 0 Then
			' Having no client-side user columns means there is nothing to check.
			Return True
		End If

		'選択されているユーザだけでチェック

		For Each KomonColumn In CheckKomonsaki '列数分（２人目）
			'チェックがあれば
			Count = 0
			For Row = 0 To Me.Sheet1.MaxRows - 1 '行数分（１人目）
				If NullReplace.NBool(Sheet1()(KomonColumn, Row).Value) Then
					Count = Count + 1
				End If
				' Example: a client-side column checked in rows 0 and 4 reaches Count 2 at row 4
				' and is listed once, by user ID and header caption.
				If Count = 2 Then
					'ユーザ名を退避
					If 0 < ErrKomonsaki.Length Then
						ErrKomonsaki = ErrKomonsaki & vbCrLf
					End If
					ErrKomonsaki = ErrKomonsaki & _
								   "　ユーザID :" & Me.Sheet1.Columns(KomonColumn).DataField.ToString() & _
								   "　" & Me.Sheet1.ColumnHeaders(KomonColumn).Caption

					Exit For
				End If
			Next
		Next
		'確認メッセージ表示
		If ErrKomonsaki <> String.Empty Then
			Dim params(0) As MessageParameter
			params(0) = New MessageParameter
			params(0).Parameter = "KomonsakiList"
			params(0).ChangeString = ErrKomonsaki
			Dim data As MessageInfoData
			Dim msgLogic As New FwkMessageInfoLogicGW
			data = msgLogic.GetMessageInfoEX(UserContext, "Cmm_Wrn_OtherKomonsakiDataUsed", params)
			Dim frm As frmFwkBigMessageInfo = New frmFwkBigMessageInfo( _
			data.MessageTitle, data.MessageContents, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, False, Nothing)
			' Yes returns False, so Closing cancels the close.
			If frm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
				Return False
			End If
		End If
		Return True
	End Function
#End Region

#End Region

#Region "Private Function"
	''' <summary>
	''' SF12キーが押された時の処理。
	''' </summary>
	''' <remarks>SF12キーが押された時の処理</remarks>
	Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
		'全アプリケーションを終了します。
		FormController.Instance.AllClose()
	End Sub

	''' <summary>
	''' When item help mode is on, a click also shows the help for the sheet.
	''' </summary>
	Private Sub Sheet1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Click
		'項目ヘルプを表示(ciBug)
		If HelpController.Instance.IsItemHelp Then
			Sheet1.Controller.ShowCellHelp("Sheet1")
		End If
	End Sub

	''' <summary>
	''' フォームが閉じたあとのイベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmKomonsakiPermission_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

		'画面の表示中にエラーが起こって、Closedイベントから呼ばれた場合は、確認メッセージが出ないようにする
		'画面が起動してからEambledをTrueにしているため、起動中にエラーが起きた場合はClosedイベントが２回起動するため
		If Not DialogResultFlg Then
			Exit Sub
		End If
		'排他を解除する
		Try
			' Releases the office lock taken in Load. This is skipped only in the zero-client
			' case, where the lock was already released and DialogResultFlg was cleared.
			Dim st As Boolean = CommonExclusionUtil.ExclusionDelOptTrue(UserContext, exclusionDataParam)
		Catch ex As Exception
			UIUtil.ShowErrorMessage("排他処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try

	End Sub

#Region "ユーザ種別"
	''' <summary>
	''' ユーザ全て選択
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub optGrpAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optGrpAll.CheckedChanged
		'選択されたら処理を行う
		If Me.optGrpAll.Checked Then

			' Redraw is off while the columns are unhidden, so the grid repaints only once at the
			' end.
			Me.Sheet1.Redraw = False
			'非表示列を一旦解除
			For Idx As Integer = 2 To Me.Sheet1.MaxColumns - 1
				Me.Sheet1.Columns(Idx).Hidden = False
			Next
			'選択セルを初期化する
			Me.Sheet1.Controller.InitCell()
			'最初のセルを選択する
			'データが有るならば
			If Me.Sheet1.MaxColumns > 1 Then
				' Moves the active cell to the top-left visible cell, then gives focus back to the
				' option button.
				Me.Sheet1.ActivePosition = Me.Sheet1.TopLeft()
				Me.Sheet1.Focus()
				Me.optGrpAll.Focus()
			End If
			Me.Sheet1.Redraw = True
		End If
	End Sub

	''' <summary>
	''' 事務所ユーザのみ選択
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub optGrpJimusho_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optGrpJimusho.CheckedChanged
		'選択が外れたら確認メッセージを表示する
		If Not Me.optGrpJimusho.Checked Then
			' Leaving office-only mode asks for confirmation. Answering No re-checks the option,
			' which raises this handler again with Checked True and hides the client-side columns
			' again.
			Dim data As MessageInfoData
			Dim msgLogic As New FwkMessageInfoLogicGW
			data = msgLogic.GetMessageInfoEX(UserContext, "Cmm_Wrn_ChangeUserType", Nothing)
			Using frm As frmFwkMessageInfo = New frmFwkMessageInfo( _
															data.MessageTitle, data.MessageContents, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, False, Nothing)
				If frm.ShowDialog() = System.Windows.Forms.DialogResult.No Then
					Me.optGrpJimusho.Checked = True
					Exit Sub
				End If
			End Using
		Else

			Me.Sheet1.Redraw = False
			'事務所ユーザの列のみ表示するため、非表示列を設定
			For Idx As Integer = 2 To Me.Sheet1.MaxColumns - 1
				' Office columns (header Control) stay visible and client-side columns are hidden;
				' the bulk buttons skip hidden columns.
				If Me.Sheet1.ColumnHeaders(Idx).BackColor.Name.ToString <> "Control" Then
					Me.Sheet1.Columns(Idx).Hidden = True
				Else
					Me.Sheet1.Columns(Idx).Hidden = False
				End If
			Next
			'選択セルを初期化する
			Me.Sheet1.Controller.InitCell()

			'最初のセルを選択する
			'データが有るならば
			If Me.Sheet1.MaxColumns > 1 Then
				Me.Sheet1.ActivePosition = Me.Sheet1.TopLeft()
				Me.Sheet1.Focus()
				Me.optGrpJimusho.Focus()
			End If
			Me.Sheet1.Redraw = True
		End If


	End Sub

	''' <summary>
	''' 顧問先ユーザのみ選択
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub optGrpKomonsaki_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optGrpKomonsaki.CheckedChanged
		'選択されたら処理を行う
		If Me.optGrpKomonsaki.Checked Then
			Me.Sheet1.Redraw = False
			'顧問先ユーザの列のみ表示するため、非表示列を設定
			For Idx As Integer = 2 To Me.Sheet1.MaxColumns - 1
				' The reverse of office-only mode: client-side columns are shown and office
				' columns are hidden.
				If Me.Sheet1.ColumnHeaders(Idx).BackColor.Name.ToString <> "Control" Then
					Me.Sheet1.Columns(Idx).Hidden = False
				Else
					Me.Sheet1.Columns(Idx).Hidden = True
				End If
			Next
			'選択セルを初期化する
			Me.Sheet1.Controller.InitCell()

			'最初のセルを選択する
			'データが有るならば
			If Me.Sheet1.MaxColumns > 1 Then
				Me.Sheet1.ActivePosition = Me.Sheet1.TopLeft()
				Me.Sheet1.Focus()
				Me.optGrpKomonsaki.Focus()
			End If
			Me.Sheet1.Redraw = True
		End If
	End Sub
#End Region
#End Region


End Class
