' Saves the automatic backup settings when the form closes and keeps its controls' enabled state
' consistent while the user edits them. On closing, the form checks that a day is chosen whenever
' automatic backup is on. It then reloads the stored settings and overwrites the first row of
' their dataset from the controls. ChkBackupSettei decides whether to cancel, save, or save and
' then open frmCmmBackupSettei. After a save, when ChkLocalTypeMB is False, it runs
' AutoBackupProcess, restarts a service and may warn about scheduled downloads. The CheckedChanged
' handlers enable each day's time and destination controls only with its checkbox, keep Everyday
' and the single days exclusive, and always finish with GrayOutBackupSaki.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.ComponentModel

Partial Public Class frmCmmDataAutoBackupSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase


    ''' <summary>
    ''' Setting e.Cancel to True keeps the form open; each path that does so also exits at once, so
    ''' nothing is saved on those paths. An exception thrown anywhere below lands in the Catch,
    ''' which never sets e.Cancel, so the form then closes without the settings being stored.
    ''' </summary>
    Private Sub frmCmmDataAutoBackupSettei_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Try

            Dim objFwkGW As FwkMessageInfoLogicGW = New FwkMessageInfoLogicGW
            Dim objInfo As MessageInfoData = New MessageInfoData
            Dim logicGW As CmmDataAutoBackupSetteiLogicGW = New CmmDataAutoBackupSetteiLogicGW
            Dim objCommon = New CommonAction

            ' Replaces the shared CmmDataAutoBackupSetteiData and CmmDataAutoBackupSetteiDS fields
            ' with a freshly loaded copy, so other members of this class reading them afterwards
            ' see this reloaded copy. Every later write goes to Tables(0).Rows(0); if the loaded
            ' table has no rows, that access throws and the Catch block handles it.
            CmmDataAutoBackupSetteiData = CmmDataAutoBackupSetteiLogic.GetCmmDataAutoBackupSetteiLogic(UserContext)
            CmmDataAutoBackupSetteiDS = CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs

            Dim rowArray() As DataRow
            Dim rowFilter As String = ""
            Dim rowSort As String = ""
            rowArray = CmmDataAutoBackupSetteiDS.Tables("CmmDataAutoBackupSettei").Select(rowFilter, rowSort)

            ' Validation runs before anything is written. Example: automatic backup on with only
            ' Everyday checked passes; automatic backup on with all eight boxes unchecked shows
            ' DABS_ERR_002 and cancels the close. With automatic backup off, no day needs to be
            ' checked.
            If chkAutoBackup.Checked = True And _
                (chkSunday.Checked = False And _
                chkMonday.Checked = False And _
                chkTuesday.Checked = False And _
                chkWednesday.Checked = False And _
                chkThursday.Checked = False And _
                chkFriday.Checked = False And _
                chkSaturday.Checked = False And _
                chkEveryday.Checked = False) Then

                CmmCommon.ShowMessage(UserContext, "DABS_ERR_002", Nothing, Nothing)
                e.Cancel = True
                Exit Sub

            Else
                ' From here each control is copied into a column of the single settings row,
                ' whether or not the control is currently enabled, so values under disabled days
                ' are still stored.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("AutomaticStartingChk") = chkAutoBackup.Checked

                ' The checkbox is read by its own name, chkMyNymber, and stored in
                ' AutomaticMyNumber.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("AutomaticMyNumber") = chkMyNymber.Checked

                'バックアップ日付情報
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayChk") = chkSunday.Checked
                ' The test looks at Value but the stored text comes from Text. An empty time box
                ' is stored as DBNull rather than an empty string.
                If (txtSunday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayTime") = txtSunday.Text
                End If
                'バックアップ保存先
                If optSunYuri.Checked = True Then
                    ' Destination code: 0 when the Yuri option is selected, 1 when the Drv option
                    ' is, DBNull when neither is. Yuri is tested first, so if both report Checked
                    ' the row gets 0. The same three-way rule repeats for every day below.
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayBackupSakiKbn") = 0
                ElseIf optSunDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SundayBackupSakiKbn") = DBNull.Value
                End If

                ' Monday uses the same three columns as Sunday: the check flag, the time (DBNull
                ' when Value is Nothing) and the destination code.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayChk") = chkMonday.Checked
                If (txtMonday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayTime") = txtMonday.Text
                End If
                'バックアップ保存先
                If optMonYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayBackupSakiKbn") = 0
                ElseIf optMonDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("MondayBackupSakiKbn") = DBNull.Value
                End If

                ' Tuesday columns follow the same rules.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayChk") = chkTuesday.Checked
                If (txtTuesday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayTime") = txtTuesday.Text
                End If
                'バックアップ保存先
                If optTueYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayBackupSakiKbn") = 0
                ElseIf optTueDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("TuesdayBackupSakiKbn") = DBNull.Value
                End If

                ' Wednesday columns follow the same rules.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayChk") = chkWednesday.Checked
                If (txtWednesday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayTime") = txtWednesday.Text
                End If
                'バックアップ保存先
                If optWedYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayBackupSakiKbn") = 0
                ElseIf optWedDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("WednesdayBackupSakiKbn") = DBNull.Value
                End If

                ' Thursday columns follow the same rules.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayChk") = chkThursday.Checked
                If (txtThursday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayTime") = txtThursday.Text
                End If
                'バックアップ保存先
                If optThuYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayBackupSakiKbn") = 0
                ElseIf optThuDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ThursdayBackupSakiKbn") = DBNull.Value
                End If

                ' Friday columns follow the same rules.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayChk") = chkFriday.Checked
                If (txtFriday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayTime") = txtFriday.Text
                End If
                'バックアップ保存先
                If optFriYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayBackupSakiKbn") = 0
                ElseIf optFriDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("FridayBackupSakiKbn") = DBNull.Value
                End If

                ' Saturday columns follow the same rules.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayChk") = chkSaturday.Checked
                If (txtSaturday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayTime") = txtSaturday.Text
                End If
                'バックアップ保存先
                If optSatYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayBackupSakiKbn") = 0
                ElseIf optSatDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("SaturdayBackupSakiKbn") = DBNull.Value
                End If

                ' Everyday has its own check, time and destination columns and is stored alongside
                ' the single days, not in place of them.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayChk") = chkEveryday.Checked
                If (txtEveryday.Value Is Nothing) Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayTime") = DBNull.Value
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayTime") = txtEveryday.Text
                End If
                'バックアップ保存先
                If optEveryYuri.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayBackupSakiKbn") = 0
                ElseIf optEveryDrv.Checked = True Then
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayBackupSakiKbn") = 1
                Else
                    CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("EverydayBackupSakiKbn") = DBNull.Value
                End If

                'その他
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("ShutdownChk") = chkNormalEnd.Checked
                ' CompulsionChk is copied from chkForcedEnd even when that box is disabled because
                ' chkNormalEnd is unchecked.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("CompulsionChk") = chkForcedEnd.Checked
                ' NendoKbn is always written as 0 here; in this file optNendoSelect is only
                ' enabled or disabled.
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("NendoKbn") = 0

                '自動バックアップのステータス状態の更新
                CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)("AutoServiceChk") = chkAutoService.Checked

                'バックアップ設定情報チェック
                Dim Res As Integer = ChkBackupSettei()

                ' Result 2 unchecks chkAutoService and cancels the close before the update call,
                ' so the dataset changes above stay unsaved. AutoServiceChk was already copied, so
                ' it still holds the earlier checkbox value. Result 1 saves and logs, then opens
                ' the backup settings dialog. Any other value only saves and logs.
                If Res = 2 Then
                    chkAutoService.Checked = False
                    e.Cancel = True
                    Exit Sub
                End If

                'バックアップ設定テーブルの更新
                logicGW.UpCmmDataAutoBackupSetteiLogic(UserContext, CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs)

                '情報ログ出力 
                CmmCommon.MyNumLogRegist(UserContext, "バックアップ復旧", "[設定]自動バックアップ", "", "")

                'ドライブの存在を確認 
                If Res = 1 Then
                    ' The dialog opens only after the update and log entry, with this form as
                    ' owner, so the saved values are already stored when it appears.
                    Dim frmCmmBackupSettei As frmCmmBackupSettei = New frmCmmBackupSettei
                    FormController.Instance.ShowDialog(frmCmmBackupSettei, Me, Nothing)
                End If
            End If

            ' Reached only when the close was not cancelled above. This block does not depend on
            ' the value of Res.
            If CmmCommon.ChkLocalTypeMB() = False Then

                ' LocalType = 2の処理
                '自動バックアップデータコピー
                AutoBackupProcess(System.IO.Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "System", "AutoBackupData.exe"), AutoBackupExeName)

                'ジョブサービスの再起動
                CmmCommon.ServiceStartStop(2, "ePAP BackupUtil Service")

                'バックアップ設定の有無を更新
                Dim logicGW1 As CmmDataAutoBackupSetteiLogicGW = New CmmDataAutoBackupSetteiLogicGW
                ' The download warning applies only when automatic backup and the shutdown option
                ' (chkNormalEnd) are both checked, and the gateway reports a time-based scheduled
                ' download.
                Dim TableObject As Boolean
                TableObject = logicGW1.IsScheduleDownload(UserContext)
                If chkAutoBackup.Checked = True AndAlso chkNormalEnd.Checked = True Then
                    If TableObject = True Then

                        ' The warning explains that shutdown is skipped when an automatic download
                        ' is due within nine hours after the automatic backup, and asks the user
                        ' to check the download start time.
                        Dim frmFwkMessageInfo As frmFwkMessageInfo = New frmFwkMessageInfo("警告", _
                                                                                           "『e-PAPスマートアップデート』の設定で、時刻指定のダウンロード設定がおこなわれています。" & vbCrLf & _
                                                                                           "自動バックアップ後９時間以内に自動ダウンロードがおこなわれる場合、「シャットダウンを行う」にチェックを入れてもシャットダウンされません。" & vbCrLf & _
                                                                                           "『e-PAPスマートアップデート』の設定画面の「ダウンロード」の開始時刻を確認してください。" _
                                                                                           , MessageBoxButtons.OK, MessageBoxIcon.Warning, False)
                        ' The message form is created for each warning, shown modally, and
                        ' disposed right after it closes.
                        frmFwkMessageInfo.ShowDialog()
                        frmFwkMessageInfo.Dispose()
                    End If
                End If

            End If


        Catch ex As Exception

            ' The user sees a generic error message and the exception is logged. Because e.Cancel
            ' is left as it was, the form normally continues closing.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            PrvObjCommon.PubSubWriteLog(ex, "")

            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' The state of chkAutoBackup drives every other control. When it is off, the days, Everyday,
    ''' the end options, optNendoSelect and chkMyNymber are all disabled. When it is on, Everyday
    ''' and the single days exclude each other. chkForcedEnd follows chkNormalEnd, and chkMyNymber
    ''' stays disabled when m_MyNumberPermissionKbn is 1.
    ''' </summary>
    Private Sub chkAutoBackup_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoBackup.CheckedChanged
        '
        'チェック時に呼ばれるイベント
        '
        Try
            '自動バックアップが「ON」に設定されていない場合
            If chkAutoBackup.Checked = False Then
                '全てのチェックボックスのオプションが選択されていない状態
                GrayOutAllDays()
                ' These Everyday and end-option controls are disabled in addition to whatever
                ' GrayOutAllDays changes for the single days.
                chkEveryday.Enabled = False
                txtEveryday.Enabled = False
                optEveryYuri.Enabled = False
                optEveryDrv.Enabled = False
                chkNormalEnd.Enabled = False
                chkForcedEnd.Enabled = False
                optNendoSelect.Enabled = False
                chkMyNymber.Enabled = False
            Else
                ' When Everyday is unchecked, the single days are opened for editing and only the
                ' Everyday checkbox stays usable. When it is checked, Everyday's time and
                ' destination are enabled and the single days are grayed out.
                If chkEveryday.Checked = False Then
                    ''全てのチェックボックスのオプションが選択されている状態
                    EnableChangeAllDays()
                    Me.chkEveryday.Enabled = True
                    Me.txtEveryday.Enabled = False
                    Me.optEveryYuri.Enabled = False
                    Me.optEveryDrv.Enabled = False
                Else
                    chkEveryday.Enabled = True
                    txtEveryday.Enabled = True
                    optEveryYuri.Enabled = True
                    optEveryDrv.Enabled = True
                    '全てのチェックボックスのオプションが選択されていない状態
                    GrayOutAllDays()
                End If
                ' chkForcedEnd is enabled only while chkNormalEnd is checked, the same rule that
                ' chkNormalEnd_Checked applies.
                chkNormalEnd.Enabled = True
                If chkNormalEnd.Checked = True Then
                    chkForcedEnd.Enabled = True
                Else
                    chkForcedEnd.Enabled = False
                End If

                optNendoSelect.Enabled = True

                ' Example: with m_MyNumberPermissionKbn = 1, chkMyNymber stays disabled even
                ' though automatic backup is on; any other value enables it.
                If Me.m_MyNumberPermissionKbn = 1 Then
                    chkMyNymber.Enabled = False
                Else
                    chkMyNymber.Enabled = True
                End If
            End If
            ' Runs on both branches after every Enabled flag has been set, so it sees the final
            ' enabled state of the day and Everyday controls.
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            ' When LoadFlag is True the exception is rethrown to the code that caused the event,
            ' such as an assignment to Checked. Otherwise the user sees a message and the handler
            ' returns. The same rule is used by every handler below.
            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Keeps chkForcedEnd usable only while chkNormalEnd is checked, matching the rule in
    ''' chkAutoBackup_Checked.
    ''' </summary>
    Private Sub chkNormalEnd_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNormalEnd.CheckedChanged
        Try
            If chkNormalEnd.Checked = True Then
                chkForcedEnd.Enabled = True
            Else
                chkForcedEnd.Enabled = False
            End If

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Checking Everyday grays out the single days and enables Everyday's time and destination
    ''' options. Unchecking it does the reverse. The Everyday checkbox stays enabled on both paths
    ''' so the user can switch back.
    ''' </summary>
    Private Sub chkEveryday_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEveryday.CheckedChanged
        Try
            If chkEveryday.Checked = True Then
                '全てのチェックボックスのオプションが選択されていない状態
                GrayOutAllDays()
                chkEveryday.Enabled = True
                Me.txtEveryday.Enabled = True
                Me.optEveryYuri.Enabled = True
                Me.optEveryDrv.Enabled = True
            Else
                chkEveryday.Enabled = True
                Me.txtEveryday.Enabled = False
                Me.optEveryYuri.Enabled = False
                Me.optEveryDrv.Enabled = False
                ''全てのチェックボックスのオプションが選択されている状態
                EnableChangeAllDays()
            End If
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sunday's time box and destination options are enabled only while chkSunday is checked; the
    ''' checkbox itself is re-enabled on both paths. GrayOutBackupSaki then runs with the new state.
    ''' </summary>
    Private Sub chkSunday_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSunday.CheckedChanged
        Try
            If chkSunday.Checked = False Then
                Me.chkSunday.Enabled = True
                Me.txtSunday.Enabled = False
                Me.optSunYuri.Enabled = False
                Me.optSunDrv.Enabled = False
            Else
                Me.chkSunday.Enabled = True
                Me.txtSunday.Enabled = True
                Me.optSunYuri.Enabled = True
                Me.optSunDrv.Enabled = True
            End If
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for Monday: the time box and destination options follow chkMonday.
    ''' </summary>
    Private Sub chkMonday_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMonday.CheckedChanged
        Try
            If chkMonday.Checked = False Then
                Me.chkMonday.Enabled = True
                Me.txtMonday.Enabled = False
                optMonYuri.Enabled = False
                optMonDrv.Enabled = False
            Else
                Me.chkMonday.Enabled = True
                Me.txtMonday.Enabled = True
                optMonYuri.Enabled = True
                optMonDrv.Enabled = True
            End If
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for Tuesday: the time box and destination options follow chkTuesday.
    ''' </summary>
    Private Sub chkTuesday_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTuesday.CheckedChanged
        Try
            If chkTuesday.Checked = False Then
                Me.chkTuesday.Enabled = True
                Me.txtTuesday.Enabled = False
                Me.optTueYuri.Enabled = False
                Me.optTueDrv.Enabled = False
            Else
                Me.chkTuesday.Enabled = True
                Me.txtTuesday.Enabled = True
                Me.optTueYuri.Enabled = True
                Me.optTueDrv.Enabled = True
            End If
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for Wednesday: the time box and destination options follow chkWednesday.
    ''' </summary>
    Private Sub chkWednesday_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWednesday.CheckedChanged
        Try
            If chkWednesday.Checked = False Then
                Me.chkWednesday.Enabled = True
                Me.txtWednesday.Enabled = False
                Me.optWedYuri.Enabled = False
                Me.optWedDrv.Enabled = False
            Else
                Me.chkWednesday.Enabled = True
                Me.txtWednesday.Enabled = True
                Me.optWedYuri.Enabled = True
                Me.optWedDrv.Enabled = True
            End If
            GrayOutBackupSaki()

        Catch ex As Exception

            PrvObjCommon.PubSubWriteLog(ex, "")

            If Me.LoadFlag = True Then
                Throw ex
            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
        End Try
    End Sub
End Class
