' Moves the backup folder for one identifier, <drive of the startup
' path>\PAPBACK\YURIDATA\<number>\, to and from a remote store through
' CmmDorveraDataCommunication. PubFuncDorveraDataBackupRestoreDelete routes each request to one of
' four paths. Backup collects files, zips and CRC-checks them, shows optional dialogs, encrypts to
' .ESY and sends. Restore downloads into the folder, decrypts and unzips; delete sends a delete
' request; DorveraSelect picks backup or delete by what is on disk. Each path returns 0, 1 or 2
' for finished, cancelled or failed and leaves the message it built in ComTextInfo.
' DorveraDataDiscernment builds the .ESY name from a message's StId, decrypts it into a CHKDATA
' subfolder and reports whether it holds a database backup; AutoBakSVFlag only affects a backup if
' it is set before the call.
Option Strict On
Option Explicit On
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' ゆりかごデータお預かり用データ一括バックアップ・復旧・削除クラス
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("11.1.2")> _
Public Class CmmDorveraDataBackupRestoreDelete '11.1.2
    ''' <summary>
    ''' Shared helper used for zipping (FilePress), for encryption and decryption (EnDecode), and
    ''' for the progress dialog that DorveraRestore opens with DialogThread and closes with
    ''' ClsoeProgressThread.
    ''' </summary>
    Dim PrvObjCommon As New CmmCommon
    ''' <summary>
    ''' When True, DorveraBackup appends "SV" to the processing kind it hands to the CRC checks and
    ''' skips its own out-of-memory message box. It also passes the flag to the communication
    ''' object, but only for the duration of the send.
    ''' </summary>
    Private m_AutoBakSVFlag As Boolean = False '11.1.2

    ''' <summary>
    ''' ゆりかご通信用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ComTextInfo As CmmDorveraDataCommunication.CommTextStructure
    ''' <summary>
    ''' Assigned in the Finally block of DorveraBackup, DorveraRestore and DorveraDelete, so it
    ''' holds the last message built even after an early return or an exception, when some fields
    ''' may still be unset. DorveraDataDiscernment takes a message of this type and builds its file
    ''' name from StId.
    ''' </summary>
    Public Property ComTextInfo() As CmmDorveraDataCommunication.CommTextStructure
        Get
            Return Me.m_ComTextInfo
        End Get
        Set(ByVal value As CmmDorveraDataCommunication.CommTextStructure)
            Me.m_ComTextInfo = value
        End Set
    End Property
    '11.1.2 ↓ここから
    ''' <summary>
    ''' 自動バックアップ支援フラグ
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Property AutoBakSVFlag() As Boolean
        Get
            Return Me.m_AutoBakSVFlag
        End Get
        Set(ByVal value As Boolean)
            Me.m_AutoBakSVFlag = value
        End Set
    End Property
    '11.1.2 ↑ここまで
    ''' <summary>
    ''' ゆりかごデータお預かり用データ一括バックアップ・復旧・削除
    ''' </summary>
    ''' <param name="MyForm"></param>
    ''' <param name="yuriShoriKbn"></param>
    ''' <param name="backupInfoData"></param>
    ''' <returns>終了区分[0]正常終了,[1]中断,[2]異常終了 </returns>
    ''' <remarks></remarks>
    Public Function PubFuncDorveraDataBackupRestoreDelete(ByVal MyForm As FormBase, ByVal yuriShoriKbn As String, ByVal backupInfoData As Jalnorex.Ixvorio.Backup.Data.CmmBackupInfoData, Optional ByVal KomonsakiID() As String = Nothing, Optional ByVal Nendo() As String = Nothing) As Integer '11.1.2 Public→Function
        ' The kind is trimmed and upper-cased only for matching; the original string is passed on,
        ' so DorveraBackup repeats the trim and upper-case for its own DBBACKUP test. A kind that
        ' matches no Case leaves the Select, and the function returns the Integer default 0.
        ' KomonsakiID and Nendo are used only on the DELETEAFTER path.
        Try
            ' Lets pending window messages run before the long file and network work starts.
            System.Windows.Forms.Application.DoEvents()

            Select Case Trim(UCase(yuriShoriKbn))
                'ゆりかごデータお預かり用データの一括バックアップ処理
                Case "BACKUP", "DBBACKUP"
                    Return DorveraBackup(MyForm, yuriShoriKbn, backupInfoData)
                    'ゆりかごデータお預かり用データの一括復旧処理
                Case "RESTORE", "DBRESTORE"
                    Return DorveraRestore(MyForm, yuriShoriKbn, backupInfoData)
                    'ゆりかごデータお預かり用データの一括削除処理
                Case "DELETE", "DBDELETE"
                    Return DorveraDelete(MyForm, yuriShoriKbn, backupInfoData)
                Case "DELETEAFTER"
                    ' The fixed kind "DELETE" means that DorveraBackup, if reached, returns 0
                    ' quietly when no request-backup files are found. It also means that
                    ' DorveraDelete, if reached, sends StParam "DELETE".
                    Return DorveraSelect(MyForm, "DELETE", backupInfoData, KomonsakiID, Nendo)
            End Select
        Catch ex As System.Exception
            Throw ex
            'ここのcatchエラーは呼び出しもとでCatchしログを出力する為、ログ出力は行わない
        Finally

        End Try
    End Function

    ''' <summary>
    ''' ゆりかごデータお預かり用データ一括バックアップ処理
    ''' </summary>
    ''' <param name="MyForm"></param>
    ''' <param name="yuriShoriKbn"></param>
    ''' <returns>終了区分[0]正常終了,[1]中断,[2]異常終了 </returns>
    ''' <remarks></remarks>
    Private Function DorveraBackup(ByVal MyForm As FormBase, ByVal yuriShoriKbn As String, ByVal backupInfoData As CmmBackupInfoData) As Integer
        Dim ComText As CmmDorveraDataCommunication.CommTextStructure
        Dim PrvStBakFile() As String
        Dim Common As New CommonAction
        Dim PrvBackupkiKoumokuLogic As New CmmBackupInfoLogicGW
        Dim getServiceCmmDataListProgress As New CmmDataListProgressLogicGW
        Dim PrvShorikbn As String
        Dim PrvBangou As String
        Dim PrvBangou2 As String
        Dim PrvSakikbn As Integer
        Dim PrvFolderID As String
        Dim PrvPassword As String
        Dim CapacityHolder As New DorveraBackupDataHolder '相手方フォルダ情報待避用
        Dim PrvIDPass As New DorveraBackupDataHolder 'ID/パスワード情報待避用
        Dim BackupFileHolderYuri As New DorveraBackupDataHolder 'バックアップファイル情報待避用
        Dim PrvFileKbn As Integer '種別：0:圧縮, 1:圧縮後暗号化
        Dim strCompressFileName As String '圧縮ファイル名
        Dim strEsyFileName As String '暗号化ファイル名
        Dim cFileEncoder As New FileEncoder '暗号化処理用
        Dim PrvData As DataRow()
        Dim PrvData2 As DataRow()
        Dim PrvFolderPath As String
        Dim PrvData2Lib As String
        Dim strFileInf As FileInfo
        Dim frmCapacity As frmCmmBackupCapacityYuri 'バックアップファイル容量確認画面
        Dim frmCmmDorveraBackupFileInfoSettei As frmCmmDorveraBackupFileInfoSettei
        Dim CmmDorveraDataCommunication As CmmDorveraDataCommunication
        Const DeletBackupExecTime As Integer = 1 '削除用バックアップ所要時間
        Dim PrvComment As String '説明欄

        Dim KomonsakiLibChkNum As Integer
        Dim BackupFileFlg As Integer
        Dim ShoriKbn As String
        Const TitleYuriBackup As String = "[ゆりかごバックアップ]"
        Dim objZip As New ZipUtil

        ' The steps run in a fixed order: check the folder and source files, build the file list,
        ' zip and CRC-check, record the size, run the dialogs, rename the zip to the entered ID,
        ' encrypt, mark the backup, send, then delete the zip. A cancelled dialog returns that
        ' dialog's Status, and failures found here return 2.
        BackupFileFlg = 0
        ' The function result starts at 0 and is overwritten only by the send at the end; every
        ' early exit uses Return.
        DorveraBackup = 0
        KomonsakiLibChkNum = 0
        PrvComment = ""
        Try
            ShoriKbn = backupInfoData.ShoriKbn.Trim.ToUpper()
            ' Example: ShoriKbn " autobackup " becomes "AUTOBACKUP", and "AUTOBACKUPSV" with the
            ' flag set. This value reaches only the ChkCRCErr calls; the AUTOBACKUP tests further
            ' down read backupInfoData.ShoriKbn again, so the suffix never affects them.
            If AutoBakSVFlag Then ShoriKbn = ShoriKbn.Trim.ToUpper() + "SV" '11.1.2
            ' Select() with no filter returns every row, and only row 0 is read. An empty table
            ' throws here and reaches the outer handler, which logs and rethrows. Columns are read
            ' by position (3 is the identifier, 6 the CS number, and 8 and 9 turn dialogs on when
            ' nonzero) as well as by name.
            PrvData = backupInfoData.CmmBackupInfoDataDs.Tables(0).Select
            PrvBangou = NullReplace.NStr(PrvData(0).Item(3))  '識別番号
            PrvBangou2 = Common.NullChangestr(PrvData(0).Item(6)) 'CS記録番号
            ' Only the first two characters of the startup path are kept, as the drive. For
            ' example, a start path "D:\App" and identifier "1234" give
            ' "D:\PAPBACK\YURIDATA\1234\". The trailing backslash matters because file names are
            ' appended directly.
            PrvFolderPath = Mid(Trim(System.Windows.Forms.Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & PrvBangou & "\"
            If Directory.Exists(PrvFolderPath) = False Then
                '異常終了
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり用バックアップデータの保存場所が存在しません。", "")
                Return 2
            End If
            ' Both branches below resize this array with ReDim Preserve and overwrite every
            ' element they keep, so the final list never depends on what this listing returned.
            PrvStBakFile = Directory.GetFiles(PrvFolderPath)

            '10.1.4↓
            If Trim(UCase(yuriShoriKbn)) = "DBBACKUP" Then
                Dim strDBBackupFile() As String
                strDBBackupFile = Directory.GetFiles(PrvFolderPath, "ePAPDatabase.bak")
                If strDBBackupFile.Length > 0 Then
                    BackupFileFlg = 1
                End If
            Else
                '10.1.4↑
                Dim strBAKKMNFileDT() As String
                strBAKKMNFileDT = Directory.GetFiles(PrvFolderPath, "BAKKMNDT*")
                Dim strBAKKMNFileIF() As String
                strBAKKMNFileIF = Directory.GetFiles(PrvFolderPath, "BAKKMNIF*")
                If strBAKKMNFileDT.Length > 0 Or strBAKKMNFileIF.Length > 0 Then
                    BackupFileFlg = 1
                End If
            End If 'DBBackup区分 '10.1.4

            If BackupFileFlg = 0 Then
                ' Only the exact, case-sensitive text "DELETE" returns 0 without a log when
                ' nothing is found, and that is the kind DorveraSelect passes. Any other kind logs
                ' missing data and returns 2.
                If yuriShoriKbn = "DELETE" Then
                    Return 0
                End If
                '異常終了
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり用バックアップデータが存在しません。", "")
                Return 2
            End If


            ' The DB list is built one slot at a time. ePAPDatabase.bak is always slot 0, followed
            ' by the optional NM .bak and .ini, then DataLib.zip and ShareData.zip when their
            ' flags are set. Example: with no NM files and both flags True, the list has three
            ' entries, at indices 0 to 2.
            If Trim(UCase(yuriShoriKbn)) = "DBBACKUP" Then
                '10.1.4↓
                Dim intBackupFileNum As Integer
                intBackupFileNum = 0
                ReDim Preserve PrvStBakFile(intBackupFileNum)
                PrvStBakFile(intBackupFileNum) = PrvFolderPath & "ePAPDatabase.bak"  'DBバックアップファイル
                If System.IO.File.Exists(PrvFolderPath & "ePAPNMDatabase.bak") Then 'Debug(InitialCopyItem)用DBバックアップファイル
                    intBackupFileNum = intBackupFileNum + 1
                    ReDim Preserve PrvStBakFile(intBackupFileNum)
                    PrvStBakFile(intBackupFileNum) = PrvFolderPath & "ePAPNMDatabase.bak"
                End If
                If System.IO.File.Exists(PrvFolderPath & "ePAPNMDatabase.ini") Then
                    intBackupFileNum = intBackupFileNum + 1
                    ReDim Preserve PrvStBakFile(intBackupFileNum)
                    PrvStBakFile(intBackupFileNum) = PrvFolderPath & "ePAPNMDatabase.ini"
                End If
                'ライブラリデータの退避
                If NullReplace.NBool(PrvData(0).Item("KomonsakiLibChk")) Then
                    intBackupFileNum = intBackupFileNum + 1
                    ReDim Preserve PrvStBakFile(intBackupFileNum)
                    PrvStBakFile(intBackupFileNum) = PrvFolderPath & "DataLib.zip"
                    ' Only the two .zip entries get a CRC check before compression, and a failed
                    ' check returns 2 without a log written in this method.
                    If CmmCommon.ChkCRCErr(PrvStBakFile(intBackupFileNum), "データお預かり所", ShoriKbn) = False Then
                        Return 2
                    End If
                End If
                '共有フォルダデータの退避
                If NullReplace.NBool(PrvData(0).Item("JimushoFolderChk")) Then
                    intBackupFileNum = intBackupFileNum + 1
                    ReDim Preserve PrvStBakFile(intBackupFileNum)
                    PrvStBakFile(intBackupFileNum) = PrvFolderPath & "ShareData.zip"
                    If CmmCommon.ChkCRCErr(PrvStBakFile(intBackupFileNum), "データお預かり所", ShoriKbn) = False Then
                        Return 2
                    End If
                End If
                '10.1.4↑
            Else
                ' Non-DB backups pass three wildcard patterns instead of resolved names, so
                ' FilePress receives the folder path joined with BAKKMNDT*, BAKKMNIF* and
                ' BAKCMMDT*.
                ReDim Preserve PrvStBakFile(2)
                PrvStBakFile(0) = PrvFolderPath & "BAKKMNDT*"   '依頼書バックアップファイル
                PrvStBakFile(1) = PrvFolderPath & "BAKKMNIF*"   '依頼書バックアップファイル
                PrvStBakFile(2) = PrvFolderPath & "BAKCMMDT*"   '共通データバックアップファイル
            End If

            ' Example: number "1234" with no CS number gives "PAPWinbac__1234.ZIP", with
            ' nothing between the underscores. CS number "A01" gives "PAPWinbac_A01_1234.ZIP".
            If PrvBangou2 = "" Or PrvBangou2.Length = 0 Then
                strCompressFileName = PrvFolderPath & "PAPWinbac__" & PrvBangou & ".ZIP" '圧縮ファイル（Zip)名称設定
            Else
                strCompressFileName = PrvFolderPath & "PAPWinbac_" & PrvBangou2 & "_" & PrvBangou & ".ZIP" '圧縮ファイル（Zip)名称設定
            End If

            GC.Collect()        'Javaの時に必要な可能性も。
            'ファイル圧縮処理
            If PrvObjCommon.FilePress(PrvStBakFile, strCompressFileName, "") = False Then
                'ファイル圧縮NG
                GC.Collect()        'Javaの時に必要な可能性があるので、現在継続。
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり用バックアップデータの圧縮処理に失敗しました。", "")
                Return 2
            End If
            GC.Collect()            'Javaの時に必要な可能性も。
            ' A True result from FilePress is not taken as enough; the archive must also exist and
            ' pass ChkCRCErr before its size is read.
            If File.Exists(strCompressFileName) = False Then
                '異常終了
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データお預かり用バックアップデータの作成に失敗しました。", "")
                Return 2
            End If

            'エラーチェック
            If CmmCommon.ChkCRCErr(strCompressFileName, "データお預かり所", ShoriKbn) = False Then
                Return 2
            End If

            '圧縮したファイルサイズの取得
            strFileInf = New FileInfo(strCompressFileName)

            'データお預かり用データバックアップ容量の更新（金額）
            '10.1.4
            getServiceCmmDataListProgress.UpCmmBackupInfoIDYuriCapacityLogic(MyForm.UserContext, strFileInf.Length)
            '10.1.4

            If backupInfoData.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") = False AndAlso Common.NullChangeint(PrvData(0).Item(8)) <> 0 Then
                ' バックアップサーバー容量確認処理 11.1.2
                frmCapacity = New frmCmmBackupCapacityYuri
                ' Shown only when the run is not AUTOBACKUP and column 8 is nonzero. Any nonzero
                ' Status is logged as an interruption and returned unchanged, so the result may be
                ' 1 or another value.
                FormController.Instance.ShowDialog(frmCapacity, MyForm, CapacityHolder)
                If CapacityHolder.Status <> 0 Then
                    CmmCommon.WriteBackupLogLastChk("データお預かり所", "中断", "バックアップファイル容量確認画面で処理を中断しました。", "")
                    Return CapacityHolder.Status
                End If
            End If

            'データお預かり所へのバックアップファイル送信


            'ゆりかご通信処理
            '接続先区分（データ保持先コード)(0:互助会,1:代理店,12:地域包括支援ｾﾝﾀｰ,2:広場) 5.3.3
            Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                ' Only kinds 0 and 2 load stored credentials. Any other kind leaves PrvSakikbn at
                ' 0 and the ID and password unset, which forces the ID/password dialog below
                ' unless the run is AUTOBACKUP.
                Case 0
                    '互助会
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("FolderID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("Password"))

                Case 2
                    '広場
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("HirobaUserID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("HirobaPassword"))
            End Select

            '1.1.2（自動）退避
            If backupInfoData.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") = False Then
                'ID/Passwordが空なら入力要求
                If PrvSakikbn = 0 OrElse (PrvSakikbn = 1 AndAlso (PrvFolderID.Trim.Length <= 0 OrElse PrvPassword.Trim.Length <= 0)) Then
                    ' The dialog runs when the ID/password setting is 0, or when it is 1 and the
                    ' stored ID or password is blank; any other setting never prompts. OrElse
                    ' stops Trim from running on an unset ID, because an unset ID only happens
                    ' when the setting is 0.
                    PrvIDPass = New DorveraBackupDataHolder
                    PrvIDPass.BackupInfoData = backupInfoData
                    PrvIDPass.ShoriKbn = "BACKUP"

                    Dim frmIDPasswordInput As New frmCmmDorveraIDPasswordInput
                    FormController.Instance.ShowDialog(frmIDPasswordInput, MyForm, PrvIDPass)
                    '中断なら終了
                    If PrvIDPass.Status <> 0 Then
                        CmmCommon.WriteBackupLogLastChk("データお預かり所", "中断", "ID/パスワード入力画面で処理を中断しました。", "")
                        ' Any nonzero Status aborts here, whereas restore and delete abort only on
                        ' Status 1.
                        Return PrvIDPass.Status
                    End If
                    Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                        Case 0
                            '互助会
                            PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                        Case 2
                            '広場
                            PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                        Case Else
                    End Select
                    '入力されたID/パスワードを現在のデータに入れる
                    PrvFolderID = PrvIDPass.RetData1
                    ' The entered ID replaces the folder ID for every destination kind, so it
                    ' later becomes StKaiID, and for kind 0 also StId.
                    PrvPassword = PrvIDPass.RetData2
                End If
            End If

            '11.1.2
            'バックアップファイル情報設定
            If backupInfoData.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") = False AndAlso Common.NullChangeint(PrvData(0).Item(9)) <> 0 Then
                ' Shown only when the run is not AUTOBACKUP and column 9 is nonzero. The dialog's
                ' RetData1 and RetData2 later become StDocname and StPerson; RetData3 becomes the
                ' comment only for destination kind "2".
                BackupFileHolderYuri = New DorveraBackupDataHolder
                BackupFileHolderYuri.BackupInfoData = backupInfoData
                BackupFileHolderYuri.ShoriKbn = backupInfoData.ShoriKbn

                frmCmmDorveraBackupFileInfoSettei = New frmCmmDorveraBackupFileInfoSettei
                FormController.Instance.ShowDialog(frmCmmDorveraBackupFileInfoSettei, MyForm, BackupFileHolderYuri)

                If BackupFileHolderYuri.Status <> 0 Then
                    CmmCommon.WriteBackupLogLastChk("データお預かり所", "中断", "バックアップファイル情報設定画面で処理を中断しました。", "")
                    Return BackupFileHolderYuri.Status
                End If
                ' Here the destination kind is compared as the text "2", while the tests elsewhere
                ' read it as an integer.
                If NullReplace.NStr(PrvData(0).Item("BackupSakiKbn")).Equals("2") = True Then '11.1.2
                    PrvComment = BackupFileHolderYuri.RetData3 '説明を通信
                End If '11.1.2

            Else
                ' Without the dialog, kind 2 gets a fixed comment that depends on the run type.
                ' Every other kind keeps the empty comment, which goes unused because StComment is
                ' then built from the identifier.
                If NullReplace.NStr(PrvData(0).Item("BackupSakiKbn")).Equals("2") = True Then
                    'バックアップファイル情報設定区分がOFF時の生成文字列;11.1.2
                    If backupInfoData.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP") Then
                        PrvComment = "自動バックアップ" '11.1.2
                    Else
                        PrvComment = "一括バックアップ" '11.1.2
                    End If
                End If
            End If
            '入力されたIDでファイル名を付け直す
            If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 AndAlso PrvIDPass.RetData1 IsNot Nothing AndAlso (PrvBangou2 = "" And PrvIDPass.RetData1.Length > 0 _
                Or PrvBangou2 <> PrvIDPass.RetData1) Then
                ' Renaming needs kind 0 and an entered ID. And binds tighter than Or, so the test
                ' reads as (no CS number and a non-empty ID) or (CS number differs from the ID).
                ' Example: CS "A01", entered "B02" and number "1234" move PAPWinbac_A01_1234.ZIP
                ' to PAPWinbac_B02_1234.ZIP, while CS "" with an entered "" keeps the name. Any
                ' existing file with the new name is deleted first, because File.Move fails when
                ' the target exists.
                Dim strAfterFileName As String
                strAfterFileName = PrvFolderPath & "PAPWinbac_" & PrvIDPass.RetData1 & "_" & PrvBangou & ".ZIP" '圧縮ファイル（Zip)名称設定

                '圧縮後にデータお預かり所ID,パスワードが存在していれば先消し
                If File.Exists(strAfterFileName) Then
                    File.Delete(strAfterFileName)
                End If

                File.Move(strCompressFileName, strAfterFileName)
                ' Every later step, including the final zip deletion, uses this renamed path.
                strCompressFileName = strAfterFileName
            End If

            'ファイルタイプ別での処理


            '暗号化処理用圧縮バックアップファイルの有無チェック 
            '（種別：0:圧縮, 1:圧縮後暗号化）
            If File.Exists(strCompressFileName) = False Then
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "暗号化するデータお預かり用バックアップデータが存在しません。", "")
                Return 2
            End If
            ' Every ".ZIP" in the path is replaced, case-sensitively, so the name built above
            ' gives the matching .ESY in the same folder, for example PAPWinbac_A01_1234.ESY.
            strEsyFileName = strCompressFileName.Replace(".ZIP", ".ESY")
            Try

                ' Kind 0 uses EncryptionKey and every other kind uses HirobaEncryptionKey.
                ' Restore and DorveraDataDiscernment pick the key by the same rule, so
                ' changing one side leaves the file undecodable.
                If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 Then
                    ' The last argument True encrypts; restore and DorveraDataDiscernment call
                    ' EnDecode with False on the same key column to decrypt.
                    PrvObjCommon.EnDecode(strCompressFileName, strEsyFileName, Common.NullChangestr(PrvData(0).Item("EncryptionKey")), True)
                Else
                    PrvObjCommon.EnDecode(strCompressFileName, strEsyFileName, Common.NullChangestr(PrvData(0).Item("HirobaEncryptionKey")), True)
                End If

            Catch ex As OutOfMemoryException
                ' Only out-of-memory is caught at this level. It is logged, shown unless the
                ' auto-backup flag is set, and rethrown; the outer handler then writes a second
                ' log entry and rethrows again.
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "メモリー不足により暗号化処理に失敗した可能性があります。", "")
                If AutoBakSVFlag = False Then
                    '自動バックアップ支援フラグが関連する場合は、自動バックアップ支援側でのメッセージ表示を行うため'11.1.2
                    UIUtil.ShowErrorMessage("メモリー不足のためエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If

                '処理結果ログ：異常終了
                Throw ex
            End Try

            '暗号化後のファイルが存在するか確認する。
            If File.Exists(strEsyFileName) = False Then
                CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "暗号化したデータお預かり用バックアップデータが存在しません。", "")
                Return 2
            End If

            ' Reached only once the .ESY exists. The constant 1 is recorded as the duration rather
            ' than a measured time, and the lock-release log entry is written before the send
            ' starts.
            CmmCommon.CreateDeleteBackupExec(1, "") '削除用で作成されたバックアップならフラグをONにする
            Call CmmCommon.WriteDBBackupTime(CStr(DeletBackupExecTime), "広場バックアップ所要時間")
            LogUtil.Instance.PutBackupLog("データお預かり所", "排他解除", "バックアップファイルの作成が終了したためログインできます。")

            ComText.StKeyname = TitleYuriBackup
            ComText.StParam = "BACKUP"
            ' StId is the entered ID for kind 0 when the dialog ran, and the CS number otherwise;
            ' restore builds its .ESY name by the same choice. StPass falls back to PrvPassword,
            ' which already holds the entered password whenever the dialog ran.
            If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 AndAlso PrvIDPass.RetData1 IsNot Nothing Then
                ComText.StId = PrvIDPass.RetData1
                ComText.StPass = PrvIDPass.RetData2
            Else
                ComText.StId = PrvBangou2
                ComText.StPass = PrvPassword
            End If
            ComText.StKaiID = PrvFolderID
            ComText.StComno = PrvBangou
            ' BackupFileHolderYuri is replaced only when the file-info dialog ran, so a Nothing
            ' RetData1 selects the defaults: a fixed document name and this computer's host name.
            If BackupFileHolderYuri.RetData1 Is Nothing Then
                ComText.StDocname = "e－PAPバックアップデータ"
                ComText.StPerson = System.Net.Dns.GetHostName()
            Else
                ComText.StDocname = BackupFileHolderYuri.RetData1
                ComText.StPerson = BackupFileHolderYuri.RetData2
            End If

            ' Kind "2" sends the comment chosen above; every other kind sends "識別番号：" followed by
            ' the identifier, for example "識別番号：1234".
            If NullReplace.NStr(PrvData(0).Item("BackupSakiKbn")).Equals("2") = True Then  '11.1.2
                ComText.StComment = PrvComment '説明欄
            Else
                ComText.StComment = "識別番号：" + PrvBangou
            End If
            ComText.StName = strEsyFileName
            ' Uses the FileInfo captured before renaming and encryption, so the time is that of
            ' the zip, written as year/month/day with 24-hour time.
            ComText.StDate = Format(strFileInf.LastWriteTime, "yyyy/MM/dd HH:mm:ss")

            CmmDorveraDataCommunication = New CmmDorveraDataCommunication
            ' The flag is set on the communication object only for this call and cleared right
            ' afterwards; that object is local to this method.
            CmmDorveraDataCommunication.AutoBakSVFlag = AutoBakSVFlag '11.1.2

            ' The send result becomes the function result. The zip below is removed whatever that
            ' result is, unless the call throws.
            DorveraBackup = CmmDorveraDataCommunication.DorveraCommunication(MyForm, "BACKUP", ComText)

            CmmDorveraDataCommunication.AutoBakSVFlag = False '11.1.2

            ' Only the .ZIP is removed. The .ESY stays in the folder, and
            ' DorveraDataDiscernment later looks for it as PAPWinbac_<StId>_<number>.ESY, so
            ' StId and the file name here must agree.
            If File.Exists(strCompressFileName) = True Then
                File.Delete(strCompressFileName)            ' zipファイルを削除
            End If

        Catch ex As System.IO.FileNotFoundException
            ' Both handlers write the same message with the exception text under the same heading
            ' and then rethrow; FileNotFoundException gets no different treatment.
            CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データベースの一括バックアップ中にエラーが発生しました。" & vbCrLf & ex.Message, "")
            Throw ex
        Catch ex As System.Exception
            CmmCommon.WriteBackupLogLastChk("データお預かり所", "異常終了", "データベースの一括バックアップ中にエラーが発生しました。" & vbCrLf & ex.Message, "")
            Throw ex
        Finally
            ' Runs on every exit, so ComTextInfo is assigned even after an early Return, possibly
            ' with some fields still unset.
            Me.ComTextInfo = ComText
            CapacityHolder = Nothing
            PrvIDPass = Nothing
            BackupFileHolderYuri = Nothing
            ComText = Nothing
            strFileInf = Nothing
            PrvData = Nothing
        End Try
    End Function


    ''' <summary>
    ''' ゆりかごデータお預かり用データ一括復旧処理
    ''' </summary>
    ''' <param name="MyForm"></param>
    ''' <param name="shoriKbn"></param>
    ''' <returns>終了区分[0]正常終了,[1]中断,[2]異常終了 </returns>
    ''' <remarks></remarks>
    Private Function DorveraRestore(ByVal MyForm As FormBase, ByVal shoriKbn As String, ByVal backupInfoData As Jalnorex.Ixvorio.Backup.Data.CmmBackupInfoData) As Integer
        Dim ComText As CmmDorveraDataCommunication.CommTextStructure

        Dim PrvShorikbn As String
        Dim PrvBangou As String
        Dim PrvBangou2 As String
        Dim PrvSakikbn As Integer
        Dim PrvFolderID As String
        Dim PrvPassword As String
        Dim sitin As New DorveraBackupDataHolder '依頼書一括バックアップIDPassword用
        Dim CmmDorveraDataCommunication As CmmDorveraDataCommunication
        ''' <summary>暗号化の有無区分 0:暗号化処理、1:暗号化処理無し </summary>
        Dim PrvFileKubun As Integer

        ''' <summary>復号化処理用ファイル名称 </summary>
        Dim strFukugoFileName As String
        ''' <summary>圧縮状態のバックアップファイル名称 </summary>
        Dim strZipFileName As String

        Dim PrvData As DataRow()
        Dim objZip As New ZipUtil
        Dim FilePath As String
        Dim cFileEndcoder As New FileEncoder    '暗号化/復号化処理用インスタンス
        Dim Common As New CommonAction
        Dim PrvPcName As String
        Const TitleYuriRestore As String = "[ゆりかご復旧]"

        Try
            ' Row 0 and columns 3 and 6 are read exactly as in DorveraBackup, because the file
            ' name rebuilt below must match the one the backup produced.
            PrvData = backupInfoData.CmmBackupInfoDataDs.Tables(0).Select
            '識別番号(ｾｯﾄｺｰﾄﾞ)
            PrvBangou = NullReplace.NStr(PrvData(0).Item(3))

            'カルテNo.と同一なのでカルテNo.から取得
            PrvBangou2 = Common.NullChangestr(PrvData(0).Item(6)) 'CS記録番号

            ' Drive prefix only, for example "C:". The folder path is built from it twice below,
            ' once without and once with the trailing backslash.
            PrvPcName = Mid(Trim(Application.StartupPath), 1, 2)

            '0:互助会,1:代理店 5.3.3
            Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                ' As in backup, only kinds 0 and 2 load stored credentials; other kinds leave the
                ' setting at 0 and always prompt.
                Case 0
                    '互助会
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("FolderID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("Password"))
                Case 2
                    '広場
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("HirobaUserID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("HirobaPassword"))
            End Select
            'ID/Passwordが空なら入力要求
            If PrvSakikbn = 0 OrElse (PrvSakikbn = 1 AndAlso (PrvFolderID.Trim.Length <= 0 OrElse PrvPassword.Trim.Length <= 0)) Then

                sitin = New DorveraBackupDataHolder
                sitin.BackupInfoData = backupInfoData
                sitin.ShoriKbn = "RESTORE"

                Dim frmIDPasswordInput As New frmCmmDorveraIDPasswordInput
                FormController.Instance.ShowDialog(frmIDPasswordInput, MyForm, sitin)
                '中断なら終了
                If sitin.Status = 1 Then
                    ' Only Status 1 counts as a cancel here. Any other Status continues with
                    ' whatever RetData1 and RetData2 the dialog left.
                    Return 1
                End If
                Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                    Case 0
                        '互助会
                        PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                    Case 2
                        '広場
                        PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                End Select
                '入力されたID/パスワードを現在のデータに入れる
                PrvFolderID = sitin.RetData1
                PrvPassword = sitin.RetData2
            End If

            'ゆりかご通信処理
            ComText.StKeyname = TitleYuriRestore
            ' StParam carries the caller's kind as it was passed, for example "RESTORE" or
            ' "DBRESTORE", without upper-casing.
            ComText.StParam = shoriKbn
            ' StId follows the backup rule: the entered ID for kind 0 when the dialog ran, and the
            ' CS number otherwise.
            If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 AndAlso sitin.RetData1 IsNot Nothing Then
                ComText.StId = sitin.RetData1
                ComText.StPass = sitin.RetData2
            Else
                ComText.StId = PrvBangou2
                ComText.StPass = PrvPassword
            End If
            ComText.StKaiID = PrvFolderID
            ComText.StComno = PrvBangou '識別番号(ｾｯﾄｺｰﾄﾞ)
            ComText.StDocname = ""
            ComText.StComment = ""
            ComText.StPerson = ""
            ' Unlike in backup, StName carries the local folder path, without a trailing
            ' backslash, instead of a file name.
            ComText.StName = PrvPcName & "\PAPBACK\YURIDATA\" & PrvBangou
            ComText.StDate = ""

            ' The folder is created if it is missing. If it still does not exist, the restore
            ' returns 2 before any communication.
            If Directory.Exists(ComText.StName) = False Then
                '7.3.2 一時作成する。
                Call Directory.CreateDirectory(ComText.StName)
                If Directory.Exists(ComText.StName) = False Then
                    Return 2
                End If
            End If


            CmmDorveraDataCommunication = New CmmDorveraDataCommunication
            DorveraRestore = CmmDorveraDataCommunication.DorveraCommunication(MyForm, shoriKbn, ComText)
            ' Cancel (1) and failure (2) return at once. Any other result goes on to decryption
            ' and, if nothing later fails, is also the final return value.
            If DorveraRestore = 1 Or DorveraRestore = 2 Then
                Return DorveraRestore
            End If
            ' The form is brought back to the front after the communication step and before the
            ' progress dialog opens.
            MyForm.Activate()
            MyForm.BringToFront()

            System.Windows.Forms.Application.DoEvents()
            ' The inner Finally closes the progress dialog opened here on every exit from the
            ' block below, including each early Return 2.
            PrvObjCommon.DialogThread("バックアップデータの解凍中です。")
            Try

                FilePath = PrvPcName & "\PAPBACK\YURIDATA\" & PrvBangou & "\"
                If Directory.Exists(FilePath) = False Then
                    Return 2
                End If

                ' The name must match the one DorveraBackup left: the entered ID for kind 0 when
                ' the dialog ran, otherwise the CS number. Example: CS "" and number "1234" give
                ' PAPWinbac__1234.ESY, with the same double underscore the backup produced.
                If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 AndAlso sitin.RetData1 IsNot Nothing Then
                    strZipFileName = FilePath & "PAPWinbac_" & sitin.RetData1 & "_" & PrvBangou & ".ESY" '暗号化されたファイル名を退避
                Else
                    strZipFileName = FilePath & "PAPWinbac_" & PrvBangou2 & "_" & PrvBangou & ".ESY" '暗号化されたファイル名を退避
                End If

                If File.Exists(strZipFileName) = False Then
                    Return 2
                End If
                ' Every ".ESY" in the path becomes ".ZIP", which names the decrypted archive in
                ' the same folder.
                strFukugoFileName = strZipFileName.Replace(".ESY", ".ZIP")
                'ファイルタイプ別での処理
                '復号化前のファイルが存在するか確認する。
                Try
                    ' False decrypts, using the key column picked by the same kind rule as the
                    ' backup. Any exception shows a key-check message and returns 2, and Finally
                    ' still closes the progress dialog.
                    If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 Then
                        PrvObjCommon.EnDecode(strZipFileName, strFukugoFileName, Common.NullChangestr(PrvData(0).Item("EncryptionKey")), False)
                    Else
                        PrvObjCommon.EnDecode(strZipFileName, strFukugoFileName, Common.NullChangestr(PrvData(0).Item("HirobaEncryptionKey")), False)
                    End If
                Catch ex As Exception
                    UIUtil.ShowErrorMessage("暗号化されたデータを解読できませんでした。正しい暗号化キーが設定されているか確認してください。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Return 2
                End Try

                '復号化後のファイルが存在するか確認する。
                If File.Exists(strFukugoFileName) = False Then
                    Return 2
                End If

                '不要なバックアップファイルを除去(ゆりかごで復元するファイル種別の関係上ここで行っておく)
                '前回作成分を除去
                File.Delete(FilePath & "ePAPDatabase.bak")
                File.Delete(FilePath & "ePAPNMDatabase.bak")
                File.Delete(FilePath & "ePAPNMDatabase.ini")
                File.Delete(FilePath & "DataLib.zip")
                File.Delete(FilePath & "ShareData.zip")

                '解凍処理
                GC.Collect()
                ' Extracts into the same folder, passing the empty password and True exactly as
                ' given; a False result returns 2.
                If objZip.FileMeltPasswordAdd(strFukugoFileName, FilePath, "", True) = False Then '障害No.3709
                    GC.Collect()
                    '解凍失敗
                    Return 2
                End If
                GC.Collect()
                ' Only the decrypted .ZIP is removed and the .ESY stays. If the zip is still
                ' present afterwards, the restore counts as failed.
                File.Delete(strFukugoFileName)        '障害番号556（圧縮ファイル削除は、共通のインスタンスを用いておこなう）

                'zipファイルが残っていたらエラー
                If File.Exists(strFukugoFileName) Then
                    Return 2
                End If
            Finally
                PrvObjCommon.ClsoeProgressThread()
            End Try

        Catch ex As System.IO.FileNotFoundException
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Catch ex As System.Exception
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Finally
            ' As in backup, ComTextInfo is set on every exit, including early returns.
            Me.ComTextInfo = ComText
            sitin = Nothing
            ComText = Nothing
            PrvData = Nothing
        End Try
    End Function


    ''' <summary>
    ''' ゆりかごデータお預かり用データ一括削除処理
    ''' </summary>
    ''' <param name="MyForm"></param>
    ''' <param name="shoriKbn"></param>
    ''' <returns>終了区分[0]正常終了,[1]中断,[2]異常終了 </returns>
    ''' <remarks></remarks>
    Private Function DorveraDelete(ByVal MyForm As FormBase, ByVal shoriKbn As String, ByVal backupInfoData As Jalnorex.Ixvorio.Backup.Data.CmmBackupInfoData) As Integer
        Dim ComText As CmmDorveraDataCommunication.CommTextStructure 'ゆりかごデータお預かり所用

        Dim PrvBangou As String
        Dim PrvFolderID As String
        Dim PrvPassword As String
        Dim PrvSakikbn As Integer
        Dim PrvData As DataRow()
        Dim IDPasswordy As New DorveraBackupDataHolder 'ID/パスワード情報待避用
        Dim cFileEncoder As New FileEncoder  '暗号化/復号化処理用インスタンス
        Dim CmmDorveraDataCommunication As CmmDorveraDataCommunication
        Dim ComResult As Integer '通信処理結果区分
        Dim FilePath As String
        Dim Common As New CommonAction

        Dim hirobaUserId As String '1.1.24
        Try
            PrvData = backupInfoData.CmmBackupInfoDataDs.Tables(0).Select
            ' Read from the FolderID column whatever the destination kind. It becomes StId
            ' whenever no ID was entered, including for kind 2, whose StKaiID comes from
            ' HirobaUserID instead.
            hirobaUserId = Common.NullChangestr(PrvData(0).Item("FolderID"))
            '0:互助会,1:代理店 5.3.3
            Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                Case 0
                    '互助会
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("FolderID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("Password"))
                Case 2
                    '広場
                    PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                    PrvFolderID = NullReplace.NStr(PrvData(0).Item("HirobaUserID"))
                    PrvPassword = NullReplace.NStr(PrvData(0).Item("HirobaPassword"))
            End Select

            'ID/Passwordが空なら入力要求
            If PrvSakikbn = 0 OrElse (PrvSakikbn = 1 AndAlso (PrvFolderID.Trim.Length <= 0 OrElse PrvPassword.Trim.Length <= 0)) Then

                IDPasswordy = New DorveraBackupDataHolder
                IDPasswordy.BackupInfoData = backupInfoData
                IDPasswordy.ShoriKbn = "DELETE"

                Dim frmIDPasswordInput As New frmCmmDorveraIDPasswordInput
                FormController.Instance.ShowDialog(frmIDPasswordInput, MyForm, IDPasswordy)
                '中断なら終了
                If IDPasswordy.Status = 1 Then
                    ' Only Status 1 aborts; any other Status continues with the values the dialog
                    ' returned.
                    Return 1
                End If
                Select Case NullReplace.NInt(PrvData(0).Item("BackupSakiKbn"))
                    Case 0
                        '互助会
                        PrvSakikbn = NullReplace.NInt(PrvData(0).Item("IDPasswordKbn"))
                    Case 2
                        '広場
                        PrvSakikbn = NullReplace.NInt(PrvData(0).Item("HirobaIDPasswordKbn"))
                End Select
                '入力されたID/パスワードを現在のデータに入れる
                PrvFolderID = IDPasswordy.RetData1
                PrvPassword = IDPasswordy.RetData2
            End If

            'ゆりかご通信処理
            ComText.StKeyname = "[ゆりかご削除]"
            ' StParam is the caller's kind, which is "DELETE" on the DELETEAFTER path. No local
            ' file is involved, so StName and the other text fields are left empty.
            ComText.StParam = shoriKbn
            If NullReplace.NInt(PrvData(0).Item("BackupSakiKbn")) = 0 AndAlso IDPasswordy.RetData1 IsNot Nothing Then
                ComText.StId = IDPasswordy.RetData1
                ComText.StPass = IDPasswordy.RetData2
            Else
                ComText.StId = hirobaUserId
                ComText.StPass = PrvPassword
            End If

            ComText.StKaiID = PrvFolderID '依頼者区分（対象フォルダコード）
            ' The identifier is read from column 3, the same position backup and restore use.
            ComText.StComno = NullReplace.NStr(PrvData(0).Item(3)) '識別番号(ｾｯﾄｺｰﾄﾞ)
            ComText.StDocname = ""
            ComText.StComment = ""
            ComText.StPerson = ""
            ComText.StName = ""
            ComText.StDate = ""

            CmmDorveraDataCommunication = New CmmDorveraDataCommunication
            ComResult = CmmDorveraDataCommunication.DorveraCommunication(MyForm, shoriKbn, ComText)

            ' Results 1 and 2 pass through unchanged; any other communication result is reported
            ' as 0.
            If ComResult = 2 Or ComResult = 1 Then
                '異常終了なら戻り、正常ならそのまま処理継続
                Return ComResult
            End If
            Return 0
        Catch ex As System.IO.FileNotFoundException
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Catch ex As System.Exception
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Finally
            Me.ComTextInfo = ComText
            IDPasswordy = Nothing
            ComText = Nothing
            PrvData = Nothing
        End Try
    End Function

    ''' <summary>
    ''' ゆりかごデータお預かり所DB全件選択
    ''' </summary>
    ''' <param name="MyForm"></param>
    ''' <param name="yuriShoriKbn"></param>
    ''' <param name="backupInfoData"></param>
    ''' <param name="komonsakiID">複数カギスルーエラー一括削除時の後続データがある場合の条件</param>
    ''' <param name="nendo">複数カギスルーエラー一括削除時の後続データがある場合の条件</param>
    ''' <returns>終了区分[0]正常終了,[1]中断,[2]異常終了 </returns>
    ''' <remarks></remarks>
    Private Function DorveraSelect(ByVal MyForm As FormBase, ByVal yuriShoriKbn As String, ByVal backupInfoData As CmmBackupInfoData, ByVal KomonsakiID() As String, ByVal Nendo() As String) As Integer
        Dim PrvBangou As String
        Dim PrvData As DataRow()
        Dim YuriFilePath As String
        Try
            ' With a BAKKMNDT*ZIP file present, this runs a full backup with kind "DELETE", which
            ' DorveraBackup treats as a request-file backup. Otherwise a delete is sent when
            ' either filter's first element is not "すべて". When both are "すべて", nothing is sent and
            ' the Integer default 0 is returned. Because Or evaluates both sides, both arrays need
            ' an element 0 whenever the zip test fails.
            PrvData = backupInfoData.CmmBackupInfoDataDs.Tables(0).Select
            PrvBangou = NullReplace.NStr(PrvData(0).Item(3))  '識別番号
            YuriFilePath = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & PrvBangou & "\"
            ' The same drive-and-identifier folder rule as backup applies; a missing folder
            ' returns 2 before anything else runs.
            If Directory.Exists(YuriFilePath) = False Then
                '異常終了
                Return 2
            End If
            ' Stricter than the BAKKMNDT* test in DorveraBackup: only names matching
            ' BAKKMNDT*ZIP count here.
            If Directory.GetFiles(YuriFilePath, "BAKKMNDT*ZIP").Length <> 0 Then
                'バックアップファイルが存在するなら一括バックアップ処理
                Return DorveraBackup(MyForm, yuriShoriKbn, backupInfoData)

            ElseIf Not KomonsakiID(0) = "すべて" Or Not Nendo(0) = "すべて" Then
                '‘すべて’ないなら一括削除処理
                Return DorveraDelete(MyForm, yuriShoriKbn, backupInfoData)
            End If
        Catch ex As System.Exception
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 復号化処理
    ''' </summary>
    ''' <returns>終了区分[2]異常終了,[3]DBバックアップファイルあり,[4]DBバックアップファイルなし</returns>
    ''' <remarks></remarks>
    Public Function DorveraDataDiscernment(ByVal ArgMyForm As FormBase, _
                                  ByVal ArgComTextInfo As CmmDorveraDataCommunication.CommTextStructure) As Integer
        Dim PrvBackupkiKoumokuLogic As New Jalnorex.Ixvorio.Backup.UI.ServiceGateway.CmmDataShoriSelectLogicGW
        Dim PrvKoumkBackupkiKoumokuData As DataRow()
        Dim PrvBangou As String
        Dim PrvCompFile As String '復号前ファイル名称
        Dim PrvFilePath As String

        ''' <summary>ゆりかごデータお預かり用データ保存領域データの退避を行う</summary>
        Dim DorveraBackupDataHolder As DorveraBackupDataHolder = New DorveraBackupDataHolder
        Dim cFileEncoder As New FileEncoder    '復号化用
        Dim Common As New CommonAction
        Dim objZip As New ZipUtil
        Dim PrvFukugokeInfo As Integer
        Dim PrvFileKubun As Integer
        Dim PrvCheckFileName As String
        Try
            System.Windows.Forms.Application.DoEvents()

            ' The settings row is loaded afresh from the service instead of being taken from a
            ' caller's backupInfoData. The identifier is read by the DiscernmentID column name
            ' rather than by position 3, and it must name the same folder the backup used.
            PrvKoumkBackupkiKoumokuData = PrvBackupkiKoumokuLogic.GetCmmBackupInfoLogic(ArgMyForm.UserContext).CmmBackupInfoDataDs.Tables(0).Select
            PrvBangou = NullReplace.NStr(PrvKoumkBackupkiKoumokuData(0).Item("DiscernmentID"))   '識別番号

            PrvFilePath = Mid(Trim(Application.StartupPath), 1, 2) & "\PAPBACK\YURIDATA\" & PrvBangou & "\"

            'ファイルタイプ別での処理
            PrvCheckFileName = "PAPWinbac_" + ArgComTextInfo.StId & "_" & PrvBangou

            ' Any leftover CHKDATA folder is cleared before the check. DelDATAFolder deletes only
            ' top-level files, so it can remove the folder only when it has no subfolders.
            DelDATAFolder(PrvFilePath & "CHKDATA")
            'フォルダチェック
            If File.Exists(PrvFilePath & PrvCheckFileName & ".ESY") = False Then
                Return 2
            End If

            ' Decryption writes the .ZIP into CHKDATA and leaves the .ESY where it is.
            Directory.CreateDirectory(PrvFilePath & "CHKDATA")
            Try
                '復号化処理
                If NullReplace.NInt(PrvKoumkBackupkiKoumokuData(0).Item("BackupSakiKbn")) = 0 Then
                    PrvObjCommon.EnDecode(PrvFilePath & "\" & PrvCheckFileName & ".ESY", PrvFilePath & "CHKDATA" & "\" & PrvCheckFileName & ".ZIP", Common.NullChangestr(PrvKoumkBackupkiKoumokuData(0).Item("EncryptionKey")), False)
                Else
                    PrvObjCommon.EnDecode(PrvFilePath & "\" & PrvCheckFileName & ".ESY", PrvFilePath & "CHKDATA" & "\" & PrvCheckFileName & ".ZIP", Common.NullChangestr(PrvKoumkBackupkiKoumokuData(0).Item("HirobaEncryptionKey")), False)
                End If

            Catch ex As Exception
                ' The message includes the exception text, and the folder is removed without
                ' recursion before returning 2.
                UIUtil.ShowErrorMessage("暗号化されたデータを解読できませんでした。正しい暗号化キーが設定されているか確認してください。" & vbCr & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Directory.Delete(PrvFilePath & "CHKDATA")
                Return 2
            End Try

            GC.Collect()
            'ファイル解凍処理
            If objZip.Melt(PrvFilePath & "CHKDATA" & "\" & PrvCheckFileName & ".ZIP", PrvFilePath & "CHKDATA") = False Then
                Directory.Delete(PrvFilePath & "CHKDATA", True)
                Return 2
            End If
            GC.Collect()
            ' 3 means the archive held ePAPDatabase.bak at its top level, as a DB backup does; 4
            ' means it did not, as with a request-file backup.
            If File.Exists(PrvFilePath & "CHKDATA" & "\" & "ePAPDatabase.bak") Then
                PrvFukugokeInfo = 3
            Else
                PrvFukugokeInfo = 4
            End If
            ' The check folder is cleared before returning, so only the .ESY remains in the backup
            ' folder.
            DelDATAFolder(PrvFilePath & "CHKDATA")
            Return PrvFukugokeInfo

        Catch ex As System.IO.FileNotFoundException
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Catch ex As System.Exception
            'Catchしたエラーは呼び出し元で処理する為ここではログ出力しない
            Throw ex
        Finally
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' 指定フォルダ下のデータを削除する
    ''' </summary>
    ''' <param name="ArgDelFolPath">対象のフォルダパス</param>
    ''' <remarks></remarks>
    Private Sub DelDATAFolder(ByVal ArgDelFolPath As String)
        ' Deletes the files directly inside the folder, then the folder itself, and ignores a
        ' missing folder. Directory.Delete without the recursive flag throws when subfolders
        ' remain, and any exception is rethrown to the caller.
        Dim I As Integer
        Dim StDelFilePath() As String
        Try
            If Directory.Exists(ArgDelFolPath) Then
                StDelFilePath = Directory.GetFiles(ArgDelFolPath)
                If StDelFilePath.Length > 0 Then
                    For I = 0 To StDelFilePath.Length - 1
                        File.Delete(StDelFilePath(I))
                    Next
                End If
                Directory.Delete(ArgDelFolPath)
            End If
        Catch ex As System.Exception
            Throw ex
        Finally

        End Try
    End Sub

End Class
