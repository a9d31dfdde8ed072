' Drives the batch backup, restore or delete run started from the main menu, from choosing the
' destination through the final message. ClassIkkatsuUIController_load reads the backup settings
' row through BackupDriveCheck and asks the user to confirm. It then builds the subsystem list,
' from the system control table for a backup or from PG*APP.ZIP file names for a restore or
' delete. It checks that the backup data exists and shows the program list dialog and then the
' database dialog. Every exit goes through IkkatsuEnd, which maps a status code (0 done, 1
' cancelled, 2 failed, 3 to 6 specific errors) to a message. The ProgramListSituation.TXT and
' DataListSituation.TXT files in the TEMP folder act as flags shared between the steps and
' IkkatsuEnd.
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data.MessageInfoData
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.Constants
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' メインメニューから呼ばれる一括処理のコントロール
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("12.0.2")> _
Partial Public Class ClassIkkatsuUIController
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "Win32API定義"
    ''' <summary>
    ''' Declared Auto, so the runtime binds the Unicode or ANSI entry point of the Win32
    ''' GetDriveType; it takes a root path such as "C:\" and returns the standard drive type code.
    ''' </summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" (ByVal DriveName As String) As Integer
#End Region

#Region "変数宣言"
    ''' <summary>
    ''' Backup settings loaded by BackupDriveCheck, and reloaded after the selection dialog; it is
    ''' passed whole to the online transfer and delete calls.
    ''' </summary>
    Public CmmBackupInfoData As CmmBackupInfoData

    ''' <summary>
    ''' First row of the CmmBackupInfo table; BackupDrive, BackupSakiKbn and the destination check
    ''' flags are all read from this one row.
    ''' </summary>
    Private CmmBackupInfoDR As DataRow
    Private CmmBackupSetteiLogic As New CmmBackupSetteiLogicGW
    Private ClassIkkatsuUIControllerLogic As New ClassIkkatsuUIControllerLogicGW

    ''' <summary>
    ''' Carries ShoriKbn, the subsystem array, BackupDrive and the returned Status between this
    ''' controller and the program list progress dialog.
    ''' </summary>
    Dim ProgramBackupDataHolder As New ProgramBackupDataHolder
    Dim DataBackupDataHolder As New DataBackupDataHolder
    ''' <summary>
    ''' Display name of the run ("バックアップ", "復旧" or "削除"), substituted for SYORINAME in the
    ''' confirmation and end messages.
    ''' </summary>
    Dim ShoriName As String
    Private Const REGULARPATH As String = "SOFTWARE\JalnorexSoftware\ePap"

    'FrameWorkに開通していないクラス
    Private PrvObjCmmBakDataHolder As New CommonBackupDataHolder
    ''' <summary>
    ''' Used only to write caught exceptions to the log.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon

    '2011/07/07 INSERT START バッグ対応
    Dim InstfrmDBBakResDel As New frmCmmDataBaseBackupRestoreDelete
    '2011/07/07 INSERT E N D


#End Region


    ''' <summary>
    ''' ドライブの種類によって文字列（ローカルドライブかリムーバブルドライブ)を返す
    ''' </summary>
    ''' <param name="ArgStrChkDrv"></param>
    ''' <returns>ドライブの種類</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncGetDriveType(ByVal ArgStrChkDrv As String) As String
        Try
            ' Win32 codes 3, 2, 4, 5 and 6 map to fixed, removable, network, CD-ROM and RAM disk;
            ' 0 (unknown) and 1 (no such root) fall to Case Else.
            Select Case GetDriveType(ArgStrChkDrv)
                Case 3
                    'ローカルディスク
                    Return "固定ディスク"
                Case 2
                    'リムーバブルディスク
                    Return "リムーバブルディスク"
                Case 4
                    'ネットワークドライブ
                    Return "ネットワーク ドライブ"
                Case 5
                    'CD-ROMドライブ
                    Return "CD-ROM ドライブ"
                Case 6
                    'RAMディスク
                    Return "RAM ディスク"
                Case Else
                    'その他
                    Return "指定ドライブの種類が判別できません"
            End Select
        Catch ex As Exception
            'コントロールレイヤーでのエラーはプレゼンテーションへ通知します
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' すべて処理開始
    ''' </summary>
    ''' <param name="TmpUserContext">ユーザーコンテキスト</param>
    ''' <remarks></remarks>
    Public Function ClassIkkatsuUIController_load(ByVal TmpUserContext As Framework.Data.UserContextData, ByVal ShoriKbn As String, _
                                                  ByVal OwnerForm As Jalnorex.Ixvorio.Framework.UI.FormBase) As Integer

        ' Runs the whole batch in sequence: choose the destination, confirm, build the subsystem
        ' list, check the data, list programs, then run the database dialog. Every Return Nothing
        ' and Exit Function yields the Integer default 0, so the caller always gets 0 and the
        ' outcome reaches the user only through IkkatsuEnd.
        Dim Result As DialogResult
        Dim ShoriResult As Integer
        Dim SubSystemData() As ProgramBackupDataHolder.ProgramBackupDataHolderStruct
        Dim ObjFrmCmmAllShoriSelect As New frmCmmAllShoriSelect
        Dim BackupSakiKbn As Integer
        Dim ObjFrmProgramListProgress As New frmCmmProgramListProgress
        Dim ObjFrmCmmAllProgress As New frmCmmDataListProgress
        Dim DriveArr(1) As String
        Dim ZenData As New DorveraBackupDataHolder
        Dim FwkMessageInfoLogic As New FwkMessageInfoLogicGW
        Dim MessageInfoData As New MessageInfoData
        Dim ObjFwkMessageInfoLogic As New FwkMessageInfoLogicGW
        Dim ObjMessageInfoData As New MessageInfoData
        Dim ObjCmmDorveraDataCommunication As New CmmDorveraDataCommunication
        Dim ShoriBunki As Integer

        Try

            ' Must be set first: BackupDriveCheck and every gateway call below read UserContext.
            Me.UserContext = TmpUserContext

            'Programオブジェクトホルダ情報設定
            Me.ProgramBackupDataHolder.ShoriKbn = ShoriKbn
            Me.DataBackupDataHolder.ShoriKbn = ShoriKbn

            ' Matched exactly here, while the later Select blocks trim and upper-case the value,
            ' so "backup" passes those blocks but leaves ShoriName empty.
            If ShoriKbn = "BACKUP" Then
                ShoriName = "バックアップ"
            ElseIf ShoriKbn = "RESTORE" Then
                ShoriName = "復旧"
            ElseIf ShoriKbn = "DELETE" Then
                ShoriName = "削除"
            End If

            'バックアップ方法選択画面
            Select Case BackupDriveCheck()
                ' Neither the Hiroba/Yuri flags nor the drive flag is set, so there is no
                ' destination and the run ends with status 3.
                Case 0
                    IkkatsuEnd(ShoriKbn, 3, OwnerForm)
                    Return Nothing
                Case 1
                    'バックアップのときは、保存先がローカルドライブでもいいとする

                    ShoriResult = 0

                    'ローカルバックアップ
                    CmmBackupInfoDR("BackupSakiKbn") = 1

                    ' The row now holds 1 (local), which the later BackupSakiKbn read and the
                    ' DRV/YURI choice both pick up; AcceptChanges marks the in-memory edit as
                    ' committed.
                    CmmBackupInfoDR.AcceptChanges()

                    Try
                        ' A failure to store the choice is swallowed, so the run continues with
                        ' the in-memory value.
                        ClassIkkatsuUIControllerLogic.SetBackupSaki(UserContext, 1)

                    Catch ex As Exception

                    End Try

                ' Only Hiroba/Yuri is set and no drive, which also ends with the drive-kind error
                ' (status 3).
                Case 2
                    IkkatsuEnd(ShoriKbn, 3, OwnerForm)
                    Return Nothing
                Case 3
                    'バックアップメニュー選択画面を開く
                    'リリース２

                    Result = FormController.Instance.ShowDialog(ObjFrmCmmAllShoriSelect, OwnerForm, _
                                                                   PrvObjCmmBakDataHolder)
                    ' The selection dialog reports through PrtIntResult; 0 continues and any other
                    ' value goes to IkkatsuEnd unchanged as its status code.
                    ShoriBunki = PrvObjCmmBakDataHolder.PrtIntResult

                    Select Case ShoriBunki
                        Case 0
                            ShoriResult = 0
                            ' Reloads the settings and replaces the row read by BackupDriveCheck,
                            ' so everything below uses the values as they stand after the dialog.
                            CmmBackupInfoData = CmmBackupSetteiLogic.GetCmmBackupSetteiLogic(UserContext)
                            CmmBackupInfoDR = CmmBackupInfoData.CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)
                        Case Else
                            IkkatsuEnd(ShoriKbn, PrvObjCmmBakDataHolder.PrtIntResult, OwnerForm)
                            Return Nothing
                    End Select

            End Select

            'バックアップ先区分取得
            BackupSakiKbn = CInt(CmmBackupInfoDR("BackupSakiKbn"))

            Select Case Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn))
                Case "BACKUP"
                    Dim FwkMyNumberUtilLogicGW As New FwkMyNumberUtilLogicGW
                    ' The existence check only chooses which of two confirmation texts is shown
                    ' for the backup.
                    If FwkMyNumberUtilLogicGW.IsMyNumberExist(UserContext, "", 0, "") Then
                        Result = CmmCommon.ShowMessage(UserContext, "BAK_ALL_CONFIRM_011", Nothing, Nothing)
                    Else
                        Result = CmmCommon.ShowMessage(UserContext, "BAK_ALL_CONFIRM_001", Nothing, Nothing)
                    End If
                Case "RESTORE"
                    Result = CmmCommon.ShowMessage(UserContext, "BAK_ALL_CONFIRM_002", "vbCrLf", vbCrLf.ToString)
                Case "DELETE"
                    Result = CmmCommon.ShowMessage(UserContext, "ALL_CONFIRM_001", "SYORINAME", ShoriName)
            End Select

            ' For a kind matching none of the three cases Result stays DialogResult.None and
            ' passes this check.
            If Result = Windows.Forms.DialogResult.No Or Result = Windows.Forms.DialogResult.Cancel Then

                'バックアップキャンセル（1:処理を中止しました）
                IkkatsuEnd(ShoriKbn, 1, OwnerForm)

                Return Nothing
            End If

            '---2014/11/20 UPDATE START-------------------------------
            Select Case Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn))
                Case "BACKUP"
                    Dim MyNumberLockSts As FwkConst.MyNumberLockStatus
                    MyNumberLockSts = New FwkMyNumberUtilLogicGW().GetMyNumberLockStatus(UserContext)
                    ' With the lock set, only a Yes answer lets the backup continue; any other
                    ' answer ends as cancelled (status 1).
                    If MyNumberLockSts = FwkConst.MyNumberLockStatus.LOCKED Then
                        If UIUtil.ShowMessage(UserContext, "BAK_ERR_MyNumber04", "", "", "", "", "", "") <> DialogResult.Yes Then
                            IkkatsuEnd(ShoriKbn, 1, OwnerForm)
                            Return Nothing
                        End If
                    End If

                Case "RESTORE"
                    'ｅｐＡｐの機能として番号法対応が必要です。
                    Dim ClassIkkatsuUIControllerLogicGW As New ClassIkkatsuUIControllerLogicGW
                    ' Informational only; the restore continues whatever this returns.
                    If ClassIkkatsuUIControllerLogicGW.CanNumberHokanko(UserContext) Then
                        UIUtil.ShowMessage(UserContext, "BAK_UseMyNumberHokanko", "", "", "", "", "", "")
                    End If
            End Select
            '---2014/11/20 UPDATE E N D---------------------------------

            Select Case Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn))
                Case "BACKUP"

                    'サブシステム情報取得
                    Dim FwkSystemControlData As FwkSystemControlData
                    FwkSystemControlData = ClassIkkatsuUIControllerLogic.GetFwkSystemControlLogic(UserContext)

                    'データセットからデータテーブルを取得
                    Dim FwkSystemControlDt As DataTable = FwkSystemControlData.SystemControlDs.Tables(0)

                    'サブシステムの数を求める
                    Dim Rows() As DataRow
                    ' DataTable.Select with no filter returns every row, so each subsystem row
                    ' becomes one entry of SubSystemData.
                    Rows = FwkSystemControlDt.Select
                    Dim RowsCount As Integer = Rows.Length

                    '対象データ存在なし
                    If RowsCount = 0 Then
                        ' No subsystem rows to back up ends the run with status 4.
                        IkkatsuEnd(ShoriKbn, 4, OwnerForm)
                        Return Nothing
                    End If

                    ReDim SubSystemData(RowsCount - 1)

                    'サブシステム配列にサブシステムIDと現行のデータバージョンを入れる
                    For iLoop As Integer = 0 To RowsCount - 1
                        SubSystemData(iLoop).SubSystemID = Rows(iLoop)("SubSystemID")
                        SubSystemData(iLoop).DataVersion = Rows(iLoop)("DataVersion")
                    Next

                Case "RESTORE", "DELETE"
                    'ドライブの最上層にPAPBACK\PROGRAMフォルダがあるか確認する

                    Dim SubSystems() As String

                    ' BackupDrive is joined directly, e.g. "E:" gives "E:\PAPBACK\PROGRAM\".
                    If Not Directory.Exists(CmmBackupInfoDR("BackupDrive") & "\PAPBACK\PROGRAM\") Then
                        'フォルダがない場合

                        IkkatsuEnd(ShoriKbn, 5, OwnerForm)
                        Return Nothing
                    Else
                        'フォルダがある場合

                        'フォルダ内のトレーラーファイル(PG*APP.ZIP)を取得
                        SubSystems = Directory.GetFiles(CmmBackupInfoDR("BackupDrive") & "\PAPBACK\PROGRAM\", "PG*APP.ZIP")
                        ' Each file matching PG*APP.ZIP counts as one backed-up subsystem; none
                        ' found ends with status 5.
                        Dim RowsCount As Integer = SubSystems.Length

                        'サブシステムがない場合
                        If RowsCount = 0 Then
                            IkkatsuEnd(ShoriKbn, 5, OwnerForm)
                            Return Nothing
                        Else
                            'サブシステムがある場合

                            'サブシステムの数を求める
                            Dim FileName As String

                            'バックアップファイルの日付取得
                            Dim AryFileCreationTimes(SubSystems.Length - 1) As ProgramBackupDataHolder.ProgramBackupDataHolderStruct
                            ReDim SubSystemData(SubSystems.Length - 1)

                            'サブシステム配列にサブシステムID,データバージョンを入れる
                            For iLoop As Integer = 0 To RowsCount - 1
                                FileName = Path.GetFileName(SubSystems(iLoop))

                                ' Fixed positions in the name: for "PGABC1234APP.ZIP" the ID is
                                ' "ABC" (index 2, length 3) and the version is "1234" (index 5,
                                ' length 4); a name shorter than nine characters makes Substring
                                ' throw, which the generic handler turns into status 2.
                                SubSystemData(iLoop).SubSystemID = FileName.Substring(2, 3)
                                ' A non-numeric slice becomes "0"; the shortest match "PGAPP.ZIP"
                                ' gives ".ZIP" and so "0".
                                SubSystemData(iLoop).DataVersion = FuncChkDataVersion(FileName.Substring(5, 4))
                            Next
                        End If
                    End If

                    '有零ドライブのチェック
                    If BackupSakiKbn = 0 OrElse BackupSakiKbn = 2 Then

                        ' Destinations 0 and 2 keep data online, so it is fetched and judged here
                        ' before the local existence check below.
                        Dim PrvObjCmmDorveraDataUpDown As New CmmDorveraDataBackupRestoreDelete

                        ' A delete from destination 2 runs at once without the restore-mode fetch
                        ' and judgement; its result is handled after this Select.
                        If BackupSakiKbn = 2 AndAlso Me.ProgramBackupDataHolder.ShoriKbn.Trim.ToUpper.Equals("DELETE") Then
                            ShoriResult = PrvObjCmmDorveraDataUpDown.PubFuncDorveraDataBackupRestoreDelete(Me, Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn)), CmmBackupInfoData, Nothing, Nothing)
                        Else
                            ' For restore, and for delete from destination 0, the online data
                            ' is first fetched in restore mode so that DorveraDataDiscernment
                            ' can judge it. A delete runs only after that judgement returns 3.
                            ShoriResult = PrvObjCmmDorveraDataUpDown.PubFuncDorveraDataBackupRestoreDelete(Me, "RESTORE", CmmBackupInfoData, Nothing, Nothing)

                            'Restoreでの実行時 エラーの場合、終了

                            If ShoriResult <> 0 Then
                                ' Any non-zero result of the fetch is passed straight to
                                ' IkkatsuEnd as the final status.
                                IkkatsuEnd(ShoriKbn, ShoriResult, OwnerForm)
                                Exit Function
                            End If

                            '対象のバックアップデータ判定
                            Select Case PrvObjCmmDorveraDataUpDown.DorveraDataDiscernment(Me, PrvObjCmmDorveraDataUpDown.ComTextInfo)
                                ' 3 is the accepted judgement; for a restore nothing more happens
                                ' here and ShoriResult stays 0 from the fetch.
                                Case 3
                                    '正常にチェックできたら、Deleteを行う
                                    If Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn)) = "DELETE" Then

                                        ShoriResult = PrvObjCmmDorveraDataUpDown.PubFuncDorveraDataBackupRestoreDelete(Me, Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn)), CmmBackupInfoData, Nothing, Nothing)
                                        If ShoriResult <> 0 Then
                                            IkkatsuEnd(ShoriKbn, ShoriResult, OwnerForm)
                                            Exit Function
                                        End If
                                    End If
                                ' Shows its own error first and then the cancel message through
                                ' status 1.
                                Case 4
                                    CmmCommon.ShowMessage(UserContext, "BAK_ALL_ERR_004", Nothing, Nothing)

                                    IkkatsuEnd(ShoriKbn, 1, OwnerForm)
                                    Return Nothing
                                ' Any other judgement ends the run as failed (status 2).
                                Case Else
                                    IkkatsuEnd(ShoriKbn, 2, OwnerForm)
                                    Exit Function
                            End Select


                        End If

                    End If

            End Select

            ' The destination-2 delete already ran above; a 0 result becomes -1 so the run
            ' continues to the listing steps instead of ending, and any other result ends below as
            ' that status.
            If ShoriKbn.ToUpper.Trim.Equals("DELETE") AndAlso BackupSakiKbn = 2 Then
                If ShoriResult = 0 Then
                    ShoriResult = -1
                End If
            Else
                ' Returns -1 when the run may continue, or 5 or 6 when it must stop.
                ShoriResult = PrvFuncExistChkBackupData(ShoriKbn, BackupSakiKbn)

            End If

            ' The convention here is that -1 continues and any value of 0 or more is a final
            ' status for IkkatsuEnd.
            If ShoriResult >= 0 Then
                IkkatsuEnd(ShoriKbn, ShoriResult, OwnerForm)
                Exit Function
            End If


            If ProgramListSituationChk() = True Then
                ' Removes a leftover file so that, after the progress dialog, its presence means
                ' this run wrote it.
                File.Delete(RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\ProgramListSituation.TXT")

            End If

            '次の画面で必要な情報をセット
            Me.ProgramBackupDataHolder.SubSystem = SubSystemData
            Me.ProgramBackupDataHolder.BackupDrive = CmmBackupInfoDR("BackupDrive")

            ' Nothing only when the trimmed, upper-cased kind matched none of BACKUP, RESTORE or
            ' DELETE, since every other path either sized the array or returned.
            If SubSystemData Is Nothing Then

                CmmCommon.ShowMessage(UserContext, "PLS_ERR_003", Nothing, Nothing)
                ShoriResult = 0

            Else

                '対象ファイルリストを求める（Formの表示のためInvokeが必要）

                FormController.Instance.ShowDialog(ObjFrmProgramListProgress, OwnerForm, _
                                                   Me.ProgramBackupDataHolder)

                ' The progress dialog writes its outcome into the shared holder's Status.
                ShoriResult = Me.ProgramBackupDataHolder.Status

            End If

            ' A written program list file also ends the run here; with a status of 0, IkkatsuEnd
            ' shows that list before the completion message.
            If ShoriResult <> 0 OrElse ProgramListSituationChk() = True Then
                IkkatsuEnd(ShoriKbn, ShoriResult, OwnerForm)

                Exit Function
            End If

            If DataListSituationChk() = True Then
                ' Same cleanup as for the program list, so IkkatsuEnd shows only a data list
                ' written by the dialog below.
                File.Delete(RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\DataListSituation.TXT")

            End If

            '2011/07/07 INSERT START バッグ対応

            InstfrmDBBakResDel.MyFormBase = Me

            '機能区分設定
            InstfrmDBBakResDel.ShoriKbn = ShoriKbn

            ' The flags and the empty folder path leave the dialog with these options off;
            ' ResShoriKbn "PROGDATA" below selects the combined program and data run.
            InstfrmDBBakResDel.KmnLib = False

            InstfrmDBBakResDel.JimCmm = False

            InstfrmDBBakResDel.ResFolPath = ""


            ' Only "1" (local) maps to DRV; destinations 0 and 2 both map to YURI.
            If NullReplace.NStr(CmmBackupInfoDR("BackupSakiKbn")) = "1" Then
                'バックアップ先がローカル
                InstfrmDBBakResDel.YuriDrvKbn = "DRV"

            Else
                'バックアップ先が有里
                InstfrmDBBakResDel.YuriDrvKbn = "YURI"
            End If
            InstfrmDBBakResDel.ResShoriKbn = "PROGDATA"
            Try

                ' Runs modally on this thread; the dialog's Result becomes the final status passed
                ' to IkkatsuEnd.
                InstfrmDBBakResDel.ShowDialog()

                ShoriResult = InstfrmDBBakResDel.Result

            Catch ex As Exception
                ' Any exception from the dialog is reported as failure.
                ShoriResult = 2
            End Try

            IkkatsuEnd(ShoriKbn, ShoriResult, OwnerForm)

            '2011/07/07 INSERT E N D

        Catch ex As FileNotFoundException
            ' FileNotFoundException derives from IOException, so this clause must stay first to be
            ' reached; all three handlers show the same message, log the exception and end with
            ' status 2.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Error, _
                                       False)

            PrvObjCommon.PubSubWriteLog(ex, "")

            ex = Nothing

            IkkatsuEnd(ShoriKbn, 2, OwnerForm)

        Catch ex2 As IOException
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Error, _
                                       False)

            PrvObjCommon.PubSubWriteLog(ex2, "")

            ex2 = Nothing

            IkkatsuEnd(ShoriKbn, 2, OwnerForm)

        Catch ex As Exception

            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Error, _
                                       False)

            PrvObjCommon.PubSubWriteLog(ex, "")

            ex = Nothing

            IkkatsuEnd(ShoriKbn, 2, OwnerForm)
        End Try

    End Function

    ''' <summary>
    ''' Returns the input unchanged only if every character is an ASCII digit; blank input, or any
    ''' other character, gives "0". For example "0120" stays "0120", while "01A0" and " 12" both
    ''' give "0".
    ''' </summary>
    Private Function FuncChkDataVersion(ByVal ArgStrChkDV As String) As String

        If Trim(ArgStrChkDV) = "" Then
            Return "0"
        End If

        Dim r As New System.Text.RegularExpressions.Regex("[0-9]")
        Dim i As Integer
        Dim StrChaData As String

        For i = 0 To ArgStrChkDV.Length - 1

            StrChaData = ArgStrChkDV.Substring(i, 1)

            If r.IsMatch(StrChaData) = False Then
                '数字チェック
                Return "0"
            End If
        Next
        Return ArgStrChkDV
    End Function

    ''' <summary>
    ''' Ends every run by turning Status into a user message; a Status that is negative or above 6
    ''' shows nothing, and status 6 shows nothing for a backup.
    ''' </summary>
    Public Sub IkkatsuEnd(ByVal Kubun As String, ByVal Status As Integer, ByVal OwnerForm As Jalnorex.Ixvorio.Framework.UI.FormBase)
        Dim ObjFrmProgramListSituation As New frmCmmProgramListSituation
        Dim ObjFrmDataListSituation As New frmCmmDataListSituation
        Dim Result As DialogResult

        Select Case Status

            ' On success the program list and data list dialogs are shown first, each only if its
            ' TEMP file exists, and then the completion message.
            Case 0
                '正常に完了(0)            

                If ProgramListSituationChk() = True Then
                    Result = FormController.Instance.ShowDialog(ObjFrmProgramListSituation, OwnerForm, Nothing)
                End If

                If DataListSituationChk() = True Then
                    Result = FormController.Instance.ShowDialog(ObjFrmDataListSituation, OwnerForm, Nothing)
                End If

                ' ShoriName fills SYORINAME, so it is empty for a kind that was not matched
                ' exactly.
                CmmCommon.ShowMessage(UserContext, "ALL_END_001", "SYORINAME", ShoriName)

            Case 1
                'キャンセル（1）     
                CmmCommon.ShowMessage(UserContext, "ALL_END_002", "SYORINAME", ShoriName)

            Case 2
                '失敗（2）
                CmmCommon.ShowMessage(UserContext, "ALL_END_003", Nothing, Nothing)

            Case 3
                'バックアップ方法選択画面で処理区分がProgramの場合のドライブの種別エラー
                CmmCommon.ShowMessage(UserContext, "ALL_ERR_001", Nothing, Nothing)
            ' Also used when a backup finds no subsystem rows.
            Case 4
                'データ削除する時対象のデータがない場合のエラー
                CmmCommon.ShowMessage(UserContext, "ALL_ERR_002", Nothing, Nothing)
            Case 5
                '対象のバックアップデータが存在しない場合のエラー
                CmmCommon.ShowMessage(UserContext, "ALL_ERR_003", Nothing, Nothing)

            ' Chosen by PrvFuncExistChkBackupData when the backup holds data the licence check
            ' flags; the message depends on the kind.
            Case 6
                '番号法機能がエラー
                Select Case Trim(UCase(Me.ProgramBackupDataHolder.ShoriKbn))
                    Case "RESTORE"
                        CmmCommon.ShowMessage(UserContext, "BAK_ERR_MyNumber02", Nothing, Nothing)
                    Case "DELETE"
                        CmmCommon.ShowMessage(UserContext, "BAK_ERR_MyNumber07", Nothing, Nothing)
                End Select
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' バックアップ方法選択画面で、処理区分がProgramの場合のバックアップドライブチェック
    ''' </summary>
    ''' <returns>0:ドライブ指定なし,1:Programがリムーバブル以外がローカル保存可能チェックあり,２:Programがローカルドライブ</returns>
    ''' <remarks></remarks>
    Private Function BackupDriveCheck() As Integer

        ' Loads the settings and returns a truth-table code: drive flag off with Hiroba and Yuri
        ' off gives 0, drive only gives 1, Hiroba or Yuri without the drive gives 2, and both
        ' kinds gives 3. All four combinations are covered, so a value is always returned.
        Dim LocalBackupOk As Boolean = False

        'バックアップ管理マスタ検索し、データを取得
        CmmBackupInfoData = CmmBackupSetteiLogic.GetCmmBackupSetteiLogic(UserContext)
        ' Rows(0) throws when the settings table is empty; the caller's generic handler then ends
        ' the run with status 2.
        CmmBackupInfoDR = CmmBackupInfoData.CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)

        If NullReplace.NBool(CmmBackupInfoDR("BackupSakiHirobaChk")) OrElse _
           NullReplace.NBool(CmmBackupInfoDR("BackupSakiYuriChk")) Then
            LocalBackupOk = True
        End If

        'ドライブ指定なし
        If LocalBackupOk = False AndAlso NullReplace.NBool(CmmBackupInfoDR("BackupSakiDriveChk")) = False Then
            Return 0
        ElseIf LocalBackupOk = False AndAlso NullReplace.NBool(CmmBackupInfoDR("BackupSakiDriveChk")) = True Then
            Return 1
        ElseIf LocalBackupOk = True AndAlso NullReplace.NBool(CmmBackupInfoDR("BackupSakiDriveChk")) = False Then
            Return 2
        ElseIf LocalBackupOk = True AndAlso NullReplace.NBool(CmmBackupInfoDR("BackupSakiDriveChk")) = True Then
            Return 3
        End If

    End Function

    ''' <summary>
    ''' プログラムリスト存在有無チェック
    ''' </summary>
    ''' <returns>有：True,無：False</returns>
    ''' <remarks></remarks>
    Private Function ProgramListSituationChk() As Boolean
        ' The file is under the ePAPFolder setting read through RegUtil, in Backup\TEMP; its
        ' existence is the whole result.
        Dim BlnExist As Boolean = False
        Dim FileName As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\ProgramListSituation.TXT"

        If File.Exists(FileName) = True Then
            BlnExist = True
        End If

        Return BlnExist
    End Function

    ''' <summary>
    ''' データリスト存在有無チェック
    ''' </summary>
    ''' <returns>有：True,無：False</returns>
    ''' <remarks></remarks>
    Private Function DataListSituationChk() As Boolean
        ' Same check as ProgramListSituationChk, for the data list written by the database dialog.
        Dim BlnExist As Boolean = False
        Dim FileName As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "\Backup\TEMP\DataListSituation.TXT"

        If File.Exists(FileName) = True Then
            BlnExist = True
        End If

        Return BlnExist
    End Function


    ''' <summary>
    ''' 復旧・削除処理時にバックアップデータが存在するかチェック
    ''' </summary>
    ''' <param name="ArgStrShoriKbn">処理区分</param>
    ''' <param name="ArgStrBackupSaki">バックアップ管理マスタバックアップ先区分</param>
    ''' <returns>0:正常,1:キャンセル,2:失敗,3:ドライブの種別エラー,4:対象のデータがない場合のエラー,5:対象のバックアップデータが存在しない場合のエラー</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncExistChkBackupData(ByVal ArgStrShoriKbn As String, ByVal ArgStrBackupSaki As Integer) As String
        '---2014/11/19 UPDATE START-------------------------------
        Dim StrTargetFolder As String
        ' Returns numeric codes typed as String; the caller's Integer assignment converts them
        ' back, and -1 means continue.
        Select Case ArgStrShoriKbn.ToUpper.Trim
            Case "BACKUP"
                'バックアップ先にファイルがある場合の確認は削除

                Return -1

            Case "RESTORE", "DELETE"
                ' The file names below are appended without a separator, so the returned folder is
                ' expected to end with one.
                StrTargetFolder = CmmCommon.GetBackUpDataFolPath(UserContext, 0, ArgStrBackupSaki)

                If Not Directory.Exists(StrTargetFolder) Then
                    Return 5
                End If

                Select Case ArgStrBackupSaki
                    ' Online destinations need ePAPDatabase.bak; ePAPNMDatabase.bak is optional.
                    Case 0, 2

                        'ePAPDatabase.bakファイルが存在しなければエラー
                        If Not File.Exists(StrTargetFolder & "ePAPDatabase.bak") Then
                            Return 5
                        End If

                        'ePAPNMDatabase.bakファイルが存在しなければだけでエラーは出さない
                        If Not File.Exists(StrTargetFolder & "ePAPNMDatabase.bak") Then
                            ' Without the NM backup there is nothing for the licence check, so the
                            ' run continues.
                            Return -1
                        Else
                            'ePAPNMDatabase.bakファイルが存在する場合

                            '番号法
                            '2015/05/08 UPDATE
                            If AccessController.Instance.HasMyNumberLicenceFuncPermission( _
                                UserContext, UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.Permitted Then
                                '番号法対象業否チェック
                                If CmmCommon.ChkZipInMyNumUmu(StrTargetFolder, 0, 0, "*") Then
                                    ' With the licence permitted and the archive check true, the
                                    ' run stops with status 6.
                                    Return 6
                                End If
                            End If

                        End If

                    ' A local destination stores zip files, and at least one of the two must
                    ' exist.
                    Case 1
                        'バックアップ先がローカルの場合

                        'ePAPDatabase.zipが存在しなくて、ePAPNMDatabase.zipもなければエラー
                        'ePAPDatabase.zipか、ePAPNMDatabase.zipのどちらかはなければならない
                        If Not File.Exists(StrTargetFolder & "ePAPDatabase.zip") _
                            AndAlso Not File.Exists(StrTargetFolder & "ePAPNMDatabase.zip") Then
                            Return 5
                        End If

                        'ePAPNMDatabase.bakファイルが存在する場合
                        '---11.1.0 s
                        If File.Exists(StrTargetFolder & "ePAPNMDatabase.zip") AndAlso _
                           AccessController.Instance.HasMyNumberLicenceFuncPermission( _
                           UserContext, UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.Permitted Then
                            '---11.1.0 e
                            '番号法対象業否チェック
                            If CmmCommon.ChkZipInMyNumUmu(StrTargetFolder, 1, 0, "*") Then
                                ' Same licence rule as for the online case, but the archive check
                                ' is called with 1 for the local layout.
                                Return 6
                            End If
                        End If

                    ' Any other destination code counts as missing data.
                    Case Else
                        Return 5

                End Select

        End Select

        ' Reached when every check passed, or when the kind matched none of the cases.
        Return -1
        '---2014/11/19 UPDATE E N D---------------------------------
    End Function

End Class
