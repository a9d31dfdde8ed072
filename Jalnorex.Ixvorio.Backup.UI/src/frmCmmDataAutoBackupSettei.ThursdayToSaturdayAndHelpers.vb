' Keeps the backup schedule form's controls consistent: a day's text box and its Yuri/Drv options
' follow that day's check box, and the destination options and chkAutoService follow the
' destination flags in the settings row. Every change to a day or option goes through
' GrayOutBackupSaki, which reads row 0 of the settings dataset and calls ChkBackupSaki to classify
' the enabled, checked options. ChkBackupSaki loops over OptYuriCtrl and OptDrvCtrl, so SetArray
' must fill them before any handler or check runs. ChkBackupSettei reuses that result to pick a
' confirmation message. AutoBackupProcess kills the process named by the service and restarts the
' executable.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.ServiceProcess
Imports System.Management
Imports Infragistics.Win.UltraWinEditors
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class frmCmmDataAutoBackupSettei
    Inherits Framework.UI.FormBase
    '-------------------------------------------------------------------------------------
    '   (1) 定数宣言
    '-------------------------------------------------------------------------------------
    '   (2) 変数宣言
    '-------------------------------------------------------------------------------------
    ' 使用するクラスの定義

    '-------------------------------------------------------------------------------------
    '   (3) クラスモジュール変数宣言
    '-------------------------------------------------------------------------------------

    ' コントロール配列用変数

    '-------------------------------------------------------------------------------------
    '   (4) イベントプロシージャ
    '-------------------------------------------------------------------------------------
    Private Sub chkThursday_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkThursday.CheckedChanged
        ' The day check box stays enabled in both branches so the user can always switch the day
        ' back on; only the text box and the two destination options follow its state.
        Try
            ' 木曜日左側ＣｈｋＢｏｘがＯＦＦならば、木曜日の右側以降をグレーにする
            If chkThursday.Checked = False Then
                chkThursday.Enabled = True
                txtThursday.Enabled = False
                optThuYuri.Enabled = False
                optThuDrv.Enabled = False
            Else
                chkThursday.Enabled = True
                txtThursday.Enabled = True
                optThuYuri.Enabled = True
                optThuDrv.Enabled = True
            End If
            ' This runs after the enable change because ChkBackupSaki counts only enabled, checked
            ' options. If Thursday's Yuri option was the only such one, unchecking Thursday
            ' disables it, the result drops from 1 to 0, and chkAutoService is then disabled and
            ' unchecked.
            GrayOutBackupSaki()
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            ' While LoadFlag is True the error goes back to the loading code instead of a message
            ' box; otherwise it is logged, shown and swallowed so the form stays open.
            If LoadFlag = True Then Throw ex
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as the Thursday handler, applied to the Friday row, followed by the same
    ''' recalculation of the destination controls.
    ''' </summary>
    Private Sub chkFriday_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFriday.CheckedChanged
        Try
            ' 金曜日左側ＣｈｋＢｏｘがＯＦＦならば、金曜日の右側以降をグレーにする
            If chkFriday.Checked = False Then
                chkFriday.Enabled = True
                txtFriday.Enabled = False
                optFriYuri.Enabled = False
                optFriDrv.Enabled = False
            Else
                chkFriday.Enabled = True
                txtFriday.Enabled = True
                optFriYuri.Enabled = True
                optFriDrv.Enabled = True
            End If
            GrayOutBackupSaki()
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            If LoadFlag = True Then Throw ex
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule for the Saturday row, followed by the same recalculation of the destination
    ''' controls.
    ''' </summary>
    Private Sub chkSaturday_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaturday.CheckedChanged
        Try
            ' 土曜日左側ＣｈｋＢｏｘがＯＦＦならば、土曜日の右側以降をグレーにする
            If chkSaturday.Checked = False Then
                chkSaturday.Enabled = True
                txtSaturday.Enabled = False
                optSatYuri.Enabled = False
                optSatDrv.Enabled = False
            Else
                chkSaturday.Enabled = True
                txtSaturday.Enabled = True
                optSatYuri.Enabled = True
                optSatDrv.Enabled = True
            End If
            GrayOutBackupSaki()
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            If LoadFlag = True Then Throw ex
            Framework.UI.UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
    Private Sub optYuriDrv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles optMonYuri.CheckedChanged, optMonDrv.CheckedChanged, optTueYuri.CheckedChanged, _
     optTueDrv.CheckedChanged, optWedYuri.CheckedChanged, optWedDrv.CheckedChanged, _
     optThuYuri.CheckedChanged, optThuDrv.CheckedChanged, optFriYuri.CheckedChanged, _
     optFriDrv.CheckedChanged, optSatYuri.CheckedChanged, optSatDrv.CheckedChanged, _
     optEveryYuri.CheckedChanged, optEveryDrv.CheckedChanged, optSunYuri.CheckedChanged, _
     optSunDrv.CheckedChanged
        ' One handler serves all sixteen destination options, Everyday included. GrayOutBackupSaki
        ' itself sets Checked on these options, which raises this handler again for each option it
        ' changes, so outside loading the evaluation can run in nested calls.
        Try
            If LoadFlag = True Then Return
            ' バックアップ先の設定変更時に呼び出し
            GrayOutBackupSaki()
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            If LoadFlag = True Then Throw ex
            Framework.UI.UIUtil.ShowErrorMessage("バックアップ先の設定中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    '   (5)クラスプロシージャ（Public）
    '-------------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------------
    '   (6)クラスプロシージャ（Private）
    '-------------------------------------------------------------------------------------
    ''' <summary>
    ''' 自動バックアップ起動処理
    ''' </summary>
    ''' <param name="ArgExePath">App Path</param>
    ''' <param name="ArgSVName">Service Name</param>
    ''' <remarks></remarks>
    Private Sub AutoBackupProcess(ByVal ArgExePath As String, ByVal ArgSVName As String)

        ' The kill runs before the start check, so unchecking chkAutoBackup still stops a running
        ' instance and starts nothing. Disposing the returned Process only releases the object's
        ' handle; the started program keeps running, and a Nothing result is accepted by Using.
        ' Errors are logged and rethrown to the caller.
        Try
            ' 重複プロセス強制終了
            PrvObjCommon.KillProcess(ArgSVName)
            If chkAutoBackup.Checked = True Then
                ' 自動バックアッププロセス起動
                Using StartedProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(ArgExePath)
                End Using
            End If
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' バックアップ先の設定を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GrayOutBackupSaki()
        Dim DataRowArrayList As DataRow
        Dim RetAuto As Integer

        ' Requires the settings dataset to be loaded with at least one row in its first table; all
        ' destination flags and the stored AutoServiceChk come from that single row.
        DataRowArrayList = CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)
        ' With both the Hiroba and the Yuri flag off, no Yuri option may be chosen: every Yuri
        ' option is disabled, every Drv option is checked, and chkAutoService is forced off and
        ' locked.
        If NullReplace.NBool(DataRowArrayList("BackupSakiHirobaChk")) = False AndAlso _
         NullReplace.NBool(DataRowArrayList("BackupSakiYuriChk")) = False Then
            optSunYuri.Enabled = False
            optMonYuri.Enabled = False
            optTueYuri.Enabled = False
            optWedYuri.Enabled = False
            optThuYuri.Enabled = False
            optFriYuri.Enabled = False
            optSatYuri.Enabled = False
            optEveryYuri.Enabled = False
            ' ネットドライブへバックアップのチェックがなければ、
            ' 全てのフォルダ選択ラジオボタンにチェックを入れる
            optSunDrv.Checked = True
            optMonDrv.Checked = True
            optTueDrv.Checked = True
            optWedDrv.Checked = True
            optThuDrv.Checked = True
            optFriDrv.Checked = True
            optSatDrv.Checked = True
            optEveryDrv.Checked = True
            chkAutoService.Checked = False
            chkAutoService.Enabled = False
        End If

        ' With the drive flag off, Drv options are disabled and Yuri options checked. If all three
        ' flags are off, both blocks run; this one runs last, so every option ends disabled with
        ' Yuri checked, and ChkBackupSaki then returns 0.
        If NullReplace.NBool(DataRowArrayList("BackupSakiDriveChk")) = False Then
            optSunDrv.Enabled = False
            optMonDrv.Enabled = False
            optTueDrv.Enabled = False
            optWedDrv.Enabled = False
            optThuDrv.Enabled = False
            optFriDrv.Enabled = False
            optSatDrv.Enabled = False
            optEveryDrv.Enabled = False
            ' フォルダにチェックがなければ、
            ' 全てのネットドライブ選択ラジオボタンにチェックを入れる
            optSunYuri.Checked = True
            optMonYuri.Checked = True
            optTueYuri.Checked = True
            optWedYuri.Checked = True
            optThuYuri.Checked = True
            optFriYuri.Checked = True
            optSatYuri.Checked = True
            optEveryYuri.Checked = True
        End If

        ' Example: Hiroba and Yuri flags off and the drive flag on leave only Drv options enabled
        ' and checked, so with chkAutoBackup on the result is 2 and the Else branch disables and
        ' clears chkAutoService.
        RetAuto = ChkBackupSaki()
        If RetAuto = 1 OrElse RetAuto = 3 Then
            ' 自動バックアップがネットドライブまたは両方のとき、
            ' 自動バックアップ起動操作設定を表示
            If chkAutoService.Enabled = False Then
                chkAutoService.Enabled = True
                chkAutoService.Checked = NullReplace.NBool(DataRowArrayList("AutoServiceChk"))
            End If
        Else
            ' 自動バックアップがフォルダのとき、
            ' 自動バックアップ起動操作設定を非表示
            chkAutoService.Enabled = False
            chkAutoService.Checked = False
        End If

        DataRowArrayList = Nothing

    End Sub

    ''' <summary>
    ''' 全曜日のコントロールをグレーにする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GrayOutAllDays()
        ' 日曜日
        chkSunday.Enabled = False
        ' Unlike the per-day handlers, this also disables each day's own check box, so the whole
        ' Sunday–Saturday schedule is locked. The Everyday options and chkAutoService are left as
        ' they are.
        txtSunday.Enabled = False
        optSunYuri.Enabled = False
        optSunDrv.Enabled = False
        ' 月曜日
        chkMonday.Enabled = False
        txtMonday.Enabled = False
        optMonYuri.Enabled = False
        optMonDrv.Enabled = False
        ' 火曜日
        chkTuesday.Enabled = False
        txtTuesday.Enabled = False
        optTueYuri.Enabled = False
        optTueDrv.Enabled = False
        ' 水曜日
        chkWednesday.Enabled = False
        txtWednesday.Enabled = False
        optWedYuri.Enabled = False
        optWedDrv.Enabled = False
        ' 木曜日
        chkThursday.Enabled = False
        txtThursday.Enabled = False
        optThuYuri.Enabled = False
        optThuDrv.Enabled = False
        ' 金曜日
        chkFriday.Enabled = False
        txtFriday.Enabled = False
        optFriYuri.Enabled = False
        optFriDrv.Enabled = False
        ' 土曜日
        chkSaturday.Enabled = False
        txtSaturday.Enabled = False
        optSatYuri.Enabled = False
        optSatDrv.Enabled = False
    End Sub

    ''' <summary>
    ''' 全曜日のコントロールの使用可能を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableChangeAllDays()
        ' 日曜日左側ＣｈｋＢｏｘがＯＦＦならば、日曜日の右側以降をグレーにする
        If chkSunday.Checked = True Then
            ' Applies the per-day handler rule to all seven days at once and re-enables each day
            ' check box, undoing GrayOutAllDays. It does not call GrayOutBackupSaki, so a caller
            ' that needs the destination controls recalculated must call that separately.
            chkSunday.Enabled = True
            txtSunday.Enabled = True
            optSunYuri.Enabled = True
            optSunDrv.Enabled = True
        Else
            chkSunday.Enabled = True
            txtSunday.Enabled = False
            optSunYuri.Enabled = False
            optSunDrv.Enabled = False
        End If
        ' 月曜日左側ＣｈｋＢｏｘがＯＦＦならば、月曜日の右側以降をグレーにする
        If chkMonday.Checked = True Then
            chkMonday.Enabled = True
            txtMonday.Enabled = True
            optMonYuri.Enabled = True
            optMonDrv.Enabled = True
        Else
            chkMonday.Enabled = True
            txtMonday.Enabled = False
            optMonYuri.Enabled = False
            optMonDrv.Enabled = False
        End If
        ' 火曜日左側ＣｈｋＢｏｘがＯＦＦならば、火曜日の右側以降をグレーにする
        If chkTuesday.Checked = True Then
            chkTuesday.Enabled = True
            txtTuesday.Enabled = True
            optTueYuri.Enabled = True
            optTueDrv.Enabled = True
        Else
            chkTuesday.Enabled = True
            txtTuesday.Enabled = False
            optTueYuri.Enabled = False
            optTueDrv.Enabled = False
        End If
        ' 水曜日左側ＣｈｋＢｏｘがＯＦＦならば、水曜日の右側以降をグレーにする
        If chkWednesday.Checked = True Then
            chkWednesday.Enabled = True
            txtWednesday.Enabled = True
            optWedYuri.Enabled = True
            optWedDrv.Enabled = True
        Else
            chkWednesday.Enabled = True
            txtWednesday.Enabled = False
            optWedYuri.Enabled = False
            optWedDrv.Enabled = False
        End If
        ' 木曜日左側ＣｈｋＢｏｘがＯＦＦならば、木曜日の右側以降をグレーにする
        If chkThursday.Checked = True Then
            chkThursday.Enabled = True
            txtThursday.Enabled = True
            optThuYuri.Enabled = True
            optThuDrv.Enabled = True
        Else
            chkThursday.Enabled = True
            txtThursday.Enabled = False
            optThuYuri.Enabled = False
            optThuDrv.Enabled = False
        End If
        ' 金曜日左側ＣｈｋＢｏｘがＯＦＦならば、金曜日の右側以降をグレーにする
        If chkFriday.Checked = True Then
            chkFriday.Enabled = True
            txtFriday.Enabled = True
            optFriYuri.Enabled = True
            optFriDrv.Enabled = True
        Else
            chkFriday.Enabled = True
            txtFriday.Enabled = False
            optFriYuri.Enabled = False
            optFriDrv.Enabled = False
        End If
        ' 土曜日左側ＣｈｋＢｏｘがＯＦＦならば、土曜日の右側以降をグレーにする
        If chkSaturday.Checked = True Then
            chkSaturday.Enabled = True
            txtSaturday.Enabled = True
            optSatYuri.Enabled = True
            optSatDrv.Enabled = True
        Else
            chkSaturday.Enabled = True
            txtSaturday.Enabled = False
            optSatYuri.Enabled = False
            optSatDrv.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' コントロールを設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetArray()
        ' An upper bound of 7 gives eight slots. Index 0–6 runs Sunday to Saturday and 7 is
        ' Everyday, and the three arrays share that index so entry i in each refers to the same
        ' day. Until this runs the arrays are empty, and the loops in ChkBackupSaki cannot work.
        ReDim Preserve DayField(7)
        ReDim Preserve OptYuriCtrl(7)
        ReDim Preserve OptDrvCtrl(7)
        DayField(0) = "Sunday"
        DayField(1) = "Monday"
        DayField(2) = "Tuesday"
        DayField(3) = "Wednesday"
        DayField(4) = "Thursday"
        DayField(5) = "Friday"
        DayField(6) = "Saturday"
        DayField(7) = "Everyday"
        OptYuriCtrl(0) = optSunYuri
        OptYuriCtrl(1) = optMonYuri
        OptYuriCtrl(2) = optTueYuri
        OptYuriCtrl(3) = optWedYuri
        OptYuriCtrl(4) = optThuYuri
        OptYuriCtrl(5) = optFriYuri
        OptYuriCtrl(6) = optSatYuri
        OptYuriCtrl(7) = optEveryYuri
        OptDrvCtrl(0) = optSunDrv
        OptDrvCtrl(1) = optMonDrv
        OptDrvCtrl(2) = optTueDrv
        OptDrvCtrl(3) = optWedDrv
        OptDrvCtrl(4) = optThuDrv
        OptDrvCtrl(5) = optFriDrv
        OptDrvCtrl(6) = optSatDrv
        OptDrvCtrl(7) = optEveryDrv
    End Sub
    '-------------------------------------------------------------------------------------
    'クラス名      ：ChkBackupSaki
    '機能          ：バックアップ先設定　チェック関数
    '返り値        ：Integer  0:なし 1:ネットドライブ 2:フォルダ 3:両方
    '機能説明      ：
    '備考          ：
    '-------------------------------------------------------------------------------------
    Private Function ChkBackupSaki() As Integer
        Dim CmmlCmn As New CommonAction
        Dim WkRadioBtn As Framework.UI.JalnorexRadioButton
        Dim RadioBtn As Framework.UI.JalnorexRadioButton
        Dim RetValue As Integer = 0
        Try

            ' With chkAutoBackup unchecked the result is always 0, whatever the options show.
            If chkAutoBackup.Checked = True Then
                ' An option counts only if it is enabled and checked; a checked but disabled
                ' option, for example on an unchecked day, is ignored. The first match sets 1 and
                ' ends the scan.
                For Each RadioBtn In OptYuriCtrl
                    If RadioBtn.Enabled = True AndAlso RadioBtn.Checked = True Then
                        RetValue = 1
                        Exit For
                    End If
                Next
                ' A Drv match turns 0 into 2 and 1 into 3. Example: Monday Yuri and Tuesday Drv,
                ' both enabled and checked, give 1 and then 3. With no Drv match the Yuri result
                ' stands.
                For Each WkRadioBtn In OptDrvCtrl
                    If WkRadioBtn.Enabled = True AndAlso WkRadioBtn.Checked = True Then
                        Select Case RetValue
                            Case 0
                                RetValue = 2
                            Case 1
                                RetValue = 3
                        End Select
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            ' Assigning the result in Finally covers the normal path; when an exception is
            ' rethrown the caller gets the exception and no value.
            ChkBackupSaki = RetValue
        End Try

    End Function
    '-------------------------------------------------------------------------------------
    'クラス名      ：ChkBackupSettei
    '機能          ：バックアップ設定　チェック関数
    '返り値        ：Integer  0:なし 1:はい 2:いいえ
    '機能説明      ：
    '備考          ：
    '-------------------------------------------------------------------------------------
    Private Function ChkBackupSettei() As Integer
        Dim FwkFolderSettingLogic As New FwkFolderSettingLogicGW
        Dim DataRowArrayList As DataRow
        DataRowArrayList = CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows(0)
        Dim dirPath As String = ""
        Dim Msgret As DialogResult
        Dim RetValue As Integer = 0             '0:なし 1:はい 2:いいえ
        Dim RetAuto As Integer = 0
        Try
            ' A confirmation is considered only when some enabled, checked Yuri option exists
            ' (result 1 or 3); otherwise dirPath stays empty and 0 is returned.
            RetAuto = ChkBackupSaki()
            If RetAuto = 1 OrElse RetAuto = 3 Then
                ' Kind 0 always selects the ID/password confirmation. Kind 1 selects a message
                ' only when chkAutoService is checked and a chosen location lies on a remote
                ' drive. Any other value selects nothing.
                Select Case NullReplace.NInt(DataRowArrayList("HirobaIDPasswordKbn"))
                    Case 0
                        dirPath = "BAK_Confirm_AutoIDPwd"
                        ' 自動バックアップのチェックあるならば
                    Case 1
                        If chkAutoService.Checked Then
                            ' AndAlso means the export folder path is fetched and its drive type
                            ' checked only when the library flag is on. The office folder is
                            ' tested only if this first test fails.
                            If NullReplace.NBool(DataRowArrayList("KomonsakiLibChk")) AndAlso _
                             CmmCommon.MatchingDrvType(FwkFolderSettingLogic.GetFolderPath(UserContext, "ExportFolderPath"), CmmCommon.DRIVETYPE.DRIVE_REMOTE) Then

                                ' Despite its name, dirPath holds the value passed to
                                ' CmmCommon.MsgShow, not a folder path.
                                dirPath = "BAK_Confirm_NetDrv,1:顧問先ライブラリ"

                            ElseIf NullReplace.NBool(DataRowArrayList("JimushoFolderChk")) AndAlso _
                             CmmCommon.MatchingDrvType(NullReplace.NStr(DataRowArrayList("JimushoFolder")), CmmCommon.DRIVETYPE.DRIVE_REMOTE) Then
                                ' フォルダのタイプがドキュメントフォルダ　＝ドキュメントフォルダ
                                ' 事務所共有フォルダ　＝事務所共有フォルダのとき。
                                If RegUtil.GetSettingString("LocalType", "SystemInfo").Equals("2") = True Then

                                    ' The registry value LocalType under SystemInfo only chooses
                                    ' which label goes into the message; both branches select the
                                    ' same network-drive confirmation.
                                    dirPath = "BAK_Confirm_NetDrv,1:ドキュメントフォルダ"

                                Else

                                    dirPath = "BAK_Confirm_NetDrv,1:事務所共有フォルダ"

                                End If

                            End If
                        End If
                End Select
            End If

            ' Trim means an all-blank key also counts as no message, so 0 is returned without
            ' showing a dialog.
            If dirPath.Trim.Length > 0 Then
                Msgret = CmmCommon.MsgShow(UserContext, dirPath)
                ' Only OK maps to 1; every other dialog result, such as Cancel or closing the
                ' dialog, maps to 2.
                If Msgret = Windows.Forms.DialogResult.OK Then
                    RetValue = 1
                Else
                    RetValue = 2
                End If
            End If
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            ' The result is assigned in Finally, as in ChkBackupSaki, and the folder-setting
            ' gateway reference is released on every path.
            ChkBackupSettei = RetValue
            FwkFolderSettingLogic = Nothing
        End Try

    End Function

End Class
