' Drives the backup, restore and delete menu form. Load fetches a single menu row through the menu
' logic gateway and fills in null columns. It then claims the menu by setting ExecutionChk to 1
' and writing the row back, and enables the restore and delete button groups from RestorationKbn
' and DeleteKbn. Each button opens a sub-dialog through FormController with a
' CommonBackupDataHolder whose ShoriKbn is BACKUP, RESTORE or DELETE, or passes that word to
' ClassIkkatsuUIController for the all-at-once actions. Closing writes the row back with
' ExecutionChk cleared unless Load failed, so Load and Closing must stay paired. A separate
' launcher runs an external executable only after ChkExeFile has scanned an INI control file.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

''' <summary>
''' クラス概要: バックアップ・復旧メニュー クラス
''' </summary>
''' <remarks>
''' </remarks>
<ClassVersionAttribute("12.0.1")> _
Public Class frmCmmBackupRestoreMenu
	Inherits MenuBase

#Region "メンバー変数"

	''' <summary>バックアップ・復旧副メニューデータクラス</summary>
	''' <remarks>バックアップ・復旧副メニューデータクラス</remarks>
	Public CmmBackupRestoreMenuData As CmmBackupRestoreMenuData

	''' <summary>「副メニューのデータセット」</summary>
	Private CmmBackupRestoreMenuDS As DataSet = New DataSet

	''' <summary>バックアップ・復旧メニューロジッククラス</summary>
	Private CmmBackupRestoreMenuLogic As CmmBackupRestoreMenuLogicGW = New CmmBackupRestoreMenuLogicGW

	''' <summary>データ自動バックアップ設定クラス</summary>
	Private setLogic As CmmDataAutoBackupSetteiLogicGW = New CmmDataAutoBackupSetteiLogicGW


	''' <summary>Application Idle用フラグ（0:通常、1:端末台数変更時）</summary>
	Private m_endflg As Integer

	''' <summary>ロード時エラーフラグ（False:正常,TRUE:エラー）</summary>
	Private IsLoadErr As Boolean = False

	''' <summary>
	''' 共通クラス。
	''' </summary>
	''' <remarks></remarks>
	Private PrvObjCommon As New CmmCommon

#End Region

#Region "メンバー定数"
	' ない
#End Region

#Region "モジュール単位で参照するレベルを扱う関数，構造体，列挙体"
	' ない
#End Region


	''' <summary>
	''' 初期処理
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
		InitializeComponent()

		' Registered for the form's lifetime and removed in FormClosed; without the removal,
		' Application.Idle would keep referencing this form and keep calling Application_Idle
		' after it closes.
		AddHandler Application.Idle, AddressOf Me.Application_Idle

		' Kept hidden while Load runs its checks; only the success path at the end of Load makes
		' the form visible.
		Me.Visible = False

	End Sub

#Region "メニュー画面がロードされる前に発生するイベントを記述"
	' ない
#End Region

#Region "メニュー画面がロードされた時に発生するイベントを記述"
	' ない
#End Region

#Region "メニュー画面がアクティブになった時に発生するイベントを記述"
	' ない
#End Region

#Region "メニュー画面が非アクティブになるときに発生するイベントを記述"
	' ない
#End Region

#Region "メニュー画面の閉じるボタンが押された時に発生するイベントを記述"
	' ない
#End Region

#Region "メニュー画面が閉じる時に発生するイベントを記述"
	' ない
#End Region

#Region "コントロールのイベント以外で使用するサブルーチン"

	''' <summary>
	''' 画面ロード処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmBackupRestoreMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Load reads the row, claims the in-use flag, then sets button labels and states; both
		' failure exits set IsLoadErr before closing so that Closing skips its write-back.
		Try
			' A local gateway is used for the start write-back, while the field instance does the
			' reads.
			Dim menuLogic As CmmBackupRestoreMenuLogicGW = New CmmBackupRestoreMenuLogicGW
			Dim common As CommonAction = New CommonAction
			Dim msginfoLogic As FwkMessageInfoLogicGW = New FwkMessageInfoLogicGW
			Dim msginfoData As MessageInfoData = New MessageInfoData

			' メニュー画面を非表示にする
			Me.Visible = False
			' A value of 1 makes Activated hide the form and Application_Idle close it, so each
			' load starts at 0.
			m_endflg = 0

			If CmmCommon.ChkLocalTypeMB = True Then
				' ローカルタイプがバックアップクライアントの場合はデータ自動バックアップ設定ボタンを無効（操作不能）にする
				btnDataAutoBackupSettei.Enabled = False
			End If

			' Kept in a field because Closing later writes this same data object back through
			' UpEndCmmBackupRestoreMenuLogic.
			CmmBackupRestoreMenuData = CmmBackupRestoreMenuLogic.GetCmmBackupRestoreMenuLogic(Me.UserContext)

			'データセット取得
			CmmBackupRestoreMenuDS = CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs

			'行数分検索実施
			Dim strFilter As String = ""
			Dim strSort As String = ""

			' An empty filter and an empty sort return every row of the table in its default
			' order, but only the first row is used below.
			Dim drArray() As DataRow = CmmBackupRestoreMenuDS.Tables("CmmBackupRestoreMenu").Select(strFilter, strSort)

			' No row means there is nothing to claim; IsLoadErr makes Closing skip the write-back
			' that Close triggers.
			If drArray Is Nothing Or drArray.Length = 0 Then
				'処理を中断する
				IsLoadErr = True
				Me.Close()
				Return
			Else
				' Nulls are replaced in place, because Select returns the table's own rows. The
				' check columns become 0, IDPasswordKbn becomes "0", and RestorationKbn and
				' DeleteKbn become -1, so these defaults travel with the row in the write-back
				' below.
				If IsDBNull(drArray(0)("BackupSakiYuriChk")) Then
					drArray(0)("BackupSakiYuriChk") = 0
				End If
				If IsDBNull(drArray(0)("BackupSakiDriveChk")) Then
					drArray(0)("BackupSakiDriveChk") = 0
				End If

				If IsDBNull(drArray(0)("IDPasswordKbn")) Then
					drArray(0)("IDPasswordKbn") = "0"
				End If
				If IsDBNull(drArray(0)("RestorationKbn")) Then
					drArray(0)("RestorationKbn") = -1
				End If
				If IsDBNull(drArray(0)("DeleteKbn")) Then
					drArray(0)("DeleteKbn") = -1
				End If

				' ExecutionChk works as the in-use flag. If it is clear, it is set to 1 and
				' persisted; if it is already set, the form shows BRM_ERR_001 and closes without
				' touching the flag.
				If NullReplace.NBool(drArray(0)("ExecutionChk")) = False Then
					' The flag is written through Tables(0).Rows(0) of the same dataset that
					' UpStartCmmBackupRestoreMenuLogic receives, so the update is part of what
					' gets saved.
					Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("ExecutionChk") = 1
					menuLogic.UpStartCmmBackupRestoreMenuLogic(Me.UserContext, Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs)
				Else
					'処理を中断する
					IsLoadErr = True

					' The message text is looked up by key with all six substitution arguments
					' blank.
					msginfoData = msginfoLogic.GetMessageInfo(Me.UserContext, "BRM_ERR_001", "", "", "", "", "", "")
					UIUtil.ShowErrorMessage(msginfoData.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
					Me.Close()
					Return

				End If

			End If
			'---------------------'
			' 操作区分のチェック  '
			'---------------------'

			If NullReplace.NBool(drArray(0)("BackupSakiYuriChk")) = True Then
				' The caption depends on BackupSakiYuriChk; btnBackupSettei_Click repeats this
				' choice after its dialog, so the two must stay in step.
				btnDataOazukari.Text = " 03 ゆりかご「データお預かり所」"
			Else
				btnDataOazukari.Text = " 03 データお預かり所"
			End If

			' RestorationKbn turns all three restore buttons off or on together;
			' btnRestoreDelSelect_Click applies the same rule after its dialog.
			If NullReplace.NBool(drArray(0)("RestorationKbn")) = True Then
				btnRestoreProgram.Enabled = False
				btnRestoreData.Enabled = False
				btnRestoreAll.Enabled = False
			Else
				btnRestoreProgram.Enabled = True
				btnRestoreData.Enabled = True
				btnRestoreAll.Enabled = True
			End If
			' DeleteKbn controls the three delete buttons in the same way.
			If NullReplace.NBool(drArray(0)("DeleteKbn")) = True Then
				btnDelProgram.Enabled = False
				btnDelData.Enabled = False
				btnDelAll.Enabled = False
			Else
				btnDelProgram.Enabled = True
				btnDelData.Enabled = True
				btnDelAll.Enabled = True
			End If

			' メニュー画面を表示する
			Me.Visible = True

		Catch ex As Exception
			' IsLoadErr is still False here, so if the menu data was already fetched, Closing
			' still runs its end write-back for this row.
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
			Me.Close()

		End Try

	End Sub

	''' <summary>
	''' F12キー（閉じる）押下時に画面を閉じる
	''' </summary>
	''' <remarks></remarks>
	Private Sub FormEnd() Handles uclBaseFunction.F12KeyDown
		' Closing through F12 raises Closing, which releases the in-use flag.
		Me.Close()
	End Sub

	''' <summary>
	''' フォームがクローズした後
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmBackupRestoreMenu_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
		' Pairs with the AddHandler in the constructor.
		RemoveHandler Application.Idle, AddressOf Me.Application_Idle
	End Sub

	''' <summary>
	''' フォームがクローズする前
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmBackupRestoreMenu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

		' Releases the claim that Load made by resetting the flags on the menu row and persisting
		' it.
		Try
			Dim menuLogic As CmmBackupRestoreMenuLogicGW = New CmmBackupRestoreMenuLogicGW
			Dim common As CommonAction = New CommonAction

			' Load never claimed the row, because there were no rows or ExecutionChk was already
			' set. Writing ExecutionChk = 0 here would clear a flag this form did not set.
			If IsLoadErr = True Then
				Exit Sub
			End If

			' Nothing when fetching the menu data failed inside Load before the field was
			' assigned.
			If CmmBackupRestoreMenuData Is Nothing Then
				Exit Sub
			End If

			'利用中フラグを落とす
			Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("RestorationKbn") = 1
			Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("DeleteKbn") = 1
			' Besides the flags above, both check columns are zeroed, so the next Load starts from
			' a cleared state.
			Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("BackupCapacityChk") = 0
			Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("FileInfoChk") = 0
			' Clearing ExecutionChk is what lets a later Load pass its in-use check.
			Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows(0).Item("ExecutionChk") = 0

			' Writes whichever dataset the field holds last; btnBackupSettei_Click and
			' btnRestoreDelSelect_Click replace it, so the most recently fetched row is the one
			' saved.
			menuLogic.UpEndCmmBackupRestoreMenuLogic(Me.UserContext, Me.CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Opens the backup settings dialog, then re-reads the menu row to refresh the storage button
	''' caption.
	''' </summary>
	Private Sub btnBackupSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupSettei.Click

		Dim frm As frmCmmBackupSettei = New frmCmmBackupSettei
		Dim drMenu As DataRow = Nothing

		Try
			' The dialog result is ignored; the refresh runs after the dialog whether it was
			' confirmed or cancelled.
			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, Nothing)


			' Replacing the field means Closing will write back this newer dataset.
			CmmBackupRestoreMenuData = CmmBackupRestoreMenuLogic.GetCmmBackupRestoreMenuLogic(Me.UserContext)

			'★データセット取得
			CmmBackupRestoreMenuDS = CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs

			' Rows(0) on an empty table throws, which lands in the generic error handler below.
			drMenu = CmmBackupRestoreMenuDS.Tables(0).Rows(0)

			If NullReplace.NBool(drMenu("BackupSakiYuriChk")) = True Then
				btnDataOazukari.Text = " 03 ゆりかご「データお預かり所」"
			Else
				btnDataOazukari.Text = " 03 データお預かり所"
			End If

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		Finally
			frm = Nothing
			drMenu = Nothing
		End Try
	End Sub

	''' <summary>
	''' Opens the automatic backup settings. When the stored settings enable the number backup, the
	''' user must have the licence permission, otherwise BRM_ERR_005 is shown and the dialog is not
	''' opened.
	''' </summary>
	Private Sub btnDataBackupAutoSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataAutoBackupSettei.Click

		Try
			Dim frm As frmCmmDataAutoBackupSettei

			' 自動バックアップ設定でマイナンバーバックアップをONにしている時はマイナンバー管理入力機能の
			' ライセンス機能が無効時は設定できないようにする。
			Dim automaticMyNumber As Boolean = False
			' Only the first settings row is read; with no rows the flag stays False and the
			' licence check is skipped.
			Dim dsSetteiData As DataSet = setLogic.GetCmmDataAutoBackupSetteiLogic(Me.UserContext).CmmDataAutoBackupSetteiDataDs
			If dsSetteiData.Tables(0).Rows.Count > 0 Then
				automaticMyNumber = NullReplace.NBool(dsSetteiData.Tables(0).Rows(0)("AutomaticMyNumber"))
			End If
			' Disposed once the single value has been read.
			dsSetteiData.Dispose()

			' マイナンバーバックアップ設定がONである時
			If automaticMyNumber = True Then
				' マイナンバー管理入力機能のライセンス機能が無効時はエラー
				If AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.NONE Then
					UIUtil.ShowMessage(Me.UserContext, "BRM_ERR_005", "", "", "", "", "", "")
					Exit Sub
				End If
			End If

			' The form is created only after every check has passed.
			frm = New frmCmmDataAutoBackupSettei

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, Nothing)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Program backup opens the program list selection without the number-use check or
	''' DelHirobaData, unlike the data and all-at-once actions.
	''' </summary>
	Private Sub btnBackupProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupProgram.Click

		Dim frm As frmCmmProgramListSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmProgramListSelect
			holder = New CommonBackupDataHolder

			' ShoriKbn tells the shared dialog which operation to perform; the restore and delete
			' program buttons open the same form class with RESTORE and DELETE.
			holder.ShoriKbn = "BACKUP"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Data backup runs the number-use check first, then DelHirobaData, then the dialog. If the
	''' check finds users, it returns before any data is deleted.
	''' </summary>
	Private Sub btnBackupData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupData.Click

		Dim frm As frmCmmDataShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try

			If IsMyNumberUsing() = True Then
				Exit Sub
			End If

			CmmCommon.DelHirobaData(Me.UserContext)

			frm = New frmCmmDataShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "BACKUP"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Unlike the restore and delete all-at-once buttons, backup-all also requires the number
	''' licence permission after the usage check.
	''' </summary>
	Private Sub btnBackupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupAll.Click

		Try
			If IsMyNumberUsing() = True Then
				Exit Sub
			End If

			'一括処理では、個人番号機能使用不可時はバックアップ出来ないものとする。
			If AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.NONE Then
				' The user is told why, and the batch controller is never started.
				UIUtil.ShowMessage(Me.UserContext, "BAK_ALL_ERR_005", "", "", "", "", "", "")
				Exit Sub
			End If

			CmmCommon.DelHirobaData(Me.UserContext)

			' The batch controller receives the same operation word as the dialogs, plus this form
			' as owner.
			Dim controll As New ClassIkkatsuUIController
			controll.ClassIkkatsuUIController_load(Me.UserContext, "BACKUP", Me)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' The shared history selection form is reused for each operation, with ShoriKbn choosing the
	''' history shown.
	''' </summary>
	Private Sub btnBackupHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupHistory.Click

		Dim frm As frmCmmHistoryShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmHistoryShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "BACKUP"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' After the availability dialog, the menu row is re-read and the restore and delete button
	''' states are re-applied from its flags.
	''' </summary>
	Private Sub btnRestoreDelSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDelSelect.Click

		Dim frm As frmCmmRestoreDeleteUseChange = Nothing
		Dim DrMenu As DataRow() = Nothing
		Dim filter As String = ""

		Try
			frm = New frmCmmRestoreDeleteUseChange

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, Nothing)

			'正常終了でなければ処理を抜ける
			If result = DialogResult.Cancel Then
				' Only Cancel skips the refresh; any other dialog result re-reads the row.
				Exit Sub
			End If

			CmmBackupRestoreMenuData = CmmBackupRestoreMenuLogic.GetCmmBackupRestoreMenuLogic(Me.UserContext)

			CmmBackupRestoreMenuDS = CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs

			filter = ""
			Dim sort As String = ""

			' If Select returns an empty array, DrMenu(0) throws and the generic handler below
			' runs.
			DrMenu = CmmBackupRestoreMenuDS.Tables("CmmBackupRestoreMenu").Select(filter, sort)

			If NullReplace.NBool(DrMenu(0)("RestorationKbn")) = True Then
				'復旧ボタン再利用不可
				btnRestoreProgram.Enabled = False
				btnRestoreData.Enabled = False
				btnRestoreAll.Enabled = False
			Else
				'復旧ボタン再利用可能
				btnRestoreProgram.Enabled = True
				btnRestoreData.Enabled = True
				btnRestoreAll.Enabled = True
			End If

			If (NullReplace.NBool(DrMenu(0)("DeleteKbn"))) = True Then
				'削除ボタン再利用不可
				btnDelProgram.Enabled = False
				btnDelData.Enabled = False
				btnDelAll.Enabled = False
			Else
				'削除ボタン再利用可能
				btnDelProgram.Enabled = True
				btnDelData.Enabled = True
				btnDelAll.Enabled = True
			End If

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try


	End Sub

	''' <summary>
	''' Program restore: same form as program backup, with ShoriKbn RESTORE.
	''' </summary>
	Private Sub btnRestoreProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreProgram.Click

		Dim frm As frmCmmProgramListSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmProgramListSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "RESTORE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Follows the same order as data backup: usage check, then DelHirobaData, then the dialog.
	''' </summary>
	Private Sub btnRestoreData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreData.Click

		Dim frm As frmCmmDataShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try

			If IsMyNumberUsing() = True Then
				Exit Sub
			End If

			CmmCommon.DelHirobaData(Me.UserContext)

			frm = New frmCmmDataShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "RESTORE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Restore-all checks number usage but, unlike backup-all, does not check the licence
	''' permission.
	''' </summary>
	Private Sub btnRestoreAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreAll.Click

		Try

			If IsMyNumberUsing() = True Then
				Exit Sub
			End If

			CmmCommon.DelHirobaData(Me.UserContext)

			Dim controll As New ClassIkkatsuUIController
			controll.ClassIkkatsuUIController_load(Me.UserContext, "RESTORE", Me)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Restore history: same history form as backup history, with ShoriKbn RESTORE.
	''' </summary>
	Private Sub btnRestoreHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreHistory.Click

		Dim frm As frmCmmHistoryShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmHistoryShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "RESTORE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try


	End Sub

	''' <summary>
	''' Program delete: same program list form, with ShoriKbn DELETE.
	''' </summary>
	Private Sub btnDelProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelProgram.Click

		Dim frm As frmCmmProgramListSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmProgramListSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "DELETE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try


	End Sub

	''' <summary>
	''' Data delete calls DelHirobaData and opens the dialog without the number-usage check that
	''' backup and restore run.
	''' </summary>
	Private Sub btnDelData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelData.Click

		Dim frm As frmCmmDataShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			CmmCommon.DelHirobaData(Me.UserContext)

			frm = New frmCmmDataShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "DELETE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Delete-all goes straight to DelHirobaData and the batch controller with no usage or licence
	''' check.
	''' </summary>
	Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click

		Try
			CmmCommon.DelHirobaData(Me.UserContext)

			Dim controll As New ClassIkkatsuUIController
			controll.ClassIkkatsuUIController_load(Me.UserContext, "DELETE", Me)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try


	End Sub

	''' <summary>
	''' Delete history: same history form, with ShoriKbn DELETE.
	''' </summary>
	Private Sub btnDelHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelHistory.Click

		Dim frm As frmCmmHistoryShoriSelect = Nothing
		Dim holder As CommonBackupDataHolder = Nothing

		Try
			frm = New frmCmmHistoryShoriSelect
			holder = New CommonBackupDataHolder

			holder.ShoriKbn = "DELETE"

			Dim result As DialogResult = FormController.Instance().ShowDialog(frm, Me, holder)

		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' フォームがアクティブになる
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmCmmBackupRestoreMenu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

		' When the flag is 1, the form is hidden as it activates, and the next idle pass closes
		' it.
		If m_endflg = 1 Then
			'メニューを表示しない
			Me.Visible = False
		End If

	End Sub

	''' <summary>
	''' Shift+F12 asks FormController to close all forms, whereas F12 closes only this one.
	''' </summary>
	Private Sub frmDssELtaxKanryoOutput_SF12KeyDown() Handles MyBase.SF12KeyDown

		FormController.Instance.AllClose()

	End Sub


	''' <summary>
	''' Idleイベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)

		Try
			' Idle fires whenever the message queue empties, so the flag is checked repeatedly and
			' the close happens outside any other event handler.
			If m_endflg = 1 Then
				'一つ前の画面に戻る
				Me.Close()
			End If
		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>
	''' ゆりかごデータお預かり所ボタン押下処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub btnDataOazukari_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDataOazukari.Click

		' The menu row is read fresh on each click rather than taken from the field, and the field
		' is left unchanged.
		Dim drMenu As DataRow = Nothing
		Dim objYuriklagoUtil As DorveraUtil = New DorveraUtil()
		'--------------------'
		' 事前処理     '
		'--------------------'
		Try
			drMenu = CmmBackupRestoreMenuLogic.GetCmmBackupRestoreMenuLogic(Me.UserContext).CmmBackupRestoreMenuDataDs.Tables(0).Rows(0)

			' Picks the same branch that chose the button caption: ShowStorage when
			' BackupSakiYuriChk is true, otherwise ShowHirobaStorage.
			If NullReplace.NBool(drMenu("BackupSakiYuriChk")) = True Then
				objYuriklagoUtil.ShowStorage(Me.UserContext, Me.UserContext.User.UserID)
			Else
				objYuriklagoUtil.ShowHirobaStorage(Me.UserContext, Me.UserContext.User.UserID)
			End If

		Catch ex As Exception
			' This handler logs the exception through Logger at Information level instead of
			' PubSubWriteLog, and shows its own message.
			Logger.Instance.WriteTrace(LogLevel.Information, ex.ToString)
			UIUtil.ShowErrorMessage("ゆりかごデータお預かり所の表示中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			Return
		Finally
			objYuriklagoUtil = Nothing
		End Try

	End Sub

	''' <summary>「PAPWinバックアップ復旧」ボタン押下時の処理</summary>
	Private Sub btnPAPWinBackupRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' The gates run in order: ChkExeFile, then a file-existence check, then a running-process
		' check. Process.Start is reached only when all three pass.
		Try
			If ChkExeFile() = False Then
				Exit Sub
			End If

			Dim EXEfilepath As String
			' The folder comes from the system section of the INI file read by GetJalnorexIniVal;
			' an empty result yields a path relative to the working directory.
			Dim Path As String = GetJalnorexIniVal("ｼｽﾃﾑ情報", "ESMDIR")
			EXEfilepath = Path & "\ESMBACK.EXE"

			'ファイル存在チェック
			If System.IO.File.Exists(EXEfilepath) = True Then
				' If a process with that image name is already running, BRM_ERR_003 is shown
				' instead of starting a second one.
				If PrvObjCommon.ChkProcess("ESMBACK.EXE") = True Then
					'ESMBACK.EXEの2重起動
					UIUtil.ShowMessage(Me.UserContext, "BRM_ERR_003", "", "", "", "", "", "")
					Exit Sub
				Else
					'実行
					Call System.Diagnostics.Process.Start(EXEfilepath)
				End If
			Else
				'ESMBACK.EXEが存在しません
				UIUtil.ShowMessage(Me.UserContext, "BRM_ERR_002", "", "", "", "", "", "")
				' A missing executable shows BRM_ERR_002 and nothing is started.
				Exit Sub
			End If
		Catch ex As Exception
			Dim message As String = "処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

	End Sub

	''' <summary>「PAPWinバックアップ復旧」ボタン押下時の制限チェック処理</summary>
	''' <returns>False：他端末で利用中　／True：制限なし</returns>
	Public Function ChkExeFile() As Boolean
		' Scans LANCTL.INI in the same folder line by line and returns False at the first line
		' that blocks launching. A missing file, or a scan with no blocking line, returns True;
		' any exception also returns False.
		Dim IniName0 As String      'ファイルパス
		Dim strLine As String       '1行
		Dim SrhModeTerm As String   'モード(端末判断）
		Dim srhModeCd As String     'モード
		Dim SrhModeChkd As String   '利用中フラグ

		Dim LocalTerm As String     '自端末区分
		Dim strMessage As String    'チェック中のモード名
		Dim RtnValue As Boolean     '

		Try
			IniName0 = GetJalnorexIniVal("ｼｽﾃﾑ情報", "ESMDIR") + "\LANCTL.INI"
			If System.IO.File.Exists(IniName0) = False Then
				'ファイルがない場合は制限なし
				RtnValue = True
				' Exit Try jumps past the Catch straight to the final Return.
				Exit Try
			End If

			' The local terminal number is compared with columns 9 to 10 of each control line.
			LocalTerm = GetJalnorexIniVal("ｼｽﾃﾑ情報", "TNO")

			Dim sr0 As New System.IO.StreamReader(IniName0, System.Text.Encoding.Default)

			Do

				strLine = sr0.ReadLine()
				' Each line is read by fixed columns: characters 1 to 3 are the mode code, 9 to 10
				' the terminal number, and 12 the flag. For example, with TNO "05", a line
				' starting "COM" with "05" in columns 9 to 10 and "0" in column 12 matches and
				' reports 通信.
				srhModeCd = Mid(strLine, 1, 3)
				SrhModeTerm = Mid(strLine, 9, 2)
				SrhModeChkd = Mid(strLine, 12, 1)

				' All three must hold: one of the four mode codes, a terminal number equal to TNO,
				' and "0" in column 12.
				If (srhModeCd = "MOV" Or srhModeCd = "COM" Or srhModeCd = "ENV" Or srhModeCd = "OPT") And
					(SrhModeTerm = LocalTerm) And (SrhModeChkd = "0") Then
					'使用中（全）
					strMessage = ""
					' The mode code is mapped to the display name that is passed as an argument to
					' BRM_ERR_004.
					Select Case srhModeCd
						Case "MOV"
							strMessage = "モバイル"
						Case "COM"
							strMessage = "通信"
						Case "ENV"
							strMessage = "環境設定"
						Case "OPT"
							strMessage = "オプション"
					End Select

					If Trim(strMessage) <> "" Then
						'使用不可を代入
						sr0.Close()
						'当該処理は他機にて利用中のため
						UIUtil.ShowMessage(Me.UserContext, "BRM_ERR_004", "1", strMessage, "", "", "", "")
						' The reader is closed before the message is shown, and the early exit
						' returns False.
						RtnValue = False
						Exit Try
					End If
				End If

			Loop Until strLine Is Nothing

			' Reached only when no line matched, so launching is allowed.
			sr0.Close()
			RtnValue = True

		Catch ex As Exception
			' Any read or parse error blocks the launch as well as showing this message.
			Dim message As String = "他で使用中か、処理中にエラーが発生しました。"
			Call UIUtil.ShowErrorMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
			' ログ出力
			Call PrvObjCommon.PubSubWriteLog(ex, "")
			RtnValue = False
		End Try

		Return RtnValue
	End Function

	''' <summary>PAPWINバックアップ復旧処理時使用</summary>
	''' <param name="ArgSec">セクション名</param>
	''' <param name="ArgKey">キー名</param>
	''' <returns>抽出した情報（失敗の場合は共通）</returns>
	Public Function GetJalnorexIniVal(ByVal ArgSec As String, ByVal ArgKey As String) As String
		' Reads a folder path from the per-user registry value Path, appends the INI file name,
		' and reads the given section and key with an empty default.
		Dim RtnVal As String
		Dim filepath As String
		Dim strPath As String
		Try
			strPath = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\MimeBex\Startup", "Path")
			' A missing registry value gives an empty string, so callers build paths relative to
			' the working directory.
			If strPath Is Nothing Then
				RtnVal = ""
				Exit Try
			End If
			filepath = strPath + "\JALNOREX.INI"
			' A key absent from the INI returns the empty default rather than failing.
			RtnVal = IniFileUtil.GetIni(ArgSec, ArgKey, "", filepath)
		Catch ex As Exception
			'ログファイル出力
			PrvObjCommon.PubSubWriteLog(ex, "")
		End Try

		Return RtnVal

	End Function

	''' <summary>
	''' マイナンバー使用チェックを行う
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function IsMyNumberUsing() As Boolean

		' The exclusion gateway is created late-bound from its assembly file name and class name,
		' and IsNumberUsingUser is invoked by name.
		Dim o As Object = InstanceUtil.CreateInstance("Number.UI.ServiceGateway.dll", "CmmMyNumberExclusionLogicGW")

		Dim numberUsingUser As Dictionary(Of String, String) = _
		DirectCast(InstanceUtil.ExcuteInstanceMethod(o, "IsNumberUsingUser", Me.UserContext, Nothing), _
		Dictionary(Of String, String))

		' An empty dictionary means no one is using the number function, so the caller may
		' proceed.
		If numberUsingUser.Count > 0 Then
			Dim msg As String = ""
			Dim kvp As KeyValuePair(Of String, String)

			' Each entry becomes a "key：value" line, joined by CrLf. For example, entries A→x and
			' B→y produce "A：x", a line break, then "B：y".
			For Each kvp In numberUsingUser
				If msg <> "" Then
					msg += ControlChars.CrLf
				End If
				msg += kvp.Key & "：" & kvp.Value
			Next

			UIUtil.ShowMessage(Me.UserContext, "Cmm_NmbExclusionCheckErr", "1", "マイナンバー管理入力機能", "2", msg, "", "")
			' True makes every calling handler exit before DelHirobaData or any dialog runs.
			Return True
		End If

		Return False

	End Function

#End Region

End Class
