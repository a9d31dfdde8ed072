' Runs a whole-database backup, restore or delete as soon as the form loads, then hides and closes
' the form, reporting the outcome through Result (0 normal, 1 cancelled, 2 error). The caller sets
' MyFormBase, ShoriKbn (BACKUP, AUTOBACKUP, RESTORE or DELETE) and YuriDrvKbn (YURI or DRV) before
' showing it. Load calls DataBaseBackupRestoreDelete, which for backup and restore first waits
' until no other user or terminal is logged in and then dispatches to DataBaseBackup or
' DataBaseRestore; DELETE goes straight to DataBaseDelete. Before a dump, the login table and
' backup settings are snapshotted into MotoLoginUserDS and MotoBasicInfoDS, cleared, and later
' written back by RestoreLoginUserBasicInfo. Existing backup files are renamed to .tmp by
' MoveDelTempDBBKFile and then deleted or moved back according to Result, while
' DataBaseSaishinKomonsakiRestore is a separate public entry that restores a backup into a
' temporary database.
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("12.0.0")> _
Public Class frmCmmDataBaseBackupRestoreDelete

#Region " メンバ変数定義 "
    ''' <summary>
    ''' Shared helper instance. The progress window (DialogThread and ClsoeProgressThread), error
    ''' logging through PubSubWriteLog, zipping through FilePress and process killing all go through
    ''' it.
    ''' </summary>
    Private InstCommon As CmmCommon = New CmmCommon                         '共通関数をコールするためのクラス

    ''' <summary>
    ''' Snapshot of the whole login user table, taken during the login wait.
    ''' RestoreLoginUserBasicInfo inserts its first table back after the dump, and the unattended
    ''' wait disposes it and reads it again on every retry.
    ''' </summary>
    Private MotoLoginUserDS As DataSet
    ''' <summary>
    ''' Snapshot of the backup settings, taken before the work starts. RestoreLoginUserBasicInfo
    ''' saves it back with ExecutionChk forced to True and seven columns taken from the current
    ''' CmmBackupInfoData row.
    ''' </summary>
    Private MotoBasicInfoDS As DataSet
    ''' <summary>
    ''' Reads of the backup settings go through this gateway instance; saves go through InstDSSGW, a
    ''' second instance of the same type.
    ''' </summary>
    Private CmmDataShoriSelectLogic As New CmmDataShoriSelectLogicGW
    ''' <summary>
    ''' Reloaded at the start of each operation. Every method treats row 0 of its first table as the
    ''' single settings row.
    ''' </summary>
    Private CmmBackupInfoData As CmmBackupInfoData
    ''' <summary>
    ''' Filled from Select() on the settings table and read only at index 0. At least one settings
    ''' row must therefore exist wherever it is used, including in GetDriveTypeName when it is given
    ''' an empty drive.
    ''' </summary>
    Private BasicInfoRow As DataRow()
    ''' <summary>
    ''' Set during the login wait. RestoreLoginUserBasicInfo re-inserts login rows only while this
    ''' is non-empty and then sets it to Nothing, so the two restore calls in DataBaseBackup insert
    ''' the rows only once.
    ''' </summary>
    Private LoginUserRow As DataRow()

    ''' <summary>
    ''' Gateway for the login table, the database dump and restore calls, the backup version check
    ''' and the data history table.
    ''' </summary>
    Private InstDBGW As New CmmDataBaseBackupRestoreDeleteLogicGW
    Private InstDSSGW As New CmmDataShoriSelectLogicGW

    ''' <summary>
    ''' Used only for YURI backups. DataBaseBackup copies AutoBakSVFlag into it before the handoff
    ''' and resets that flag to False afterwards.
    ''' </summary>
    Private InstYuriBakResDel As New CmmDorveraDataBackupRestoreDelete 'ゆりかごDB用バックアップ復旧処理Class

    Private InstrZipUtil As New ZipUtil                         '一括バックアップの復旧時解凍用に使用

    Private m_FormBase As FormBase                              '画面のFORMBASEを格納する変数
    ''' <summary>
    ''' Compared after Trim and upper-casing in most places, so "backup" and "BACKUP" take the same
    ''' branches. Any other value still goes through the login wait but reaches none of the three
    ''' workers.
    ''' </summary>
    Private m_ShoriKbn As String                                '呼び出し元から引き渡される処理区分
    ''' <summary>
    ''' "YURI" selects the PAPBACK\YURIDATA folder on the program's drive, and "DRV" selects the
    ''' drive in the settings column BackupDrive. Path variables are assigned only for these two
    ''' values.
    ''' </summary>
    Private m_YuriDrvKbn As String                              'データの一括バックアップ以外で使用するパスの為の区分
    ''' <summary>
    ''' DataBaseRestore maps "DATA" to the argument NoBackupDrive and "PROGDATA" to the BackupDrive
    ''' value, and passes the result as the last argument of DBRestore.exe.
    ''' </summary>
    Private m_ResShoriKbn As String                             '復旧日の引渡し区分
    ''' <summary>
    ''' Read by the caller after the form closes. The value 1 is set only when the user declines to
    ''' wait for other logins to end.
    ''' </summary>
    Private m_Result As Integer                                 '呼び出し元への結果の引渡し区分(０：正常 １：処理中止　２：異常)
    Private m_KmnLib As String                                  '呼び出し元から引き渡される顧問先ライブラリの有無
    Private m_JimCmm As String                                  '呼び出し元から引き渡される事務所共有の有無
    Private m_ResFolPath As String                              '呼び出し元から引き渡される復元先のパス（事務所共有、顧問先ライブラリ）
    ''' <summary>
    ''' When True, the progress window and the confirmation dialog are skipped, and the login wait
    ''' sleeps and retries instead of asking. The Load handler resets it to False, so a run started
    ''' by showing the form is always interactive.
    ''' </summary>
    Private m_AutoBakSVFlag As Boolean = False                  '呼び出し元から引き渡されるスケジュール設定からの起動時のフラグ
    ''' <summary>
    ''' When False, the separate number database is dumped to ePAPNMDatabase.bak with an
    ''' ePAPNMDatabase.ini beside it. The DRV zip then becomes the password-protected
    ''' ePAPNMDatabase.zip, and history names get the (ﾏ) prefix. AUTOBACKUP and DataBaseRestore
    ''' overwrite this flag from settings.
    ''' </summary>
    Private m_WithoutMyNumberDB As Boolean = False              '自動バックアップを行う際にマイナンバーDBは一括バックアップを行わないフラグ

    ''' <summary>
    ''' Display label for the backup log, such as データお預かり所 or ドライブ指定(E:). DataBaseBackup declares a
    ''' local BackupSaki holding the folder path, so inside that method Me.BackupSaki is the label
    ''' and the bare name is the path.
    ''' </summary>
    Private BackupSaki As String = ""                           'バックアップ保存先
    Private StartTime As DateTime                               '処理開始時間

    'ゆりかごにて作成される一括バックアップファイルのリスト
    Private DBBKFiles As List(Of String) = New List(Of String)(New String() {"ePAPDatabase.bak", _
                                                                              "ePAPDatabase.zip", _
                                                                              "ePAPNMDatabase.bak", _
                                                                              "ePAPNMDatabase.zip", _
                                                                              "ePAPNMDatabase.ini"})

    ''' <summary>
    ''' Set only by DataBaseSaishinKomonsakiRestore. It is True when the version check rejected the
    ''' backup, and False once both restores have returned.
    ''' </summary>
    Private _ResultIsOldEnvironmentDB As Boolean = False

    ''' <summary>
    ''' Read by DataBaseRestore only when ePAPNMDatabase.zip exists. True makes it pass the number
    ''' database backup to DBRestore.exe as well.
    ''' </summary>
    Private _UseNumberLockStatus As Boolean = True

    ''' <summary>
    ''' Win32 GetDriveType. It takes a root path such as "D:\" and returns the numeric type that
    ''' GetDriveTypeName turns into a label.
    ''' </summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" (ByVal DriveName As String) As Integer

#End Region

#Region "プロパティー定義"

    ''' <summary>呼び出し元のFormBaseをセットする事</summary>
    Public Property MyFormBase() As FormBase
        Get
            Return m_FormBase
        End Get
        Set(ByVal Value As FormBase)
            m_FormBase = Value
        End Set
    End Property

    ''' <summary>処理区分</summary>
    Public Property ShoriKbn() As String
        Get
            Return m_ShoriKbn
        End Get
        Set(ByVal Value As String)
            m_ShoriKbn = Value
        End Set
    End Property

    ''' <summary>データの一括バックアップ以外での場所参照区分</summary>
    Public Property YuriDrvKbn() As String
        Get
            Return m_YuriDrvKbn
        End Get
        Set(ByVal Value As String)
            m_YuriDrvKbn = Value
        End Set
    End Property

    ''' <summary>復旧日の引渡し</summary>
    Public Property ResShoriKbn() As String
        Get
            Return m_ResShoriKbn
        End Get
        Set(ByVal Value As String)
            m_ResShoriKbn = Value
        End Set
    End Property

    ''' <summary>結果の戻り値(０：正常 １：処理中止　２：異常)</summary>
    Public Property Result() As Integer
        Get
            Return m_Result
        End Get
        Set(ByVal Value As Integer)
            m_Result = Value
        End Set
    End Property

    ''' <summary>「DataBaseSaishinKomonsakiRestore」処理がどのような状態で終わったかの、状態を表すフラグ(True = 旧環境DBファイルの為、復旧が出来ず処理終了 / False = 旧環境DBファイルでない)</summary>
    Public Property ResultIsOldEnvironmentDB() As Boolean
        Get
            Return Me._ResultIsOldEnvironmentDB
        End Get
        Set(ByVal value As Boolean)
            Me._ResultIsOldEnvironmentDB = value
        End Set
    End Property

    ''' <summary>顧問先ライブラリの有無</summary>
    Public Property KmnLib() As Boolean
        Get
            Return m_KmnLib
        End Get
        Set(ByVal Value As Boolean)
            m_KmnLib = Value
        End Set
    End Property

    ''' <summary>事務所共有の有無</summary>
    Public Property JimCmm() As Boolean
        Get
            Return m_JimCmm
        End Get
        Set(ByVal Value As Boolean)
            m_JimCmm = Value
        End Set
    End Property

    ''' <summary>復元先のパス</summary>
    Public Property ResFolPath() As String
        Get
            Return m_ResFolPath
        End Get
        Set(ByVal Value As String)
            m_ResFolPath = Value
        End Set
    End Property

    ''' <summary>スケジュール設定からの起動時のフラグ</summary>
    Public Property AutoBakSVFlag() As Boolean
        Get
            Return m_AutoBakSVFlag
        End Get
        Set(ByVal Value As Boolean)
            m_AutoBakSVFlag = Value
        End Set
    End Property

    ''' <summary>自動バックアップを行う際にマイナンバーDBを一括バックアップしない時のフラグ</summary>
    Public Property WithoutMyNumberDB() As Boolean
        Get
            Return m_WithoutMyNumberDB
        End Get
        Set(ByVal Value As Boolean)
            m_WithoutMyNumberDB = Value
        End Set
    End Property

    ''' <summary>復旧時にマイナンバーDBをDBRestore.exeで利用するかどうかのフラグ<para>フラグの意味と値 ： True(初期値) = 利用する / False = 利用しない</para></summary>
    Public Property UseNumberLockStatus() As Boolean
        Get
            Return Me._UseNumberLockStatus
        End Get
        Set(ByVal value As Boolean)
            Me._UseNumberLockStatus = value
        End Set
    End Property

#End Region

#Region "Form Load →　BackupRestoreDeleteEpap"
    ''********************************************************************************
    '''	<summary>
    '''         ウィンドウがロードされる時に発生する
    '''	</summary>
    '''	<param name="sender">呼び出し元コントロール</param>
    '''	<param name="e">イベントパラメータ</param>
    ''' <remarks>一括バックアップウインドウのロード</remarks>
    ''********************************************************************************
    Private Sub frmCmmDataBaseBackupRestoreDelete_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Load
        ' Overrides whatever the caller set, so a run started through the form always shows the
        ' confirmation and progress windows.
        Me.AutoBakSVFlag = False
        ' Pumps pending window messages once before the blocking work starts.
        Application.DoEvents()

        ' 一括バックアップの実行
        Me.DataBaseBackupRestoreDelete()

        'フォームを隠す
        Me.Visible = False
        ' The work has already finished synchronously by this point, so the form is hidden and
        ' made fully transparent before it could appear.
        Me.Opacity = 0
        Me.DialogResult = DialogResult.Cancel ' .NET ends a modal dialog hidden in Load; Mono needs the result set

    End Sub

#End Region

#Region "Form Activated"
    ''********************************************************************************
    '''	<summary>
    '''         一括バックアップの画面がアクティブになった時
    '''	</summary>
    '''	<param name="sender">イベント発行元</param>
    '''	<param name="e">イベントパラメータ</param>
    ''********************************************************************************
    Private Sub frmCmmDataBaseBackupRestoreDelete_Activated(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Fires once the form is shown after Load. The work is already done, so the handler closes
        ' the dialog straight away and control returns to the caller, which reads Result.
        Me.Visible = False
        Me.Opacity = 0
        Me.Close()

    End Sub
#End Region

#Region "DataBaseBackupRestoreDelete"
    ''********************************************************************************
    '''	<summary>
    '''         一括バックアップ　メイン処理
    '''	</summary>
    ''' <remarks>条件により、ゆりかごＤＢの一括バックアップ、ドライブバックアップ、ゆりかごDBの復旧、ドライブからの復旧を行う</remarks>
    ''********************************************************************************
    Public Function DataBaseBackupRestoreDelete()
        ' Trace log position taken before the backup start entry. It is set only for BACKUP and
        ' AUTOBACKUP and used only by the Finally block, which hands it to DeleteBeforeLog after a
        ' normal end.
        Dim StartLogValue As String
        Dim ProcesssNm As String
        Dim LoginDisplayMessage As String = ""
        Dim OkFlg As Boolean

        Try
            '初期化
            Me.Result = 0

            ' This first pass picks the word shown in the progress message. For backups it also
            ' builds the log label and writes the start entry before the login wait begins.
            Select Case Trim(UCase(Me.ShoriKbn))
                Case "BACKUP", "AUTOBACKUP"
                    ProcesssNm = "バックアップ"

                    Select Case Me.YuriDrvKbn.Trim.ToUpper
                        Case "YURI"
                            '「データお預かり所」と表示
                            Me.BackupSaki = "データお預かり所"
                        Case "DRV"
                            '「ドライブ指定(ドライブ)」と表示
                            Me.BackupSaki = "ドライブ指定"

                            ' バックアップ情報読込み
                            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext)
                            ' With no settings row the label stays ドライブ指定 with no drive in
                            ' brackets. For example, BackupDrive "E:" gives ドライブ指定(E:).
                            If (Not Me.CmmBackupInfoData Is Nothing) AndAlso _
                               (CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows.Count > 0) Then

                                Me.BackupSaki = Me.BackupSaki & "("
                                Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select
                                Me.BackupSaki = Me.BackupSaki & NullReplace.NStr(Me.BasicInfoRow(0)("BackupDrive")) & ")"

                            End If
                    End Select

                    ' トレースログ取得
                    StartLogValue = LogUtil.Instance.GetLogLastLineValue(LogUtil.LogColNum.Line)

                    ' 開始ログを記録
                    LogUtil.Instance.PutBackupLog(Me.BackupSaki, "開始", "データベースの一括バックアップ処理を開始しました。")

                Case "RESTORE"
                    ProcesssNm = "復旧"

                Case "DELETE"
                    ProcesssNm = "削除"

            End Select

            '処理中・処理終了は後でやる
            If Trim(UCase(Me.ShoriKbn)) = "DELETE" Then
                '削除処理

                InstCommon.DialogThread("データベースの" & ProcesssNm & "処理を実行中です")
                ' ゆりかごDB削除処理
                Me.DataBaseDelete(True)
            Else
                ' アプリケーション起動記録の作成（数字を加算する）
                CmmCommon.CreateDeleteBackupExec(0, Me.ShoriKbn)
                ' CreateDeleteBackupExec(0, ...) above counts the run as started. Backups undo
                ' this in the Finally block; restores undo it on cancel or error.
                If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") OrElse Me.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                    '一括バックアップ開始ログの記録
                    LogUtil.Instance.PutBackupLog(Me.BackupSaki, "排他開始", "バックアップファイルの作成中のためログインできません。")
                End If

                '現在のユーザのログインチェック
LoginChk:
                ' Runs at the top of every retry, before the login table is read again. The second
                ' argument is passed as 15.
                InstDBGW.GarbageLoginUser(MyFormBase.UserContext, 15)

                LoginDisplayMessage = ""


                'ログイン情報の復元用ＤＳを取得する
                Me.MotoLoginUserDS = Me.InstDBGW.GetLoginUserAllData(MyFormBase.UserContext).LoginUserDS

                ' 現在の契約情報を控えておく
                Me.MotoBasicInfoDS = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext).CmmBackupInfoDataDs
                ' Row array over the snapshot. It is kept in the field so that
                ' RestoreLoginUserBasicInfo later knows whether there are login rows to put back.
                Me.LoginUserRow = MotoLoginUserDS.Tables(0).Select

                Dim RowCnt = 0
                '順送りでログイン情報をチェック
                For RowCnt = 0 To Me.LoginUserRow.Length - 1
                    ' A row counts as another login when its office ID, user ID or terminal GUID
                    ' differs from this session. For user A on terminal T, rows (A,T) and (A,T2)
                    ' give one match, so the same user on a second terminal still blocks the run.
                    If (NullReplace.NStr(Me.LoginUserRow(RowCnt)("JimushoID")) <> MyFormBase.UserContext.JimushoID) Or _
                           (NullReplace.NStr(Me.LoginUserRow(RowCnt)("UserID")) <> MyFormBase.UserContext.User.UserID) Or _
                           (NullReplace.NStr(Me.LoginUserRow(RowCnt)("TerminalGuid")) <> LoginController.Instance.TerminalGuid) Then

                        'ログイン情報の内容を表示メッセージに格納
                        LoginDisplayMessage = Me.LoginUsersInfoMessage(MotoLoginUserDS)


                        If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") OrElse Me.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                            '一括バックアップログの記録
                            CmmCommon.WriteBackupLogLastUpd(Me.BackupSaki, "待機中", "現在、他のユーザがログイン中のため、バックアップ処理をおこなうことができません。他のユーザがすべてログアウトするまで待機しています。" & vbCrLf & "＜ログイン中のユーザID＞" & vbCrLf & LoginDisplayMessage, "")

                        End If

                        ' Interactive runs ask the user what to do; unattended runs wait instead.
                        If Me.AutoBakSVFlag = False Then
                            ''ログイン中のユーザを表示して確認
                            OkFlg = Me.ConfirmMessage("BAK_DBB_CONFIRM_001", 1, _
                                                      "vbCrLf", vbCrLf & "＜ログイン中のユーザID＞" & vbCrLf & LoginDisplayMessage & vbCrLf.ToString)
                            'OkFlgがあればログイン確認チェックへ
                            If OkFlg = True Then
                                ' Jumps back to re-run the whole check with fresh snapshots, so
                                ' the user can press OK once the others have logged out.
                                GoTo LoginChk
                            ElseIf OkFlg = True Then
                                Continue For
                            End If

                            '処理中止
                            Result = 1

                            ' A RESTORE undoes its start counter here because nothing later on
                            ' this path does. Backups undo theirs in the Finally block.
                            If Trim(UCase(Me.ShoriKbn)) = "RESTORE" Then
                                'アプリケーション起動記録の削除（数字を減算する）
                                CmmCommon.CreateDeleteBackupExec(1, "")
                            End If

                            If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") OrElse Me.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                                LogUtil.Instance.PutBackupLog(Me.BackupSaki, "中断", "現在、他のユーザがログイン中のことから、バックアップ処理をおこなうことができないため、処理が中断されました。")

                            End If
                            ' Leaves the Try block, so the Finally block still closes the progress
                            ' window and, for backups, undoes the start counter. Result stays 1,
                            ' so no normal-end log is written.
                            GoTo End_Process
                        Else
                            ' Unattended path: releases the snapshots and sleeps 300000 ms (5
                            ' minutes) before checking again. There is no retry limit, so the run
                            ' waits until every other login has gone.
                            Me.MotoLoginUserDS.Dispose()
                            Me.MotoBasicInfoDS.Dispose()
                            Me.LoginUserRow = Nothing

                            '指定時間待機
                            Threading.Thread.Sleep(300000)
                            GoTo LoginChk
                        End If
                    End If
                Next

                ' Runs once no other login remains. It is paired with the WriteDBBackupTime(1,
                ' ...) call made after a DRV zip is built.
                CmmCommon.WriteDBBackupTime(0, DateTime.Parse(Now.ToString))

                If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") OrElse Me.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                    ' Writes the 再開 entry against the earlier 排他開始 entry.
                    CmmCommon.WriteBackupLogLastChk(Me.BackupSaki, "再開", "すべてのユーザがログアウトしたので、バックアップ処理を再開しました。", "排他開始")
                End If

                '処理中・処理終了
                If Me.AutoBakSVFlag = False Then
                    ' The delete branch opens the same window earlier. The Finally block closes it
                    ' for interactive runs.
                    InstCommon.DialogThread("データベースの" & ProcesssNm & "処理を実行中です")
                End If

                '処理区分により処理を分岐
                Select Case Trim(UCase(Me.ShoriKbn))
                    ' DELETE never reaches this point because it was handled before the login
                    ' wait.
                    Case "BACKUP", "AUTOBACKUP"
                        ' ゆりかごDB一括バックアップ処理
                        Me.DataBaseBackup()
                    Case "RESTORE"
                        ' ゆりかごDB復旧処理
                        Me.DataBaseRestore()
                End Select


            End If

        Catch ex As Exception

            '一括バックアップのエラーログを出力（一括バックアップのみ）
            Select Case Me.ShoriKbn.Trim.ToUpper
                ' DataBaseBackup and DataBaseRestore log their own errors and rethrow, so those
                ' errors arrive here and end with Result 2.
                Case "BACKUP", "AUTOBACKUP"
                    '一括バックアップのエラーログを記録
                    CmmCommon.WriteBackupLogLastChk(Me.BackupSaki, "異常終了", "データベースの一括バックアップ中にエラーが発生しました。" & vbCrLf & ex.Message, "")

                Case "RESTORE"
                    'アプリケーション起動記録の削除（数字を減算する）
                    CmmCommon.CreateDeleteBackupExec(1, "")
            End Select

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end 

            Me.Result = 2

        Finally

            ' The window is closed here even after a cancel, because GoTo End_Process leaves
            ' through this block.
            If Me.AutoBakSVFlag = False Then
                '処理中・処理終了
                InstCommon.ClsoeProgressThread()
            End If

            ' A backup undoes its start counter here on every outcome: normal end, cancel or
            ' failure.
            If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") OrElse Me.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                'アプリケーション起動記録の削除（数字を減算する）
                CmmCommon.CreateDeleteBackupExec(1, "")

                If Me.Result = 0 Then
                    '一括バックアップ正常終了ログの記録
                    LogUtil.Instance.PutBackupLog(Me.BackupSaki, "正常終了", "データベースの一括バックアップ処理が正常に終了しました。")

                    ' Runs only after a normal end, using the position taken before the start
                    ' entry.
                    LogUtil.Instance.DeleteBeforeLog(StartLogValue)
                End If

            End If

        End Try

' Target of the cancel jump; nothing runs after it.
End_Process:

    End Function
#End Region

#Region "ログイン情報メッセージ作成"
    ''********************************************************************************
    '''	<summary>
    '''         ログイン中のユーザーを表示用メッセージに格納
    '''	</summary>
    ''' <remarks>ログイン中のユーザーを表示用メッセージに格納</remarks>
    ''********************************************************************************
    Private Function LoginUsersInfoMessage(ByVal loginUserDS As DataSet) As String
        ' Lists the user IDs of every row that passes the same three-way test as the login wait;
        ' for example, rows for B and C give "[B][C]". Returns an empty string when only this
        ' session's row is present.
        Dim DisplayMessage As String = ""
        Dim LoginUserRow As DataRow() = loginUserDS.Tables(0).Select

        Dim xCnt = 0
        '順送りで
        For xCnt = 0 To LoginUserRow.Length - 1
            'ログイン中のユーザーを知らせるメッセージの作成
            If (NullReplace.NStr(LoginUserRow(xCnt)("JimushoID")) <> MyFormBase.UserContext.JimushoID) Or _
                (NullReplace.NStr(LoginUserRow(xCnt)("UserID")) <> MyFormBase.UserContext.User.UserID) Or _
                (NullReplace.NStr(LoginUserRow(xCnt)("TerminalGuid")) <> LoginController.Instance.TerminalGuid) Then

                DisplayMessage = DisplayMessage & "[" & NullReplace.NStr(LoginUserRow(xCnt)("UserID")) & "]"

            End If
        Next
        Return DisplayMessage
    End Function


#End Region

#Region "DataBaseSaishinKomonsakiRestore"
    ''********************************************************************************
    '''	<summary>
    '''         顧問先一覧での復旧
    '''	</summary>
    ''' <remarks>顧問先一覧から一括復旧をおこなう際にバックアップデータを一時データベースに復旧する</remarks>
    ''********************************************************************************
    Public Function DataBaseSaishinKomonsakiRestore(ByVal ArgMyForm As FormBase)
        ' FolderPath ends with a backslash in each branch, so the .bak names below are appended
        ' directly.
        Dim FolderPath As String
        Dim TempDBFullPath As String
        Dim TempDBFullPathNM As String

        Try
            ' 初期化
            Me.Result = 0

            ' Pumps messages before the progress window opens.
            System.Windows.Forms.Application.DoEvents()

            ' 処理中・処理終了
            InstCommon.DialogThread("バックアップデータを一時データベースに復旧中です。")

            ' 契約情報取得
            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(ArgMyForm.UserContext)
            ' Row 0 must exist. Its BackupSakiKbn chooses where the backup is read from.
            Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select


            ' ゆりかごでの処理場合
            ' ドライブからの復旧場合
            Select Case NullReplace.NInt(Me.BasicInfoRow(0)("BackupSakiKbn"))
                ' Kinds 0 and 2 read the .bak files in place from the program's drive, and nothing
                ' is extracted. For example, startup path "C:\App" gives
                ' "C:\PAPBACK\YURIDATA\<DiscernmentID>\".
                Case 0, 2
                    FolderPath = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & Me.BasicInfoRow(0)("DiscernmentID") & "\"
                    TempDBFullPath = FolderPath & "ePAPDatabase"
                    TempDBFullPathNM = FolderPath & "ePAPNMDatabase"

                ' Kind 1 reads zips written by a DRV backup and extracts them into PAPBACK\MELT
                ' under the ePAPFolder setting.
                Case 1

                    '固定ディスクかつクライアント機の場合は、PAPBACKフォルダから呼び出す
                    If Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))) = "固定ディスク" AndAlso AccessController.Instance.GetRemoteKbn(ArgMyForm.UserContext) = "1" Then
                        TempDBFullPath = Me.BasicInfoRow(0)("BackupDrive") & "\PAPBACK\ePAPDatabase"
                        TempDBFullPathNM = Me.BasicInfoRow(0)("BackupDrive") & "\PAPBACK\ePAPNMDatabase"
                    Else
                        TempDBFullPath = Me.BasicInfoRow(0)("BackupDrive") & "\ePAPDatabase"
                        TempDBFullPathNM = Me.BasicInfoRow(0)("BackupDrive") & "\ePAPNMDatabase"
                    End If

                    '一括バックアップデータがZIP圧縮のため 解凍先をパスとする
                    FolderPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "PAPBACK\MELT\"
                    If Not System.IO.Directory.Exists(FolderPath) Then
                        System.IO.Directory.CreateDirectory(FolderPath)
                    End If

                    'インスタンス作成して実行
                    GC.Collect()
                    '復元元のZIPがあるかチェック
                    If System.IO.File.Exists(TempDBFullPath & ".ZIP") = True Then
                        Me.InstrZipUtil.FileMeltPasswordAdd(TempDBFullPath & ".ZIP", _
                                                            FolderPath, _
                                                            "", True)
                    Else
                        Me.InstrZipUtil.FileMeltPasswordAdd(TempDBFullPathNM & ".ZIP", _
                                                            FolderPath, _
                                                            FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\NMDB"), "YOUR_DECODE_KEY"), True)
                    End If
                    GC.Collect()
            End Select

            '一時データベースのバージョンチェック
            Dim versionData As CmmDBBackupHeaderAndVersionData = Me.InstDBGW.CheckDBBackupHeaderAndVersion(ArgMyForm.UserContext, FolderPath & "ePAPDatabase.bak")
            If versionData.IsOldEnvironmentDatabase Then
                Me.Result = 2
                Me.ResultIsOldEnvironmentDB = True

                Exit Function
            End If

            ' 一時データベースへの復旧
            Call Me.InstDBGW.TempDBRestore(ArgMyForm.UserContext, FolderPath & "ePAPDatabase.bak")

            If System.IO.File.Exists(FolderPath & "ePAPNMDatabase.bak") Then
                Call Me.InstDBGW.TempDBRestoreMyNumber(ArgMyForm.UserContext, FolderPath & "ePAPNMDatabase.bak")
            End If

            ' Reached only after both restore calls have returned.
            Me.ResultIsOldEnvironmentDB = False
        Catch ex As Exception
            ' 処理中・処理終了ステータスバーを消す
            InstCommon.ClsoeProgressThread()

            ' 共通エラー処理を追加 
            InstCommon.PubSubWriteLog(ex, "")

            Me.Result = 2
        Finally
            ' Only kind 1 cleans up, because for kinds 0 and 2 the .bak files are the stored
            ' backup itself. The .ini is removed together with the number .bak.
            If NullReplace.NInt(Me.BasicInfoRow(0)("BackupSakiKbn")) = 1 Then
                If System.IO.File.Exists(FolderPath & "ePAPDatabase.bak") Then
                    ' 解凍したデータベースバックアップファイルの削除
                    System.IO.File.Delete(FolderPath & "ePAPDatabase.bak")
                End If

                If System.IO.File.Exists(FolderPath & "ePAPNMDatabase.bak") Then
                    ' 解凍したデータベースバックアップファイルの削除
                    System.IO.File.Delete(FolderPath & "ePAPNMDatabase.bak")
                    'マイナンバ追加分
                    System.IO.File.Delete(FolderPath & "ePAPNMDatabase.ini")
                End If

            End If

            ' 処理中・処理終了
            InstCommon.ClsoeProgressThread()

        End Try
    End Function
#End Region

#Region "DataBaseBackup"
    ''********************************************************************************
    '''	<summary>
    '''         ゆりかごDB　一括バックアップ
    '''	</summary>
    ''' <remarks>ゆりかごDBの一括バックアップ処理を行う</remarks>
    ''********************************************************************************
    Private Function DataBaseBackup()

        Dim BackFileNm As String                    'バックアップファイル名
        ' Local path that shadows the BackupSaki label field. Every branch ends it with a
        ' backslash, so file names are appended directly.
        Dim BackupSaki As String                    'バックアップ保存先パス
        Dim BackupSakiDrv As String                 'バックアップ先区分
        ' Target drive for DRV, empty for YURI. An empty value makes GetDriveTypeName and
        ' SetDataHistory fall back to the settings row.
        Dim TekiyouID As String                     '指定ドライブ
        Dim pwd As String = ""
        Dim zipFileNm As String = ""
        Dim DatalibPath As String = ""
        Dim strFiles() As String
        Dim fastZip As ICSharpCode.SharpZipLib.Zip.FastZip

        Dim MyFolbf As New CmmBackupInfoLogicGW
        Dim SetFolPath As New FwkFolderSettingLogicGW
        Dim FwkMyUtil As New FwkMyNumberUtilLogicGW

        Try
            ' 初期化
            Me.Result = 0

            'パソコン起動時の一括自動バックアップ用exeを終了する

            If Me.ShoriKbn.Trim.Equals("BACKUP") Then
                'ゆりかご以外のDBでない場合
                If Not CmmCommon.ChkLocalTypeMB() Then
                    ' Stops the AutoBackupData.exe background process for the duration of a manual
                    ' backup. The Finally block starts it again from the System folder under
                    ' ePAPFolder.
                    Me.AutoBackupProcess(0, "AutoBackupData.exe")
                End If
            End If

            ' ログイン情報の全削除
            AllDelLoginUserCancelExecChk()

            ' バックアップ情報読込み
            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext)
            Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select

            '20111118 ADD START 重複した場合、お預かり所を優先とする
            If UCase(Trim(Me.ShoriKbn)) = "AUTOBACKUP" Then
                Select Case Trim(UCase(Me.YuriDrvKbn))
                    Case "YURI"
                        If NullReplace.NBool(Me.BasicInfoRow(0)("BackupSakiHirobaChk")) Then
                            BackupSakiDrv = "2"
                        End If
                        If NullReplace.NBool(Me.BasicInfoRow(0)("BackupSakiYuriChk")) Then
                            BackupSakiDrv = "0"  '保存先パス設定
                        End If

                    Case "DRV"
                        '「ドライブ指定」のみの場合
                        BackupSakiDrv = "1"
                End Select

                'データ預かり所を優先にセットする
                Dim SetBackupSaki As ClassIkkatsuUIControllerLogicGW
                SetBackupSaki = New ClassIkkatsuUIControllerLogicGW
                ' Saved to the database and also into the in-memory row. RestoreLoginUserBasicInfo
                ' copies BackupSakiKbn from that row when it writes the settings back.
                SetBackupSaki.SetBackupSaki(MyFormBase.UserContext, BackupSakiDrv)
                SetBackupSaki = Nothing

                'バックアップ情報のDataSetにバックアップ先を再登録する
                Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0).Item("BackupSakiKbn") = BackupSakiDrv
                '基本情報を再取得する
                Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select

                'スケジュール設定の内容を読込む
                WithoutMyNumberDB = Not NullReplace.NBool(Me.BasicInfoRow(0)("AutomaticMyNumber"))

            End If
            '20111118 ADD END

            'バックアップ先によりバックアップデータの書込みパスを決める
            Select Case Trim(UCase(Me.YuriDrvKbn))
                Case "YURI"
                    ' ゆりかごデータお預かり所の場合
                    BackupSaki = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & Me.BasicInfoRow(0)("DiscernmentID") & "\"
                    TekiyouID = ""
                Case "DRV"
                    ' バックアップデータ書込みパスが"指定ドライブ"の場合
                    '指定ドライブが固定ディスクの場合(20110310追記)
                    If Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))) = "固定ディスク" Then
                        ' add 2011.05.31 start 
                        'ログイン状態が"クライアントサーバの『サーバ機』or『単独』"の場合、ドライブ直下に設定する
                        'ログイン状態が"クライアントサーバの『クライアント機』"の場合、PAPBACKフォルダに設定する
                        If AccessController.Instance.GetRemoteKbn(MyFormBase.UserContext) = "0" Then

                            ' A fixed disk with remote kind "0" is written to the drive root
                            ' directly; a client machine uses the PAPBACK subfolder.
                            BackupSaki = Me.BasicInfoRow(0)("BackupDrive") & "\"

                        Else
                            ''クライアントサーバの『クライアント機』

                            BackupSaki = Me.BasicInfoRow(0)("BackupDrive") & "\PAPBACK\"

                        End If

                    Else
                        ' The ePAP folder's PAPBACK\PRESS\ (the program folder's ePAP ancestor on Windows).
                        BackupSaki = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "PAPBACK\PRESS\"
                    End If
                    ' For a non-fixed drive the zip is built in the PRESS folder and copied to
                    ' this drive at the end, so existing files must be parked in both places.
                    TekiyouID = Me.BasicInfoRow(0)("BackupDrive")

                    '既存ファイルを一時ファイルに退避
                    Me.MoveDelTempDBBKFile(BackupSaki, -1)

                    ' Also parks existing files on the removable or network drive itself, because
                    ' the final copy overwrites them there.
                    If Not Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))).Equals("固定ディスク") Then
                        '既存ファイルを一時ファイルに退避
                        Me.MoveDelTempDBBKFile(TekiyouID & "\", -1)

                    End If

            End Select

            ' 上記のバックアップデータ書込みパスが存在しない場合を配慮する
            If Not System.IO.Directory.Exists(BackupSaki) Then
                ' Created here when missing, for example on the first backup to a new drive.
                System.IO.Directory.CreateDirectory(BackupSaki)

                ' Applies only on a client machine and only to a folder created just now. The
                ' access setting is applied when the drive part of the path, such as "D:", is a
                ' fixed NTFS disk.
                If AccessController.Instance.GetRemoteKbn(MyFormBase.UserContext) = "1" Then
                    'フォルダへのアクセス権を設定「Everyone」は、このタイミングで作成されたもののみが対象 (クライアントサーバ対応 追加 2011.08.22)
                    Dim tmp As String = BackupSaki.Substring(0, 2)
                    If GetDriveTypeName(tmp).Trim = "固定ディスク" AndAlso CmmCommon.IsNTFS(tmp) Then
                        CmmCommon.SetFolderAccessSetting(MyFormBase.UserContext, tmp)
                    End If
                End If
            End If

            'インスタンス
            Dim fastZipEvents As New ICSharpCode.SharpZipLib.Zip.FastZipEvents

            ' FileFailure has an empty body, so failures reported while scanning folders for the
            ' library zips are not logged and do not change Result.
            fastZipEvents.FileFailure = AddressOf FileFailure     'エラー時の処理を追加
            fastZip = New ICSharpCode.SharpZipLib.Zip.FastZip(fastZipEvents)

            '事務所共通フォルダ、顧問先ライブラリをバックアップ対象としている場合(2011.08.18 追加)
            If Trim(UCase(Me.YuriDrvKbn)) = "YURI" AndAlso NullReplace.NBool(Me.BasicInfoRow(0)("BackupSakiHirobaChk")) Then
                '顧問先ライブラリの圧縮
                If NullReplace.NBool(Me.BasicInfoRow(0)("KomonsakiLibChk")) Then
                    ' The library and shared-folder zips are made only for YURI with
                    ' BackupSakiHirobaChk set. DataBaseRestore looks for the same DataLib and
                    ' ShareData names in the YURI folder.
                    fastZip.CreateEmptyDirectories = True

                    DatalibPath = SetFolPath.GetFolderPath(MyFormBase.UserContext, "ExportFolderPath")

                    '顧問先ライブラリ圧縮(顧問先ライブラリが存在する場合のみ処理を行う)
                    If DatalibPath.Trim.Length > 0 AndAlso System.IO.Directory.Exists(DatalibPath) Then
                        ' Recursively zips the whole folder, with no file or directory filter,
                        ' next to the .bak files.
                        fastZip.CreateZip(BackupSaki & "DataLib.zip", DatalibPath, True, CStr(Nothing), CStr(Nothing))
                        GC.Collect()

                    End If
                End If

                If NullReplace.NBool(Me.BasicInfoRow(0)("JimushoFolderChk")) Then
                    fastZip.CreateEmptyDirectories = True

                    ' The folder path comes straight from the settings row. An empty or missing
                    ' folder is skipped without a message.
                    DatalibPath = NullReplace.NStr(Me.BasicInfoRow(0)("JimushoFolder"))

                    '事務所共通フォルダ圧縮(事務所共通フォルダが存在する場合のみ処理を行う)
                    If DatalibPath.Trim.Length > 0 AndAlso System.IO.Directory.Exists(DatalibPath) Then
                        fastZip.CreateZip(BackupSaki & "ShareData.zip", DatalibPath, True, CStr(Nothing), CStr(Nothing))
                        GC.Collect()

                    End If
                End If
            End If

            ' ゆりかごDB一括バックアップファイルの作成
            Call Me.InstDBGW.DBBackup(MyFormBase.UserContext, BackupSaki & "ePAPDatabase.bak")

            'ログイン情報とバックアップ情報を復帰
            Call Me.RestoreLoginUserBasicInfo()

            ''一括バックアップファイルが作成できていない場合
            If Not System.IO.File.Exists(BackupSaki & "ePAPDatabase.bak") Then
                ' A missing main .bak means failure: Result becomes 2 and control jumps past the
                ' rest. The Finally block still runs the CRC check or the YURI delete, plus the
                ' second restore of login data.
                Me.Result = 2
                GoTo loopend
            End If

            '２．マイナンバーテーブルのみが記録されているデータベースのバックアップを行う
            '　　ただし、バックアップ情報にてマイナンバーバックアップがオンの場合のみ処理を行う

            '一括バックアップ設定(マイナンバーバックアップ有)
            If Not WithoutMyNumberDB Then

                ' The number database is dumped only when WithoutMyNumberDB is False. Its .ini
                ' records NumberUmu from the licence check, and the DRV branch zips both files
                ' together with the main .bak.
                Call Me.InstDBGW.DBBackupMyNumber(MyFormBase.UserContext, BackupSaki & "ePAPNMDatabase.bak")

                ''一括バックアップファイルが作成できていない場合
                If Not System.IO.File.Exists(BackupSaki & "ePAPNMDatabase.bak") Then
                    Me.Result = 2
                    GoTo loopend
                End If

                'マイナンバー使用ライセンス判定作業
                Dim MnLiceUmu As Boolean = FwkMyUtil.IsMyNumberExist(MyFormBase.UserContext, "", 0, "")
                ' NumberUmu holds True or False as text, produced by Boolean.ToString.
                IniFileUtil.SetIni("NumberBasicInfo", "NumberUmu", MnLiceUmu.ToString(), BackupSaki & "ePAPNMDatabase.ini")

            End If

            '----------------------------------------------------------------------------------------------------------------------------
            'データお預かり所の場合は、ゆりかごのバックアップ処理に引き渡し
            'ドライブ指定の場合は、作成したDBファイルを圧縮する

            Select Case Trim(UCase(Me.YuriDrvKbn))
                Case "YURI"

                    ' ShoriKbn rides along on CmmBackupInfoData only for the handoff and is
                    ' cleared afterwards.
                    Me.CmmBackupInfoData.ShoriKbn = Me.ShoriKbn

                    Me.InstYuriBakResDel.AutoBakSVFlag = Me.AutoBakSVFlag

                    ' Result takes whatever the handoff returns, so a non-zero value here skips
                    ' the history entry.
                    Result = Me.InstYuriBakResDel.PubFuncDorveraDataBackupRestoreDelete(MyFormBase, "DBBACKUP", Me.CmmBackupInfoData, Nothing, Nothing)

                    Me.InstYuriBakResDel.AutoBakSVFlag = False

                    Me.CmmBackupInfoData.ShoriKbn = ""

                Case "DRV"
                    Try
                        '作成されたDBファイルを圧縮する
                        Dim CNT1 As Integer

                        CNT1 = 0
                        'DBBKFilesを元に
                        '実施されたDBファイル名のリストを作成する
                        For Each BackFileNm In Me.DBBKFiles
                            ' Picks the files to zip from DBBKFiles: ePAPDatabase.bak always, plus
                            ' every .bak and .ini name when the number database is included. With
                            ' WithoutMyNumberDB False this gives ePAPDatabase.bak,
                            ' ePAPNMDatabase.bak and ePAPNMDatabase.ini; the .zip names never
                            ' match.
                            If BackFileNm.Trim.Equals("ePAPDatabase.bak") OrElse _
                                (Me.WithoutMyNumberDB = False AndAlso _
                                    (BackFileNm.ToUpper.Contains(".BAK") OrElse BackFileNm.ToUpper.Contains(".INI"))) Then

                                ' Grows the array by one element per match and keeps the earlier
                                ' entries.
                                ReDim Preserve strFiles(CNT1)
                                strFiles(CNT1) = BackupSaki & BackFileNm
                                CNT1 = CNT1 + 1
                            End If
                        Next

                        'ＤＢファイルの圧縮とパスワード付与
                        pwd = ""
                        ' The zip name and password go together. The number zip uses the decoded
                        ' registry password, while the plain zip keeps pwd as it was set just
                        ' above.
                        If Me.WithoutMyNumberDB = False Then
                            zipFileNm = "ePAPNMDatabase.zip"
                            pwd = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\NMDB"), "YOUR_DECODE_KEY")
                        Else
                            zipFileNm = "ePAPDatabase.zip"
                        End If

                        'インスタンス作成して実行
                        GC.Collect()
                        ' FilePress returning False marks the run as failed. The .bak sources are
                        ' still deleted below.
                        If Not InstCommon.FilePress(strFiles, BackupSaki & zipFileNm, pwd) Then

                            Me.Result = 2

                        End If
                        GC.Collect()

                        '一時ファイルを処理結果に応じて削除または元に戻す
                        Me.MoveDelTempDBBKFile(BackupSaki, Me.Result)
                        If Not Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))).Equals("固定ディスク") Then
                            '指定ドライブの一時ファイルを処理結果に応じて削除または元に戻す
                            Me.MoveDelTempDBBKFile(TekiyouID & "\", Me.Result)

                        End If

                    Catch ex As Exception
                        '例外が発生した場合、一時移動ファイルを元に戻す
                        Me.MoveDelTempDBBKFile(BackupSaki, 2)

                        If Not Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))).Equals("固定ディスク") Then
                            '指定ドライブに一時移動ファイルを元に戻す
                            Me.MoveDelTempDBBKFile(TekiyouID & "\", 2)

                        End If
                        Throw ex
                    End Try

                    ' 圧縮元のDBファイルの削除
                    For Each BackFileNm In strFiles
                        Call System.IO.File.Delete(BackFileNm)
                    Next

                    ' The DRV path undoes the start counter and logs the elapsed time here, before
                    ' the copy to the target drive.
                    CmmCommon.CreateDeleteBackupExec(1, "")
                    CmmCommon.WriteDBBackupTime(1, "ドライブバックアップ所要時間")

                    '20111115 バックアップ完了ログの記録 add start
                    '排他が解除されたことを記録
                    LogUtil.Instance.PutBackupLog(Me.BackupSaki, "排他解除", "データベースの一括バックアップデータ作成処理の排他が解除されました。")

                    '----------------------------------------------------------------------------------------------------------------------------
                    ' 固定ディスク以外のドライブの場合コピー処理を行う 
                    If Trim(GetDriveTypeName(TekiyouID)) <> "固定ディスク" Then
                        ' Copies into the drive root, overwriting any existing file. On a fixed
                        ' disk the zip is already in place.
                        System.IO.File.Copy(BackupSaki & zipFileNm, TekiyouID & "\" & zipFileNm, True)
                    End If


            End Select

            If Me.Result <> 0 Then
                GoTo loopend
            End If
            'データ履歴登録
            Call Me.SetDataHistory(TekiyouID)

            ' Reaches loopend by way of the Finally block.
            GoTo loopend

        Catch ex As Exception
            ' Any failure in the backup steps lands here. It logs the error, puts parked files
            ' back in both places and rethrows to DataBaseBackupRestoreDelete.
            CmmCommon.WriteBackupLogLastChk(Me.BackupSaki, "異常終了", "データベースの一括バックアップ中にエラーが発生しました。" & vbCrLf & ex.Message, "")

            Me.Result = 2

            Me.MoveDelTempDBBKFile(BackupSaki, Me.Result)

            If Not Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))).Equals("固定ディスク") Then
                '指定ドライブに一時移動ファイルを元に戻す
                Me.MoveDelTempDBBKFile(TekiyouID & "\", Me.Result)

            End If

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end
            Throw ex
        Finally
            fastZip = Nothing
            MyFolbf = Nothing

            GC.Collect()

            ' Errors in the clean-up steps set Result to 2 and are rethrown, replacing any
            ' exception already in flight.
            Try
                'データお預かり所以外の場合、CRCチェックを行う
                If Not Me.YuriDrvKbn.ToUpper.Trim.Equals("YURI") Then
                    Dim SisutemKGAKbn As String = Me.ShoriKbn.Trim.ToUpper

                    If AutoBakSVFlag Then
                        ' For example, an AUTOBACKUP started from the scheduler gives the kind
                        ' AUTOBACKUPSV.
                        SisutemKGAKbn = Me.ShoriKbn.Trim.ToUpper & "SV"
                    End If

                    ' Runs the CRC check on the zip at the target drive, passing the log label and
                    ' the run kind.
                    CmmCommon.ChkCRCErr(TekiyouID & "\ePAPDatabase.zip", Me.BackupSaki, SisutemKGAKbn)
                Else
                    ' For YURI the dump files have already been handed off, so they are deleted
                    ' without a history entry (ArgLogFlag False).
                    DataBaseDelete(False)
                End If

                '作成されたZIPファイルの削除
                If Trim(GetDriveTypeName(TekiyouID)) <> "固定ディスク" Then
                    ' For YURI, TekiyouID is empty, GetDriveTypeName returns a storage label
                    ' rather than 固定ディスク, and zipFileNm is still empty, so nothing is deleted
                    ' here.
                    If zipFileNm.Trim.Length > 0 Then
                        ' For a removable or network drive, the staged zip in PRESS is removed
                        ' once it has been copied.
                        System.IO.File.Delete(BackupSaki & zipFileNm)
                    End If

                End If

                'ログイン情報とバックアップ情報を復帰
                Call Me.RestoreLoginUserBasicInfo()

                'パソコン起動時の一括自動バックアップ用exeを起動する
                If Me.ShoriKbn.Trim.ToUpper.Equals("BACKUP") Then
                    '自動バックアップ処理用exeを起動
                    If Not CmmCommon.ChkLocalTypeMB() Then
                        ' Restarts the background process by its full path, whereas the stop above
                        ' used only the file name.
                        Me.AutoBackupProcess(1, System.IO.Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "System", "AutoBackupData.exe"))
                    End If
                End If

            Catch ex As Exception
                Me.Result = 2

                ''共通エラー処理を追加 add 2011.11.15 start 
                InstCommon.PubSubWriteLog(ex, "")
                ''共通エラー処理を追加 add 2011.11.15 end

                Throw ex
            End Try

        End Try

loopend:

    End Function
#End Region

#Region "一時移動ファイル削除処理"
    ''********************************************************************************
    '''	<summary>
    '''         ゆりかごDB　一括バックアップ処理で
    '''         退避された一時ファイルの退避・削除・復帰をおこなう
    '''	</summary>
    ''' <remarks> 処理区分が負の場合は既存ファイルを一時ファイルに退避し、
    '''           0の場合は一時ファイルを削除し、それ以外は一時ファイルを元に戻す</remarks>
    ''********************************************************************************
    Private Sub MoveDelTempDBBKFile(ByVal ArgSakiPath As String, Optional ByVal ArgShoriKbn As Integer = -1)
        ' Makes one pass over every name in DBBKFiles. A kind below 0 parks an existing file as
        ' name.tmp, 0 deletes name.tmp, and anything else deletes the new file and renames
        ' name.tmp back. A name with a leftover .tmp always takes the .tmp branch, so parking over
        ' an earlier interrupted run deletes the current file and restores the .tmp. For example,
        ' ePAPDatabase.zip alone with -1 becomes ePAPDatabase.zip.tmp, and a later call with 0
        ' removes that .tmp.
        Dim ZipFile As String

        For Each ZipFile In Me.DBBKFiles
            If System.IO.File.Exists(ArgSakiPath & ZipFile & ".tmp") Then
                If ArgShoriKbn = 0 Then
                    '一時ファイルの削除
                    System.IO.File.Delete(ArgSakiPath & ZipFile & ".tmp")

                Else
                    If System.IO.File.Exists(ArgSakiPath & ZipFile & ".tmp") Then
                        If System.IO.File.Exists(ArgSakiPath & ZipFile) Then
                            '作成されたファイルの削除
                            System.IO.File.Delete(ArgSakiPath & ZipFile)
                        End If

                        '一時ファイルを元ファイル名に変更
                        System.IO.File.Move(ArgSakiPath & ZipFile & ".tmp", ArgSakiPath & ZipFile)
                    End If

                End If

            ElseIf System.IO.File.Exists(ArgSakiPath & ZipFile) Then

                ' Only the parking pass renames files. The delete and restore passes ignore names
                ' that have no .tmp.
                If ArgShoriKbn < 0 Then
                    '元ファイル名を一時ファイル名にリネーム
                    System.IO.File.Move(ArgSakiPath & ZipFile, ArgSakiPath & ZipFile & ".tmp")
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Registered as the FileFailure handler of the FastZip used for the library zips; its body is
    ''' empty.
    ''' </summary>
    Private Sub FileFailure(ByVal sender As Object, _
                            ByVal e As ICSharpCode.SharpZipLib.Core.ScanFailureEventArgs)

    End Sub

#End Region

#Region "DataBaseRestore"
    ''********************************************************************************
    '''	<summary>
    '''         ゆりかごDB　復旧処理
    '''	</summary>
    ''' <remarks>ゆりかごDBの復旧処理を行う</remarks>
    ''********************************************************************************
    Private Function DataBaseRestore()

        Dim Folderpath As String                                'フォルダパス
        Dim Drivepath As String                                 'ドライブパス
        Dim ExeFilepath As String                               'データ復元実行ファイル
        Dim TekiyouID As String                                 '指定ドライブ
        ' A single FastZip instance extracts both the library zip and the shared-folder zip in the
        ' YURI branch.
        Dim DirectoryCopySub As New ICSharpCode.SharpZipLib.Zip.FastZip '解凍用
        Dim ZipFilePath As String = ""                          '解凍するZIPファイルパス
        Dim DataShareNm As String                               '事務所共有の表示名
        Dim ExeStr As String

        ''2014年10月バージョン対応：旧環境DBファイルの為、復旧が出来ない事を示すフラグ(初期値 = False) add 2014.10.20 start
        Dim is_Old_DBF_file As Boolean = False
        ''2014年10月バージョン対応：旧環境DBファイルの為、復旧が出来ない事を示すフラグ(初期値 = False) add 2014.10.20 end

        Try
            ' 初期化
            Me.Result = -1

            ' バックアップ情報読込み
            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext)
            ' Result started at -1 and is set to 2 on each failure path. No line here sets it to
            ' 0, so a run that launches DBRestore.exe leaves -1.
            Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select

            '復旧元によりパスを決める
            Select Case Trim(UCase(Me.YuriDrvKbn))

                ' In the YURI branch Drivepath has no trailing backslash, unlike the DRV branch.
                Case "YURI"
                    'データお預かり所のフォルダ
                    Drivepath = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & Me.BasicInfoRow(0)("DiscernmentID")

                    ' Runs only when the caller asked for the library. The zip is extracted into a
                    ' new folder under ResFolPath named 顧問先ライブラリ_ plus the current time as
                    ' yyyyMMddHHmmss, so repeated restores land in separate folders.
                    If Me.KmnLib = True Then
                        '顧問先ライブラリが存在していたら解凍して、復元先に復旧する
                        If System.IO.File.Exists(Drivepath & "\DataLib.Zip") Then
                            '解凍処理(20111213 フォルダ追加)

                            'インスタンス作成して実行
                            '指定保存先にファイルを解凍する
                            DirectoryCopySub.RestoreDateTimeOnExtract = True
                            ' Keeps empty folders and restores the stored timestamps of the
                            ' extracted files.
                            DirectoryCopySub.CreateEmptyDirectories = True
                            DirectoryCopySub.ExtractZip(Drivepath & "\DataLib.Zip", ResFolPath & "\顧問先ライブラリ_" & Now.ToString("yyyyMMddHHmmss"), Nothing)
                            GC.Collect()
                        Else
                            ' A missing zip only shows a message; the database restore still goes
                            ' ahead.
                            CmmCommon.ShowMessage(MyFormBase.UserContext, "BAK_ERR_NotFile", "FileName", "顧問先ライブラリ")
                        End If

                    End If

                    If Me.JimCmm = True Then

                        'ローカル種別で表示名を判定する
                        If RegUtil.GetSettingString("LocalType", "SystemInfo").Equals("2") Then
                            ''単独
                            DataShareNm = "ドキュメントフォルダ"

                        Else
                            ' The same label names the extracted folder and the missing-file
                            ' message. For example, a LocalType of "2" gives ドキュメントフォルダ_ followed
                            ' by the timestamp.
                            DataShareNm = "事務所共有フォルダ"

                        End If

                        '解凍処理
                        If System.IO.File.Exists(Drivepath & "\ShareData.Zip") = True Then

                            'インスタンス作成して実行
                            '指定保存先にファイルを解凍する
                            DirectoryCopySub.RestoreDateTimeOnExtract = True
                            DirectoryCopySub.CreateEmptyDirectories = True
                            DirectoryCopySub.ExtractZip(Drivepath & "\ShareData.Zip", ResFolPath & "\" & DataShareNm & "_" & Now.ToString("yyyyMMddHHmmss"), Nothing)
                            GC.Collect()
                        Else
                            CmmCommon.ShowMessage(MyFormBase.UserContext, "BAK_ERR_NotFile", "FileName", DataShareNm)
                        End If
                    End If

                    ' An empty drive makes the history entry use the storage label from the
                    ' settings row.
                    TekiyouID = ""
                Case "DRV"

                    TekiyouID = Me.BasicInfoRow(0)("BackupDrive")

                    ' Extraction target for DRV restores. The catch block below deletes extracted
                    ' files only for this branch.
                    Folderpath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "PAPBACK\MELT\"
                    If Not System.IO.Directory.Exists(Folderpath) Then
                        System.IO.Directory.CreateDirectory(Folderpath)
                    End If

                    '解凍先をデータ復元元とする
                    Drivepath = Folderpath

                    'インスタンス作成して実行ZIPファイル決定
                    GC.Collect()

                    Dim NMZipFilePath As String
                    '２０１１．０８．２６ 固定ディスクかつクライアントサーバの"クライアント機"である場合はPAPBACKフォルダから読み込む
                    If Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))) = "固定ディスク" AndAlso AccessController.Instance.GetRemoteKbn(MyFormBase.UserContext) = "1" Then
                        ZipFilePath = TekiyouID & "\PAPBACK\ePAPDatabase.zip"
                        NMZipFilePath = TekiyouID & "\PAPBACK\ePAPNMDatabase.zip"

                    Else

                        ZipFilePath = TekiyouID & "\ePAPDatabase.zip"
                        NMZipFilePath = TekiyouID & "\ePAPNMDatabase.zip"

                    End If

                    'マイナンバー入りのZIPがある場合はそちらを使用する
                    Dim Password As String = ""
                    ' The number zip is preferred; when written by DataBaseBackup it also holds
                    ' the main .bak, so extracting it alone yields both databases.
                    If System.IO.File.Exists(NMZipFilePath) = True Then
                        ZipFilePath = NMZipFilePath
                        Password = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\NMDB"), "YOUR_DECODE_KEY")

                        'DBRestore.exeでマイナンバーDBを利用する場合
                        If Me.UseNumberLockStatus = True Then
                            ' UseNumberLockStatus matters only when the number zip exists. Without
                            ' that zip, the number database is never passed.
                            Me.WithoutMyNumberDB = False
                        Else
                            Me.WithoutMyNumberDB = True
                        End If
                    Else
                        'DBRestore.exeにマイナンバーの引数は渡さない
                        Me.WithoutMyNumberDB = True
                    End If

                    ' A failed extraction sets Result 2 and jumps to Loop_End. The Finally block
                    ' still runs, but the catch block's deletion of extracted files does not.
                    If Me.InstrZipUtil.FileMeltPasswordAdd(ZipFilePath, _
                                                           Folderpath, _
                                                           Password, True) = False Then
                        Me.Result = 2
                        GoTo Loop_End
                    End If
                    GC.Collect()

            End Select


            '2014年10月バージョン対応：一括バックアップファイルのバージョンを識別 add 2014.10.20 start
            Dim backupVersionInfo As CmmDBBackupHeaderAndVersionData = Me.InstDBGW.CheckDBBackupHeaderAndVersion(MyFormBase.UserContext, Drivepath & "\ePAPDatabase.bak")
            ' Raising an exception here, rather than returning, routes the old-backup case through
            ' the Catch block, so extracted files are deleted and the specific message is shown.
            If backupVersionInfo.IsOldEnvironmentDatabase Then

                is_Old_DBF_file = True

                'DBバージョンが古い事を知らせるため例外を発生させ、処理を中止
                Throw New Exception("2014年10月サービスパック以前のバックアップデータのため復旧できません。")


            End If
            '2014年10月バージョン対応：一括バックアップファイルのバージョンを識別 add 2014.10.20 end


            Select Case Trim(UCase(Me.ResShoriKbn))
                ' Sets the last argument of DBRestore.exe: "DATA" passes NoBackupDrive and
                ' "PROGDATA" passes the BackupDrive value. Any other ResShoriKbn leaves ExeStr as
                ' Nothing, which concatenates as an empty string.
                Case "DATA"
                    ExeStr = "NoBackupDrive"

                Case "PROGDATA"
                    ExeStr = Me.BasicInfoRow(0)("BackupDrive")

            End Select

            '履歴登録
            Call Me.SetDataHistory(TekiyouID)

            ' The history entry is written before the other windows close. If they refuse to
            ' close, Result becomes 2 and DBRestore.exe is not started.
            If Not FormController.Instance.AllClose Then
                Me.Result = 2
                GoTo Loop_End
            End If

            ' Waits 5000 ms (5 s) and then pumps messages once before the launch.
            System.Threading.Thread.Sleep(5000)

            Application.DoEvents()

            ExeFilepath = System.IO.Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "System", "DBRestore.exe")

            'DBRestore.exeを起動して復旧する

            If Not Me.WithoutMyNumberDB Then
                ' Starts DBRestore.exe without waiting for it to exit, so this method returns
                ' while the restore runs. The two .bak paths are joined by "|", followed by a
                ' space and ExeStr, for example "<dir>\ePAPDatabase.bak|<dir>\ePAPNMDatabase.bak
                ' NoBackupDrive".
                System.Diagnostics.Process.Start(ExeFilepath, _
                                                 (Drivepath & "\ePAPDatabase.bak|" & Drivepath & _
                                                 "\ePAPNMDatabase.bak " & _
                                                 ExeStr).Replace("\"c, System.IO.Path.DirectorySeparatorChar)) ' Mono reads \ in arguments as an escape
            Else
                ' Passes only the main .bak, followed by a space and ExeStr.
                System.Diagnostics.Process.Start(ExeFilepath, _
                                                 (Drivepath & "\ePAPDatabase.bak " & _
                                                 ExeStr).Replace("\"c, System.IO.Path.DirectorySeparatorChar))

            End If


        Catch ex As Exception
            '解凍したデータベース（ePAPDataBase.bak,ePAPNMDatabase.bak,ePAPNMDatabase.ini） の解凍ファイルを削除する
            'パスが一時データの場合のみ処理を行う

            If Trim(UCase(Me.YuriDrvKbn)) = "DRV" Then
                '(1)データベースのバックアップファイル "ePAPDatabase.bak"  
                If System.IO.File.Exists(Drivepath & "\ePAPDatabase.bak") Then
                    ' Keyed on the main .bak. File.Delete does not throw for a missing file, so
                    ' absent number files cause no error.
                    System.IO.File.Delete(Drivepath & "\ePAPDatabase.bak")
                    System.IO.File.Delete(Drivepath & "\ePAPNMDatabase.bak")
                    System.IO.File.Delete(Drivepath & "\ePAPNMDatabase.ini")
                End If
            End If

            'エラーメッセージを表示
            '2014年10月バージョン：DB古い場合のエラーMSG add 2014.10.20 start
            If is_Old_DBF_file Then
                ' The flag set just before the raise selects the old-backup message.
                UIUtil.ShowErrorMessage("2014年10月サービスパック以前のバックアップデータのため復旧できません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)

            Else
                UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)

            End If
            '2014年10月バージョン：DB古い場合のエラーMSG add 2014.10.20 end

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end

            Me.Result = 2
            ' Rethrown so that DataBaseBackupRestoreDelete undoes the start counter and sets
            ' Result to 2.
            Throw ex


        Finally
            DirectoryCopySub = Nothing
            GC.Collect()

        End Try

Loop_End:

    End Function
#End Region

#Region "Delete"
    ''********************************************************************************
    '''	<summary>
    '''         ゆりかごDB　削除処理を行う
    '''	</summary>
    ''' <remarks>ゆりかごDBの削除処理を行う</remarks>
    ''********************************************************************************
    Private Function DataBaseDelete(Optional ByVal ArgLogFlag As Boolean = True)
        ' Stays empty for YURI, so the history entry uses the settings label.
        Dim TekiyouID As String = ""                            '指定ドライブ
        Dim Drivepath As String                                 'ドライブパス
        Dim BackFileNm As New List(Of String)

        Try

            ' Starts from a copy of DBBKFiles, so adding the YURI archive name leaves the shared
            ' list unchanged.
            BackFileNm.AddRange(Me.DBBKFiles)

            ' 初期化
            Me.Result = 0

            ' バックアップ情報読込み
            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext)
            Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select


            ' データの一括バックアップの場合
            ' ドライブの場合
            Select Case Trim(UCase(Me.YuriDrvKbn))
                Case "YURI"
                    Drivepath = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & Me.BasicInfoRow(0)("DiscernmentID") & "\"
                    ' YURI also removes the archive named from FolderID and DiscernmentID; for
                    ' example, F1 and D9 give PAPWinbac_F1_D9.ZIP.
                    BackFileNm.Add("PAPWinbac_" & Me.BasicInfoRow(0)("FolderID") & "_" & Me.BasicInfoRow(0)("DiscernmentID") & ".ZIP")

                Case "DRV"
                    TekiyouID = Me.BasicInfoRow(0)("BackupDrive")

                    '固定ディスクかつクライアント機の場合は、PAPBACKフォルダから呼び出す
                    If Trim(GetDriveTypeName(Me.BasicInfoRow(0)("BackupDrive"))) = "固定ディスク" AndAlso AccessController.Instance.GetRemoteKbn(MyFormBase.UserContext) = "1" Then
                        ' Uses the same folder rule as backup and restore.
                        Drivepath = TekiyouID & "\PAPBACK\"
                    Else
                        Drivepath = TekiyouID & "\"
                    End If

            End Select

            '作成されたＤＢファイルの削除 
            For Each DBFile In BackFileNm

                ' Deletes only files that exist. A folder holding none of them produces no change
                ' apart from the history entry.
                If System.IO.File.Exists(Drivepath & DBFile) Then
                    System.IO.File.Delete(Drivepath & DBFile)

                End If

            Next

            ' 履歴登録
            If ArgLogFlag Then
                ' The DELETE branch passes True. The YURI backup clean-up passes False, so one
                ' backup produces one history row.
                Call Me.SetDataHistory(TekiyouID)
            End If

        Catch ex As Exception
            ' Shows the error dialog regardless of AutoBakSVFlag, then rethrows.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end

            Me.Result = 2
            Throw ex
        End Try

    End Function

#End Region

#Region "復元処理"
    ''********************************************************************************
    '''	<summary>
    '''         ログインユーザーテーブルを全削除し、バックアップ情報の実行チェックをオフにする
    '''	</summary>
    ''' <remarks>ログインユーザーテーブルを全削除し、バックアップ情報の実行チェックをオフにする</remarks>
    ''********************************************************************************
    Private Function AllDelLoginUserCancelExecChk()

        ' Clears the whole login table, this session's row included, and saves ExecutionChk False.
        ' MotoLoginUserDS and MotoBasicInfoDS, taken earlier in the login wait, are what bring
        ' both back.
        Try
            ' ログイン情報の全削除
            InstDBGW.DeleteLoginUserAllData(MyFormBase.UserContext)

            ' 実行チェックをオフに更新
            Me.CmmBackupInfoData = Me.CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(MyFormBase.UserContext)
            Me.BasicInfoRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select

            'データセットの中から該当箇所の値を書き換える
            Me.BasicInfoRow(0)("ExecutionChk") = False

            ' Writes back the DataSet that the edited row belongs to before saving through
            ' InstDSSGW.
            Me.CmmBackupInfoData.CmmBackupInfoDataDs = Me.BasicInfoRow(0).Table.DataSet
            Me.InstDSSGW.SetCmmBackupInfoLogic(MyFormBase.UserContext, Me.CmmBackupInfoData)

        Catch ex As Exception
            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end

            Throw ex
        End Try

    End Function
    ''********************************************************************************
    '''	<summary>
    '''         ログインユーザーテーブル、バックアップ情報の復元を行う
    '''	</summary>
    ''' <remarks>ログインユーザーテーブル、バックアップ情報の復元を行う</remarks>
    ''********************************************************************************
    Private Function RestoreLoginUserBasicInfo() As Integer

        ' Starts from the pre-run snapshot, so settings changed during the run are lost except the
        ' seven columns copied below from the current row. ExecutionChk is always saved as True.
        Try
            '正しい値を書き込んで再度BackupDSを更新する
            MotoBasicInfoDS.Tables(0).Rows(0)("ExecutionChk") = True

            ' バックアップ情報は、更新対象のレコードが１件なのでデータセットから決め打ちで取得
            Dim BackupDataRow As DataRow = Me.CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)
            ' BackupSakiKbn carries the destination chosen for AUTOBACKUP into the saved settings.
            MotoBasicInfoDS.Tables(0).Rows(0)("BackupSakiKbn") = NullReplace.NStr(BackupDataRow("BackupSakiKbn"))
            MotoBasicInfoDS.Tables(0).Rows(0)("IDPasswordKbn") = NullReplace.NStr(BackupDataRow("IDPasswordKbn"))
            MotoBasicInfoDS.Tables(0).Rows(0)("FolderID") = NullReplace.NStr(BackupDataRow("FolderID"))
            MotoBasicInfoDS.Tables(0).Rows(0)("Password") = NullReplace.NStr(BackupDataRow("Password"))
            MotoBasicInfoDS.Tables(0).Rows(0)("HirobaIDPasswordKbn") = NullReplace.NStr(BackupDataRow("HirobaIDPasswordKbn"))
            MotoBasicInfoDS.Tables(0).Rows(0)("HirobaUserID") = NullReplace.NStr(BackupDataRow("HirobaUserID"))
            MotoBasicInfoDS.Tables(0).Rows(0)("HirobaPassword") = NullReplace.NStr(BackupDataRow("HirobaPassword"))

            'データセットの中から該当箇所の値を書き換える
            Me.CmmBackupInfoData.CmmBackupInfoDataDs = Me.MotoBasicInfoDS
            ' After this assignment CmmBackupInfoData holds the snapshot DataSet itself.
            Me.InstDSSGW.SetCmmBackupInfoLogic(MyFormBase.UserContext, Me.CmmBackupInfoData)

            ' ログイン情報の復旧
            If Not LoginUserRow Is Nothing AndAlso LoginUserRow.Length > 0 Then
                ' Re-inserts every snapshot row, this session's included, then clears
                ' LoginUserRow. A second call therefore saves the settings again but inserts no
                ' rows.
                Call InstDBGW.InsertLoginUser(MyFormBase.UserContext, MotoLoginUserDS.Tables(0))
                Me.LoginUserRow = Nothing
            End If

        Catch ex As Exception
            ' A failure is logged with a prompt to restart and log in again, shown as a dialog
            ' only for interactive runs, and then rethrown.
            CmmCommon.WriteBackupLogLastChk(Me.BackupSaki, "異常終了", "ログイン情報とバックアップ情報の復元に失敗しました。一度e-PAPを終了して、再度ログインしなおしてください。" & vbCrLf & ex.Message, "")

            If Me.AutoBakSVFlag = False Then
                ' エラーメッセージを表示
                UIUtil.ShowErrorMessage("ログイン情報とバックアップ情報の復元に失敗しました。" & vbCr & "一度e-PAPを終了して、再度ログインしなおしてください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end

            Throw ex
        End Try

        ' Always returns 0; failures are reported through the exception.
        Return 0

    End Function
#End Region

#Region "メッセージ表示"

    ''' <summary>
    ''' Returns True only when the dialog result is OK; every other result counts as False.
    ''' </summary>
    Private Function ConfirmMessage(ByVal MessageID As String, ByVal SelectID As Integer, _
                           Optional ByVal MsgParam As String = Nothing, Optional ByVal MsgStr As String = Nothing) As Boolean
        Dim dlgRet As DialogResult = CmmCommon.ShowMessage(MyFormBase.UserContext, MessageID, MsgParam, MsgStr)
        If dlgRet = DialogResult.OK Then

            Return True

        Else
            Return False

        End If
    End Function
#End Region

#Region "データ履歴登録処理"
    ''********************************************************************************
    '''	<summary>
    '''         データ履歴への履歴登録ロジック呼び出しを行う
    '''	</summary>
    ''' <remarks>データ履歴に『バックアップ・復旧・削除』の処理を登録する</remarks>
    ''********************************************************************************
    Private Function SetDataHistory(ByVal ArgBakSakiDrv As String)

        ' BRKbn codes are 0 for backup, 1 for restore and 2 for delete. Backup and restore names
        ' get the (ﾏ) prefix when the number database was included.
        Dim Brkbn As Integer
        Dim KomonsakiName As String
        Dim DataHistoryDS As DataSet
        Dim Drivepath As String

        Try
            'パラメーター初期化
            Select Case Trim(UCase(Me.ShoriKbn))
                Case "BACKUP", "AUTOBACKUP"

                    If Not Me.WithoutMyNumberDB Then
                        KomonsakiName = "(ﾏ)データベースのバックアップ"
                    Else
                        KomonsakiName = "データベースのバックアップ"
                    End If
                    Brkbn = 0

                Case "RESTORE"

                    If Not Me.WithoutMyNumberDB Then
                        KomonsakiName = "(ﾏ)データベースの復旧"
                    Else
                        KomonsakiName = "データベースの復旧"
                    End If
                    Brkbn = 1

                Case "DELETE"
                    KomonsakiName = "データベースの削除"
                    Brkbn = 2

            End Select
            'データ履歴のデータセットを取得
            DataHistoryDS = Me.InstDBGW.GetAllDataHistory(MyFormBase.UserContext).DataHistoryDS
            '取得したデータセットの中を空にし、変更したい項目の値を上書きする
            DataHistoryDS.Tables(0).Rows.Clear()
            DataHistoryDS.Tables(0).NewRow()
            ' On the emptied table Select returns an empty array, and Rows.Add with no values
            ' appends one row of column defaults. That row becomes row 0, which is filled in
            ' below.
            DataHistoryDS.Tables(0).Rows.Add(DataHistoryDS.Tables(0).Select)
            DataHistoryDS.Tables(0).Rows(0)("JimushoID") = MyFormBase.UserContext.JimushoID                         '事務所ＩＤ
            DataHistoryDS.Tables(0).Rows(0)("BRKbn") = Brkbn                                                        '履歴区分
            DataHistoryDS.Tables(0).Rows(0)("KomonsakiName") = KomonsakiName                                        '処理名
            DataHistoryDS.Tables(0).Rows(0)("BRUpdate") = Now                                                       'バックアップ・復旧処理時刻
            DataHistoryDS.Tables(0).Rows(0)("BackupDrive") = ArgBakSakiDrv
            ' For an empty drive this is the storage label from the settings row rather than a
            ' drive type.
            DataHistoryDS.Tables(0).Rows(0)("BackupDriveKind") = GetDriveTypeName(ArgBakSakiDrv)

            Call Me.InstDBGW.InsertDataHistory(MyFormBase.UserContext, DataHistoryDS)
            ' 16-3:バックアップ・復旧・削除履歴へのメニュー名記録
            Dim Menu As String

            Menu = "バックアップ復旧"

            '操作のログをCSVに記録する処理を実行
            'Function引数のユーザーコンテクストに、一括バックアップ操作をするユーザーの情報が格納されていることに留意

            'マイナンバー操作の為のLog記録の呼び出し
            '削除時にはマイナンバーのLogを出さない
            If Not Trim(UCase(Me.ShoriKbn)) = "DELETE" Then

                'マイナンバーDB対象の確認
                If Not Me.WithoutMyNumberDB Then

                    ' The number log covers only runs that included the number database. Deletes
                    ' always log [削除] in the Else branch below.
                    Dim NCSVLogMsg As String    'CSVLog詳細メッセージ格納

                    NCSVLogMsg = ""
                    '処理区分で処理モード判定
                    Select Case Trim(UCase(Me.ShoriKbn))
                        Case "BACKUP"
                            NCSVLogMsg = "[バックアップ]一括手動"
                        Case "AUTOBACKUP"
                            NCSVLogMsg = "[バックアップ]一括自動"
                        Case "RESTORE"

                            '復旧対象区分で対象ファイル判定
                            Select Case Trim(UCase(Me.YuriDrvKbn))
                                Case "YURI"
                                    ' YURI reads the timestamp of a fixed file in the YURIDATA
                                    ' folder; DRV reads that of ePAPNMDatabase.zip in the drive
                                    ' root.
                                    Drivepath = Mid(Trim(Application.StartupPath.Trim()), 1, 2) & "\PAPBACK\YURIDATA\" & "z999" & "\ePAPNMDatabase.bak"
                                Case "DRV"
                                    Drivepath = NullReplace.NStr(Me.BasicInfoRow(0)("BackupDrive")) & "\ePAPNMDatabase.zip"

                            End Select
                            '復旧するファイルのタイムスタンプを取得
                            Dim dt As DateTime

                            ' The file's last write time goes into the message formatted as
                            ' yyyy/MM/dd.
                            dt = System.IO.File.GetLastWriteTime(Drivepath)

                            'Brkbn = 1 につき復旧操作を指定
                            NCSVLogMsg = "[復旧]一括手動" & "(バックアップデータ:" & dt.ToString("yyyy/MM/dd") & "分)"
                    End Select

                    ' The menu name バックアップ復旧 is shared by both number log calls.
                    CmmCommon.MyNumLogRegist(MyFormBase.UserContext, Menu, NCSVLogMsg, "", "")

                End If

                '復旧以外でログ出力する場合、個人情報保護ログを記録
                If Not Trim(UCase(Me.ShoriKbn)).Equals("RESTORE") Then
                    ' Apart from RESTORE, this point is reached only by BACKUP and AUTOBACKUP. The
                    ' personal-information log is written when IsSubSystemInstallMulti returns
                    ' True for the three listed codes.
                    If AccessController.Instance.IsSubSystemInstallMulti(MyFormBase.UserContext, _
                    New List(Of String) From {"Nen", "Hcs", "Nky"}) Then
                        MyFormBase.RegistPersonalInfoLog(FwkConst.PersonalInfoLogKbn.BackupAndRegist, MyFormBase.UserContext, "バックアップ・復旧", "")
                    End If
                End If

            Else
                '削除時には処理モードに「[削除]一括手動」を送出
                CmmCommon.MyNumLogRegist(MyFormBase.UserContext, Menu, "[削除]一括手動", "", "")

            End If

        Catch ex As Exception

            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end

            Throw ex
        End Try

    End Function
#End Region

#Region "ドライブタイプ判別処理"
    ''********************************************************************************
    '''	<summary>
    '''         データを保管しているドライブの種類を識別し、文字列で結果を返す
    '''	</summary>
    ''' <remarks>データが保管されているドライブのタイプを判別する</remarks>
    ''********************************************************************************
    Private Function GetDriveTypeName(ByVal ArgChkDrv As String) As String

        ' Several callers compare the result with the text 固定ディスク, so changing these labels
        ' changes which folder backups and restores use.
        Try
            ' An empty drive means a storage destination rather than a drive. BackupSakiKbn 0
            ' gives one label; any other value, or a missing row array, gives the other.
            If Trim(ArgChkDrv) = "" Then
                '取得したバックアップ情報より、データを保管している場所の種類を識別し、文字列で結果を返す
                If Not Me.BasicInfoRow Is Nothing AndAlso NullReplace.NInt(Me.BasicInfoRow(0)("BackupSakiKbn")) = 0 Then
                    'ゆりかごの場合
                    GetDriveTypeName = "ゆりかごデータお預かり所"
                Else
                    'それ以外の場合
                    GetDriveTypeName = "データお預かり所"
                End If

            Else
                ' GetDriveType needs the root with its trailing backslash, e.g. "D:\" for "D:".
                If Not ArgChkDrv.EndsWith("\") Then ArgChkDrv = ArgChkDrv & "\"
                'ドライブの種類を取得
                Select Case GetDriveType(ArgChkDrv)
                    ' Win32 codes: 2 removable, 3 fixed, 4 remote, 5 CD-ROM, 6 RAM disk. Codes 0
                    ' and 1 (unknown type and no root directory) fall to Case Else.
                    Case 3
                        ' ドライブは固定ディスク
                        GetDriveTypeName = "固定ディスク"
                    Case 2
                        ' ドライブはリムーバブルディスク
                        GetDriveTypeName = "リムーバブルディスク"
                    Case 4
                        ' ドライブはネットワーク ドライブ
                        GetDriveTypeName = "ネットワーク ドライブ"
                    Case 5
                        ' ドライブはCD-ROM ドライブ
                        GetDriveTypeName = "CD-ROM ドライブ"
                    Case 6
                        ' ドライブはRAM ディスク
                        GetDriveTypeName = "RAM ディスク"
                    Case Else
                        ' A drive letter with no such drive ends up here, and callers treat it
                        ' like any other non-fixed drive.
                        GetDriveTypeName = "指定ドライブの種類が判別できません"
                End Select
            End If
        Catch ex As Exception
            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end
            Throw ex
        End Try

    End Function
#End Region

#Region "自動バックアッププロセス処理"

    ''' <summary>
    ''' Kind 0 kills the process by name through InstCommon.KillProcess, and kind 1 starts it by
    ''' path. Any other kind does nothing.
    ''' </summary>
    Private Sub AutoBackupProcess(ByVal ArgShoriKbn As Integer, ByVal ArgExec As String)
        Try
            Select Case ArgShoriKbn
                Case 0
                    'アプリケーションの終了
                    InstCommon.KillProcess(ArgExec)
                Case 1
                    'アプリケーションの起動
                    System.Diagnostics.Process.Start(ArgExec)

            End Select

        Catch ex As Exception
            ''共通エラー処理を追加 add 2011.11.15 start 
            InstCommon.PubSubWriteLog(ex, "")
            ''共通エラー処理を追加 add 2011.11.15 end 
            Throw ex
        End Try
    End Sub
#End Region

End Class
