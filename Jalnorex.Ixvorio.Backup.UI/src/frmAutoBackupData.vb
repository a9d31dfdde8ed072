' Runs scheduled automatic backups from a hidden resident form. On load it reads the single backup
' settings row, then either runs one backup at once on the Windows-service path and closes, or
' arms a timer for the next scheduled slot. Each timer tick picks the destination column for that
' slot, waits while another run holds the ExecutionChk flag, sets and later clears that flag
' around the backup dialog, reports the result and re-arms the timer. After a successful run the
' machine may be powered off, unless a registry download flag is set or a scheduled download falls
' within nine hours of the backup time. GetBackupInterval and IsSetCheckDate share CheckDate,
' which the tick handler later reads to pick that slot's destination, and setting EndFlg to 1
' makes the Idle handler close the form.
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library.Logics
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.Threading

<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.4")> _
Public Class frmAutoBackupData
    Inherits FormBase

#Region "定数"

    ''' <summary>
    ''' Win32 token access rights, privilege name and ExitWindowsEx flags used by DoShutdown, which
    ''' writes the EWX combinations as the literal values 8 and 12.
    ''' </summary>
    Private Const TOKEN_QUERY As Short = 8
    Private Const TOKEN_ADJUST_PRIVILEGES As Short = 32
    Private Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"
    Private Const SE_PRIVILEGE_ENABLED As Short = 2
    Private Const EWX_SHUTDOWN As Short = 1
    Private Const EWX_FORCE As Short = 4
    Private Const EWX_POWEROFF As Short = 8

    ''' <summary>
    ''' Polling period used by ExecutionCheck while another run still has ExecutionChk set.
    ''' </summary>
    Private Const ExecutionCheckInterval As Integer = 300000 '5分

#End Region

#Region "変数"

    ''' <summary>
    ''' Every access reads row 0 of table 0, so an empty settings table raises an exception. Load
    ''' and every pass of ExecutionCheck replace this object with a fresh load, so flags written
    ''' afterwards go onto the latest copy.
    ''' </summary>
    Private BackupInfoData As New CmmBackupInfoData
    ''' <summary>
    ''' Next scheduled backup time, left here by GetBackupInterval; the tick handler reads its
    ''' weekday to choose that slot's destination column.
    ''' </summary>
    Private CheckDate As Date
    ''' <summary>
    ''' Set to 1 when the form must end; Application_Idle then calls CloseMe.
    ''' </summary>
    Private EndFlg As Integer
    Dim PrvObjCommon As New CmmCommon

#End Region

#Region "シャットダウン処理状態判定用"

    ''' <summary>
    ''' Locally unique privilege identifier in two 32-bit halves, filled by LookupPrivilegeValue.
    ''' </summary>
    Private Structure LUID
        Public UsedPart As Integer
        Public IgnoredForNowHigh32BitPart As Integer
    End Structure

    ''' <summary>
    ''' Holds one privilege entry, which is enough because DoShutdown sets PrivilegeCount to 1.
    ''' </summary>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public TheLuid As LUID
        Public Attributes As Integer
    End Structure

    ''' <summary>
    ''' Win32 entry points for enabling the shutdown privilege on this process's token and powering
    ''' off; handles are marshalled as 32-bit Integer values.
    ''' </summary>
    Private Declare Function OpenProcessToken Lib "advapi32" (ByVal ProcessHandle As Integer, ByVal DesiredAccess As Integer, ByRef TokenHandle As Integer) As Integer
    Private Declare Function LookupPrivilegeValue Lib "advapi32" Alias "LookupPrivilegeValueA" (ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As LUID) As Integer
    Private Declare Function GetCurrentProcess Lib "kernel32" () As Integer
    Private Declare Function AdjustTokenPrivileges Lib "advapi32" (ByVal TokenHandle As Integer, ByVal DisableAllPrivileges As Integer, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Integer, ByRef PreviousState As TOKEN_PRIVILEGES, ByRef ReturnLength As Integer) As Integer
    Private Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Integer, ByVal dwReserved As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer


#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Subscribing to Application.Idle lets a close requested through EndFlg during Load take
        ' effect once the message loop goes idle.
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '○Idle用のイベントハンドラの追加()
        AddHandler Application.Idle, AddressOf Application_Idle

        '最初にメニュー上でにチラつくので、隠す
        MyBase.Visible = False

    End Sub
#End Region

#Region "イベント"

#Region "○Idle処理(Application_Idle)"
    ''' <summary>
    ''' Idle fires whenever the message queue empties, so EndFlg = 1 set in Load (no automatic
    ''' start, or an error) closes the form soon after Load returns.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '例外発生時にe-PAP自動バックアップの常駐プログラムウインドウと
        '検証中メッセージが残ってしまうので強制終了させます。
        If EndFlg = 1 Then
            CloseMe()
        End If
    End Sub
#End Region

#Region "○自動バックアップの常駐プログラムの終了処理"
    ''' <summary>
    ''' Hides the tray icon so it is not left in the notification area after the form closes.
    ''' </summary>
    Private Sub frmAutoBackupData_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        icnAutoBackupData.Visible = False
    End Sub
#End Region

#Region "○自動バックアップの常駐プログラムの処理実行中"
    ''' <summary>
    ''' Runs one scheduled slot. CheckDate still holds the slot time from the previous
    ''' GetBackupInterval, so its weekday picks the column; for example a Monday slot with
    ''' EverydayChk off reads MondayBackupSakiKbn.
    ''' </summary>
    Private Sub tmrAutoBackupData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAutoBackupData.Tick
        'フォーム生成
        Dim BackupBakSaki As String
        Dim SakiMsg As String
        Dim frmDataListProgress As New frmCmmDataListProgress
        Dim frmDataListSituation As New frmCmmDataListSituation
        ' Stays Nothing until created, so the outer Finally disposes it only when it exists.
        Dim DataBackupRestoreDelete As frmCmmDataBaseBackupRestoreDelete = Nothing
        Dim DataBackupDataHolder As New DataBackupDataHolder
        Dim BackupInfoDataLogicGW As New CmmBackupInfoLogicGW

        ' Starts empty so the error log has a value even when the failure comes before the
        ' destination is known.
        SakiMsg = ""
        ' The timer is disabled first so no tick re-enters while ExecutionCheck waits or the modal
        ' dialog runs; each normal path re-enables it.
        Try
            'タイマーのチェック（実行停止）
            tmrAutoBackupData.Enabled = False

            If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("EverydayChk")) Then
                'バックアップ先のデータ区分（毎日）
                BackupBakSaki = "EverydayBackupSakiKbn"
            Else
                'バックアップ先のデータ区分（日～土）
                BackupBakSaki = CheckDate.DayOfWeek.ToString() & "BackupSakiKbn"
            End If

            ' "0" marks the data-storage destination. When AutoServiceChk is on, the Windows
            ' service handles that destination, so this tick only reschedules.
            If NStr(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item(BackupBakSaki)) = "0" Then
                If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("AutoServiceChk")) Then
                    ' The one-second pause moves Now past the slot's second, so the next interval
                    ' calculation advances to a later slot instead of returning the same one with
                    ' an interval near zero.
                    System.Threading.Thread.Sleep(1000)
                    tmrAutoBackupData.Interval = GetBackupInterval()
                    tmrAutoBackupData.Enabled = True

                    Return
                Else
                    SakiMsg = "データお預かり所"
                End If
            Else
                ' Destination label used only in the error log.
                SakiMsg = "ドライブ指定(" & NStr(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("BackupDrive")) & ")"
            End If

            ' Blocks, polling every five minutes, while another run holds ExecutionChk, and
            ' reloads BackupInfoData while doing so.
            ExecutionCheck()      '実行チェック

            ' The flag is stored before the dialog opens, so any run that calls ExecutionCheck
            ' waits until it is cleared.
            BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ExecutionChk") = True

            Try
                BackupInfoDataLogicGW.SetCmmBackupInfoLogic(UserContext, BackupInfoData)

                DataBackupRestoreDelete = New frmCmmDataBaseBackupRestoreDelete
                DataBackupRestoreDelete.MyFormBase = Me
                DataBackupRestoreDelete.KmnLib = False
                DataBackupRestoreDelete.JimCmm = False
                DataBackupRestoreDelete.ResFolPath = ""   '合致しなかったフォルダパス
                '自動バックアップ処理区分()
                DataBackupRestoreDelete.ShoriKbn = "AUTOBACKUP"
                ' Same test as above; YURI selects the data-storage destination, DRV the
                ' configured drive.
                If NStr(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item(BackupBakSaki)) = "0" Then
                    'データお預かり所の場合
                    DataBackupRestoreDelete.YuriDrvKbn = "YURI"
                Else
                    DataBackupRestoreDelete.YuriDrvKbn = "DRV"
                End If

                ' Modal; the backup runs inside the dialog, which leaves its outcome in Result.
                DataBackupRestoreDelete.ShowDialog()

            Finally
                ' Cleared in Finally so a failed backup never leaves the flag set, which would
                ' make later ExecutionCheck calls wait without end.
                BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ExecutionChk") = False

                BackupInfoDataLogicGW.SetCmmBackupInfoLogic(UserContext, BackupInfoData)
            End Try

            ' 0 is success, with an optional shutdown; 1 means the backup was interrupted; 2 means
            ' it was not performed. Any other value shows nothing.
            Select Case DataBackupRestoreDelete.Result
                Case 0
                    If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ShutdownChk")) Then
                        ShutDownCheckAndExecute()
                    End If
                Case 1
                    UIUtil.ShowErrorMessage("データの自動バックアップを中断しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Case 2
                    UIUtil.ShowErrorMessage("自動バックアップはおこなえていません。" & vbCrLf & _
                        "バックアップ・復旧メニュー『12.データバックアップ』でバックアップしてください。" & vbCrLf & _
                        "バックアップがおこなえない場合は、テクニカルセンターへお問合せください。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            End Select

            '次のバックアップ
            tmrAutoBackupData.Interval = GetBackupInterval()

            'タイマーの再Enable
            tmrAutoBackupData.Enabled = True

        Catch ex As Exception

            ' Stops the resident program for good: the timer stays off, the error is logged, a
            ' message is shown and the form closes.
            tmrAutoBackupData.Enabled = False

            'エラーログ書込
            LogUtil.Instance.PutBackupLog(SakiMsg, "エラー", _
              "自動バックアップの常駐プログラムの処理実行中にエラーが発生しました。" & vbCrLf & _
              ex.Message)

            'ダイアログメッセージを表示する

            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。" & vbCrLf & _
                                    "処理を継続できないため、e-PAP自動バックアップを停止します。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, True)

            PrvObjCommon.PubSubWriteLog(ex, "")

            '自分を閉じる処理
            CloseMe()

        Finally
            ' Disposal runs on every path, including the early Return for service-handled slots.
            frmDataListProgress.Dispose()
            frmDataListSituation.Dispose()
            If DataBackupRestoreDelete IsNot Nothing Then
                DataBackupRestoreDelete.Dispose()
            End If
        End Try

    End Sub
#End Region


#Region "○自動バックアップの常駐プログラムの起動処理(frmAutoBackupData_Activated)"
    ''' <summary>
    ''' Removes leftover data, loads the settings and decides whether the Windows service or this
    ''' resident program handles today's backup. It then either runs the backup once and closes, or
    ''' arms the timer.
    ''' </summary>
    Private Sub frmAutoBackupData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim BackupInfoDataLogicGW As New CmmBackupInfoLogicGW
        Dim ProcExedFeature As String = ""

        Try
            'ホロバファイル削除
            CmmCommon.DelHirobaData(UserContext)

            EndFlg = 0
            Me.Visible = False

            'バックアップ指定データ設定から全データ取得()
            BackupInfoData = BackupInfoDataLogicGW.GetCmmBackupInfoLogic(UserContext)

            With BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)
                ' The default label names the resident program. It also chooses the branch below,
                ' and a non-empty value tells the Catch that the settings were loaded.
                ProcExedFeature = "常駐プログラム"

                'サービスを使用する設定ならばメッセージ中の「常駐プログラム」部を「Windowsサービス」に差し替える。
                '1.「データの自動バックアップを行う」にチェックがあり
                '2.「常駐プログラムでバックアップを行う」にチェックがない
                If NBool(.Item("AutoServiceChk")) AndAlso DataHolder IsNot Nothing Then

                    '3.「一週間の中でどの曜日でもバックアップを行う」にチェックがあり
                    '   先方が「データお預かり所」ならば常駐プログラムではなくサービスの設定を行っていることが確定
                    '4.「一週間の中でどの曜日でもバックアップを行う」がチェックがない状態
                    '   設定されている曜日と処理対象曜日とが一致し、かつ先方が「データお預かり所」ならば
                    '   常駐プログラムではなくサービスの設定を行っていることが確定

                    If NBool(.Item("EverydayChk")) Then
                        ' Everyday mode: the service path applies when the everyday destination is
                        ' data storage.
                        If NBool(.Item("EverydayBackupSakiKbn")) = "0" Then
                            ProcExedFeature = "Windowsサービス"
                        End If
                    Else
                        ' Weekly mode uses today's weekday name; for example Tuesday gives
                        ' TuesdayChk and TuesdayBackupSakiKbn.
                        Dim DayOfWeekStr As String = Now.DayOfWeek.ToString()   '１．曜日文字列

                        If NBool(.Item(DayOfWeekStr + "Chk")) AndAlso NBool(.Item(DayOfWeekStr + "BackupSakiKbn")) = "0" Then
                            ProcExedFeature = "Windowsサービス"
                        End If
                    End If

                End If
            End With

            '自動開始しない場合は終了する
            If Not NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("AutomaticStartingChk")) Then
                ' The Idle handler closes the form once Load returns.
                EndFlg = 1
                Exit Sub
            End If

            'サービスを使用する場合
            If ProcExedFeature.Trim.Equals("Windowsサービス") Then
                ' Waits for any running backup before claiming the flag, as in the tick handler.
                ExecutionCheck()      '実行チェック

                BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ExecutionChk") = True
                Dim intExeAutoBakSV As Integer
                Try
                    BackupInfoDataLogicGW.SetCmmBackupInfoLogic(UserContext, BackupInfoData)

                    ' Runs the backup directly without a dialog; the flag is cleared in Finally
                    ' even if it throws.
                    intExeAutoBakSV = ExeAutoBakSV()

                Finally
                    BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ExecutionChk") = False
                    BackupInfoDataLogicGW.SetCmmBackupInfoLogic(UserContext, BackupInfoData)
                End Try

                ' Shutdown is considered only after a successful run.
                If intExeAutoBakSV = 0 Then
                    If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ShutdownChk")) Then
                        'シャットダウン処理()
                        ShutDownCheckAndExecute()
                    End If
                End If
                ' The service path performs a single run and then closes.
                CloseMe()
            End If
            '次のバックアップ
            tmrAutoBackupData.Interval = GetBackupInterval()
            ' GetBackupInterval throws when no day is checked, which ends up in the Catch below.
            tmrAutoBackupData.Enabled = True

        Catch ex As Exception

            'エラー処理が統一         
            If ProcExedFeature.Trim.Length > 0 Then
                '自動バックアップログ記載
                CmmCommon.WriteBackupLogLastChk("", "エラー", _
                "自動バックアップの" & ProcExedFeature & "で、" & "処理中にエラーが発生しました。" & vbCrLf & ex.Message, "異常終了")
            Else
                ' Reached when the failure came before the settings were loaded, since
                ' ProcExedFeature is still empty.
                LogUtil.Instance.PutBackupLog("", "エラー", _
                            "自動バックアップの起動中に異常終了しました。" & vbCrLf & ex.Message)
            End If

            ' A message box is shown only in resident-program mode; the service path only logs.
            If ProcExedFeature.Trim.Equals("常駐プログラム") Then
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If
            PrvObjCommon.PubSubWriteLog(ex, "")

            '自分を閉じる処理
            CloseMe()

            ' Also lets the Idle handler close the form.
            EndFlg = 1

        End Try

    End Sub

    ''' <summary>
    ''' Powers off unless a download must still run. For example, with a 22:00 backup and downloads
    ''' at 03:00 on Monday and Tuesday, Monday's 03:00 has passed, so Tuesday 03:00 is used; 22:00
    ''' plus 9 hours is Tuesday 07:00, which is not earlier, so no shutdown.
    ''' </summary>
    Private Sub ShutDownCheckAndExecute()
        Dim FwkDwldControlFlg As Boolean = False
        Dim CompDrDr As DataRow
        Dim FwkDwldControlDs As DataSet = Nothing
        Dim CmmDataAutoBackupSetteiLogicGW As New CmmDataAutoBackupSetteiLogicGW
        Dim FwkDwldControlDr As DataRow = Nothing
        Dim ShutdownFlg As Boolean = True
        Dim logstr As String
        Dim AutoBackupTime As DateTime
        Dim AutoDownloadTime As DateTime
        Dim NoDownloadTime As DateTime

        Try

            ' The registry download flag on its own vetoes the shutdown.
            FwkDwldControlFlg = RegUtil.GetSettingBool( _
                                "AutoDownloadFlg", _
                                "DownloadService")
            If FwkDwldControlFlg Then
                ShutdownFlg = False
            End If

            FwkDwldControlDs = CmmDataAutoBackupSetteiLogicGW.GetFwkDwldControlData(UserContext)

            ' Without download-control rows, only the registry flag decides.
            If FwkDwldControlDs.Tables("FwkDwldControlDs").Rows.Count > 0 Then
                CompDrDr = BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)
                FwkDwldControlDr = FwkDwldControlDs.Tables("FwkDwldControlDs").Rows(0)

                '初期値を設定
                AutoBackupTime = Now.AddMonths(1)   'バックアップ再実行時間
                ' One month ahead acts as "nothing scheduled". AutoDownloadTime starts equal to
                ' NoDownloadTime so the equality test below can detect that no download is set for
                ' today.
                NoDownloadTime = Now.AddMonths(1)
                AutoDownloadTime = NoDownloadTime 'ダウンロード実行時間
                logstr = ""

                'バックアップ：月曜日 - 日曜日
                logstr = Now.DayOfWeek.ToString() & "Chk"
                If NBool(CompDrDr.Item(logstr)) Then
                    logstr = Now.DayOfWeek.ToString() + "Time"
                    AutoBackupTime = Now.Date.Add(CDate(CompDrDr.Item(logstr)).TimeOfDay)
                End If

                'バックアップ：毎日
                If NBool(CompDrDr.Item("EverydayChk")) Then
                    ' The everyday setting overrides the weekday time.
                    AutoBackupTime = Now.Date.Add(CDate(CompDrDr.Item("EverydayTime")).TimeOfDay)
                End If

                'ダウンロード：月曜日 - 日曜日
                logstr = "Download" + Now.DayOfWeek.ToString()
                If NBool(FwkDwldControlDr.Item(logstr)) OrElse NBool(FwkDwldControlDr.Item("DownloadEveryday")) Then
                    AutoDownloadTime = New DateTime(Now.Year, Now.Month, Now.Day, NInt(FwkDwldControlDr.Item("DownloadHour")), NInt(FwkDwldControlDr.Item("DownloadMinute")), 0)
                End If
                ' No download today, or today's has already passed, so tomorrow's setting is
                ' checked instead.
                If AutoDownloadTime = NoDownloadTime OrElse Now > AutoDownloadTime Then
                    '翌日
                    '明日以降でダウンロード曜日設定されているか確認
                    logstr = "Download" + Now.AddDays(1).DayOfWeek.ToString()
                    If NBool(FwkDwldControlDr.Item(logstr)) OrElse NBool(FwkDwldControlDr.Item("DownloadEveryday")) Then
                        AutoDownloadTime = New DateTime(Now.AddDays(1).Year, Now.AddDays(1).Month, Now.AddDays(1).Day, NInt(FwkDwldControlDr.Item("DownloadHour")), NInt(FwkDwldControlDr.Item("DownloadMinute")), 0)
                    Else
                        'バックアップ前に実行するダウンロードは実行済み
                        AutoDownloadTime = Now.AddMonths(1)
                    End If
                End If

                'どれかのセンターにダウンロード設定をしていれば9時間の隙間
                '9時間前にバックアップ処理を開始するよう処理を走らせているため
                If AutoBackupTime.AddHours(9) >= AutoDownloadTime Then
                    ' A download at or before nine hours after the backup time keeps the machine
                    ' running.
                    ShutdownFlg = False
                End If
            End If

            If ShutdownFlg Then
                Call DoShutdown()
            End If
        Catch ex As Exception
            ' Logged and rethrown so the caller's Catch stops the resident program.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' サービス設定時の自動バックアップ実行
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function ExeAutoBakSV() As Integer
        ' Performs the backup synchronously without showing the form, with AutoBakSVFlag on and
        ' the destination fixed to data storage, and returns the Result code to Load.
        Dim DataBackupRestoreDelete As New frmCmmDataBaseBackupRestoreDelete

        Try
            DataBackupRestoreDelete.MyFormBase = Me
            DataBackupRestoreDelete.KmnLib = False
            DataBackupRestoreDelete.JimCmm = False
            DataBackupRestoreDelete.AutoBakSVFlag = True
            DataBackupRestoreDelete.ResFolPath = ""   '合致しなかったフォルダパス
            '自動バックアップ処理区分()
            DataBackupRestoreDelete.ShoriKbn = "AUTOBACKUP"
            'データお預かり所の場合
            DataBackupRestoreDelete.YuriDrvKbn = "YURI"
            DataBackupRestoreDelete.DataBaseBackupRestoreDelete()

            Return DataBackupRestoreDelete.Result
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            ' Rethrown so Load's Catch writes the backup log and closes.
            Throw ex
        Finally
            DataBackupRestoreDelete = Nothing
        End Try

    End Function

#End Region

#End Region

#Region "共通処理"

    ''' <summary>
    ''' 有理側データ一覧表示状況画面の存在チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsExistDataListSituation() As Boolean
        ' Reports whether DataListSituation.TXT exists under Backup\TEMP of the registry's
        ' ePAPFolder path; any failure building or checking the path counts as absent.
        Dim SendFilePath As String

        Try
            SendFilePath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "\Backup\TEMP\DataListSituation.TXT"

            If System.IO.File.Exists(SendFilePath) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function


#Region "○自動バックアップのシャットダウン処理"

    ''' <summary>
    ''' Enables SeShutdownPrivilege on this process's token and asks Windows to power off; any
    ''' failed step returns without shutting down.
    ''' </summary>
    Private Sub DoShutdown()
        Dim ShutdownMsec As Integer
        Dim rtn As Integer
        Dim tp, tp2 As TOKEN_PRIVILEGES
        Dim luid As LUID
        Dim hToken As Integer

        ' CompulsionChk adds EWX_FORCE to the power-off request.
        If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("CompulsionChk")) Then
            '「強制的にシャットダウンする」にチェックがある場合
            ShutdownMsec = 12  'EWX_POWEROFF Or EWX_FORCE
        Else
            ShutdownMsec = 8   'EWX_POWEROFF
        End If

        'プロセスの選択があればシャットダウン処理を実行する。
        rtn = OpenProcessToken(GetCurrentProcess(), TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, hToken)
        ' Exits before the Try because no handle was obtained, so there is nothing to close.
        If rtn = 0 Then
            Exit Sub
        End If

        Try
            rtn = LookupPrivilegeValue(vbNullString, SE_SHUTDOWN_NAME, luid)
            If rtn = 0 Then
                Exit Sub
            End If

            tp.PrivilegeCount = 1
            tp.TheLuid = luid
            tp.Attributes = SE_PRIVILEGE_ENABLED

            ' Len(tp2) gives the size of the buffer that receives the previous privilege state.
            rtn = AdjustTokenPrivileges(hToken, 0, tp, Len(tp2), tp2, 0)
            If rtn = 0 Then
                Exit Sub
            End If
            ' The return value is not checked; the token is closed either way.
            ExitWindowsEx(ShutdownMsec, 0)
        Finally
            ' Runs after every exit inside the Try, including the early Exit Sub lines.
            CloseHandle(hToken)
        End Try

    End Sub

#End Region

#Region "自動バックアップの常駐プログラムの起動処理"

    ''' <summary>
    ''' 実行チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExecutionCheck()

        ' Loops with no time limit until the stored ExecutionChk is false. Each pass reloads the
        ' whole settings object, so callers go on with the latest settings.
        Dim BackupInfoDataLogicGW As New CmmBackupInfoLogicGW

        Do
            BackupInfoData = BackupInfoDataLogicGW.GetCmmBackupInfoLogic(UserContext)
            If Not NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("ExecutionChk")) Then
                Exit Sub
            End If

            System.Threading.Thread.Sleep(ExecutionCheckInterval)

        Loop While True


    End Sub

    ''' <summary>
    ''' タイマーのインターバル (ミリセカンド)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>7日後まで（各曜日のチェックで7回）チェックをかけて 次のバックアップまでの時間を求める</remarks>
    Private Function GetBackupInterval() As Long
        ' Starting from Now, calls IsSetCheckDate up to eight times; each miss moves CheckDate to
        ' the next midnight. For example, at Monday 23:30 with only Wednesday checked at 02:00,
        ' the third call hits, giving 95,400 seconds, or 95,400,000 ms.
        Dim CheckFlg As Boolean = False
        Dim Ctr As Integer              'カウンタ
        Dim Msec As Long

        CheckDate = Now

        For Ctr = 0 To 7
            CheckFlg = IsSetCheckDate()
            If CheckFlg Then
                Exit For
            End If
        Next

        If Not CheckFlg Then
            ' Eight calls without a hit mean no day and no everyday slot is checked.
            Throw (New Pap05Exception("毎日及び日曜～土曜のチェック状況がすべて 0 です。"))
        End If

        '秒数
        Msec = DateDiff(DateInterval.Second, Now, CheckDate)
        'ミリセカンド
        Msec = Msec * 1000

        ' Zero when the slot is the current second; it is raised to 1 because a Windows Forms
        ' Timer rejects intervals below 1.
        If Msec = 0 Then
            Msec = 1
        End If

        Return Msec

    End Function

    ''' <summary>
    ''' チェック日時設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSetCheckDate() As Boolean

        ' Tests the day in CheckDate. On a hit it sets CheckDate to that day's backup time and
        ' returns True; otherwise CheckDate moves to the next midnight. For example, Monday 10:30
        ' with an everyday time of 09:00 misses, then Tuesday 00:00 hits at Tuesday 09:00.
        Dim ChkDayOfWeek As String
        Dim RtnFlg As Boolean = False
        Dim TimeDayOfWeek As String

        If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("EverydayChk")) Then
            '毎日の場合
            ChkDayOfWeek = "EverydayChk"                    'ex. EverydayChk
            TimeDayOfWeek = "EverydayTime"                  'ex. EverydayTime
        Else
            '1週間
            ChkDayOfWeek = CheckDate.DayOfWeek.ToString() & "Chk"        'ex. MondayChk
            TimeDayOfWeek = CheckDate.DayOfWeek.ToString() & "Time"      'ex. MondayTime
        End If

        '曜日又は毎日のチェックを取得
        If NBool(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item(ChkDayOfWeek)) Then

            Dim CheckTime As DateTime
            'チェックがある場合は、日付を設定、チェック時間を設定
            Dim BackupTime As DateTime = DateTime.Parse(NStr(BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item(TimeDayOfWeek)))
            CheckTime = DateTime.Parse(CheckDate.ToString("yyyy/MM/dd") & " " & (BackupTime.ToString("HH:mm:ss")))

            ' A non-negative difference means the slot is at or after CheckDate. From a midnight
            ' starting point, any checked day hits.
            If DateDiff(DateInterval.Second, CheckDate, CheckTime) >= 0 Then

                '次のチェック時間（日付）を設定()
                '自分の持つ（ex.Monday）部分を設定する（正しい時刻）
                CheckDate = DateTime.Parse(CheckDate.ToString("yyyy/MM/dd") & " " & (BackupTime.ToString("HH:mm:ss")))
                RtnFlg = True
            Else
                '次のチェック時間（日付）を設定()
                CheckDate = CheckDate.AddDays(1)

                '日付を設定
                CheckDate = CheckDate.Date
            End If

        Else

            '1日足す
            CheckDate = CheckDate.AddDays(1)

            '日付を設定
            CheckDate = CheckDate.Date

        End If

        Return RtnFlg

    End Function

#End Region

#End Region

End Class
