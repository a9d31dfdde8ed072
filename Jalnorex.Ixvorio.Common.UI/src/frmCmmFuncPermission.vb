' Lets a user set which functions each user may use, in a checkbox grid where each row is a
' function and each column from index 2 on is a user whose data column name is the user ID. Load
' takes an office-wide exclusion lock and fills the grid from the permission service. It locks the
' columns of users that already hold full permission. For users reported by IsKomonsakiUser, it
' leaves only the KmnF and MyNumber rows editable and gives their column header a non-default
' color, which the other handlers test through BackColor.Name. The buttons and option buttons
' change cells and column visibility, and every close runs FuncSave. FuncSave turns cell
' enablement back into each user's full-permission flag, saves the data set and logs MyNumber
' permission changes against the snapshot taken in Load; Closed then releases the lock.
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
''' <summary>
''' 機能使用権限設定クラス
''' </summary>
''' <remarks></remarks>
<Framework.Library.Attribute.ClassVersionAttribute("11.2.2")> _
Public Class frmCmmFuncPermission
	Inherits FormBase

	'================================================================================
	' 変数定義
	'================================================================================

	Private myDataSet As DataSet			'読込時のデータを保存
	Private myDataSetSave As DataSet		'保守処理で使用する

	''' <summary>
	''' Filled in Load and passed as is to the lock release in Closed, so both calls carry the same
	''' identity fields and GUID.
	''' </summary>
	Private exclusionDataParam As Framework.Data.ExclusionResultData.ExclusionParameters

	''' <summary>
	''' Cleared only when the lock can't be taken, which keeps Closing from calling FuncSave.
	''' </summary>
	Private entryFlg As Boolean = True

	''' <summary>
	''' Closing also tests this flag to skip the reminder message shown after a normal close.
	''' </summary>
	Private ExclusionFlg As Boolean = False							' 事務所排他にて開始出来なかった場合 True

	''' <summary>
	''' Function ID of the MyNumber row. For IsKomonsakiUser columns, this row and KmnF are the only
	''' rows left editable, and FuncSave writes log entries for changes to it.
	''' </summary>
	Public Const Con_MyNumberFuncID As String = "MyNumber"
    ''' <summary>
    ''' Enabled state of each user column at load, stored at index column minus 2, so column 5 is
    ''' entry 3. False means the user had full permission when the form opened.
    ''' </summary>
    Private beforeAllPermission As ArrayList
    ''' <summary>
    ''' MyNumber check value of each user column at load, indexed like beforeAllPermission. It stays
    ''' Nothing when the grid has no MyNumber row, and FuncSave then writes no log at all.
    ''' </summary>
    Private aryMyNumberChk As ArrayList = Nothing
    Private myNumberLogic As New FwkMyNumberUtilLogicGW
    ''' <summary>
    ''' Built fresh on each FuncSave run, sent in one call, then set back to Nothing.
    ''' </summary>
    Private myNumberLogCollect As CmmNumberLogInfoCollection

    ''' <summary>
    ''' Read from the registry once, when the form is constructed; CInt throws on non-numeric text,
    ''' so construction fails in that case. FuncSave adds an environment note to log entries when
    ''' this is Mobile.
    ''' </summary>
    Private localType As FwkConst.LocalType = CType(CInt(RegUtil.GetSettingString("LocalType", "SystemInfo")), FwkConst.LocalType)

	'================================================================================
	' フォーム関連メソッド
	'================================================================================

	''' <summary>
	''' 機能使用権限設定のフォームロードイベント
	''' </summary>
	''' <param name="sender">イベントソース</param>
	''' <param name="e">イベントデータ</param>
	''' <remarks>処理を全て記述します。</remarks>
	Private Sub frmCmmFuncPermission_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Any exception here is reported and leaves the form open with whatever setup was reached;
		' entryFlg stays True, so closing will still save.
		Try

			'事務所共通情報排他設定の開始==============================================================================
			CommonExclusionUtil.SetExistsData(Me.UserContext, exclusionDataParam)

            ' A new GUID on each load gives this opening of the form its own lock value; the same
            ' parameter object is reused for the release in Closed.
            Me.exclusionDataParam.JimushoID = Me.UserContext.JimushoID				' 事務所ID
            Me.exclusionDataParam.UserID = Me.UserContext.User.UserID				' ユーザID
            Me.exclusionDataParam.ExclusionGuid = Guid.NewGuid.ToString				' GUID
            Me.exclusionDataParam.NaibuID = 0										' 内部ID
			Me.exclusionDataParam.SubSystemID = "Cmm"								' サブシステムID
			Me.exclusionDataParam.FromNendo = Nothing								' 対象年度From
			Me.exclusionDataParam.ToNendo = Nothing									' 対象年度To
			Me.exclusionDataParam.SystemFromNendo = Nothing							' 生涯会計開始
			Me.exclusionDataParam.SystemToNendo = Nothing							' 生涯会計終了
			Me.exclusionDataParam.DetailesFuncID = "UstM"							' 詳細機能ID

			'事務所共通情報排他 実施のためのメソッドを呼び出し
            If Not CommonExclusionUtil.JimushoExclusionAdd(Me.UserContext, Me.exclusionDataParam, "UstM") Then
                '共通のMessageInfoDataクラス取得
                Dim infoData As New MessageInfoData
                '共通のMessageInfo呼び出し用クラス取得
                Dim messageLogic As New FwkMessageInfoLogicGW
                '共通のメソッド呼び出し
                infoData = messageLogic.GetMessageInfo(Me.UserContext, "Exclusion_Err_Jimusho")

                UIUtil.ShowErrorMessage(infoData.MessageContents)
                ExclusionFlg = True
                entryFlg = False
                ' When the lock fails, the form is minimized and closed at once. entryFlg False
                ' stops the save in Closing, and ExclusionFlg stops the reminder message.
                Me.WindowState = FormWindowState.Minimized
                Me.CloseMe()

                Exit Sub

            End If
            '事務所共通情報排他設定の終了==============================================================================

			Sheet1.ExitOnArrows = True
			Sheet1.Controller.IsMoveOnTab = True
			Sheet1.Controller.IsCellMoveOnTab = True
            ' The grid stays hidden while its columns, binding and borders are built, and is shown
            ' again once the layout is done.
            Sheet1.LastEnter = JalnorexSheet.LastCellEnter.MoveToTop
			Sheet1.Visible = False

			' The ID and function-name columns can't take the cursor, so keyboard movement stays
			' in the user checkbox columns.
			Sheet1.Columns(0).CanActivate = False
			Sheet1.Columns(1).CanActivate = False

			' ヘッダコントロールの顧問先切替ボタンを使用不可
			JalnorexHeaderControl1.EnableBtnChangeKomon = False

			' The range buttons start disabled; BlockSelected enables them only once a selection
			' exists.
			btnAllCheck.Enabled = False
			btnAllClear.Enabled = False
			btnUserKobetu.Enabled = False
			btnUserAll.Enabled = False

			Dim myInt() As Integer = {12}
			Sheet1.ShortCuts.Add(Keys.Enter, myInt)

			' FwkMobileControlLogicGW answers the mobile-user check made at the end of Load.
			Dim logicGW As New CmmFuncPermissionLogicGW
			Dim myResultData As New Framework.Data.PermissionResultData
            Dim mobileLogic As New FwkMobileControlLogicGW

            Sheet1.GridLine = New GrapeCity.Win.ElTabelle.GridLine(GrapeCity.Win.ElTabelle.GridLineStyle.Thin, System.Drawing.Color.Black)

			'読込･設定
			myResultData = logicGW.myFuncPermission(Me.UserContext)
			' This one call returns both tables used on this form: FuncPermission (one row per
			' function, with user columns from index 2) and FuncAll (one row per user with UserID
			' and FuncPermissionFlg).
			myDataSet = myResultData.PermissionDataSet
			' DataSet.Copy copies structure and data, so later edits to myDataSet don't reach this
			' copy.
			myDataSetSave = myDataSet.Copy

			Sheet1.DataShowHeadings = False

			' Column 0 holds the function ID that the handlers compare with "KmnF" and
			' Con_MyNumberFuncID; it is hidden, and column 1 shows the name.
			Sheet1.Columns(0).DataField = "FuncID"
			Sheet1.Columns(1).DataField = "FuncName"
			Sheet1.Columns(0).Hidden = True

			' Gives one grid column per data column, so grid column i and data column i are the
			' same user from index 2 on.
			Sheet1.MaxColumns = myDataSet.Tables("FuncPermission").Columns.Count
			For i As Integer = 2 To myDataSet.Tables("FuncPermission").Columns.Count - 1

				Sheet1.ColumnHeaders(i).Caption = myDataSet.Tables("FuncPermission").Columns(i).Caption
				Sheet1.Columns(i).Editor = New GrapeCity.Win.ElTabelle.Editors.CheckBoxEditor

				' Each user column is bound to the data column of the same name. That name is the
				' user ID, which the code matches against FuncAll.UserID and passes to the user
				' checks.
				Sheet1.Columns(i).DataField = myDataSet.Tables("FuncPermission").Columns(i).ColumnName
				Sheet1.Columns(i).Width = 100
				Sheet1.Columns(i).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
			Next

			Sheet1.Rows.SetAllRowsHeight(25)

			' MaxRows is 1 at this point, so the loop below runs once and only sets the row-header
			' caption.
			Sheet1.MaxRows = 1
			For i = 0 To Sheet1.MaxRows - 1
				' 選択の文字をヘッダに表示
				Sheet1.RowHeaders.GetColumn(0).CaptionFormat = "選択"
			Next
			Sheet1.DataSource = myDataSet
			Sheet1.DataMember = "FuncPermission"

			' For each user whose FuncAll flag is True, the whole column is disabled and its row-0
			' cell is checked. A locked column is how full permission shows in the grid until
			' FuncSave turns it back into the flag.
			For i = 2 To myDataSet.Tables("FuncPermission").Columns.Count - 1
				For Each addMyRow As DataRow In myResultData.PermissionDataSet.Tables("FuncAll").Rows
					If Sheet1.Columns(i).DataField = addMyRow("UserID").ToString Then
						If CBool(addMyRow("FuncPermissionFlg")) = True Then
							'ユーザ全使用権限付与フラグが"1"の場合、全てチェック（ロックON）
							Sheet1.Columns(i).Enabled = False
							' A range from (i, 0) to (i, 0) selects just the cell in column i, row
							' 0, for the CellValue assignment below.
							Sheet1.CellRange = New GrapeCity.Win.ElTabelle.Range(i, 0, i, 0, GrapeCity.Win.ElTabelle.RangeStyle.Cells)
							Sheet1.CellValue() = True
						End If
					End If
				Next
			Next

            Dim isKomon As Boolean = False

            'オプション：顧問先であれば、顧問資格を持つ機能以外チェックを付けれないようにする
            For i = 2 To Sheet1.MaxColumns - 1
                ' 顧問先であるかの判定
                isKomon = AccessController.Instance.IsKomonsakiUser(Me.UserContext, Sheet1.Columns(i).DataField.ToString)

                ' Columns of such users get a non-default header color. That color is the only
                ' marker the other handlers use, because they test whether BackColor.Name differs
                ' from "Control".
                If isKomon = True Then
                    ' 顧問資格を持たない機能か？
                    For j = 0 To Sheet1.MaxRows - 1
                        If j = 0 Then
                            Sheet1.ColumnHeaders(i).BackColor = Color.FromArgb(246, 246, 140)
                        End If
                        ' Compares the function ID in column 0 of row j. Every row except KmnF and
                        ' MyNumber is disabled for this user, and those two are explicitly
                        ' enabled.
                        If (Sheet1.Item(0, j).Value).ToString <> "KmnF" _
                            AndAlso (Sheet1.Item(0, j).Value).ToString <> Con_MyNumberFuncID Then
                            Sheet1.Item(i, j).Enabled = False
                        Else
                            Sheet1.Item(i, j).Enabled = True
                        End If
                    Next
                End If
            Next

			' Runs after the row heights and column widths are final, since ScrollBar sums them.
			ScrollBar()

			' The two leftmost columns stay fixed while the user columns scroll.
			Sheet1.FreezeColumns = 2
			Sheet1.FreezeRows = 0
			Sheet1.FreezeLine = GrapeCity.Win.ElTabelle.GridLine.Empty

			' シート全体
			Sheet1.SetBorder( _
						New GrapeCity.Win.ElTabelle.Range(0, 0, Sheet1.MaxColumns - 1, Sheet1.MaxRows - 1, GrapeCity.Win.ElTabelle.RangeStyle.Rows), _
						New GrapeCity.Win.ElTabelle.BorderLine(System.Drawing.Color.Empty, GrapeCity.Win.ElTabelle.BorderLineStyle.MediumGray), _
						GrapeCity.Win.ElTabelle.Borders.All _
					  )

			Sheet1.Visible = True
			Sheet1.Controller.InitSheet()

			' The F12 and SF12 keys are not disabled here; their handlers below close this form or
			' all forms.
			With JalnorexFunctionControl1
				' 編集ボタンを使用不可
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

            ' On a remote office (GetRemoteKbn "1"), or on cloud with GroupKbn "0", the user-group
            ' options appear and start on office users; otherwise they are hidden and every column
            ' shows. Setting Checked raises the CheckedChanged handlers, which hide or show the
            ' columns.
            If AccessController.Instance.GetRemoteKbn(Me.UserContext) = "1" _
                OrElse (AccessController.Instance.isCloud() AndAlso Me.UserContext.User.GroupKbn = "0") Then

                '顧問先ユーザは非選択
                Me.grpUserGroup.Visible = True
                Me.optGrpJimusho.Checked = True

            Else
                Me.grpUserGroup.Visible = False
                Me.optGrpAll.Checked = True
            End If

            ' The snapshot is taken only when the grid has at least one user column and a MyNumber
            ' row; otherwise both lists stay Nothing.
            If Sheet1.MaxColumns > 2 Then
                For i As Integer = 0 To Sheet1.MaxRows - 1
                    If Sheet1.Item(0, i).Text = Con_MyNumberFuncID Then
                        beforeAllPermission = New ArrayList
                        aryMyNumberChk = New ArrayList
                        ' Index mc - 2 keeps both lists aligned with the user columns from 2 on,
                        ' and FuncSave reads them back with the same offset.
                        For mc As Integer = 2 To Sheet1.MaxColumns - 1
                            beforeAllPermission.Add(Sheet1.Columns(mc).Enabled)
                            aryMyNumberChk.Add(NullReplace.NBool(Sheet1.Item(mc, i).Value))
                        Next
                    End If
                Next
            End If

            ' Stops at the first mobile user, so the message shows at most once. All setup is
            ' already done at this point, so exiting skips nothing.
            For i As Integer = 2 To Sheet1.MaxColumns - 1
                ' モバイルユーザー（当該事務所においての機能権限情報がある場合）の判定
                If mobileLogic.IsMobileUser(Me.UserContext, Me.UserContext.JimushoID, Sheet1.Columns(i).DataField.ToString) = True Then
                    UIUtil.ShowMessage(UserContext, "Cmm_PermissionChangeCon")
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            UIUtil.ShowErrorMessage("機能使用権限設定画面の表示に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try

	End Sub

	''' <summary>
	''' 範囲内すべてチェックボタン押下イベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btnAllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllCheck.Click
		' Sets True in every cell of every selected block. Writing starts at column 2 or later, so
		' the ID and name columns are never changed.
		Dim startBlkCol As Integer = 0
		Try

			If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し機能使用権限のチェックを入れます。") = Windows.Forms.DialogResult.Yes Then
				Dim blocks() As GrapeCity.Win.ElTabelle.Range = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.All)

				For Each block As GrapeCity.Win.ElTabelle.Range In blocks

					Sheet1.CellRange = block

					startBlkCol = block.LeftColumn

					' Example: a block from column 0 to 4 writes columns 2, 3 and 4.
					If startBlkCol < 2 Then
						startBlkCol = 2
					End If


					For i = startBlkCol To block.RightColumn
						For j As Integer = block.TopRow To block.BottomRow
							' Hidden columns are skipped, so users filtered out by the option
							' buttons keep their values.
							If Sheet1.Columns(i).Hidden = False Then

								' In columns with a non-default header, only the KmnF and MyNumber
								' rows are set. Continue For moves on to the next row j.
								If (Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control") Then
									'顧問先ユーザは顧問簿とマイナンバーのみ設定
									If (Sheet1.Item(0, j).Value).ToString = "KmnF" Then
                                    ElseIf (Sheet1.Item(0, j).Value).ToString = Con_MyNumberFuncID Then
                                    Else
                                        Continue For
                                    End If
								End If
								Sheet1.Item(i, j).Value = True

							End If
						Next j
					Next i

				Next block
			End If

		Catch ex As Exception
			UIUtil.ShowErrorMessage("範囲内全てチェックに失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub


	''' <summary>
	''' Walks the selection exactly as btnAllCheck_Click does, with the same column start and the
	''' same row restriction, but writes False.
	''' </summary>
	Private Sub btnAllClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllClear.Click
		Dim startBlkCol As Integer = 0
		Try

			If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し機能使用権限のチェックをクリアします。") = Windows.Forms.DialogResult.Yes Then
				Dim blocks() As GrapeCity.Win.ElTabelle.Range = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.All)

				For Each block As GrapeCity.Win.ElTabelle.Range In blocks

					Sheet1.CellRange = block

					startBlkCol = block.LeftColumn

					If startBlkCol < 2 Then
						startBlkCol = 2
					End If

					For i = startBlkCol To block.RightColumn
						For j As Integer = block.TopRow To block.BottomRow
							If Sheet1.Columns(i).Hidden = False Then

								' Same restriction as in btnAllCheck_Click: in a column with a
								' non-default header, rows other than KmnF and MyNumber are
								' skipped.
								If (Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control") Then
                                    '顧問先ユーザは顧問簿とマイナンバーのみ設定
                                    If (Sheet1.Item(0, j).Value).ToString = "KmnF" Then
                                    ElseIf (Sheet1.Item(0, j).Value).ToString = Con_MyNumberFuncID Then
                                    Else
                                        Continue For
                                    End If
                                End If
                                Sheet1.Item(i, j).Value = False
							End If
						Next j
					Next i
				Next block

			End If

		Catch ex As Exception
			UIUtil.ShowErrorMessage("範囲内全てクリアに失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' Gives full permission to the selected users by checking and disabling every cell of their
	''' columns, across all rows, whatever rows were selected. FuncSave later reads the disabled
	''' row-1 cell as FuncPermissionFlg True. Columns with a non-default header are not touched.
	''' </summary>
	Private Sub btnUserAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserAll.Click

		Try

			Dim kobetuCheck As Boolean = False

			Dim blocks() As GrapeCity.Win.ElTabelle.Range = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.All)

			' Only the first block is inspected, and at least one block must exist. BlockSelected
			' enables this button only when a column selection exists.
			For j As Integer = blocks(0).LeftColumn To blocks(0).RightColumn

				If (Sheet1.ColumnHeaders(j).BackColor.Name.ToString <> "Control") Then

					kobetuCheck = True

					Exit For

				End If
			Next

			If UIUtil.ShowConfirmMessage("指定したユーザに対し機能の全使用権限を与えます。") = Windows.Forms.DialogResult.Yes Then

				Dim startBlkCol As Integer = 0

				For Each block As GrapeCity.Win.ElTabelle.Range In blocks

					Sheet1.CellRange = block

					startBlkCol = block.LeftColumn

					If startBlkCol < 2 Then
						startBlkCol = 2
					End If

					For i As Integer = startBlkCol To block.RightColumn
						For j As Integer = 0 To Sheet1.MaxRows - 1
							If Sheet1.Columns(i).Hidden = False Then

								If (Sheet1.ColumnHeaders(i).BackColor.Name.ToString = "Control") Then
									Sheet1.Item(i, j).Enabled = False
									Sheet1.Item(i, j).Value = True
								End If
							End If

						Next j
					Next i
				Next block

				'仮設定　キャンセル処理のため。（顧問先ユーザーを含む設定の場合は、初期状態で何も表示されないため）
                If Me.optGrpJimusho.Checked = True Then

                ElseIf kobetuCheck = True Then
                    ' When the office-users option isn't selected and the selection included a
                    ' non-default-header column, this message appears after the other columns have
                    ' already been locked.
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_KomonsakiUser_Unavailable")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("指定ユーザ全使用権限付与に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reverses full permission for the selected columns. Each disabled cell is enabled again and
    ''' gets back its saved value, except that in non-default-header columns the rows other than
    ''' KmnF and MyNumber stay disabled.
    ''' </summary>
    Private Sub btnUserKobetu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserKobetu.Click
        Dim dtFuncAll As DataSet
        Try

            If UIUtil.ShowConfirmMessage("指定した範囲のユーザに対し機能の個別設定を行います。") = Windows.Forms.DialogResult.Yes Then

                Dim myRanges() As GrapeCity.Win.ElTabelle.Range = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Columns)
                Dim range As GrapeCity.Win.ElTabelle.Range
                Dim logicGW As New CmmFuncPermissionLogicGW
                Dim myResultData As New Framework.Data.PermissionResultData

                '読込
                myResultData = logicGW.myFuncPermission(Me.UserContext)
                dtFuncAll = myResultData.PermissionDataSet

                For Each range In myRanges
                    Dim userId As String
                    For column As Integer = range.LeftColumn To range.RightColumn
                        userId = Sheet1.Columns(column).DataField

                        For row As Integer = 0 To Sheet1.MaxRows - 1
                            '非表示の列はスキップ
                            If Not Sheet1.Columns(column).Hidden Then

                                '顧問資格を持つ機能以外のチェックをオフ
                                If (Sheet1.ColumnHeaders(column).BackColor.Name.ToString <> "Control") _
                                    AndAlso (Sheet1.Item(0, row).Value).ToString <> "KmnF" _
                                    AndAlso (Sheet1.Item(0, row).Value).ToString <> Con_MyNumberFuncID Then
                                    ' Keeps these cells disabled even if they were locked by
                                    ' btnUserAll_Click.
                                    Sheet1.Item(column, row).Enabled = False

                                ElseIf Sheet1.Item(column, row).Enabled = False Then
                                    Sheet1.Item(column, row).Enabled = True
                                    ' The grid row index is used to index the data table rows, so
                                    ' this relies on the grid rows being in the same order as the
                                    ' FuncPermission rows; userId is the data column name.
                                    Sheet1.Item(column, row).Value = dtFuncAll.Tables("FuncPermission").Rows(row)(userId)

                                End If

                            End If
                        Next
                    Next
                Next

            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("指定ユーザ個別設定に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' コマンド／終了ボタン押下(F12)イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Try
            ' Closing the form raises Closing, which saves without asking.
            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' データの保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FuncSave()
        Dim logicGW As New CmmFuncPermissionLogicGW
        Dim mobileLogic As New FwkMobileControlLogicGW

        ' Every flag is reset first and set again only when a matching column is locked. Example:
        ' the FuncAll row for user U01, shown in column 3 with a disabled row-1 cell, gets True. A
        ' user with no grid column keeps False.
        For Each dRows As DataRow In myDataSet.Tables("FuncAll").Rows

            dRows("FuncPermissionFlg") = False

            For j As Integer = 2 To Sheet1.MaxColumns - 1

                ' Row 1 is the sample cell for the lock state, because Load and btnUserAll_Click
                ' disable whole columns. Because And does not short-circuit, the cell lookup runs
                ' even when the ID doesn't match.
                If Sheet1.Columns(j).DataField = dRows("UserID").ToString _
                    And Sheet1.Item(j, 1).Enabled = False Then

                    dRows("FuncPermissionFlg") = True	'マスタフラグを更新
                    Exit For

                End If
            Next

        Next

        ' Ending the edit state commits any open cell edit. UpdateData then runs under EditType
        ' Check, so the grid values reach myDataSet before the copy is saved, and the grid is
        ' returned to Editable afterwards.
        Sheet1.EditState = False
        Sheet1.EditType = GrapeCity.Win.ElTabelle.EditType.Check
        Sheet1.UpdateData()
        ' Both tables are sent together: the edited permission cells and the recomputed FuncAll
        ' flags.
        logicGW.myFuncPermissionSave(Me.UserContext, myDataSet.Copy)
        Sheet1.EditType = GrapeCity.Win.ElTabelle.EditType.Editable

        ' Logging runs only when Load found a MyNumber row, so myNumberFunc below is always found.
        If Not aryMyNumberChk Is Nothing Then

            myNumberLogCollect = New CmmNumberLogInfoCollection()

            'マイナンバーファンクションID-No取得
            Dim myNumberFunc As Integer = -1

            For i As Integer = 0 To Sheet1.MaxRows - 1
                If Sheet1.Item(0, i).Text = Con_MyNumberFuncID Then
                    myNumberFunc = i
                    Exit For
                End If
            Next

            ' Mobile users are skipped, using the same check as in Load.
            For i As Integer = 2 To Sheet1.MaxColumns - 1
                If mobileLogic.IsMobileUser(Me.UserContext, Me.UserContext.JimushoID, Sheet1.Columns(i).DataField) = False Then
                    ' The row-1 Enabled state is compared with the state at load. Editable then
                    ' locked logs "all set". Locked then editable logs an individual set or
                    ' release, based on the MyNumber cell. Editable both times logs only when the
                    ' MyNumber check changed. Locked both times logs nothing.
                    If NullReplace.NBool(beforeAllPermission(i - 2)) = True AndAlso Sheet1.Item(i, 1).Enabled = False Then
                        'すべて全てならば更新ログをとる。
                        Dim data As New CmmNumberLogInfoInputData
                        With data
                            ' Each entry records the current time, the OS account name, and text
                            ' holding the user ID and that column's header caption.
                            .Shoribi = Now
                            .Shori = "マイナンバー使用権限"
                            .AccountName = Environment.UserName
                            .Naiyo = String.Format("{0}すべて設定（{1}：{2}）", "[設定]", Sheet1.Columns(i).DataField, Sheet1.ColumnHeaders(i).Value.ToString())
                            ' Gives Biko a single-entry array with the environment note on Mobile;
                            ' otherwise Biko is left unset.
                            If localType = FwkConst.LocalType.Mobile Then
                                .Biko = {"処理環境：モバイル"}
                            End If
                        End With
                        myNumberLogCollect.Add(data)
                    ElseIf NullReplace.NBool(beforeAllPermission(i - 2)) = False AndAlso Sheet1.Item(i, 1).Enabled = True Then
                        'すべて解除ならば更新ログをとる。
                        Dim data As New CmmNumberLogInfoInputData
                        With data
                            .Shoribi = Now
                            .Shori = "マイナンバー使用権限"
                            .AccountName = Environment.UserName
                            If NullReplace.NBool(Sheet1.Item(i, myNumberFunc).Value) = True Then
                                .Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[設定]", Sheet1.Columns(i).DataField, Sheet1.ColumnHeaders(i).Value.ToString())
                            Else
                                .Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[解除]", Sheet1.Columns(i).DataField, Sheet1.ColumnHeaders(i).Value.ToString())
                            End If
                            If localType = FwkConst.LocalType.Mobile Then
                                .Biko = {"処理環境：モバイル"}
                            End If
                        End With
                        myNumberLogCollect.Add(data)
                    ElseIf NullReplace.NBool(beforeAllPermission(i - 2)) = True AndAlso Sheet1.Item(i, 1).Enabled = True Then
                        ' A user who stayed editable is logged only if the MyNumber check now
                        ' differs from its value at load.
                        If NullReplace.NBool(aryMyNumberChk(i - 2)) <> NullReplace.NBool(Sheet1.Item(i, myNumberFunc).Value) Then
                            '個別設定ならば、チェックON/OFFのログをとる。
                            Dim data As New CmmNumberLogInfoInputData
                            With data
                                .Shoribi = Now
                                .Shori = "マイナンバー使用権限"
                                .AccountName = Environment.UserName
                                If NullReplace.NBool(Sheet1.Item(i, myNumberFunc).Value) = True Then
                                    .Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[設定]", Sheet1.Columns(i).DataField, Sheet1.ColumnHeaders(i).Value.ToString())
                                Else
                                    .Naiyo = String.Format("{0}個別設定（{1}：{2}）", "[解除]", Sheet1.Columns(i).DataField, Sheet1.ColumnHeaders(i).Value.ToString())
                                End If
                                If localType = FwkConst.LocalType.Mobile Then
                                    .Biko = {"処理環境：モバイル"}
                                End If
                            End With
                            myNumberLogCollect.Add(data)
                        End If
                    End If

                End If

            Next

            ' The log call is made only when at least one entry exists; after it, the collection
            ' is released.
            If myNumberLogCollect.Count > 0 Then
                myNumberLogic.LogRegist(Me.UserContext, Me.myNumberLogCollect)
            End If

            Me.myNumberLogCollect = Nothing

        End If

    End Sub

    ''' <summary>
    ''' 値変更時に選択項目でないと設定不可
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Sheet1_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles Sheet1.ValueChanged
        Try

            ' Any change reported on a disabled cell is set back to True, so a locked
            ' full-permission cell stays checked.
            If Sheet1(e.Range.LeftColumn, e.Range.TopRow).Enabled = False Then
                Sheet1(e.Range.LeftColumn, e.Range.TopRow).Value = True    'ロックされたセルはチェックを入れたままにする
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("チェックの操作に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

	''' <summary>
	''' フォームリサイズ時のスクロールバー表示処理
	''' </summary>
	''' <param name="sender">イベントソース</param>
	''' <param name="e">イベントデータ</param>
	Private Sub Sheet1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Resize
		Try
			ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("グリッドリサイズ処理に失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' Estimates the grid's full size from the header height plus every row height, and from the
	''' row-header width plus the widths of columns 1 onward. It then turns on scrollbars only for
	''' the directions that overflow.
	''' </summary>
	Private Sub ScrollBar()
		Dim sheetHeight As Integer
		Dim sheetWidth As Integer

		'上部の列Header高さ
		sheetHeight = Sheet1.ColumnHeaders.GetRow(0).Height
		'左部の行Header幅
		sheetWidth = Sheet1.RowHeaders.GetColumn(0).Width

		'データ行の高さを加算
		For row As Integer = 0 To Sheet1.MaxRows - 1
			sheetHeight += Sheet1.Rows(row).Height
		Next

		'データ列の横幅を加算
		For col As Integer = 1 To Sheet1.MaxColumns - 1
			' Column 0 is left out of the sum, but hidden user columns from 1 on are still
			' counted.
			sheetWidth += Sheet1.ColumnHeaders.GetColumn(col).Width
		Next

		'縦横スクロールバーの表示判定
		If sheetHeight > Sheet1.Height - 22 Then
			'横Srollがある場合は横スクロールバーから必要
			If sheetWidth > Sheet1.Width - 5 Then
				Sheet1.ScrollBars = ScrollBars.Both
			Else
				Sheet1.ScrollBars = ScrollBars.Vertical
			End If
		Else
			If sheetWidth > Sheet1.Width - 5 Then
				Sheet1.ScrollBars = ScrollBars.Horizontal
			Else
				Sheet1.ScrollBars = ScrollBars.None
			End If
		End If

	End Sub

    ''' <summary>
    ''' セル移動時にボタンをグレーアウト
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Sheet1_EnteredCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sheet1.EnteredCell
        ' Entering a cell ends range mode; BlockSelected turns the buttons on again when a new
        ' selection is made.
        Try

            'ボタンをすべて使用不可
            btnAllCheck.Enabled = False
            btnAllClear.Enabled = False
            btnUserKobetu.Enabled = False
            btnUserAll.Enabled = False

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタングレーアウト設定に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub


	''' <summary>
	''' 範囲が選択されたときにボタンの使用可否を設定
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Sheet1_BlockSelected(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.BlockSelectedEventArgs) Handles Sheet1.BlockSelected

		Dim kobetuFlg As Boolean = True

        Dim myRanges() As GrapeCity.Win.ElTabelle.Range

		Try
            ' A cell selection enables only check and clear. A column selection checked below
            ' overrides this, because it sets all four buttons.
            myRanges = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Cells)

            If myRanges.Length > 0 Then
                btnAllCheck.Enabled = True
                btnAllClear.Enabled = True
                btnUserKobetu.Enabled = False
                btnUserAll.Enabled = False
            End If

            myRanges = Sheet1.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Columns)

            If myRanges.Length > 0 Then

                ' Only the first column block is examined. Full-permission and individual buttons
                ' are enabled only when that block contains at least one default-header user
                ' column.
                For j As Integer = myRanges(0).LeftColumn To myRanges(0).RightColumn

                    If (Sheet1.ColumnHeaders(j).BackColor.Name.ToString = "Control") Then

                        kobetuFlg = False

                        Exit For

                    End If
                Next

                If kobetuFlg = False Then
                    btnAllCheck.Enabled = True
                    btnAllClear.Enabled = True
                    btnUserKobetu.Enabled = True
                    btnUserAll.Enabled = True
                Else
                    btnAllCheck.Enabled = True
                    btnAllClear.Enabled = True
                    btnUserKobetu.Enabled = False
                    btnUserAll.Enabled = False
                End If

            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ボタンのグレーアウト設定に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

	Private Sub Sheet1_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.RowHeightChanged
		Try
			ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("行の高さ変更処理に失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub

	Private Sub Sheet1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles Sheet1.ColumnWidthChanged
		Try
			ScrollBar()
		Catch ex As Exception
			UIUtil.ShowErrorMessage("列の幅変更処理に失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' フォームクロ－ジング
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmFuncPermission_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Try
			' Saving runs on every close once the lock was taken, without confirmation, whether
			' the close came from F12 or the window.
			If entryFlg = True Then

				FuncSave()

			End If

            If ExclusionFlg = False Then
                UIUtil.ShowInfomationMessage("変更した設定がすぐには反映されない場合がありますので、一旦、ｅ-ＰＡＰを終了し、再度ログインすると、変更した設定が反映されます。")
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

	''' <summary>
	''' 全てチェック、全てクリア右クリック禁止
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Sheet1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles Sheet1.CellNotify
		' Disables all range buttons on cell notification, so they are enabled only through a
		' fresh block selection.
		Try
			btnAllCheck.Enabled = False
			btnAllClear.Enabled = False
			btnUserKobetu.Enabled = False
			btnUserAll.Enabled = False
		Catch ex As Exception
			UIUtil.ShowErrorMessage("ボタンの非表示に失敗しました。" & vbCrLf & ex.Message)
			Exit Sub
		End Try
	End Sub

	''' <summary>
	''' Asks the form controller to close every open form; each one, this form included, then runs
	''' its own closing handlers.
	''' </summary>
	Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
		'すべて終了ボタンを押下

		Framework.UI.FormController.Instance.AllClose()

	End Sub

	Private Sub Sheet1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.Click
		' When item help is active, a click shows the help for the grid instead of acting on the
		' cell.
		If Framework.UI.HelpController.Instance.IsItemHelp Then
			' アイテムヘルプ状態の場合
			Me.Sheet1.Controller.ShowCellHelp("Sheet1")
		End If
	End Sub

	''' <summary>機能使用権限設定のフォームが閉じる時発生するイベント</summary>
	''' <remarks></remarks>
	Private Sub frmCmmFuncPermission_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Releases the lock with the same parameters used in Load. The result is stored but not
        ' checked, and errors are only reported.
        Try

            '事務所共通情報排他の解除
            Dim retFlg As Boolean = CommonExclusionUtil.ExclusionDelOptTrue(Me.UserContext, Me.exclusionDataParam)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("排他処理に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' ラジオボタン選択状態の切替
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
	Private Sub optGrpAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpAll.CheckedChanged
        ' Shows every user column again and moves the active cell to the first user column. Redraw
        ' is off during the loop so the grid repaints once.
        If Me.optGrpAll.Checked = True Then
            Me.Sheet1.Redraw = False

            'すべて　全列再表示
            For i As Integer = 2 To Sheet1.MaxColumns - 1
                Sheet1.Columns(i).Hidden = False
            Next

            If Sheet1.MaxColumns > 1 Then
                Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(2, 0)
            End If

            Me.Sheet1.Redraw = True
        End If
	End Sub

    Private Sub optGrpJimusho_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpJimusho.CheckedChanged
        ' Unchecked means another option was chosen. The user is asked to confirm; on No,
        ' re-checking this option raises this handler again with Checked True, which hides the
        ' non-default-header columns again.
        If Me.optGrpJimusho.Checked = False Then
            Dim infoData As MessageInfoData
            Dim messageLogic As New FwkMessageInfoLogicGW
            infoData = messageLogic.GetMessageInfoEX(UserContext, "Cmm_Wrn_ChangeUserType", CType(Nothing, MessageParameter()))
            Dim frm As New frmFwkMessageInfo(infoData.MessageTitle, infoData.MessageContents, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If frm.ShowDialog = Windows.Forms.DialogResult.No Then
                Me.optGrpJimusho.Checked = True
            End If
            Exit Sub
        Else
            Me.Sheet1.Redraw = False

            '事務所ユーザ列のみ表示
            For i As Integer = 2 To Sheet1.MaxColumns - 1
                ' Office-users mode keeps only the columns whose header still has the default
                ' Control color.
                If (Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control") Then
                    Sheet1.Columns(i).Hidden = True
                Else
                    Sheet1.Columns(i).Hidden = False
                End If
            Next

            If Sheet1.MaxColumns > 1 Then
                Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(2, 0)
            End If

            Me.Sheet1.Redraw = True

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The reverse of the office filter: only the non-default-header columns stay visible.
    ''' </summary>
    Private Sub optGrpKomonsaki_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGrpKomonsaki.CheckedChanged
        If Me.optGrpKomonsaki.Checked = False Then
            Exit Sub
        Else
            Me.Sheet1.Redraw = False

            '顧問先ユーザ列のみ表示
            For i As Integer = 2 To Sheet1.MaxColumns - 1
                If (Sheet1.ColumnHeaders(i).BackColor.Name.ToString <> "Control") Then
                    Sheet1.Columns(i).Hidden = False
                Else
                    Sheet1.Columns(i).Hidden = True
                End If
            Next

            If Sheet1.MaxColumns > 1 Then
                Sheet1.ActivePosition = New GrapeCity.Win.ElTabelle.Position(2, 0)
            End If

            Me.Sheet1.Redraw = True

        End If
    End Sub

    Private Sub Sheet1_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sheet1.BindingContextChanged

    End Sub
End Class
