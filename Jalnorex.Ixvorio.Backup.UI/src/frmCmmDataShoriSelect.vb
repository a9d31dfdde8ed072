' Lets the user pick a destination, a method and a scope for a backup, restore or delete run, and
' then drives that run through confirmation, data checks and follow-up dialogs; the run's kind
' (ShoriKbn) comes from the CommonBackupDataHolder at load. On load, the stored settings row
' decides which destinations are allowed and which options start selected. The ValueChanged
' handlers call SetOptionInitialValue, SetShoriSelectText and SetLblMethod to keep the three
' option groups, their texts and the my-number checkbox consistent. btnStart_Click sends the first
' destination to DorveraSelect, and the drive destination to DataBaseSelect or KobetsuSelect by
' method. Each of these confirms through KaishiMsg, writes the choices back with SetSetting,
' checks that backup data exists, fills the shared PrvObjDataHolder, and ends in the progress
' dialog or in the long-lived InstfrmDBBakRetDel form.
Option Explicit On
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports System.IO

Public Class frmCmmDataShoriSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "定数宣言"
    ''' <summary>
    ''' Compared with cboHojinKojinSelect.Value to build the "HojinKojinKbn = 0" filter; the
    ''' individual case is compared with a literal instead.
    ''' </summary>
    Private Const Hojin As String = "法人"
    ''' <summary>
    ''' HojinKojinKbn codes: 0 is corporate and 1 is individual. HasSelectData and the DataTable
    ''' filters use the same values, written as literals.
    ''' </summary>
    Private Const HojinKbn As String = "0"
    Private Const KojinKbn As String = "1"
    ''' <summary>
    ''' Separator between key and value in the info files that HasSelectData reads, for example
    ''' "HojinKojinKbn=1".
    ''' </summary>
    Private Const SubSystemMark As String = "="
    Private Const Kara As String = "～"
    Private Const SubSystemStartRow As Integer = 7
    Private Const SubSystemMaxRow As Integer = 26
    Private Const DT As String = "BAKKMNDT"
    Private Const CmmDT As String = "BAKCMMDT"

    ''' <summary>
    ''' Shared CommonAction used by HasTargetDriveDBData to turn a DBNull BackupDrive into a string.
    ''' </summary>
    Private CommonActionObj As New CommonAction

    ''' <summary>
    ''' Passed as the SelectID of ConfirmMessage for plain error notices. The value is not tested
    ''' afterwards.
    ''' </summary>
    Private Const DataCancel As Integer = 0
    ''' <summary>
    ''' Returned by SetForm when neither destination is allowed (Load treats -1 as DSS_ERR_001), and
    ''' by HasSelectData for a file that looks empty.
    ''' </summary>
    Private Const DataErr As Integer = -1
    Private Const DataCorrect As Integer = 1

    ''' <summary>
    ''' Appended to the stored BackupDrive by HasTargetDriveData when the drive destination is
    ''' selected. For example, "E:" becomes "E:\PAPBACK\DATA\".
    ''' </summary>
    Private Const DataDrive As String = "\PAPBACK\DATA\"

    ''' <summary>
    ''' Wildcard for the per-client info files. HasTargetDriveData then drops the ".ZIP" archives
    ''' that this pattern also matches.
    ''' </summary>
    Private Const FileSearchKey As String = "BAKKMNIF*"

    Private Const FromJigyoKikan As String = "FromJigyoKikan"

#End Region
#Region "構造体"
    Private Structure CommTextStructure
        Public StKeyname As String
        Public StParam As String
        Public StId As String
        Public StPass As String
        Public StComno As String
        Public StDocname As String
        Public StComment As String
        Public StPerson As String
        Public StName As String
        Public StDate As String
    End Structure
#End Region
#Region "変数宣言"

    '初期処理時に使用する
    Public CmmBackupInfoData As CmmBackupInfoData
    Public CmmKomonsakiInfoData As CmmKomonsakiInfoData
    Private CmmKomonsakiInfoDS As DataSet = New DataSet
    ''' <summary>
    ''' Holds the single settings row ("CmmBackupInfo" table). SetForm, SetFormInitialValue,
    ''' SetOptionInitialValue and the data checks read row 0, and SetSetting writes the user's
    ''' choices back into it.
    ''' </summary>
    Private CmmBackupInfoDS As DataSet = New DataSet

    '初期処理時に使用する
    Private CmmDataShoriSelectLogic As CmmDataShoriSelectLogicGW = New CmmDataShoriSelectLogicGW

    Dim HasChengeBackup As Boolean = False

    ''' <summary>
    ''' "BACKUP", "RESTORE" or "DELETE", read from the data holder at load. Nearly every branch in
    ''' the form compares against these exact upper-case strings.
    ''' </summary>
    Dim ShoriKbn As String = ""         '処理種類

    ''' <summary>
    ''' NaibuID, PrvStrKomonsakiID and PrvStrNendo are parallel arrays: element i of each describes
    ''' the same client. They are filled by KomonsakiSelect, or by PrvSubSetArgDataList with the
    ''' placeholders "すべて"/"最新年度", and are cleared at the end of every start run.
    ''' </summary>
    Private NaibuID() As String         '内部ID
    Private PrvStrKomonsakiID() As String       '顧問先ID
    Private PrvStrNendo() As String             '事業年度

    Private CommTxtPath As String       'コモン設定ファイルのパス
    Private DataFolderPath As String    '戻しデータを格納するテンポラリフォルダパス

    ''' <summary>
    ''' Carries MethodKbn, the client arrays, the corporate/individual filter, the my-number flag
    ''' and the returned Status between this form and the list and progress dialogs.
    ''' DataListProgress sets it to Nothing, so btnStart_Click creates a new one for each run.
    ''' </summary>
    Private PrvObjDataHolder As New DataBackupDataHolder

    Private PrvObjCommon As CmmCommon = New CmmCommon

    ''' <summary>
    ''' Created once for the form's lifetime. Settings pushed in one step (KmnLib, JimCmm,
    ''' ResFolPath, UseNumberLockStatus) are still present when a later step calls ShowDialog or
    ''' DataBaseSaishinKomonsakiRestore on it.
    ''' </summary>
    Private InstfrmDBBakRetDel As New frmCmmDataBaseBackupRestoreDelete
    Private InstDBBakRetDelGW As New CmmDataBaseBackupRestoreDeleteLogicGW

    ''' <summary>
    ''' Instance used only by YuriBakDataDelete to run the "DELETE" call of the storage module.
    ''' </summary>
    Private InstYuriBakResDel As New CmmDorveraDataBackupRestoreDelete
    ''' <summary>
    ''' Both fields are refreshed at every start click. KaishiMsg reads them later in the same run
    ''' to decide whether an extra my-number confirmation appears.
    ''' </summary>
    Private numberLockStatus As FwkConst.MyNumberLockStatus
    Private canUseNumberLockStatus As Boolean
    ''' <summary>
    ''' Set from the download checkbox at start and reset in btnStart_Click's Finally.
    ''' DataBaseSelect reads it to decide whether to log in and download a backup before restoring.
    ''' </summary>
    Private SmartStorageDownload As Boolean = False

#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitializeComponent()

    End Sub

#Region "ドライブ種類を取得"
    ''' <summary>
    ''' ドライブ種類を取得
    ''' </summary>
    ''' <param name="ArgStrChkDrv"></param>
    ''' <remarks></remarks>
    Private Function PrvFuncGetDriveType(ByVal ArgStrChkDrv As String) As String

        ' Maps the Win32 GetDriveType code to a Japanese label: 2 removable, 3 fixed, 4 network, 5
        ' CD-ROM, 6 RAM disk. Codes 0 (unknown) and 1 (no root directory) fall to the last label.
        ' HasTargetDriveDBData compares the returned text with "固定ディスク", so the label text is part
        ' of the contract.
        Try
            Select Case GetDriveType(ArgStrChkDrv)
                Case 3
                    Return "固定ディスク"
                Case 2
                    Return "リムーバブルディスク"
                Case 4
                    Return "ネットワーク ドライブ"
                Case 5
                    Return "CD-ROM ドライブ"
                Case 6
                    Return "RAM ディスク"
                Case Else
                    Return "指定ドライブの種類が判別できません"
            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Win32 GetDriveType takes a root path such as "E:\". HasTargetDriveDBData appends the
    ''' trailing backslash before calling it.
    ''' </summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" ( _
     ByVal DriveName As String) As Integer
#End Region

#Region "イベント処理"

    Private Sub frmCmmDataShoriSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The cast fails if DataHolder is not a CommonBackupDataHolder. The Catch below then
            ' shows the generic error and closes the form.
            ShoriKbn = CType(Me.DataHolder, CommonBackupDataHolder).ShoriKbn

            CmmBackupInfoData = CmmDataShoriSelectLogic.GetCmmBackupInfoLogic(UserContext)
            CmmBackupInfoDS = CmmBackupInfoData.CmmBackupInfoDataDs
            ' RESTORE also reveals the download panel. These DisplayText writes need the
            ' designer's scope list to already hold at least two items, because
            ' SetFormInitialValue clears and rebuilds that list afterwards.
            If ShoriKbn = "RESTORE" Then
                Me.pnlSmartStorageDownload.Visible = True
                Me.optShoriSelect.Items(0).DisplayText = "すべての年度の全顧問先を復旧します。"
                Me.optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を復旧します。"
            ElseIf ShoriKbn = "DELETE" Then
                Me.optShoriSelect.Items(0).DisplayText = "すべての年度の全顧問先を削除します。"
                Me.optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を削除します。"
            End If
            Dim RetConst As Integer

            RetConst = SetForm()

            ' SetForm returns -2 when the settings table has no row and -1 when neither
            ' destination is allowed. Both exit before SetFormInitialValue, which reads row 0
            ' unconditionally.
            If RetConst = -1 Then
                ConfirmMessage("DSS_ERR_001", DataCancel)
                'frmオブジェクトを閉じる
                Me.Dispose(True)
                Exit Sub
            ElseIf RetConst = -2 Then
                ConfirmMessage("DSS_ERR_002", DataCancel)
                'frmオブジェクトを閉じる
                Me.Dispose(True)
                Exit Sub
            End If

            'フォームの設定を行う
            SetFormInitialValue()

            ' The my-number checkbox is shown only for BACKUP. Other runs still set its Checked
            ' value in code, for example KaishiMsg during a restore.
            If ShoriKbn = "BACKUP" Then
                chkMyNumber.Visible = True
            Else
                chkMyNumber.Visible = False
            End If

        Catch ex As Exception
            ' Any failure while loading (settings fetch, cast, initial layout) logs the exception
            ' and closes the form instead of leaving it half set up.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing
            Me.Close()
            Exit Sub
        End Try

    End Sub

#End Region

#Region "ボタンイベント処理"

    Private Sub btnSansho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansho.Click
        Dim SelectDialog As DialogResult         'DialogResult用変数
        Dim sansho As New FolderBrowserDialog 'FolderBrowserDialog作成

        Try
            sansho.Description = "復旧先フォルダの場所を選択してください。"
            ' The dialog opens at the folder already typed. Only an OK result copies the chosen
            ' path back, so Cancel keeps the previous text.
            sansho.SelectedPath = txtSelectFolder.Text
            sansho.ShowNewFolderButton = False

            '実行
            SelectDialog = sansho.ShowDialog

            If (SelectDialog = Windows.Forms.DialogResult.OK) Then

                txtSelectFolder.Text = sansho.SelectedPath
            End If


        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            UIUtil.ShowErrorMessage("参照画面の起動に失敗しました。" + ControlChars.NewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            sansho.Dispose()
        End Try

    End Sub

    Private Sub btnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOption.Click


        ' The button text itself is the expanded/collapsed state. SetOptionBtn reads it right
        ' after this toggle to choose the layout, so both strings must stay identical to those in
        ' SetOptionBtn.
        Select Case Trim(btnOption.Text)
            Case "オプション>>"
                btnOption.Text = "オプション<<"

            Case "オプション<<"
                btnOption.Text = "オプション>>"

        End Select

        SetOptionBtn()

    End Sub

#End Region

#Region "ラジオボタン値変更イベント処理"

    Private Sub optBackupSaki_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBackupSaki.ValueChanged

        ' Changing destination or method can force or unlock the other groups, so the selection
        ' rules run before the scope texts and the method label are rebuilt.
        SetOptionInitialValue()
        SetShoriSelectText()

    End Sub

    Private Sub optMethodSelect_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMethodSelect.ValueChanged

        SetOptionInitialValue()
        SetShoriSelectText()

    End Sub

#End Region

#Region "ラジオボタンクリックイベント処理"

    Private Sub optBackupYuri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBackupSaki.Click

    End Sub

    Private Sub optBackupDrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SetOptBackUpSaki()

    End Sub

#End Region

    Private Sub optShoriSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShoriSelect.ValueChanged

        ' And binds tighter than Or here, so the combo is enabled only for (BACKUP and scope 1) or
        ' (not BACKUP and scope 2). Both are the client-selection options; for example, RESTORE
        ' with scope 2 enables it.
        SetLblMethod()

        If Trim(ShoriKbn) = "BACKUP" And _
            optShoriSelect.CheckedIndex = 1 Or _
            Not (Trim(ShoriKbn) = "BACKUP") And _
            optShoriSelect.CheckedIndex = 2 Then

            cboHojinKojinSelect.Enabled = True

        Else

            cboHojinKojinSelect.Enabled = False

        End If

    End Sub

#Region "終了ボタン"
    ''' <summary>
    ''' 終了ボタンクリック時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        Me.Close() ' Close, not Dispose: Mono leaves the owner of a disposed modal dialog disabled

    End Sub
#End Region

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim RetConst As Integer
        Dim canPutMyNumber As Boolean = chkMyNumber.Checked
        ' The lock status is queried at every click, so the checks here and in KaishiMsg see the
        ' current state rather than the state at load.
        numberLockStatus = New FwkMyNumberUtilLogicGW().GetMyNumberLockStatus(Me.UserContext)
        canUseNumberLockStatus = CmmCommon.CanUseMyNumberLockStatus(numberLockStatus)

        ' Restoring individually saved data while the my-number lock status is not usable: the
        ' database form is told now, and the holder gets WithoutMyNumberDB later in the same run.
        If Trim(UCase(ShoriKbn)).Equals("RESTORE") AndAlso optMethodSelect.CheckedIndex = 1 AndAlso canUseNumberLockStatus = False Then
            InstfrmDBBakRetDel.UseNumberLockStatus = canUseNumberLockStatus
        End If

        ' ----- マイナンバーデータを含むデータをバックアップする場合の警告 -----
        If ShoriKbn = "BACKUP" AndAlso Not chkMyNumber.Checked AndAlso _
           AccessController.Instance.HasMyNumberLicenceFuncPermission(UserContext, UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.Validity Then
            UIUtil.ShowMessage(UserContext, "BAK_ERR_MyNumber01", "", "", "", "", "", "")
            Exit Sub
        End If

        ' Only for a client-selection restore. For individual saves in an unusable lock state, any
        ' answer other than Yes ends the run with the cancel notice. For the database method, the
        ' storage-area notice only informs and the run continues.
        If Trim(UCase(ShoriKbn)).Equals("RESTORE") AndAlso optShoriSelect.CheckedIndex = 2 Then
            ' ----- ハイパー退避がある場合 -----
            If canUseNumberLockStatus = False AndAlso optMethodSelect.CheckedIndex = 1 Then
                Dim ret As DialogResult = UIUtil.ShowMessage(UserContext, "BAK_ERR_MyNumber05", "1", "復旧", "", "", "", "")
                If ret <> DialogResult.Yes Then
                    ConfirmMessage("DSS_END_002", 2, "SYORINAME", "復旧")
                    Exit Sub
                End If
            ElseIf optMethodSelect.CheckedIndex = 0 AndAlso New CmmDataShoriSelectLogicGW().CanNumberHokanko(UserContext) = True Then
                '退避エリアがあり、保管エリアが無い
                UIUtil.ShowMessage(UserContext, "BAK_UseMyNumberHokanko", "", "", "", "", "", "")
            End If
        End If

        ' The download flag is set only when the panel is enabled. SetOptionInitialValue disables
        ' that panel for the first destination, for individual restores and for network drives.
        If chkSmartStorageDownload.Enabled And chkSmartStorageDownload.Checked Then
            SmartStorageDownload = True
        End If

        ' Disabling the form and its control box keeps the user from starting a second run or
        ' closing the window while the nested dialogs run. Finally turns both back on.
        Me.Enabled = False
        Me.ControlBox = False

        Try

            'タイトル画面での選択による設定フォルダの保存先指定の処理
            If (SetChkFolSave() <> 0) Then
                Exit Sub
            End If

            'テンポラリフォルダ（Ixvorio\Backup\TEMP）内の『*HIROBA*』のデータを削除する
            CmmCommon.DelHirobaData(Me.UserContext)
            ' A fresh holder for each run, because the previous run's DataListProgress set the
            ' field to Nothing.
            PrvObjDataHolder = New DataBackupDataHolder

            If Trim(UCase(ShoriKbn)).Equals("RESTORE") AndAlso optMethodSelect.CheckedIndex = 1 AndAlso canUseNumberLockStatus = False Then
                PrvObjDataHolder.WithoutMyNumberDB = True
            End If

            Dim FuncNameStr As String
            ' These Japanese names are both message parameters and the switch values that the
            ' three handlers compare with Trim(ArgStrMsgKbn), so they must match exactly.
            Select Case Trim(UCase(ShoriKbn))
                Case "BACKUP"
                    FuncNameStr = "バックアップ"

                Case "RESTORE"
                    FuncNameStr = "復旧"

                Case "DELETE"
                    FuncNameStr = "削除"
            End Select

            ' Destination 0 always goes to DorveraSelect whatever the method. Destination 1 picks
            ' DataBaseSelect or KobetsuSelect by method index.
            If optBackupSaki.CheckedIndex = 0 Then
                RetConst = DorveraSelect(FuncNameStr)
            End If

            If optBackupSaki.CheckedIndex = 1 Then
                If optMethodSelect.CheckedIndex = 0 Then
                    RetConst = DataBaseSelect(FuncNameStr)
                End If

                If optMethodSelect.CheckedIndex = 1 Then
                    RetConst = KobetsuSelect(FuncNameStr)
                End If

            End If

            'ゆりかご以外で復旧の場合一時DBは削除する
            If FuncNameStr.Equals("復旧") AndAlso Not optMethodSelect.CheckedIndex = 1 AndAlso Not optShoriSelect.CheckedIndex = 0 Then
                ' Database restores with scope 1 or 2 inspect a temporary database through
                ' HasTargetPap05TempTableData. That database is removed here whatever the outcome
                ' of the run.
                InstDBBakRetDelGW.TempDBDelete(UserContext)
            End If

            ' Only the three module constants produce a closing message. On success the selection
            ' summary is shown first, if its text file exists. Other return codes, such as 99 from
            ' DataBaseSelect after its own error dialog, pass silently.
            Select Case RetConst
                Case CmmDorveraModuleConst.ConstOK

                    DataListSituation()
                    ConfirmMessage("DSS_END_001", 2, "SYORINAME", FuncNameStr)
                Case CmmDorveraModuleConst.ConstCancel
                    ConfirmMessage("DSS_END_002", 2, "SYORINAME", FuncNameStr)
                Case CmmDorveraModuleConst.ConstErr
                    ConfirmMessage("DSS_END_003", 2)
            End Select

            ' Cleared so that the next run's ReDim Preserve calls and emptiness checks start from
            ' Nothing instead of this run's selection.
            PrvStrKomonsakiID = Nothing
            PrvStrNendo = Nothing
            NaibuID = Nothing

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing
            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub calls and the Catch. It
            ' restores the form, resets the download flag and deletes the summary file that
            ' DataListSituation uses to decide whether to show anything.
            Me.Enabled = True
            Me.ControlBox = True
            SmartStorageDownload = False

            ' Same path that DataListSituation checks, built from the ePAPFolder registry value
            ' under SystemInfo.
            Dim Str_FileGyomuMenuList As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\DataListSituation.TXT"
            If File.Exists(Str_FileGyomuMenuList) = True Then
                File.Delete(Str_FileGyomuMenuList)
            End If

            '常に非表示なので残しておく
            Me.chkMyNumber.Checked = canPutMyNumber
        End Try

    End Sub

#Region "【タイトル画面での選択】設定フォルダの保存先指定の処理"
    ''' <summary>
    ''' 【タイトル画面での選択】設定フォルダの保存先指定の処理
    ''' </summary>
    ''' <returns>正常終了:0、異常終了:1</returns>
    ''' <remarks></remarks>
    Private Function SetChkFolSave() As Integer

        ' Returns 0 to continue or 1 to stop after a message. It also pushes the restore-target
        ' folder choices into InstfrmDBBakRetDel, which uses them later in the run.
        Try

            'フォルダ保存
            If gpbFolder.Visible = True AndAlso _
               optBackupSaki.CheckedIndex = 0 Then
                ' Applies only when the folder group is visible (RESTORE with the exact "データお預かり所"
                ' label) and the first destination is selected; otherwise all three settings are
                ' cleared.
                Dim isSelectFolder As Boolean = False

                '顧問先ライブラリもしくは事務所共有フォルダのどちらかが選択されていたら
                If chkKomonsakiLib.Checked OrElse chkKomonKyotsu.Checked Then
                    isSelectFolder = True
                End If

                If isSelectFolder Then
                    'フォルダテキストボックスに何も入力されていない場合か、テキストに入力されたフォルダが存在しない場合にエラーメッセージを表示する
                    If txtSelectFolder.Text.Trim.Length > 0 AndAlso _
                       Directory.Exists(txtSelectFolder.Text) Then
                        'OK.続行
                    Else
                        ' A blank or missing folder blocks only scope 0. For scopes 1 and 2 the
                        ' run continues and the typed text is passed on unchecked.
                        If optShoriSelect.CheckedIndex = 0 Then 'すべての年度の全顧問先の復旧の場合
                            'エラーメッセージを表示
                            CmmCommon.ShowMessage(Me.UserContext, "BAK_ERR_NoBackupFolder", Nothing, Nothing)

                            Return 1 '終了せず、戻る
                        End If
                    End If
                End If

                '保存先をModuleⅣDataRestoreDeleteに移送
                InstfrmDBBakRetDel.KmnLib = chkKomonsakiLib.Checked
                InstfrmDBBakRetDel.JimCmm = chkKomonKyotsu.Checked
                InstfrmDBBakRetDel.ResFolPath = txtSelectFolder.Text
            Else
                '保存先をModuleⅣDataRestoreDeleteに移送
                InstfrmDBBakRetDel.KmnLib = False
                InstfrmDBBakRetDel.JimCmm = False
                InstfrmDBBakRetDel.ResFolPath = ""
            End If

            Return 0

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try

    End Function
#End Region

#Region "フォームをデータの状態に応じて設定する"
    ''' <summary>
    ''' フォームをデータの状態に応じて設定する
    ''' </summary>
    ''' <returns>処理成否を表す整数値</returns>
    ''' <remarks></remarks>
    Private Function SetForm() As Integer
        ' Returns 0, -2 for a missing settings row, or DataErr (-1) when both the storage flags
        ' and the drive flag are off. It also locks the destination group when only one
        ' destination is allowed.
        Dim BackupSakiHirobaChk As Boolean = False
        Dim BackupSakiDriveChk As Boolean = False

        '【設定】テーブル（BAKKMNIF）から情報を取得する。
        Dim RowsArrayData As DataRow() = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

        ' Select() with no filter returns every row. Only row 0 is used here and everywhere else
        ' in the form.
        If RowsArrayData.Length = 0 Then
            Return -2
        End If

        optBackupSaki.Enabled = True

        'データお預かり所
        If NullReplace.NBool(RowsArrayData(0)("BackupSakiHirobaChk")) Or _
           NullReplace.NBool(RowsArrayData(0)("BackupSakiYuriChk")) Then
            BackupSakiHirobaChk = True
        End If

        'ドライブ指定
        BackupSakiDriveChk = NullReplace.NBool(RowsArrayData(0)("BackupSakiDriveChk"))

        ' A stored BackupSakiKbn of 2 is written by SetSetting for destination 0 when
        ' BackupSakiYuriChk is off, so it maps back to index 0. Other values are used as the index
        ' directly.
        If NullReplace.NInt(RowsArrayData(0)("BackupSakiKbn")) = 2 Then
            optBackupSaki.CheckedIndex = 0
        Else
            optBackupSaki.CheckedIndex = NullReplace.NInt(RowsArrayData(0)("BackupSakiKbn"))
        End If

        ' Example: both storage flags off and the drive flag on gives index 1, locked. The storage
        ' flag on and the drive flag off gives index 0, locked. Both on leaves the stored choice
        ' and keeps the group enabled.
        If BackupSakiHirobaChk = False Then
            If BackupSakiDriveChk Then
                optBackupSaki.CheckedIndex = 1
                optBackupSaki.Enabled = False
            Else
                Return DataErr
            End If
        Else
            If BackupSakiDriveChk = False Then
                optBackupSaki.CheckedIndex = 0
                optBackupSaki.Enabled = False
            End If
        End If

        ' This label is the drive root later used for DriveInfo lookups, the download path and the
        ' BackupDrive value that SetSetting writes back.
        lblDeviceName.Text = NullReplace.NStr(RowsArrayData(0)("BackupDrive"))

        Return 0

    End Function
#End Region

#Region "確認メッセージの表示"

    ''' <summary>
    ''' Returns True only when the dialog result is OK. Callers treat True as the user's consent and
    ''' any other result, including Yes or No, as a refusal.
    ''' </summary>
    Private Function ConfirmMessage(ByVal MessageID As String, ByVal SelectID As Integer, _
                                    Optional ByVal MsgParam As String = Nothing, _
                                    Optional ByVal MsgStr As String = Nothing) As Boolean

        Dim RetDia As DialogResult = CmmCommon.ShowMessage(Me.UserContext, MessageID, MsgParam, MsgStr)

        If RetDia = Windows.Forms.DialogResult.OK Then

            Return True
        End If

        Return False


    End Function

#End Region

#Region "削除時処理"
    ''' <summary>
    '''  データ削除時に処理する内容
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DeleteAction() As Integer

        ' Saves the settings first, then runs the storage module for destination 0: "DELETE" for
        ' scope 0 and "RESTORE" for the other scopes. Scopes 0 and 1 also record the placeholder
        ' selections. Destination 1 returns ConstErr.
        Dim DeleteStatus As Integer

        SetSetting()

        If optBackupSaki.CheckedIndex = 0 Then

            Dim CmmDorveraDataBackupRestoreDeleteInstance As New CmmDorveraDataBackupRestoreDelete

            If optShoriSelect.CheckedIndex = 0 Then

                'すべての年度の全顧問先の削除の場合

                ReDim PrvStrKomonsakiID(0)

                ReDim PrvStrNendo(0)

                PrvStrKomonsakiID(0) = "すべて"

                PrvStrNendo(0) = "すべて"

                DeleteStatus = CmmDorveraDataBackupRestoreDeleteInstance.PubFuncDorveraDataBackupRestoreDelete(Me, "DELETE", CmmBackupInfoData, Nothing, Nothing)

            ElseIf optShoriSelect.CheckedIndex = 1 Then

                '最新年度の全顧問先の削除の場合

                ReDim PrvStrKomonsakiID(0)

                ReDim PrvStrNendo(0)

                PrvStrKomonsakiID(0) = "すべて"

                PrvStrNendo(0) = "最新年度"

                DeleteStatus = CmmDorveraDataBackupRestoreDeleteInstance.PubFuncDorveraDataBackupRestoreDelete(Me, "RESTORE", CmmBackupInfoData, Nothing, Nothing)
            Else

                '顧問先指定の場合
                DeleteStatus = CmmDorveraDataBackupRestoreDeleteInstance.PubFuncDorveraDataBackupRestoreDelete(Me, "RESTORE", CmmBackupInfoData, Nothing, Nothing)

            End If

            ' Cancel and error are returned at once. An OK result, or any other value, falls
            ' through to the final Return.
            If DeleteStatus = CmmDorveraModuleConst.ConstOK Then

                'OK
            ElseIf DeleteStatus = CmmDorveraModuleConst.ConstCancel Then

                Return CmmDorveraModuleConst.ConstCancel
            ElseIf DeleteStatus = CmmDorveraModuleConst.ConstErr Then

                Return CmmDorveraModuleConst.ConstErr
            End If

        End If

        If optBackupSaki.CheckedIndex = 1 Then

            Return CmmDorveraModuleConst.ConstErr

        End If

        Return DeleteStatus
    End Function
#End Region

#Region "復旧時処理"

    ''' <summary>
    ''' Checks the drive folder for info files first when destination 1 is selected, then runs the
    ''' storage module for destination 0, and saves the settings last.
    ''' </summary>
    Private Function RestoreAction() As Integer

        ' And does not short-circuit, so HasTargetDriveData runs even when destination 0 is
        ' selected; it then inspects the first destination's folder, and its result is ignored.
        If optBackupSaki.CheckedIndex = 1 And Not HasTargetDriveData() Then
            Return CmmDorveraModuleConst.ConstErr
        End If

        Dim RestoreStatus As Integer

        If optBackupSaki.CheckedIndex = 0 Then

            Dim CmmDorveraDataBackupRestoreDeleteInstance As New CmmDorveraDataBackupRestoreDelete

            RestoreStatus = CmmDorveraDataBackupRestoreDeleteInstance.PubFuncDorveraDataBackupRestoreDelete(Me, "RESTORE", CmmBackupInfoData, Nothing, Nothing)

            If RestoreStatus = CmmDorveraModuleConst.ConstOK Then

                'OK
            ElseIf RestoreStatus = CmmDorveraModuleConst.ConstCancel Then

                Return CmmDorveraModuleConst.ConstErr
            ElseIf RestoreStatus = CmmDorveraModuleConst.ConstErr Then

                Return CmmDorveraModuleConst.ConstErr
            End If
        End If

        SetSetting()

        Return RestoreStatus
    End Function
#End Region

#Region "設定処理"
    ''' <summary>
    ''' 設定内容をデータテーブルにセットする。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSetting()

        ' Writes the current destination, scope and drive into row 0 and persists them through the
        ' logic gateway. SetForm and SetFormInitialValue read the same columns back on the next
        ' load.
        Dim RowsArrayData As DataRow() = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

        ' Stored as text: "0" or "1". For destination 0 without the BackupSakiYuriChk flag it is
        ' overwritten with "2", which SetForm maps back to index 0.
        RowsArrayData(0)("BackupSakiKbn") = optBackupSaki.CheckedIndex.ToString

        If optBackupSaki.CheckedIndex = 0 Then
            If Not NullReplace.NBool(RowsArrayData(0)("BackupSakiYuriChk")) Then
                RowsArrayData(0)("BackupSakiKbn") = "2"
            End If
        End If


        ' For BACKUP the stored code is the index plus one: -1→"0", 0→"1", 1→"2".
        ' SetFormInitialValue maps 0 and 1 back to index 0 and 2 to index 1. Other kinds store the
        ' index unchanged, so -1 is stored as "-1".
        If ShoriKbn = "BACKUP" Then
            Select Case optShoriSelect.CheckedIndex
                Case -1
                    RowsArrayData(0)("ShoriKbn") = "0"
                Case 0
                    RowsArrayData(0)("ShoriKbn") = "1"
                Case 1
                    RowsArrayData(0)("ShoriKbn") = "2"
            End Select
        Else
            RowsArrayData(0)("ShoriKbn") = optShoriSelect.CheckedIndex.ToString
        End If

        RowsArrayData(0)("BackupDrive") = lblDeviceName.Text

        CmmDataShoriSelectLogic.SetCmmBackupInfoLogic(UserContext, CmmBackupInfoData)

    End Sub
#End Region

#Region "テーブルにデータが存在しているかチェック"
    ''' <summary>
    ''' テーブルにデータが存在しているかチェック
    ''' </summary>
    ''' <returns>結果（存在している:True 存在していない:False）</returns>
    ''' <remarks></remarks>
    Private Function HasTargetTableData() As Boolean

        ' Reloads the client master on each call and reports whether any client matches the
        ' corporate/individual choice. Only a backup of individually saved data uses it.
        Dim HojinKojinSpace As String = ""

        CmmKomonsakiInfoData = CmmDataShoriSelectLogic.GetCmmKomonsakiInfoLogic(UserContext)

        CmmKomonsakiInfoDS = CmmKomonsakiInfoData.CmmKomonsakiInfoDataDs

        ' The filter is applied only for scope 2. Any other scope, or the "すべて" choice, leaves it
        ' empty, and Select("") returns all rows.
        If optShoriSelect.CheckedIndex = 2 Then

            If cboHojinKojinSelect.Value = Hojin Then

                HojinKojinSpace = "HojinKojinKbn = 0"

            ElseIf cboHojinKojinSelect.Value = "個人" Then

                HojinKojinSpace = "HojinKojinKbn = 1"

            End If

        End If

        Dim RowsArrayData As DataRow()

        RowsArrayData = CmmKomonsakiInfoDS.Tables("M_CmmKomonsakiInfo").Select(HojinKojinSpace)

        If RowsArrayData.Length = 0 Then

            Return False

        End If

        Return True

    End Function

#End Region

#Region "指定されたドライブにデータが存在しているか検索"
    ''' <summary>
    ''' 指定されたドライブにデータが存在しているか検索
    ''' </summary>
    ''' <returns>結果（存在している:True 存在していない:False）</returns>
    ''' <remarks></remarks>
    Private Function HasTargetDriveData() As Boolean

        ' Reports whether the backup folder holds at least one non-zip info file. For scope 2 with
        ' corporate or individual chosen, at least one such file must also contain the matching
        ' HojinKojinKbn line.
        Dim TargetDrive As String
        Dim CmmToroku As New CommonAction
        Dim FileCount As Integer

        ' Destination 1 uses BackupDrive plus \PAPBACK\DATA\. Otherwise the folder is on the
        ' application's own drive: a StartupPath starting with "C:" gives
        ' "C:\PAPBACK\YURIDATA\<DiscernmentID>\".
        If optBackupSaki.CheckedIndex = 1 Then
            TargetDrive = CmmToroku.NullChangestr(CmmBackupInfoDS.Tables("CmmBackupInfo").Rows.Item(0).Item("BackupDrive"))
            TargetDrive = TargetDrive + DataDrive
        Else
            TargetDrive = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & NullReplace.NStr(CmmBackupInfoDS.Tables("CmmBackupInfo").Rows.Item(0).Item("DiscernmentID")) & "\"
        End If

        If Not Directory.Exists(TargetDrive) Then

            Return False

        End If

        ' GetFiles returns an empty array when nothing matches, so the Length test below decides
        ' the no-file case.
        Dim FileList As String() = Directory.GetFiles(TargetDrive, FileSearchKey)

        If FileList Is Nothing Then

            Return False

        End If

        If FileList.Length = 0 Then

            Return False

        End If

        FileCount = 0

        Dim PrvStrFilename2 As String()

        For i As Integer = 0 To FileList.Length - 1

            ' Only names ending in upper-case ".ZIP" are skipped; EndsWith is case-sensitive. Each
            ' remaining path is appended by growing the array one element at a time.
            If Not FileList(i).EndsWith(".ZIP") Then

                ReDim Preserve PrvStrFilename2(FileCount)
                PrvStrFilename2(FileCount) = FileList(i)
                FileCount += 1

            End If

        Next

        ' Still Nothing when every matched file was an archive.
        If PrvStrFilename2 Is Nothing Then

            Return False

        End If

        ' With "すべて" chosen, or for scopes 0 and 1, any remaining file is enough and the function
        ' falls through to True.
        If optShoriSelect.CheckedIndex = 2 Then

            If cboHojinKojinSelect.Value = Hojin Then

                For i As Integer = 0 To PrvStrFilename2.Length - 1

                    If HasSelectData(PrvStrFilename2(i), "0") = 0 Then

                        Return True

                    End If

                Next

                Return False

            ElseIf cboHojinKojinSelect.Value = "個人" Then

                For i As Integer = 0 To PrvStrFilename2.Length - 1

                    If HasSelectData(PrvStrFilename2(i), "1") = 0 Then

                        Return True

                    End If

                Next

                Return False

            End If

        End If

        Return True

    End Function
#End Region

#Region "指定されたファイルの中にパラメーターの条件を満たすデータは存在しているか"
    ''' <summary>
    ''' 指定されたファイルの中にパラメーターの条件を満たすデータは存在しているか
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <param name="SelectType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasSelectData(ByVal FilePath As String, ByVal SelectType As String) As Integer

        ' Scans one info file line by line for "HojinKojinKbn=<SelectType>". It returns 0 on the
        ' first match, -1 when the file ends without one, and DataErr when Peek finds a zero
        ' character at the start.
        Dim PrvSrArry() As String
        Dim SR As StreamReader
        Dim st, lst As String

        ' Read with the system's default ANSI code page, so the files are expected in that
        ' encoding.
        SR = New StreamReader(FilePath, System.Text.Encoding.Default)

        If SR.Peek = 0 Then

            SR.Close()

            Return DataErr

        End If

        'Txtファイル読込ループ
        Do While SR.Peek > 0 '                                      EOFのチェック

            ' The loop stops when Peek returns -1 at end of file.
            lst = SR.ReadLine

            st = lst

            PrvSrArry = Split(st, SubSystemMark)

            ' In VB, comparing a string with Nothing treats Nothing as an empty string, so blank
            ' lines and lines starting with "=" are skipped here.
            If Not PrvSrArry(0) = Nothing Then

                If PrvSrArry(0) = "HojinKojinKbn" Then

                    ' Example: the line "HojinKojinKbn=1" with SelectType "1" closes the reader
                    ' and returns 0. With SelectType "0", scanning goes on to the next line.
                    If PrvSrArry(1) = SelectType Then

                        SR.Close()

                        Return 0

                    End If

                End If

            End If

        Loop

        SR.Close()

        Return -1


    End Function
#End Region

#Region "顧問先選択画面"
    ''' <summary>
    ''' 顧問先選択画面
    ''' </summary>
    ''' <returns>処理成否を表す整数値</returns>
    ''' <remarks></remarks>
    Private Function KomonsakiSelect() As Integer

        ' Opens the multi-select client picker and copies each chosen client into the three
        ' parallel arrays and the holder. It returns 0 on success, ConstCancel on Cancel, and
        ' ConstErr when nothing was chosen.
        Dim Status As Integer = 0
        Dim CmmKomonsakiSelectForm As frmCmmKomonsakiSelect

        Dim Idx As Integer

        CmmKomonsakiSelectForm = New frmCmmKomonsakiSelect(Me)

        ' The combo text sets the picker's filter: "すべて" gives no filter, "法人" gives "H", and "個人"
        ' gives "K" and also turns on IsKojinSzkHyoji.
        Dim KojinKbnStr As String = Trim(cboHojinKojinSelect.Text)

        If KojinKbnStr = "すべて" Then
            CmmKomonsakiSelectForm.BusinessKbn = ""
        ElseIf KojinKbnStr = "法人" Then
            CmmKomonsakiSelectForm.BusinessKbn = "H"
        ElseIf KojinKbnStr = "個人" Then
            CmmKomonsakiSelectForm.BusinessKbn = "K"
            CmmKomonsakiSelectForm.IsKojinSzkHyoji = True
        End If

        CmmKomonsakiSelectForm.MultiSelect = True

        CmmKomonsakiSelectForm.NendoEnabled = True

        CmmKomonsakiSelectForm.HeaderGyomuName = "顧問先・処理選択"

        Dim DiaRes As DialogResult = FormController.Instance.ShowDialog(CmmKomonsakiSelectForm, Me, Nothing)

        'DialogResultがキャンセル（ボタン）だったか調べる
        If DiaRes = Windows.Forms.DialogResult.Cancel Then

            ' Callers only test for a non-zero result, so this cancel is passed straight up to
            ' btnStart_Click.
            Return CmmKomonsakiSelectConst.ConstCancel
        End If

        ' Each ReDim Preserve resizes to the current index, so after the loop every array holds
        ' exactly Count elements, in selection order.
        For Idx = 0 To CmmKomonsakiSelectForm.KomonsakiSelectCollection.Count - 1

            Dim CmmKomonsakiSelectData As UserContextData

            CmmKomonsakiSelectData = CmmKomonsakiSelectForm.KomonsakiSelectCollection.GetKomonsakiSelectData(Idx)

            ReDim Preserve PrvStrKomonsakiID(Idx)

            PrvStrKomonsakiID(Idx) = CmmKomonsakiSelectData.Komonsaki.KomonsakiID.ToString

            ReDim Preserve PrvStrNendo(Idx)

            ' In .NET custom date formats "/" stands for the culture's date separator, so the text
            ' follows the current culture.
            PrvStrNendo(Idx) = CmmKomonsakiSelectData.Komonsaki.FromJigyoNendo.ToString("yyyy/MM/dd")

            ReDim Preserve NaibuID(Idx)

            NaibuID(Idx) = CmmKomonsakiSelectData.Komonsaki.NaibuID.ToString

            CmmKomonsakiSelectData = Nothing

        Next

        ' The arrays start the run as Nothing because btnStart_Click clears them, so an empty
        ' selection fails these checks.
        If PrvStrKomonsakiID Is Nothing Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        If PrvStrKomonsakiID.Length = 0 Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        If PrvStrNendo Is Nothing Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        If PrvStrNendo.Length = 0 Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        If NaibuID Is Nothing Then

            Return CmmDorveraModuleConst.ConstErr

        End If

        If NaibuID.Length = 0 Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        Status = 1

        ' The holder receives references to the form's own arrays, not copies.
        PrvObjDataHolder.NaibuId = NaibuID
        PrvObjDataHolder.PrtStrKomonsakiId = PrvStrKomonsakiID
        PrvObjDataHolder.PrtStrNendo = PrvStrNendo

        Return 0

    End Function
#End Region

#Region "データ一覧表示画面"
    ''' <summary>
    ''' データ一覧表示画面
    ''' </summary>
    ''' <returns>処理成否を表す整数値</returns>
    ''' <remarks></remarks>
    Private Function DataListSelect(ByVal ArgDataKbn As Integer) As Integer

        ' Shows the backup data list dialog and returns the Status it writes into the holder.
        ' Callers treat anything other than 0 as stopping the run.
        Dim Status As Integer
        Dim PrvFrmDataList As frmCmmDataListSelect

        Status = 0

        PrvFrmDataList = New frmCmmDataListSelect

        ' Maps the combo text to the list dialog's filter: 2 for all, 0 for corporate, 1 for
        ' individual. Other text leaves the holder's previous value.
        Select Case Trim(cboHojinKojinSelect.Text)
            Case "すべて"
                PrvObjDataHolder.HojinKojinKbn = 2
            Case "法人"
                PrvObjDataHolder.HojinKojinKbn = 0
            Case "個人"
                PrvObjDataHolder.HojinKojinKbn = 1

        End Select

        PrvObjDataHolder.ShoriKbn = ShoriKbn

        PrvObjDataHolder.BackupInfoData = CmmBackupInfoData

        ' The dialog reports back only through PrvObjDataHolder (Status, NaibuId); its
        ' DialogResult is not used.
        FormController.Instance.ShowDialog(PrvFrmDataList, Me, PrvObjDataHolder)

        Status = PrvObjDataHolder.Status

        If Status = CmmKomonsakiSelectConst.ConstCancel Then

            Return CmmKomonsakiSelectConst.ConstCancel

        End If

        ' A Status other than cancel still fails when the dialog left no internal IDs in the
        ' holder.
        If PrvObjDataHolder.NaibuId Is Nothing Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        Return Status

    End Function
#End Region

#Region "データ処理進捗画面"
    ''' <summary>
    ''' データ処理進捗画面
    ''' </summary>
    ''' <returns>処理成否を表す整数値</returns>
    ''' <remarks></remarks>
    Private Function DataListProgress() As Integer

        ' Runs the actual processing dialog with the current holder and returns its Status.
        ' Afterwards the holder is released, so anything that reads it, such as
        ' MyNumberDataExistChk, must run before this.
        Dim PrvFrmDataListProgress As New frmCmmDataListProgress

        PrvObjDataHolder.ShoriKbn = ShoriKbn

        Try

            FormController.Instance.ShowDialog(PrvFrmDataListProgress, Me, PrvObjDataHolder)

        Catch ex As Exception

            ' An exception from the dialog becomes Status 2 instead of propagating, so
            ' btnStart_Click's Catch does not see it.
            PrvObjDataHolder.Status = 2

        End Try

        DataListProgress = PrvObjDataHolder.Status

        ' The field is Nothing from here until the next start click creates a new holder.
        PrvObjDataHolder = Nothing

    End Function
#End Region

#Region "データ処理・選択状況表示画面"
    ''' <summary>
    ''' データ処理・選択状況表示画面
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DataListSituation()

        Dim DataListSituationForm As New frmCmmDataListSituation

        Dim CommonActionInstance As New CommonAction

        ' The summary form is shown only when the processing step left this text file. Dir returns
        ' an empty string for a missing file, and VB treats that as equal to Nothing.
        Dim sFiletj As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\DataListSituation.TXT"

        'ファイルの存在チェック
        If Dir(sFiletj) = Nothing Then
            Return
        End If

        Dim Status As DialogResult

        Status = FormController.Instance.ShowDialog(DataListSituationForm, Me, Nothing)

    End Sub

#End Region

#Region "復旧更新画面"

#Region "復旧更新画面動作テスト"
    Private Sub test()
        Dim PrvFrmKomonsakiSelect As New frmCmmKomonsakiSelect(Me)

        PrvFrmKomonsakiSelect.BusinessKbn = ""
        PrvFrmKomonsakiSelect.MultiSelect = False
        PrvFrmKomonsakiSelect.NendoEnabled = False

        PrvFrmKomonsakiSelect.HeaderGyomuName = "顧問先情報"

        Dim DiaRes As DialogResult = FormController.Instance.ShowDialog(PrvFrmKomonsakiSelect, Me, Nothing)

        'DialogResultがキャンセル（ボタン）だったか調べる
        If DiaRes = Windows.Forms.DialogResult.Cancel Then Exit Sub
    End Sub
#End Region

#End Region

#Region "データバックアップ・復旧・削除・処理選択確認メッセージ表示処理"
    ''' <summary>
    '''  データバックアップ・復旧・削除・処理選択確認メッセージ表示処理
    ''' </summary>
    ''' <param name="ArgStrMsgKbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrvFuncIntDataShoriSelect(ByVal ArgStrMsgKbn As String) As Integer

        ' Confirms scopes 0 and 1, saves settings, runs RestoreAction or DeleteAction, and then
        ' checks for data. It then either runs the client picker or fills the placeholder
        ' selection before running the progress dialog.
        Dim DataCheck As Boolean

        If optShoriSelect.CheckedIndex = 0 Then

            DataCheck = ConfirmMessage("DSS_CONFIRM_001", 1, "SYORINAME", ArgStrMsgKbn)

            If DataCheck = False Then

                Return CmmKomonsakiSelectConst.ConstCancel

            End If

        ElseIf optShoriSelect.CheckedIndex = 1 Then

            DataCheck = ConfirmMessage("DSS_CONFIRM_002", 1, "SYORINAME", ArgStrMsgKbn)

            If DataCheck = False Then

                Return CmmKomonsakiSelectConst.ConstCancel

            End If

        End If

        ' Saved before the action so that the storage module sees the current destination and
        ' scope.
        SetSetting()

        Dim ProcessResult As Integer

        Select Case Trim(ArgStrMsgKbn)
            Case "復旧"

                ProcessResult = RestoreAction()

            Case "削除"

                ProcessResult = DeleteAction()

        End Select

        ' Cancel is passed up silently. An error first shows DSS_ERR_004. Any other value
        ' continues.
        Select Case ProcessResult

            Case CmmDorveraModuleConst.ConstCancel

                Return ProcessResult

            Case CmmDorveraModuleConst.ConstErr

                ConfirmMessage("DSS_ERR_004", DataCancel)

                Return ProcessResult
        End Select

        If Trim(ArgStrMsgKbn) = "削除" Then

            ' Reads the settings column by position 3 instead of by name, so the column order of
            ' the settings table decides which folder is checked. A missing folder ends the delete
            ' with the action's own result.
            Dim TargetDrive As String = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & NullReplace.NStr(CmmBackupInfoDS.Tables("CmmBackupInfo").Rows.Item(0).Item(3)) & "\"

            If Not Directory.Exists(TargetDrive) Then

                Return ProcessResult

            End If

        End If

        If PrvFuncBLNBackupDataExistChk(ArgStrMsgKbn, 0) = False Then

            Return CmmDorveraModuleConst.ConstErr
        End If
        ' For scope 2 the picker runs only for "バックアップ". Restore and delete keep the action's
        ' result and go on only if it is 0.
        If optShoriSelect.CheckedIndex = 2 Then

            If Trim(ArgStrMsgKbn) = "バックアップ" Then
                ProcessResult = KomonsakiSelect()
            End If

            If ProcessResult <> 0 Then

                Return ProcessResult
            End If

            If Trim(ArgStrMsgKbn) = "バックアップ" Then
                DataCheck = ConfirmMessage("DSS_CONFIRM_003", 1, "SYORINAME", ArgStrMsgKbn)
                If DataCheck = False Then

                    Return CmmKomonsakiSelectConst.ConstCancel
                End If
            End If
        Else

            ' Scopes 0 and 1 are described to the progress dialog by the placeholder IDs instead
            ' of real client IDs.
            PrvSubSetArgDataList()

        End If

        'データ一覧表示画面
        ProcessResult = DataListProgress()

        Return ProcessResult

    End Function
#End Region

#Region "個別指定保存データのバックアップ・復旧・削除処理"
    Private Function KobetsuSelect(ByVal ArgStrMsgKbn As String) As Integer

        Dim ProcessResult As Integer

        ' "KH" tells the progress dialog to work on individually saved data. ChkYuriDataShoriKbn
        ' uses the same code.
        PrvObjDataHolder.MethodKbn = "KH"

        ' And binds tighter than Or: confirm now for (backup and scope not 1) or (restore/delete
        ' and scope not 2). For client-selection scopes, backup confirms after the picker, and
        ' restore/delete get no KaishiMsg.
        If Trim(ArgStrMsgKbn) = "バックアップ" And Not optShoriSelect.CheckedIndex = 1 Or _
            (Trim(ArgStrMsgKbn) = "復旧" Or Trim(ArgStrMsgKbn) = "削除") And _
            Not optShoriSelect.CheckedIndex = 2 Then

            ProcessResult = KaishiMsg()

            If Not ProcessResult = 0 Then

                Return ProcessResult
            End If

        End If

        ' Saved only after confirmation, so a cancelled run leaves the stored choices unchanged.
        SetSetting()

        If Not PrvFuncBLNBackupDataExistChk(ArgStrMsgKbn, 0) Then
            Return CmmDorveraModuleConst.ConstErr
        End If

        '～復旧・削除（顧問先指定）
        If optShoriSelect.CheckedIndex = 1 And Trim(ArgStrMsgKbn) = "バックアップ" Or _
           optShoriSelect.CheckedIndex = 2 And (Trim(ArgStrMsgKbn) = "復旧" Or Trim(ArgStrMsgKbn) = "削除") Then

            ' Backup picks clients from the master. Restore and delete pick from the saved data
            ' list, then check the selected clients for my-number data; a failed check overrides
            ' even a cancel from the list.
            If Trim(ArgStrMsgKbn) = "バックアップ" Then
                ProcessResult = KomonsakiSelect()
            Else
                '復旧・削除処理の場合のみデータ一覧表示画面（マイナンバーデータが存在する場合マイナンバー有りの処理とする）
                ProcessResult = DataListSelect(4)

                If Not MyNumberDataExistChk() Then
                    ProcessResult = CmmDorveraModuleConst.ConstErr
                End If
            End If

            If Not ProcessResult = 0 Then

                Return ProcessResult

            End If

            If Trim(ArgStrMsgKbn) = "バックアップ" Then

                '選択された個別指定に対して処理を実行しますか？
                ProcessResult = KaishiMsg()

                If Not ProcessResult = 0 Then

                    Return ProcessResult
                End If
            End If

        Else

            PrvSubSetArgDataList()

        End If

        ' For backup, WithoutMyNumberDB follows the checkbox. A checked box excludes my-number
        ' data.
        If Trim(ArgStrMsgKbn) = "バックアップ" Then
            PrvObjDataHolder.WithoutMyNumberDB = chkMyNumber.Checked
        End If

        ProcessResult = DataListProgress()

        Return ProcessResult

    End Function
#End Region

#Region "データベースバックアップデータの復旧・削除処理"
    Private Function DataBaseSelect(ByVal ArgStrMsgKbn As String) As Integer

        ' Login ID and password are kept in locals so that the second account lookup before the
        ' download uses the same credentials.
        Dim pass As String = Nothing
        Dim id As String = Nothing

        Try

            Dim ProcessResult As Integer

            PrvObjDataHolder.MethodKbn = "DB"

            ' Only a database restore with the download flag set needs the cloud account. A
            ' missing ID or any non-"00" account result shows its own error and returns 99, which
            ' btnStart_Click does not map to a further message.
            If Trim(ArgStrMsgKbn) = "復旧" And SmartStorageDownload = True Then

                Dim HirobaLogic As New FwkHirobaLogicGW
                Dim HirobaData As HirobaLoginData = HirobaLogic.GetLoginSetting(UserContext, UserContext.User.UserID)
                id = NullReplace.NStr(HirobaData.HirobaUserID)
                pass = NullReplace.NStr(HirobaData.HirobaPassword)

                If id = "" Then
                    UIUtil.ShowErrorMessage("アクメIDが設定されていません。" & vbCrLf & "『トップメニュー』⇒『22 システム設定』⇒『05 サービス連携設定』のアクメIDを設定してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Return 99
                End If

                ' Declared without a type, so the calls on ma are bound at run time.
                Dim ma
                ma = New SmartStorageAPI
                Dim ac As StorageAccountModel = ma.GetStorageAccount(id, pass)

                ' "00" continues. "90" means the login failed, "91" that no subscription exists,
                ' and any other code that the service is unavailable.
                Select Case ac.ReturnCode
                    Case "00"
                        Exit Select
                    Case "90"
                        UIUtil.ShowErrorMessage("『スマート・ストレージ』にログインできません。アクメID・パスワードに誤りがあるか、登録されていません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Return 99
                    Case "91"
                        UIUtil.ShowErrorMessage("『スマート・ストレージ』をご利用いただくには申し込みが必要です。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Return 99
                    Case Else
                        UIUtil.ShowErrorMessage("『スマート・ストレージ』は現在利用できません。申し訳ありませんがしばらく待ってから再度、復旧を開始してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Return 99
                End Select

            End If

            ' A client-selection restore skips the opening confirmation; every other case confirms
            ' before anything changes.
            If Not (Trim(ArgStrMsgKbn) = "復旧" And optShoriSelect.CheckedIndex = 2) Then

                ProcessResult = KaishiMsg()

                If Not ProcessResult = 0 Then

                    Return ProcessResult
                End If
            End If

            SetSetting()

            If Trim(ArgStrMsgKbn) = "復旧" And SmartStorageDownload = True Then

                Dim ma
                ma = New SmartStorageAPI

                Dim filename As String = String.Empty
                Dim OutputFile As String = String.Empty
                Dim fileSize As Long = 0
                Dim LastWriteTime As DateTime

                ' Loops on the folder dialog until the user cancels or picks a folder that both
                ' holds a backup and fits on the target drive. Each failure shows a message and
                ' reopens the dialog.
                Dim ac As StorageAccountModel = ma.GetStorageAccount(id, pass)
                Dim step1 As frmCmmStorageFolderDialog = New frmCmmStorageFolderDialog
                Using (step1) 'スマートストレージトップ　ディレクトリ選択画面
                    step1.StorageAccount = ac.Account
                    While (True)
                        Dim ret As DialogResult = step1.ShowDialog()
                        If ret <> Windows.Forms.DialogResult.OK Then
                            '中止された場合
                            Return CmmKomonsakiSelectConst.ConstCancel
                        End If
                        Dim result As StorageFileDetailModel = ma.HasEpapBackup(ac.Account, step1.SelectedPath)
                        If result.ReturnCode <> "00" Then
                            UIUtil.ShowConfirmMessage("選択したフォルダにe-PAPのバックアップファイルが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Question, False)
                        Else
                            'ダウンロード先　ディスク容量確認
                            Dim drive As System.IO.DriveInfo
                            ' Free space is read from the drive in lblDeviceName and compared with
                            ' the remote file size in bytes.
                            drive = New System.IO.DriveInfo(lblDeviceName.Text)
                            If drive.TotalFreeSpace >= result.FileSize Then
                                'ダウンロード開始
                                filename = System.IO.Path.Combine(step1.SelectedPath, result.FileName)
                                LastWriteTime = result.LastWriteTime
                                If Not lblDeviceName.Text.EndsWith("\") Then
                                    If AccessController.Instance.GetRemoteKbn(UserContext) = "1" Then
                                        OutputFile = lblDeviceName.Text & "\PAPBACK\" & result.FileName
                                    Else
                                        OutputFile = lblDeviceName.Text & "\" & result.FileName
                                    End If
                                Else
                                    If AccessController.Instance.GetRemoteKbn(UserContext) = "1" Then
                                        OutputFile = lblDeviceName.Text & "PAPBACK\" & result.FileName
                                    Else
                                        OutputFile = lblDeviceName.Text & result.FileName
                                    End If
                                End If
                                fileSize = result.FileSize
                                Exit While
                            Else
                                UIUtil.ShowConfirmMessage("空き容量が足りないため、バックアップファイルのダウンロードが実行できません。", MessageBoxButtons.OK, MessageBoxIcon.Question, False)
                            End If
                        End If
                    End While
                End Using
                Dim step2 As frmCmmDownload = New frmCmmDownload
                Using (step2)
                    step2.StorageAccount = ac.Account
                    step2.InputFile = filename
                    step2.OutputFile = OutputFile
                    step2.LastWriteTime = LastWriteTime
                    step2.FileSize = fileSize
                    Dim y = step2.ShowDialog()
                    ' Only Cancel aborts. Any other result moves on to the data check, which looks
                    ' for the downloaded archive on the drive.
                    If y = Windows.Forms.DialogResult.Cancel Then
                        Return CmmKomonsakiSelectConst.ConstCancel
                    End If
                End Using
            End If
            If Not PrvFuncBLNBackupDataExistChk(ArgStrMsgKbn, 0) Then

                Return CmmDorveraModuleConst.ConstErr
            End If

            '復旧（顧問先指定）・削除
            If optShoriSelect.CheckedIndex = 2 And Trim(ArgStrMsgKbn) = "復旧" Then

                '復旧処理の場合のみデータ一覧表示画面（復旧処理時にマイナンバーデータが存在する場合マイナンバー有りの処理とする）
                ProcessResult = DataListSelect(3)

                ' The list dialog must succeed before the my-number check, which reads the client
                ' IDs left in the holder.
                If Not ProcessResult = 0 Then

                    Return ProcessResult

                End If

                If MyNumberDataExistChk() = False Then
                    Return CmmDorveraModuleConst.ConstErr
                End If

            Else

                ' Scopes 0 and 1 use the placeholder selection.
                PrvSubSetArgDataList()

            End If

            '復旧・削除（すべて・最新）／復旧・削除の場合、マイナンバー有り復旧処理
            If Trim(ArgStrMsgKbn) = "復旧" And Not optShoriSelect.CheckedIndex = 0 Then
                ' Restores with scope 1 or 2 run through the progress dialog. Restore scope 0,
                ' every delete and every database backup use the database backup/restore/delete
                ' form in drive mode.
                ProcessResult = DataListProgress()
            Else
                InstfrmDBBakRetDel.MyFormBase = Me
                InstfrmDBBakRetDel.ShoriKbn = ShoriKbn
                InstfrmDBBakRetDel.YuriDrvKbn = "DRV"
                InstfrmDBBakRetDel.ResShoriKbn = "DATA"
                InstfrmDBBakRetDel.WithoutMyNumberDB = chkMyNumber.Checked
                InstfrmDBBakRetDel.ShowDialog()
                ProcessResult = InstfrmDBBakRetDel.Result
            End If

            DataBaseSelect = ProcessResult

        Catch ex As Exception
            ' The error code is set, but the rethrow means btnStart_Click's Catch handles the
            ' failure and the return value is not used.
            DataBaseSelect = CmmDorveraModuleConst.ConstErr
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try

    End Function
#End Region

#Region "ゆりかごデータのバックアップ・復旧・削除処理"
    ''' <summary>
    ''' ゆりかごデータのバックアップ・復旧・削除処理
    ''' </summary>
    ''' <param name="ArgStrMsgKbn">処理を特定する為の値</param>
    ''' <returns>処理成否を表す整数値</returns>
    ''' <remarks></remarks>
    Private Function DorveraSelect(ByVal ArgStrMsgKbn As String) As Integer

        ' DataKbn starts at 0. Restore and delete replace it with the storage discernment result,
        ' which is 3 or 4 when ChkYuriDataShoriKbn maps it to a database or an individual save.
        Dim ProcessResult As Integer
        Dim DataKbn As Integer

        'ゆりかごデータお預かり所であるか
        Dim isDorveraOnly As Boolean = False

        '削除で且つ、後でコンボが無くなる画面かどうか
        If ArgStrMsgKbn.Trim.Equals("削除") AndAlso optBackupSaki.Items(0).DisplayText.Equals("データお預かり所") Then
            ' Delete from the first destination when its label is exactly "データお預かり所". This skips
            ' discernment and the data check and treats the data as a database backup (DataKbn 3).
            isDorveraOnly = True
        End If

        ' Same precedence as KobetsuSelect: confirm now for (backup and scope not 1) or
        ' (restore/delete and scope not 2).
        If Trim(ArgStrMsgKbn) = "バックアップ" And Not optShoriSelect.CheckedIndex = 1 Or _
            (Trim(ArgStrMsgKbn) = "復旧" Or Trim(ArgStrMsgKbn) = "削除") And _
            Not optShoriSelect.CheckedIndex = 2 Then

            ProcessResult = KaishiMsg()

            If Not ProcessResult = 0 Then
                Return ProcessResult
            End If

        End If

        SetSetting()

        If ArgStrMsgKbn.Trim.Equals("復旧") OrElse ArgStrMsgKbn.Trim.Equals("削除") Then

            If Not isDorveraOnly Then
                ' Runs the storage module and discernment. Cancel returns at once; an error shows
                ' DSS_ERR_004 first.
                DataKbn = YuriBakDataRestore()


                Select Case DataKbn

                    Case CmmDorveraModuleConst.ConstCancel

                        Return DataKbn

                    Case CmmDorveraModuleConst.ConstErr

                        ConfirmMessage("DSS_ERR_004", DataCancel)

                        Return DataKbn

                End Select

                If Trim(ArgStrMsgKbn) = "削除" Then

                    ' A delete also needs the local storage folder under the startup drive;
                    ' without it the run stops with ConstErr.
                    Dim TargetDrive As String = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & NullReplace.NStr(CmmBackupInfoDS.Tables(0).Rows(0).Item("DiscernmentID")) & "\"

                    If Not Directory.Exists(TargetDrive) Then

                        Return CmmDorveraModuleConst.ConstErr

                    End If

                End If
            Else
                DataKbn = 3
            End If

        End If

        Dim RecordKbn As Integer

        ' RecordKbn chooses the final step: 0 opens the database form in "YURI" mode and 1 runs
        ' the progress dialog. It also sets MethodKbn in the holder.
        RecordKbn = ChkYuriDataShoriKbn(DataKbn)

        ' The data check receives DataKbn, so a 3 or a 4 chooses the database or the individual
        ' check whatever the method option shows.
        If Not isDorveraOnly AndAlso Not PrvFuncBLNBackupDataExistChk(ArgStrMsgKbn, DataKbn) Then

            Return CmmDorveraModuleConst.ConstErr
        End If

        If ArgStrMsgKbn.Trim.Equals("削除") Then
            ProcessResult = YuriBakDataDelete(DataKbn)
        End If

        ' Non-delete runs reach this with ProcessResult still 0, from KaishiMsg or from the
        ' default.
        If ProcessResult <> 0 Then
            Return ProcessResult
        End If

        '～削除（顧問先選択）
        If optShoriSelect.CheckedIndex = 1 And Trim(ArgStrMsgKbn) = "バックアップ" Or _
           optShoriSelect.CheckedIndex = 2 And Trim(ArgStrMsgKbn) = "復旧" Or _
           optShoriSelect.CheckedIndex = 2 And Trim(ArgStrMsgKbn) = "削除" And _
           DataKbn = 4 Then

            ' Entered for backup with scope 1, restore with scope 2, or delete with scope 2 of an
            ' individual save (DataKbn 4). Example: restore, scope 2, DataKbn 4 opens the data
            ' list, then checks my-number data.
            If Trim(ArgStrMsgKbn) = "バックアップ" Then
                ProcessResult = KomonsakiSelect()
            Else
                '復旧・削除処理の場合のみデータ一覧表示画面（復旧処理時にマイナンバーデータが存在する場合マイナンバー有りの処理とする）
                ProcessResult = DataListSelect(DataKbn)

                If Trim(ArgStrMsgKbn) = "復旧" Then
                    If Not MyNumberDataExistChk() Then
                        ProcessResult = CmmDorveraModuleConst.ConstErr
                    End If
                End If
            End If

            If Not ProcessResult = 0 Then

                Return ProcessResult

            End If

            If Trim(ArgStrMsgKbn) = "バックアップ" Then

                '選択された顧問先に対して処理を実行しますか？
                Dim CheckStatus As Boolean = ConfirmMessage("DSS_CONFIRM_003", 1, "SYORINAME", ArgStrMsgKbn)

                If CheckStatus = False Then

                    Return CmmDorveraModuleConst.ConstCancel
                End If
            End If
        Else

            PrvSubSetArgDataList()

        End If

        ' Example: RESTORE, scope 0, DataKbn 3 gives RecordKbn 0 and the database form. The same
        ' with scope 1 gives RecordKbn 1 and the progress dialog.
        Select Case RecordKbn
            Case 0
                'ゆりかご
                InstfrmDBBakRetDel.MyFormBase = Me
                InstfrmDBBakRetDel.ShoriKbn = ShoriKbn
                InstfrmDBBakRetDel.YuriDrvKbn = "YURI"
                InstfrmDBBakRetDel.ResShoriKbn = "DATA"
                InstfrmDBBakRetDel.WithoutMyNumberDB = chkMyNumber.Checked  '常にFalseだが残しておく
                InstfrmDBBakRetDel.ShowDialog()
                ProcessResult = InstfrmDBBakRetDel.Result


            Case 1

                'データ一覧表示画面
                ProcessResult = DataListProgress()
        End Select


        Return ProcessResult

    End Function
#End Region

#Region "選択された個別指定に対して処理を実行しますか？"
    Private Function KaishiMsg() As Integer

        ' Chooses a confirmation message and its parameter from the run kind, method and scope,
        ' fills in the inserted text, and then adds the my-number lock checks. It returns 0 to
        ' continue or ConstCancel.
        Dim ConfirmMessageID As String
        Dim ConfirmMessageParam As String
        Dim ConfirmMessageStr As String

        Select Case Trim(ShoriKbn)
            Case "BACKUP"
                ' A database bulk backup uses one message. Individual saves pick a message by
                ' scope; the Trim call turns the index into text, which Case 0 and Case 1 still
                ' match.
                If optMethodSelect.CheckedIndex = 0 Then

                    'データベースのバックアップデータを一括バックアップする
                    ConfirmMessageParam = "BACKUP_MYNUMBER_UMU"
                    ConfirmMessageID = "BAK_DSS_CONFIRM_004"
                Else
                    Select Case Trim(optShoriSelect.CheckedIndex)

                        Case 0
                            ConfirmMessageParam = "BACKUP_MYNUMBER_UMU_KBH"
                            ConfirmMessageID = "BAK_KBH_CONFIRM_001"
                        Case 1
                            ConfirmMessageParam = "BACKUP_MYNUMBER_UMU_KBH"
                            ConfirmMessageID = "BAK_KBH_CONFIRM_002"

                    End Select
                End If

            Case "RESTORE"
                Select Case Trim(optShoriSelect.CheckedIndex)

                    Case 0
                        ' Scope 0 has two meanings. The exact DisplayText written by
                        ' SetShoriSelectText separates a database bulk restore from an all-years
                        ' individual restore, so changing that text changes the message shown.
                        If Trim(optShoriSelect.Items(0).DisplayText) = "データベースのバックアップデータを一括復旧します。" Then
                            ConfirmMessageParam = "vbCrLf"
                            ConfirmMessageID = "BAK_DSS_CONFIRM_005"
                        Else
                            ConfirmMessageParam = "SYORINAME"
                            ConfirmMessageID = "DSS_CONFIRM_001"
                        End If
                    Case 1
                        ConfirmMessageParam = "SYORINAME"
                        ConfirmMessageID = "DSS_CONFIRM_002"
                    Case 2
                        ConfirmMessageParam = "SYORINAME"
                        ConfirmMessageID = "DSS_CONFIRM_003"
                End Select

            Case "DELETE"
                Select Case Trim(optShoriSelect.CheckedIndex)

                    Case 0
                        If Trim(optShoriSelect.Items(0).DisplayText) = "データベースのバックアップデータを一括削除します。" Then
                            ConfirmMessageParam = "vbCrLf"
                            ConfirmMessageID = "BAK_DSS_CONFIRM_006"
                        Else
                            ConfirmMessageParam = "SYORINAME"
                            ConfirmMessageID = "DSS_CONFIRM_001"
                        End If
                    Case 1
                        ConfirmMessageParam = "SYORINAME"
                        ConfirmMessageID = "DSS_CONFIRM_002"
                    Case 2
                        ConfirmMessageParam = "SYORINAME"
                        ConfirmMessageID = "DSS_CONFIRM_003"
                End Select

        End Select

        ' The parameter name decides the inserted text. "SYORINAME" gives the operation name,
        ' "vbCrLf" a line break, and the my-number keys give an included or excluded note that
        ' depends on chkMyNumber.
        Select Case Trim(ConfirmMessageParam)

            Case "SYORINAME"
                Select Case Trim(ShoriKbn)

                    Case "BACKUP"
                        ConfirmMessageStr = "バックアップ"
                    Case "RESTORE"
                        ConfirmMessageStr = "復旧"
                    Case "DELETE"
                        ConfirmMessageStr = "削除"

                End Select
            Case "vbCrLf"
                ConfirmMessageStr = vbCrLf.ToString
            Case "BACKUP_MYNUMBER_UMU"
                If chkMyNumber.Checked Then
                    ConfirmMessageStr = "e-PAPデータ（マイナンバーデータは含まない）"
                Else
                    ConfirmMessageStr = "e-PAPデータ（マイナンバーデータを含む）"
                End If
            Case "BACKUP_MYNUMBER_UMU_KBH"
                If chkMyNumber.Checked Then
                    ConfirmMessageStr = "（マイナンバーデータは含まない）"
                Else
                    ConfirmMessageStr = "（マイナンバーデータを含む）"
                End If

        End Select

        ' A decline at the main confirmation cancels before any lock-status prompt appears.
        If Not ConfirmMessage(ConfirmMessageID, 1, ConfirmMessageParam, ConfirmMessageStr) Then

            Return CmmKomonsakiSelectConst.ConstCancel
        End If

        'マイナンバーDBの状態/Enterprise表示ロック解除状態の場合、更に確認表示
        If canUseNumberLockStatus = False Then
            ' Stays None when no prompt applies, which lets the run continue. Only an explicit No
            ' cancels.
            Dim ret As DialogResult = DialogResult.None
            Select Case Trim(ShoriKbn)
                Case "BACKUP"
                    If chkMyNumber.Checked = False AndAlso numberLockStatus = FwkConst.MyNumberLockStatus.HasLockStatus Then
                        ret = UIUtil.ShowMessage(UserContext, "BAK_ERR_MyNumber06", "", "", "", "", "", "")
                    End If
                Case "RESTORE"
                    If optMethodSelect.CheckedIndex = 1 Then
                        ret = UIUtil.ShowMessage(UserContext, "BAK_ERR_MyNumber05", "1", "復旧", "", "", "", "")
                    End If
            End Select
            ' Yes on a restore checks chkMyNumber so that the later steps treat the run as
            ' including my-number data. btnStart_Click's Finally restores the box's previous
            ' value.
            If ret = Windows.Forms.DialogResult.Yes Then
                If Trim(ShoriKbn).Equals("RESTORE") Then
                    'UI上は非表示ですが、『バックアップデータにマイナンバーを含むため、復旧後の注意が表示されます』と表示します。
                    Me.chkMyNumber.Checked = True
                End If
            ElseIf ret = Windows.Forms.DialogResult.No Then
                '処理を中止し、トップメニューに戻る
                Return CmmKomonsakiSelectConst.ConstCancel
            End If
        End If

        ' Database restores get an extra notice when CanNumberHokanko reports True; the answer
        ' does not change the result.
        If Trim(ShoriKbn).Equals("RESTORE") AndAlso optMethodSelect.CheckedIndex = 0 Then
            '退避エリアがあり、保管エリアが無い
            If New CmmDataShoriSelectLogicGW().CanNumberHokanko(UserContext) Then
                UIUtil.ShowMessage(UserContext, "BAK_UseMyNumberHokanko", "", "", "", "", "", "")
            End If
        End If

        ' 0 is the only value the callers treat as "continue".
        Return 0

    End Function
#End Region

#Region "データバックアップデータが存在するかのチェック処理"
    ''' <summary>
    '''  データバックアップデータが存在するかのチェック処理
    ''' </summary>
    ''' <param name="ArgStrMsgKbn"></param>
    ''' <param name="ArgDataKbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrvFuncBLNBackupDataExistChk(ByVal ArgStrMsgKbn As String, _
                                                  Optional ByVal ArgDataKbn As Integer = 0) As Boolean

        ' ArgDataKbn 3 or 4 comes from DorveraSelect and chooses the database or individual check
        ' regardless of the method option. Drive paths pass 0 and rely on the option. A database
        ' bulk backup is not checked and returns True. A failed my-number check returns False
        ' after its own message, with no second message.
        Dim BLNDataExistStatus As Boolean = True

        ' Holds the message ID of the last check that ran. It is shown once at the end if the
        ' final status is False.
        Dim BackupDataErrKbn As String

        Select Case Trim(ArgStrMsgKbn)

            ' Only an individual backup checks that matching clients exist in the master. A
            ' database backup keeps the default True.
            Case "バックアップ"
                If optMethodSelect.CheckedIndex = 1 Then
                    BLNDataExistStatus = HasTargetTableData()

                    BackupDataErrKbn = "DSS_ERR_002"

                End If
            Case "復旧"

                ' Both the database and individual branches can run. For example, method 1 with
                ' ArgDataKbn 3 runs the database check first, and the drive check then overwrites
                ' the status and the message ID.
                If optMethodSelect.CheckedIndex = 0 Or ArgDataKbn = 3 Then
                    If optShoriSelect.CheckedIndex <> 2 Then
                        If Not MyNumberDataExistChk() Then
                            Return False
                        End If
                    End If
                    If optShoriSelect.CheckedIndex = 0 Then
                        BLNDataExistStatus = HasTargetDriveDBData()
                        BackupDataErrKbn = "BAK_DSS_ERR_005"
                    Else
                        ' OK leaves the status True. NG and OldEnvironmentDataBase each set their
                        ' own message.
                        Select Case HasTargetPap05TempTableData()
                            Case ResultHasTargetPap05TempTableData.NG
                                BackupDataErrKbn = "BAK_DSS_ERR_005"
                                BLNDataExistStatus = False
                            Case ResultHasTargetPap05TempTableData.OldEnvironmentDataBase
                                BackupDataErrKbn = "BAK_Err_OldEnvironmentDatabase"
                                BLNDataExistStatus = False
                        End Select
                    End If
                End If

                ' The my-number check runs only after data is found, and never for scope 2, where
                ' the client list is checked later.
                If optMethodSelect.CheckedIndex = 1 Or ArgDataKbn = 4 Then
                    'データバックアップデータが無い場合
                    BLNDataExistStatus = HasTargetDriveData()

                    BackupDataErrKbn = "DSS_ERR_004"
                    If BLNDataExistStatus Then
                        If optShoriSelect.CheckedIndex <> 2 Then
                            If Not MyNumberDataExistChk() Then
                                Return False
                            End If
                        End If
                    End If
                End If

            Case "削除"

                ' Delete follows the same pattern as restore: the database archive check, or the
                ' info-file check, followed by the my-number check for scopes 0 and 1.
                If optMethodSelect.CheckedIndex = 0 Or ArgDataKbn = 3 Then
                    BLNDataExistStatus = HasTargetDriveDBData()
                    BackupDataErrKbn = "BAK_DSS_ERR_005"
                    If BLNDataExistStatus Then
                        If optShoriSelect.CheckedIndex <> 2 Then
                            If Not MyNumberDataExistChk() Then
                                Return False
                            End If
                        End If
                    End If
                End If

                If optMethodSelect.CheckedIndex = 1 Or ArgDataKbn = 4 Then
                    'データバックアップデータが無い場合
                    BLNDataExistStatus = HasTargetDriveData()

                    BackupDataErrKbn = "DSS_ERR_004"
                    If BLNDataExistStatus Then
                        If optShoriSelect.CheckedIndex <> 2 Then
                            If Not MyNumberDataExistChk() Then
                                Return False
                            End If
                        End If
                    End If
                End If

        End Select

        ' The stored message is shown through ConfirmMessage; its return value is ignored.
        If BLNDataExistStatus = False Then
            ConfirmMessage(BackupDataErrKbn, 0)

            Return False
        End If

        Return True

    End Function
#End Region

#Region "データ一覧表示画面内に送るパラメーターに必要なデータをセットする"
    Private Sub PrvSubSetArgDataList()

        ' Each array is resized to one element while keeping its existing first element. A scope
        ' other than 0 or 1 therefore leaves that element as it was.
        ReDim Preserve NaibuID(0)

        ReDim Preserve PrvStrKomonsakiID(0)

        ReDim Preserve PrvStrNendo(0)

        ' Scope 0 means "latest year" for backup and "all years" for restore and delete. Scope 1
        ' means latest year for every kind.
        Select Case optShoriSelect.CheckedIndex
            Case 0
                If Trim(UCase(ShoriKbn)) = "BACKUP" Then
                    NaibuID(0) = "すべて"
                    PrvStrKomonsakiID(0) = "すべて"
                    PrvStrNendo(0) = "最新年度"
                Else
                    '復旧 or 削除 自動復旧の場合
                    NaibuID(0) = "すべて"
                    PrvStrKomonsakiID(0) = "すべて"
                    PrvStrNendo(0) = "すべて"
                End If
            Case 1
                NaibuID(0) = "すべて"
                PrvStrKomonsakiID(0) = "すべて"
                PrvStrNendo(0) = "最新年度"
        End Select

        ' The same three arrays are shared with the holder for the progress dialog.
        PrvObjDataHolder.NaibuId = NaibuID

        PrvObjDataHolder.PrtStrKomonsakiId = PrvStrKomonsakiID

        PrvObjDataHolder.PrtStrNendo = PrvStrNendo

    End Sub
#End Region

#Region "オプションボタン クリック（フォーム設定)"
    Private Sub SetOptionBtn()
        ' The designer's pixels below, scaled as the fonts here scaled the controls at load (btnStart is 96 x 28).
        Dim fx As Single = btnStart.Width / 96.0F, fy As Single = btnStart.Height / 28.0F

        ' The backup group is always visible; only the method and scope groups follow the
        ' expanded/collapsed state.
        gpbBackupSelect.Visible = True

        ' The width is the same in both states; only the height and the button row move.
        Me.Width = CInt(615 * fx)

        Select Case Trim(btnOption.Text)
            Case "オプション>>"

                ' Collapsed: the restore folder controls leave the tab order so that hidden fields
                ' are not reached by Tab. The method label stands in for the hidden groups.
                If ShoriKbn.ToUpper.Trim.Equals("RESTORE") AndAlso optBackupSaki.Items(0).DisplayText.Equals("データお預かり所") Then
                    'タブストップからはずす
                    chkKomonsakiLib.TabStop = False
                    chkKomonKyotsu.TabStop = False
                    txtSelectFolder.TabStop = False
                    btnSansho.TabStop = False
                End If

                lblMethod.Visible = True

                gpbMethodSelect.Visible = False
                gpbShoriSelect.Visible = False
                btnOption.Top = CInt(190 * fy)
                btnStart.Top = CInt(190 * fy)
                btnEnd.Top = CInt(190 * fy)
                ' Example: with fy = 1 the collapsed form is 260 high with buttons at 190. With fy
                ' = 1.25 these become 325 and 238.
                Me.Height = CInt(260 * fy)

            Case "オプション<<"

                ' Expanded for a restore with the storage label: the form is taller to fit the
                ' folder group and the download panel, and those controls return to the tab order.
                If ShoriKbn.ToUpper.Trim.Equals("RESTORE") AndAlso optBackupSaki.Items(0).DisplayText.Equals("データお預かり所") Then
                    '高さを合わせる
                    Me.Height = CInt(688 * fy)

                    ' On a 768-high screen the form is moved up so its bottom stays at or above
                    ' 730. Example: Y = 100 and height 688 give a bottom of 788, so Y becomes 42.
                    ' The move is skipped if Y would go negative.
                    If Screen.GetBounds(Me).Height = 768 Then
                        If Me.Location.Y + Me.Height > 730 Then
                            If Me.Location.Y - (Me.Location.Y + Me.Height - 730) >= 0 Then
                                Me.Location = New Point(Me.Location.X, Me.Location.Y - (Me.Location.Y + Me.Height - 730))
                            End If
                        End If
                    End If

                    btnOption.Top = CInt(616 * fy)
                    btnStart.Top = CInt(616 * fy)
                    btnEnd.Top = CInt(616 * fy)

                    'タブストップに戻す
                    chkKomonsakiLib.TabStop = True
                    chkKomonKyotsu.TabStop = True
                    txtSelectFolder.TabStop = True
                    btnSansho.TabStop = True
                    pnlSmartStorageDownload.Visible = True
                Else
                    ' Every other kind uses a shorter expanded layout, 550 high with buttons at
                    ' 470.
                    Me.Height = CInt(550 * fy)

                    btnOption.Top = CInt(470 * fy)
                    btnStart.Top = CInt(470 * fy)
                    btnEnd.Top = CInt(470 * fy)
                End If

                lblMethod.Visible = False

                gpbMethodSelect.Visible = True
                gpbShoriSelect.Visible = True

        End Select

    End Sub
#End Region

#Region "フォームの初期設定"
    ''' <summary>
    ''' フォームの初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetFormInitialValue()

        ' Every load starts collapsed. SetOptionBtn at the end applies the layout for this text.
        btnOption.Text = "オプション>>"

        '【設定】テーブル（BAKKMNIF）から情報を取得する。
        Dim RowsArrayData As DataRow() = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

        optBackupSaki.Items(0).DisplayText = "データお預かり所"

        ' This text also acts as a mode flag. isDorveraOnly, isYursi, SetOptionBtn and the folder
        ' group all compare Items(0).DisplayText with exactly "データお預かり所". The other label is used
        ' only when BackupSakiHirobaChk is off and BackupSakiYuriChk is on. Editing either string
        ' changes which screens and steps appear.
        If NullReplace.NBool(RowsArrayData(0)("BackupSakiHirobaChk")) = False AndAlso NullReplace.NBool(RowsArrayData(0)("BackupSakiYuriChk")) Then
            optBackupSaki.Items(0).DisplayText = "ゆりかご「データお預かり所」"
        End If

        ' The method texts depend on the run kind. Method index 0 is the default until
        ' SetOptionInitialValue applies the destination rules.
        optMethodSelect.Enabled = True

        Select Case ShoriKbn
            Case "BACKUP"
                gpbMethodSelect.Text = "バックアップ方法"
                optMethodSelect.Items(0).DisplayText = "データベース一括バックアップ"
                optMethodSelect.Items(1).DisplayText = "個別指定保存"
            Case "RESTORE"
                gpbMethodSelect.Text = "復旧方法"
                optMethodSelect.Items(0).DisplayText = "データベースバックアップデータの復旧"
                optMethodSelect.Items(1).DisplayText = "個別指定保存データの戻し"
            Case "DELETE"
                gpbMethodSelect.Text = "削除方法"
                optMethodSelect.Items(0).DisplayText = "データベースバックアップデータの削除"
                optMethodSelect.Items(1).DisplayText = "個別指定保存データの削除"
        End Select

        optMethodSelect.CheckedIndex = 0

        optShoriSelect.Enabled = True



        ' The scope list is rebuilt: two items for backup and three for restore/delete. Their
        ' texts come later from SetShoriSelectText.
        optShoriSelect.Items.Clear()

        Dim ValueListItemcls1 As New Infragistics.Win.ValueListItem
        Dim ValueListItemcls2 As New Infragistics.Win.ValueListItem
        Dim ValueListItemcls3 As New Infragistics.Win.ValueListItem

        optShoriSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None

        Select Case Trim(UCase(ShoriKbn))
            Case "BACKUP"
                optShoriSelect.Items.Add(ValueListItemcls1)
                optShoriSelect.Items.Add(ValueListItemcls2)
                optShoriSelect.ItemSpacingVertical = 40

            Case "DELETE", "RESTORE"
                optShoriSelect.Items.Add(ValueListItemcls1)
                optShoriSelect.Items.Add(ValueListItemcls2)
                optShoriSelect.Items.Add(ValueListItemcls3)
                optShoriSelect.ItemSpacingVertical = 20

                ' Restore preselects the stored scope here and again after the option rules run
                ' below.
                If Trim(UCase(ShoriKbn)) = "RESTORE" Then
                    optShoriSelect.CheckedIndex = NullReplace.NInt(RowsArrayData(0)("ShoriKbn"))
                End If

        End Select

        'ゆりかご
        gpbFolder.Visible = False
        ' The restore-target folder group exists only for a restore to the first destination
        ' carrying exactly the "データお預かり所" label.
        If ShoriKbn.ToUpper.Trim.Equals("RESTORE") AndAlso optBackupSaki.Items(0).DisplayText = "データお預かり所" Then
            gpbFolder.Visible = True

            ' A LocalType of "2" in the registry changes the shared-folder checkbox label.
            If RegUtil.GetSettingString("LocalType", "SystemInfo").Equals("2") Then
                'Proの場合
                chkKomonKyotsu.Text = "ドキュメントフォルダ"
            Else
                chkKomonKyotsu.Text = "事務所共有フォルダ"
            End If
        End If

        'ラジオボタンの状態から決定する情報はラジオボタンの状態を変更した時点で更新する必要があるため、SetFormInitialValue処理に頼らない
        'SetFormInitialValueを通らない「オプション」押下後もオプションの情報を再設定する必要がある為SetOptionInitialValue().SetShoriSelectText()で記述することにする
        SetOptionInitialValue()
        SetShoriSelectText()
        SetOptionBtn()

        ' Re-applies the stored scope after SetOptionInitialValue may have reset it. For BACKUP,
        ' stored codes 0 and 1 select index 0 and 2 selects index 1, which reverses SetSetting's
        ' mapping.
        If optShoriSelect.Enabled = True Then
            'ゆりかご　処理選択がゆりかごの時
            RowsArrayData = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

            If Trim(UCase(ShoriKbn)).Equals("BACKUP") Then
                Select Case NullReplace.NInt(RowsArrayData(0)("ShoriKbn"))

                    Case 0, 1
                        optShoriSelect.CheckedIndex = 0
                    Case 2
                        optShoriSelect.CheckedIndex = 1

                End Select
            Else
                optShoriSelect.CheckedIndex = NullReplace.NInt(RowsArrayData(0)("ShoriKbn"))
            End If
        End If

    End Sub
#End Region

#Region "選択したラジオボタンに合わせて設定する"

    Private Sub SetOptionInitialValue()

        ' Applies the rules that tie the method and scope groups to the destination. It is called
        ' at load and whenever the destination or method changes.
        Dim RowsArrayData As DataRow()

        'ゆりかご確認
        Dim isYursi As Boolean = False
        ' True only for the exact label "データお預かり所", the same test used by SetOptionBtn and the
        ' folder group.
        If optBackupSaki.Items(0).DisplayText.Trim.Equals("データお預かり所") Then
            isYursi = True
        End If

        Select Case ShoriKbn

            Case "BACKUP"

                'ゆりかご　バックアップ先=ゆりかご
                If optBackupSaki.CheckedIndex = 0 AndAlso isYursi <> False Then
                    ' Backing up to the first destination with that label allows only the database
                    ' bulk method.
                    optMethodSelect.CheckedIndex = 0
                    optMethodSelect.Enabled = False

                Else
                    'ゆりかご　バックアップ先=ドライブ指定
                    optMethodSelect.Enabled = True
                End If

                ' A database bulk backup has no scope, so the group is cleared to -1 and disabled,
                ' and the my-number checkbox is turned off.
                If optMethodSelect.CheckedIndex = 0 Then

                    ' DB一括バックアップ時

                    If optShoriSelect.Enabled = True Then
                        optShoriSelect.CheckedIndex = -1
                        optShoriSelect.Enabled = False

                    End If

                    chkMyNumber.Checked = False

                    chkMyNumber.Enabled = False

                End If

                ' Returning to individual saves re-enables the scope group once and restores the
                ' stored scope, using the same 0/1→0, 2→1 mapping as SetFormInitialValue.
                If optMethodSelect.CheckedIndex = 1 Then

                    ' 個別指定保存時


                    If Not optShoriSelect.Enabled Then

                        '処理選択の方法が無効の時、選択されていることにする。
                        optShoriSelect.Enabled = True

                        RowsArrayData = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

                        Select Case NullReplace.NInt(RowsArrayData(0)("ShoriKbn"))

                            Case 0, 1
                                optShoriSelect.CheckedIndex = 0
                            Case 2
                                optShoriSelect.CheckedIndex = 1

                        End Select

                    End If

                    chkMyNumber.Checked = False

                    chkMyNumber.Enabled = True
                End If

            Case "RESTORE"

                '事務所共有フォルダ、顧問先ライブラリは変更後も復旧先が「ゆりかご」の時は残るため非表示にしない
                gpbFolder.Enabled = False

                ' First destination: the download panel is off, the folder group is enabled only
                ' for the storage label, and the method is locked to 0 (or cleared to -1 for the
                ' other label) the first time the group is found enabled.
                If optBackupSaki.CheckedIndex = 0 Then
                    ' ゆりかごがバックアップ先の時復旧先は有効となる
                    pnlSmartStorageDownload.Enabled = False
                    If isYursi <> False Then
                        gpbFolder.Enabled = True
                    End If

                    If optMethodSelect.Enabled Then
                        If isYursi <> False Then
                            optMethodSelect.CheckedIndex = 0
                        Else
                            optMethodSelect.CheckedIndex = -1
                        End If

                        optMethodSelect.Enabled = False

                    End If

                End If

                ' Drive destination: if the method was locked it is unlocked at index 0; otherwise
                ' the panel follows the method. The download panel is offered only for a database
                ' restore from a non-network drive.
                If optBackupSaki.CheckedIndex() = 1 Then
                    ' ドライブ指定がバックアップ先の時

                    If Not optMethodSelect.Enabled Then
                        optMethodSelect.Enabled = True

                        optMethodSelect.CheckedIndex = 0

                        If optMethodSelect.Items(0).CheckState = CheckState.Unchecked Then
                            RowsArrayData = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()
                            Dim drive As DriveInfo = New DriveInfo(NullReplace.NStr(RowsArrayData(0)("BackupDrive")))
                            pnlSmartStorageDownload.Enabled = drive.DriveType <> DriveType.Network
                        End If

                    Else

                        ' DriveInfo takes the stored BackupDrive as a root, for example "E:". A
                        ' network drive type keeps the download panel disabled.
                        If optMethodSelect.CheckedIndex = 0 Then
                            ' ドライブがネットワークドライブでない場合のみ使用可
                            RowsArrayData = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

                            Dim drive As DriveInfo = New DriveInfo(NullReplace.NStr(RowsArrayData(0)("BackupDrive")))
                            If drive.DriveType <> DriveType.Network Then
                                pnlSmartStorageDownload.Enabled = True
                            Else
                                pnlSmartStorageDownload.Enabled = False
                            End If
                        Else
                            pnlSmartStorageDownload.Enabled = False
                        End If

                    End If

                End If


            Case "DELETE"

                ' Delete from the first destination locks the method the same way as restore and
                ' keeps the scope group enabled.
                If optBackupSaki.CheckedIndex = 0 AndAlso optMethodSelect.Enabled = True Then

                    If isYursi <> False Then
                        optMethodSelect.CheckedIndex = 0
                    Else
                        optMethodSelect.CheckedIndex = -1
                    End If

                    optMethodSelect.Enabled = False

                    optShoriSelect.Enabled = True
                End If

                If optBackupSaki.CheckedIndex = 1 AndAlso optMethodSelect.Enabled = False Then

                    optMethodSelect.Enabled = True

                    optMethodSelect.CheckedIndex = 0

                End If


                ' ゆりかご　「データお預かり所」はゆりかごデータバックアップのみ

                If optMethodSelect.CheckedIndex = 0 AndAlso optShoriSelect.Enabled Then

                    ' Deleting database backups has only the bulk scope: scope 0 is forced and the
                    ' group is locked.
                    optShoriSelect.CheckedIndex = 0
                    optShoriSelect.Enabled = False
                End If

                ' Switching to individual saves re-enables the scope and restores the stored index
                ' directly; delete stores it unchanged.
                If optMethodSelect.CheckedIndex = 1 AndAlso Not optShoriSelect.Enabled Then
                    optShoriSelect.Enabled = True

                    RowsArrayData = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()

                    optShoriSelect.CheckedIndex = NullReplace.NInt(RowsArrayData(0)("ShoriKbn"))

                End If

        End Select

    End Sub
#End Region

#Region "選択されたラジオボタンもしくは選択した情報で選択処理のテキストを決定する"
    Private Sub SetShoriSelectText()


        ' And binds tighter than Or: the database texts are written when the method is 0, or when
        ' destination 0 is selected and item 0 has no text yet.
        If optMethodSelect.CheckedIndex = 0 Or _
           optBackupSaki.CheckedIndex = 0 And _
           optShoriSelect.Items(0).DisplayText = Nothing Then

            Select Case ShoriKbn
                Case "BACKUP"
                    optShoriSelect.Items(0).DisplayText = "最新年度の全顧問先を保存します。"
                    optShoriSelect.Items(1).DisplayText = "顧問先指定"
                    ' A database bulk backup also disables the scope group and clears it, matching
                    ' SetOptionInitialValue.
                    If optMethodSelect.CheckedIndex = 0 Then
                        optShoriSelect.Enabled = False
                        optShoriSelect.CheckedIndex = -1
                    End If
                Case "RESTORE"
                    optShoriSelect.Items(0).DisplayText = "データベースのバックアップデータを一括復旧します。"
                    optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を復旧します。"
                    optShoriSelect.Items(2).DisplayText = "顧問先指定"

                Case "DELETE"
                    optShoriSelect.Items(0).DisplayText = "データベースのバックアップデータを一括削除します。"
                    optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を削除します。"
                    optShoriSelect.Items(2).DisplayText = "顧問先指定"

            End Select

        End If

        ' Individual-save texts are written last, so they replace any database texts set above.
        If optMethodSelect.CheckedIndex = 1 Then

            Select Case ShoriKbn
                Case "BACKUP"
                    optShoriSelect.Items(0).DisplayText = "最新年度の全顧問先を保存します。"
                    optShoriSelect.Items(1).DisplayText = "顧問先指定"
                Case "RESTORE"
                    optShoriSelect.Items(0).DisplayText = "すべての年度の全顧問先を戻します。"
                    optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を戻します。"
                    optShoriSelect.Items(2).DisplayText = "顧問先指定"
                Case "DELETE"
                    optShoriSelect.Items(0).DisplayText = "すべての年度の全顧問先を削除します。"
                    optShoriSelect.Items(1).DisplayText = "最新年度の全顧問先を削除します。"
                    optShoriSelect.Items(2).DisplayText = "顧問先指定"
            End Select

        End If

        SetLblMethod()

        ' The tab order is reset on every call so the three groups stay first, second and third.
        optBackupSaki.TabIndex = 0
        optMethodSelect.TabIndex = 1
        optShoriSelect.TabIndex = 2
    End Sub
#End Region

#Region "method lable text set"
    Private Sub SetLblMethod()

        ' Builds the method label shown in the collapsed layout, and for backups to the drive also
        ' sets the my-number checkbox state.
        If optBackupSaki.CheckedIndex = 0 Then

            Select Case ShoriKbn
                Case "BACKUP"
                    If Not optBackupSaki.Enabled Or optMethodSelect.CheckedIndex = 0 Then
                        lblMethod.Text = "データベース（全顧問先）の一括バックアップを実行します。"
                    End If

                    If optMethodSelect.CheckedIndex = 1 Then
                        lblMethod.Text = "個別指定保存を実行します。"
                    End If


                Case "RESTORE"
                    ' Restore and delete insert the first destination's label text, so the two
                    ' labels give different sentences.
                    lblMethod.Text = optBackupSaki.Items(0).DisplayText & "のデータの復旧を実行します。"
                Case "DELETE"
                    lblMethod.Text = optBackupSaki.Items(0).DisplayText & "のデータの削除を実行します。"
            End Select

        End If

        If optBackupSaki.CheckedIndex = 1 Then

            ' Database wording is used when the method is 0 or when the destination group is
            ' locked. For a restore, the scope index also picks one of three sentences.
            If Not optBackupSaki.Enabled Or optMethodSelect.CheckedIndex = 0 Then
                Select Case ShoriKbn
                    Case "BACKUP"
                        lblMethod.Text = "データベース（全顧問先）の一括バックアップを実行します。"
                    Case "RESTORE"
                        Select Case optShoriSelect.CheckedIndex
                            Case 0
                                lblMethod.Text = "データベース（全顧問先）のバックアップデータの復旧を実行します。"
                            Case 1
                                lblMethod.Text = "データベース（最新年度）のバックアップデータの復旧を実行します。"
                            Case 2
                                lblMethod.Text = "データベース（顧問先指定）のバックアップデータの復旧を実行します。"
                        End Select
                    Case "DELETE"
                        lblMethod.Text = "データベース（全顧問先）のバックアップデータの削除を実行します。"
                End Select

            End If

            If optMethodSelect.CheckedIndex = 1 Then

                Select Case ShoriKbn
                    Case "BACKUP"
                        lblMethod.Text = "個別指定保存を実行します。"
                    Case "RESTORE"
                        lblMethod.Text = "個別指定保存データの戻しを実行します。"
                    Case "DELETE"
                        lblMethod.Text = "個別指定保存データの削除を実行します。"
                End Select

            End If

            ' Backup to the drive destination: the checkbox is enabled only for scope 1 (client
            ' selection), and it is unchecked every time this runs.
            If ShoriKbn = "BACKUP" Then

                If optShoriSelect.CheckedIndex = 1 Then

                    chkMyNumber.Checked = False

                    chkMyNumber.Enabled = True

                Else

                    chkMyNumber.Checked = False

                    chkMyNumber.Enabled = False

                End If

            End If

        End If

        'ゆりかご
        If ShoriKbn = "RESTORE" AndAlso optBackupSaki.CheckedIndex() = 0 Then
            ' Restore to the first destination: the folder choices apply only to scope 0, the
            ' all-data restore.
            If optShoriSelect.CheckedIndex = 0 Then
                gpbFolder.Enabled = True
            ElseIf optShoriSelect.CheckedIndex = 1 Then
                gpbFolder.Enabled = False
            ElseIf optShoriSelect.CheckedIndex = 2 Then
                gpbFolder.Enabled = False
            End If
        End If

    End Sub
#End Region

#Region "復旧・削除処理引数生成処理（ゆりかご)"
    ''' <summary>
    ''' Returns the discernment result, which DorveraSelect uses as DataKbn. When the first
    ''' destination is not selected, the function returns 0.
    ''' </summary>
    Private Function YuriBakDataRestore() As Integer

        Dim RestoreStatus As Integer

        If optBackupSaki.CheckedIndex = 0 Then

            Dim CmmDorveraDataBackupRestoreDeleteInstance As New CmmDorveraDataBackupRestoreDelete

            ' The same instance is used for this call and for the discernment below, which reads
            ' the instance's ComTextInfo after this call.
            RestoreStatus = CmmDorveraDataBackupRestoreDeleteInstance.PubFuncDorveraDataBackupRestoreDelete(Me, "RESTORE", CmmBackupInfoData, Nothing, Nothing)

            If RestoreStatus = CmmDorveraModuleConst.ConstOK Then

                'OK
            ElseIf RestoreStatus = CmmDorveraModuleConst.ConstCancel Then

                Return CmmDorveraModuleConst.ConstCancel
            ElseIf RestoreStatus = CmmDorveraModuleConst.ConstErr Then

                Return CmmDorveraModuleConst.ConstErr
            End If

            ' Scope 0 checks all saved data for my-number content before discernment; a failure
            ' returns ConstErr after the check's own message.
            If optShoriSelect.CheckedIndex = 0 Then

                '処理が「ゆりかご」で「すべて」の場合、マイナンバーデータが存在する場合マイナンバー有りの処理とする
                If Not MyNumberDataExistChk() Then
                    Return CmmDorveraModuleConst.ConstErr
                End If

            End If

            ' The progress message runs on its own thread during discernment. Finally closes it
            ' even if discernment throws.
            PrvObjCommon.DialogThread(optBackupSaki.Items(0).DisplayText + "に保管されているバックアップデータの調査中です。")
            Dim ResultDorvera As Integer
            Try
                ResultDorvera = CmmDorveraDataBackupRestoreDeleteInstance.DorveraDataDiscernment(Me, CmmDorveraDataBackupRestoreDeleteInstance.ComTextInfo)
            Finally
                PrvObjCommon.ClsoeProgressThread()
            End Try

            Return ResultDorvera

        End If

    End Function
#End Region

#Region "復旧・削除処理引数生成処理（ゆりかご)"
    Private Function YuriBakDataDelete(ByVal ArgDataKbn As Integer) As Integer

        ' Runs the storage delete for the discerned data kind. It returns ConstCancel if the extra
        ' confirmation is declined, otherwise the module's result, or 0 when nothing ran.
        Dim Result As Integer

        If ArgDataKbn = 3 Then

            ' Deleting database backups for scope 1 or 2 asks an extra confirmation before the
            ' module is called.
            If optShoriSelect.CheckedIndex = 1 Or optShoriSelect.CheckedIndex = 2 Then
                Dim ret As Boolean = ConfirmMessage("BAK_DSS_CONFIRM_007", 1)
                If Not ret Then
                    Return CmmDorveraModuleConst.ConstCancel
                End If
            End If

            Result = InstYuriBakResDel.PubFuncDorveraDataBackupRestoreDelete(Me, "DELETE", CmmBackupInfoData, Nothing, Nothing)
        End If

        ' For individual saves only scope 0 deletes here. Scope 2 returns 0, and DorveraSelect
        ' then runs the data list for the client selection.
        If ArgDataKbn = 4 Then
            Select Case optShoriSelect.CheckedIndex
                Case 0
                    Result = InstYuriBakResDel.PubFuncDorveraDataBackupRestoreDelete(Me, "DELETE", CmmBackupInfoData, Nothing, Nothing)
            End Select

        End If

        Return Result

    End Function
#End Region

#Region "ドライブでバックアップデータが存在するかのチェック処理"
    ''' <summary>
    ''' Result of the temporary-database check. OldEnvironmentDataBase carries its own message in
    ''' PrvFuncBLNBackupDataExistChk.
    ''' </summary>
    Private Enum ResultHasTargetPap05TempTableData
        OK
        NG
        OldEnvironmentDataBase
    End Enum

    Private Function HasTargetPap05TempTableData() As ResultHasTargetPap05TempTableData

        ' The database form first loads the latest backup into the temporary database. A non-zero
        ' Result stops the check, marked old-environment if the form reports that.
        InstfrmDBBakRetDel.DataBaseSaishinKomonsakiRestore(Me)

        If InstfrmDBBakRetDel.Result <> 0 Then
            If InstfrmDBBakRetDel.ResultIsOldEnvironmentDB Then
                Return ResultHasTargetPap05TempTableData.OldEnvironmentDataBase
            End If

            Return ResultHasTargetPap05TempTableData.NG
        End If

        ' Reads the client list from that temporary database and applies the same
        ' corporate/individual filter as HasTargetTableData, using the first table.
        Dim PrvDsTempKomo As DataSet = InstDBBakRetDelGW.GetTempKomonsakiInfo(UserContext).KomonsakiInfoDS

        Dim KojinKbnStr As String = ""

        If optShoriSelect.CheckedIndex = 2 Then

            Select Case cboHojinKojinSelect.Value

                Case Hojin
                    KojinKbnStr = "HojinKojinKbn = 0"
                Case "個人"
                    KojinKbnStr = "HojinKojinKbn = 1"

            End Select

        End If

        Dim PrvResult() As DataRow = Nothing
        ' An empty filter returns every row, so scopes 0 and 1 need only one client of any kind.
        PrvResult = PrvDsTempKomo.Tables(0).Select(KojinKbnStr)

        If PrvResult.Length = 0 Then
            Return ResultHasTargetPap05TempTableData.NG
        End If

        Return ResultHasTargetPap05TempTableData.OK
    End Function

    Private Function HasTargetDriveDBData() As Boolean

        'フォルダ
        Dim TargetDrive As String

        'ファイル
        Dim TargetFileName As String
        '追加
        Dim TargetFileName2 As String = ""

        '【設定】テーブル（BAKKMNIF）から情報を取得する。
        Dim RowsArrayData As DataRow() = CmmBackupInfoDS.Tables("CmmBackupInfo").Select()
        ' The first destination looks for ePAPDatabase.bak in the storage folder on the startup
        ' drive. The drive destination accepts either of the two zip archives. Any other index
        ' leaves TargetDrive Nothing, and Directory.Exists returns False for Nothing.
        Select Case optBackupSaki.CheckedIndex
            Case 0
                'ゆりかごの場合
                TargetDrive = Mid(Trim(System.Windows.Forms.Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA" & "\" & NullReplace.NStr(RowsArrayData(0)("DiscernmentID")) & "\"
                TargetFileName = "ePAPDatabase.bak"
            Case 1
                'ドライブ指定の場合
                Dim DriveRoot As String = CommonActionObj.NullChangestr(RowsArrayData(0)("BackupDrive"))
                ' The trailing backslash is added only for the drive-type query, because
                ' GetDriveType needs a root path.
                If Not DriveRoot.EndsWith("\") Then DriveRoot = DriveRoot & "\"
                ' Example: BackupDrive "E:" on a fixed disk with remote flag "1" searches
                ' "E:\PAPBACK\". On a removable drive, or with any other flag, it searches "E:\".
                If Trim(PrvFuncGetDriveType(DriveRoot)) = "固定ディスク" AndAlso _
                    AccessController.Instance.GetRemoteKbn(UserContext) = "1" Then
                    TargetDrive = CommonActionObj.NullChangestr(RowsArrayData(0)("BackupDrive")) + "\PAPBACK" & "\"
                Else
                    TargetDrive = CommonActionObj.NullChangestr(RowsArrayData(0)("BackupDrive")) + "\"
                End If
                TargetFileName = "ePAPDatabase.zip"
                TargetFileName2 = "ePAPNMDatabase.zip"
        End Select

        '存在しない場合

        If Not Directory.Exists(TargetDrive) Then

            Return False

        End If
        ' A non-empty second name means the drive case, where either archive is enough.
        If TargetFileName2 <> "" Then
            If Not File.Exists(TargetDrive & TargetFileName) AndAlso _
                Not File.Exists(TargetDrive & TargetFileName2) Then

                Return False

            Else

                Return True

            End If
        End If
        If Not File.Exists(TargetDrive & TargetFileName) Then Return False

        Return True

    End Function

#End Region

#Region "ファイル内にパラメーターの形式を満たすデータが１つでもあるか"
    Private Function ChkYuriDataShoriKbn(ByVal ArgDataKbn As Integer) As Integer

        ' Sets MethodKbn in the holder and returns the record kind that DorveraSelect uses to
        ' choose its final step: 0 for the database form and 1 for the progress dialog.
        Dim RetVal As Integer

        Select Case Trim(ShoriKbn)

            Case "BACKUP"

                Select Case optMethodSelect.CheckedIndex

                    Case 0

                        PrvObjDataHolder.MethodKbn = "DB"
                    Case 1

                        PrvObjDataHolder.MethodKbn = "KH"

                End Select

                ' Backup returns the method index directly, so a database bulk backup (0) uses the
                ' database form and an individual save (1) uses the progress dialog.
                RetVal = optMethodSelect.CheckedIndex

            Case "RESTORE"

                ' For restore, database data (3) uses the form only for scope 0; any other scope,
                ' or individual data (4), uses the progress dialog.
                Select Case ArgDataKbn
                    Case 3

                        PrvObjDataHolder.MethodKbn = "DB"

                        If optShoriSelect.CheckedIndex = 0 Then

                            RetVal = 0

                        Else

                            RetVal = 1

                        End If

                    Case 4

                        PrvObjDataHolder.MethodKbn = "KH"

                        RetVal = 1

                End Select

            Case "DELETE"

                Select Case ArgDataKbn
                    Case 3

                        PrvObjDataHolder.MethodKbn = "DB"
                        RetVal = 0

                    Case 4

                        PrvObjDataHolder.MethodKbn = "KH"

                        RetVal = 1

                End Select

        End Select

        ' A DataKbn other than 3 or 4 leaves both MethodKbn and the result unchanged, so the
        ' result is 0.
        Return RetVal


    End Function
#End Region

    Private Function MyNumberDataExistChk() As Boolean
        ' Returns True to continue. When a check reports my-number data, it shows one message and
        ' returns False: ID 02 or 03 for restore, 07 or 08 for delete, by whether scope 2 was
        ' chosen.
        Dim retVal As Boolean = True

        Dim errKbnStr As String = "BAK_ERR_MyNumber02"
        Dim komoIDs As String = Nothing

        Dim zmgr As ZipUtil
        Try
            ' Users without a valid my-number licence skip the check entirely.
            If AccessController.Instance.HasMyNumberLicenceFuncPermission(UserContext, UserContext.User.UserID) <> FwkConst.LicenceFuncPermissionKbn.Validity Then
                '管理者による55利用時は処理せず復旧を続行する
                Return True
            End If

            ' The backup folder is resolved from the method and destination indexes, so it must
            ' match the folder the current run reads from.
            Dim parentDir As String = CmmCommon.GetBackUpDataFolPath(UserContext, optMethodSelect.CheckedIndex, optBackupSaki.CheckedIndex)

            'マイナンバー有無チェック
            If optShoriSelect.CheckedIndex = 2 Then
                errKbnStr = "BAK_ERR_MyNumber03"

                Dim pn As Integer
                Dim tmp As String
                ' Joins the holder's client IDs with commas; for example {"12","34"} gives
                ' "12,34". The holder must still exist, so this runs before DataListProgress.
                For pn = 0 To PrvObjDataHolder.PrtStrKomonsakiId.Length - 1
                    With PrvObjDataHolder
                        If pn > 0 Then
                            komoIDs = komoIDs & ","
                        End If
                        komoIDs = komoIDs & .PrtStrKomonsakiId(pn)
                    End With
                Next

                ' Database restores ask the temporary database about the joined IDs. Individual
                ' saves check each client's archive and stop at the first hit.
                If optMethodSelect.CheckedIndex = 0 Then
                    If InstDBBakRetDelGW.GetTempMyNumberDataUmu(Me.UserContext, komoIDs) Then
                        retVal = False
                    End If
                Else
                    Dim komoAry() As String = Split(komoIDs, ",")
                    For Each tmp In komoAry
                        If CmmCommon.ChkZipInMyNumUmu(parentDir, optBackupSaki.CheckedIndex, optMethodSelect.CheckedIndex, tmp) Then
                            retVal = False
                            Exit For
                        End If
                    Next
                End If
            Else
                ' Scopes 0 and 1 check every archive in the folder with the "*" pattern.
                If CmmCommon.ChkZipInMyNumUmu(parentDir, optBackupSaki.CheckedIndex, optMethodSelect.CheckedIndex, "*") Then
                    retVal = False
                End If
            End If

            ' Delete replaces the restore message IDs with their delete counterparts.
            Select Case Trim(ShoriKbn)
                Case "DELETE"
                    If errKbnStr = "BAK_ERR_MyNumber02" Then
                        errKbnStr = "BAK_ERR_MyNumber07"
                    Else
                        errKbnStr = "BAK_ERR_MyNumber08"
                    End If
            End Select

            If retVal = False Then
                UIUtil.ShowMessage(UserContext, errKbnStr, "", "", "", "", "", "")
            End If

            Return retVal

        Catch ex As Exception
            ' Errors are written to the log and rethrown, so the caller's own handler shows the
            ' message.
            Logger.Instance.WriteLine(LogLevel.Err, ex.ToString)
            Throw ex
        Finally
            zmgr = Nothing
        End Try

    End Function


End Class
