' Runs one batch job for the data list progress form and then closes the form. The Activated
' handler picks the job from MyDataHolder.ShoriKbn. For backup and transmission,
' PrvFuncDataListPressShori walks every row of shtDataList: it locks the client, writes its data,
' My Number, information and history files, and colours the row as finished or failed. Methods
' report results through the shared PrvStrErrMsg string, which holds "SUCCESS", "CANCEL,<source>"
' or "<message>,<source>" and is checked after each step. The progress dialog is started before
' the job and closed before any error is shown or the form closes.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.Helper
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports GrapeCity.Win.BaseGrid.ThemeToolbar


Partial Public Class frmCmmDataListProgress
    Inherits FormBase
    '*----* 変数定義 *---------------------------------------------------------------------------------------------*

    ''対象データ件数分を定数で定義
    Private Const SubSystemMaxRow As Integer = 26

    '終了区分(0:正常 1:エラー,2:キャンセル)  

    '実行中フラグ

    '各処理においてマイナンバーデータがあったかの判断フラグ

    '個人情報ログ

#Region "フォームイベント"

    ''' <summary>
    ''' Activated fires each time the form regains focus, and m_runflg limits the job to the first
    ''' activation. MyDataHolder.Status is set to 0 at the start. On the backup and delete paths it
    ''' is replaced by the drive call's result. It becomes 1 on Pap05InvalidOperationException and 2
    ''' on any other exception.
    ''' </summary>
    Private Sub frmCmmDataListProgress_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try

            Dim TmpStrTitle As String

            If m_runflg <> 0 Then
                Return
            End If

            ' The flag is set before DoEvents runs below, so an Activated event handled while
            ' messages are pumped returns at once instead of starting the job again.
            m_runflg = 1


            'タイトルの取得

            Select Case MyDataHolder.ExecKbn2
                ' The title chosen here is used only as the text of the personal-information log
                ' entries written further down.
                Case DataBackupDataHolder.ExecKbn2Value.KomonsakiDataExport, DataBackupDataHolder.ExecKbn2Value.KomonsakiDataImport
                    TmpStrTitle = "顧問先データ出力・取込"
                Case DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataExport, DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataImport
                    TmpStrTitle = "顧問先基本情報＆データ出力・取込"
                Case DataBackupDataHolder.ExecKbn2Value.DataTsushinExport, DataBackupDataHolder.ExecKbn2Value.DataTsushinImport
                    TmpStrTitle = "データ通信"
                Case Else
                    TmpStrTitle = "バックアップ・復旧"
            End Select

            MyDataHolder.Status = 0

            '再描画
            Application.DoEvents()

            'フォーカス設定
            shtDataList.Select()

            ' This seeds the shared result string; every called step overwrites it, and the checks
            ' below compare it case-insensitively with "SUCCESS".
            PrvStrErrMsg = "SUCCESS"

            'プログレスダイアログの表示
            If Trim(UCase(MyDataHolder.ShoriKbn)) <> "RECEPTION" Then
                ' Only the exact value RECEPTION skips the dialog here; RECEPTION_ZAI and
                ' RECEPTION_ZEI still start it.
                Me.PrvSubStartProgressThread()
            End If

            '処理  
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))

                Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"

                    PrvFuncDataListPressShori()
                    ' The dialog is closed before the result is checked, so it is down on both the
                    ' success path and the error path, and PrvSubCmmErr runs with no dialog open.
                    Me.PrvSubClsoeProgressThread()
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        Me.PrvSubCmmErr(PrvStrErrMsg)
                        ' Returning here skips m_endkbn = 0 and Me.Close, so the form stays open;
                        ' the Finally block still clears the log flag.
                        Return
                    End If

                    '20140702 リモートデータバックアップ（ローカル方法） Start

                    Dim TmpObjFuncDorveraDtBackupRestoreDelete As CmmDorveraDataBackupRestoreDelete
                    Dim TmpStrArray As String()

                    ' And evaluates both operands. With drive kind 0, a backup is handed to
                    ' CmmDorveraDataBackupRestoreDelete with "BACKUP", and its return value
                    ' becomes Status. Otherwise, files are moved only when the save folder differs
                    ' from the working folder.
                    If Trim(UCase(MyDataHolder.ShoriKbn)) = "BACKUP" And PrvIntBKSakiDrvKbn = 0 Then
                        TmpObjFuncDorveraDtBackupRestoreDelete = New CmmDorveraDataBackupRestoreDelete()
                        MyDataHolder.Status = TmpObjFuncDorveraDtBackupRestoreDelete.PubFuncDorveraDataBackupRestoreDelete(Me, "BACKUP", CmmBackupInfoData, Nothing, Nothing)
                    ElseIf PrvStrSaveFolPath <> PrvStrShoriFolPath Then
                        'データ出力および送信ファイルの移動
                        TmpStrArray = IO.Directory.GetFiles(PrvStrShoriFolPath)
                        For Each TmpStrFolName As String In TmpStrArray
                            Dim TmpStrMoveFileName As String = IO.Path.Combine(PrvStrSaveFolPath, IO.Path.GetFileName(TmpStrFolName))
                            If IO.File.Exists(TmpStrMoveFileName) Then
                                ' File.Move fails if the destination exists, so any existing copy
                                ' is first set to Normal attributes, which lets a read-only file
                                ' be deleted, and is then removed.
                                IO.File.SetAttributes(TmpStrMoveFileName, IO.FileAttributes.Normal)
                                IO.File.Delete(TmpStrMoveFileName)
                            End If
                            ' Only top-level files of the working folder are moved; subfolders
                            ' stay where they are.
                            IO.File.Move(TmpStrFolName, TmpStrMoveFileName)
                        Next

                        'ファイル移動後のフォルダを削除する
                        If IO.Directory.Exists(PrvStrShoriFolPath) = True AndAlso PrvStrShoriFolPath.ToLower.EndsWith("pap05temp\") Then
                            ' Only a folder whose lower-cased path ends in "pap05temp\" is
                            ' removed, so the path must keep its trailing backslash; for example
                            ' "C:\Work\PAP05TEMP\" matches. The non-recursive Delete throws if
                            ' anything is left inside.
                            IO.Directory.Delete(PrvStrShoriFolPath)
                        End If
                    End If
                    '20140702 リモートデータバックアップ（ローカル方法） End

                    '個人情報ログの登録
                    If m_IsPersonalInfoLogRegist Then
                        ' A log entry is written only when at least one row completed in this run,
                        ' which sets the flag, and when IsSubSystemInstallMulti returns True for
                        ' the three subsystem IDs.
                        If AccessController.Instance.IsSubSystemInstallMulti(UserContext, New List(Of String) From {"Nen", "Hcs", "Nky"}) Then
                            Dim TmpLogKbn As FwkConst.PersonalInfoLogKbn = If(Trim(UCase(MyDataHolder.ShoriKbn)).Equals("BACKUP"), FwkConst.PersonalInfoLogKbn.Backup, FwkConst.PersonalInfoLogKbn.DataExport)
                            ' One entry covers the whole batch, so the client ID, name, fiscal
                            ' start and subsystem are blanked on the context used for logging.
                            Dim TmpObjUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                            TmpObjUserContext.Komonsaki.KomonsakiID = String.Empty
                            TmpObjUserContext.Komonsaki.Name = String.Empty
                            TmpObjUserContext.Komonsaki.FromJigyoNendo = DateTime.MinValue
                            TmpObjUserContext.SubSystemID = String.Empty
                            MyBase.RegistPersonalInfoLog(TmpLogKbn, TmpObjUserContext, TmpStrTitle, "")
                        End If
                    End If


                Case "RESTORE", "RECEPTION", "RECEPTION_ZAI", "RECEPTION_ZEI"

                    PrvFuncDataListMeltShori()

                    Dim MyGW As New CmmDataListProgressLogicGW

                    ' This call comes before the error check, so it runs even when the restore
                    ' left a cancel or error message in PrvStrErrMsg.
                    MyGW.InsertCmmKomonsakiKanyoZeirishiInfo(UserContext)

                    Me.PrvSubClsoeProgressThread()
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        Me.PrvSubCmmErr(PrvStrErrMsg)
                        Return
                    End If

                    '個人情報ログの登録
                    If m_IsPersonalInfoLogRegist Then
                        If AccessController.Instance.IsSubSystemInstallMulti(UserContext, New List(Of String) From {"Nen", "Hcs", "Nky"}) Then
                            Dim TmpLogKbn As FwkConst.PersonalInfoLogKbn = If(Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RESTORE"), FwkConst.PersonalInfoLogKbn.Restore, FwkConst.PersonalInfoLogKbn.DataImport)
                            Dim TmpObjUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                            TmpObjUserContext.Komonsaki.KomonsakiID = String.Empty
                            TmpObjUserContext.Komonsaki.Name = String.Empty
                            TmpObjUserContext.Komonsaki.FromJigyoNendo = DateTime.MinValue
                            TmpObjUserContext.SubSystemID = String.Empty
                            MyBase.RegistPersonalInfoLog(TmpLogKbn, TmpObjUserContext, TmpStrTitle, "")
                        End If
                    End If


                Case "DELETE", "COMDELETE", "COMDELETE_ZAI", "COMDELETE_ZEI"

                    DeleteBakComData()
                    Me.PrvSubClsoeProgressThread()
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        Me.PrvSubCmmErr(PrvStrErrMsg)
                        Return
                    End If


                    ' The same drive-kind rule as for backup applies. "DELETEAFTER" also passes
                    ' the client ID and fiscal year held in MyDataHolder.
                    If Trim(UCase(MyDataHolder.ShoriKbn)) = "DELETE" And PrvIntBKSakiDrvKbn = 0 Then

                        Dim TmpObjFuncDorveraDtBackupRestoreDelete As New CmmDorveraDataBackupRestoreDelete()
                        MyDataHolder.Status = TmpObjFuncDorveraDtBackupRestoreDelete.PubFuncDorveraDataBackupRestoreDelete(Me, "DELETEAFTER", CmmBackupInfoData, MyDataHolder.PrtStrKomonsakiId, MyDataHolder.PrtStrNendo)
                    End If

            End Select

            'フォームのクローズ
            m_endkbn = 0

            ' The form is closed here only after its step reported SUCCESS; the error paths above
            ' return without closing.
            Me.Close()

        Catch ex As Pap05InvalidOperationException
            '強制終了の時、処理を終了して閉じる
            PrvSubClsoeProgressThread()
            ' On a forced stop, the dialog is closed, exclusive control is ended and Status is set
            ' to 1 before the form closes.
            Call HaitaEnd()
            MyDataHolder.Status = 1
            Me.Close()

        Catch ex As Exception
            PrvSubClsoeProgressThread()
            Call HaitaEnd()
            ' The message is shown only after the progress dialog has been closed, and the
            ' exception is then written to the log.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Call PrvObjCommon.PubSubWriteLog(ex, "")
            MyDataHolder.Status = 2
            Me.Close()

        Finally
            ' The flag is cleared on every exit, including the early returns, so the next run
            ' starts without it.
            m_IsPersonalInfoLogRegist = False

        End Try

    End Sub
#End Region

#Region "その他ファンクション"
    '************************************************************************************************
    '* name			:PrvFuncDataListPressShori
    '* function		:データバックアップ処理
    '* argument		:
    '* return		:
    '* create		:200402
    '* update history	:
    '*
    '************************************************************************************************/
    Private Function PrvFuncDataListPressShori() As String

        ' The function always returns Nothing. The caller reads the outcome from PrvStrErrMsg, and
        ' each row's result shows as its colour and error marking.
        Dim CnInt As Integer

        ' The flags are kept as strings and compared with "True". They stay "False" for every mode
        ' except TRANSMISSION, so the branches that need them are skipped.
        Dim PrvStrkmndtFlag As String = "False"
        Dim PrvStrcommonFlag As String = "False"

        '顧問先データチェックボックスのチェックフラグ取得
        If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("TRANSMISSION") = True Then
            PrvStrkmndtFlag = NStr(PrvObjCmmDataComInfoRow("KomonsakiDataChk"))
            PrvStrcommonFlag = NStr(PrvObjCmmDataComInfoRow("CommonDataChk"))

        End If

        Dim ArgStrShoriKbn As String
        ArgStrShoriKbn = Trim(UCase(MyDataHolder.ShoriKbn))

        Dim MyGW As New DataListLogicGW
        Dim MyNumTableList As String() = MyGW.GetMyNumberDataList(UserContext, "2")

        'マイナンバー保有DBのテーブル一覧リストを作成
        '基本情報テーブルが対象の場合、個人基本情報テーブルを除く
        For i As Integer = MyNumTableList.Length - 1 To 0 Step -1
            If MyNumTableList(i).Equals("M_DssNumberBasicInfo") OrElse MyNumTableList(i).Equals("M_DssNumberYoshikiInfo") Then
                Array.Copy(MyNumTableList, i + 1, MyNumTableList, i, MyNumTableList.Length - i - 1)
                ReDim Preserve MyNumTableList(MyNumTableList.Length - 2)
            End If
        Next


        'リストの行数分処理を行なう
        For CnInt = 0 To shtDataList.MaxRows - 1


            ' Each row has its own Try. An ordinary exception marks only that row and moves on,
            ' while a cancel exception or a CANCEL result ends the whole loop.
            Try

                '各顧問先でのマイナンバーデータ有無のクリア
                Me.IsMyNumberDataAri = False

                PrvIntCurrentRow = CnInt
                'リストカラーの変更（処理中）
                PrvSubSetListRowColor(CnInt, "UNDER")

                '顧問先のキー情報を取得
                PrvFuncGetListKmnInf(CnInt)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    ' Every failed step jumps to ROWCHECK, skipping the remaining steps for this
                    ' row; ROWCHECK decides whether to stop the loop or just mark the row.
                    GoTo ROWCHECK
                End If

                '排他処理のスタート
                PrvFuncStartExclusionControl(CnInt)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    GoTo ROWCHECK
                End If


                '顧問先データ出力処理
                If Trim(UCase(ArgStrShoriKbn)).Equals("BACKUP") OrElse
                   Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION_ZEI") OrElse
                   (Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION") AndAlso PrvStrkmndtFlag.Equals("True")) _
                Then
                    PrvObjEsmPrgDlog.Message = "顧問先データに対する処理中"


                    PrvFuncCreateKMNDTFile(CnInt)
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        GoTo ROWCHECK
                    End If
                End If

                'TRANSMISSIONかつ顧問先暗号通信の時
                '顧問先共通データファイル作成処理
                If Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION") = True And PrvStrcommonFlag.Equals("True") = True Then
                    PrvObjEsmPrgDlog.Message = "顧問先共通データに対する処理中"


                    Call PrvFuncCreateComCmmDtFL(CnInt)
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        GoTo ROWCHECK
                    End If
                End If

                '20141222 顧問先マイナンバー保有DB対応 Start   
                'バックアップ時はマイナンバー保有DBを附属データベースに含む場合のみ、
                '送信時は顧問先・従業員・取引先いずれかのマイナンバー保有区分が含まれる場合のみ
                'マイナンバー情報を出力する
                If (Trim(UCase(ArgStrShoriKbn)).Equals("BACKUP") AndAlso Me.MyDataHolder.WithoutMyNumberDB = False) OrElse
                   (Trim(UCase(ArgStrShoriKbn)).StartsWith("TRANSMISSION") AndAlso
                    (Me.MyDataHolder.ExportKomonsakiMNChk OrElse Me.MyDataHolder.ExportJyugyoinMNChk OrElse Me.MyDataHolder.ExportTorihikisakiMNChk)) Then

                    'マイナンバーデータ書き込み失敗時
                    '例外を発生（エラー扱い）
                    If Not CreateMyNumData(ArgStrShoriKbn, CnInt, MyNumTableList) Then
                        ' The throw is caught by this row's generic Catch, which logs it and marks
                        ' the row as failed; later rows are still processed.
                        Throw New Exception("マイナンバーデータ出力に失敗しました。")
                    End If

                Else

                    If Trim(UCase(ArgStrShoriKbn)).Equals("BACKUP") Then

                        ' This branch is reached for BACKUP only when WithoutMyNumberDB is True.
                        ' Column 1 holds the client ID that DelMyNumKbtData uses in the zip name.
                        DelMyNumKbtData(Me.shtDataList(1, CnInt).Value.ToString())


                    End If

                End If
                '20141222 顧問先マイナンバー保有DB対応 End

                '顧問先ファイル作成処理（在宅一括の時)
                If Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION_ZAI") Then
                    ' Financial files are made only when ShoriKbnChk equals 1. MstChk produces
                    ' kind 0 and SwkChk kind 1; either one or both may run.
                    If PrvObjCmmDataComInfoRow("ShoriKbnChk") = 1 Then

                        PrvObjEsmPrgDlog.Message = "財務通信データに対する処理中"

                        If CType(PrvObjCmmDataComInfoRow("MstChk"), Boolean).Equals(True) Then
                            Call CreateZaiDataFile(CnInt, 0)
                            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                                GoTo ROWCHECK
                            End If
                        End If
                        If CType(PrvObjCmmDataComInfoRow("SwkChk"), Boolean).Equals(True) Then
                            Call CreateZaiDataFile(CnInt, 1)
                            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                                GoTo ROWCHECK
                            End If
                        End If
                    End If
                End If

                If Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION") = True OrElse _
                   Trim(UCase(ArgStrShoriKbn)).Equals("TRANSMISSION_ZAI") Then
                    ' DelTRMData runs for TRANSMISSION and TRANSMISSION_ZAI but not for
                    ' TRANSMISSION_ZEI.
                    Call DelTRMData(CnInt)
                End If

                PrvObjEsmPrgDlog.Message = "顧問先情報ファイルの作成中"


                '顧問先情報ファイル作成処理
                Call PrvFuncCreateKMNIFFile(CnInt)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    GoTo ROWCHECK
                End If

                If Trim(UCase(ArgStrShoriKbn)).Equals("BACKUP") = True Then
                    PrvObjEsmPrgDlog.Message = "履歴の更新中"


                    ' The history update takes the text of column 5 for this row, and runs only
                    ' for BACKUP.
                    Call UpdateDataHistory(CType(Me.shtDataList(5, CnInt).Text, String), CnInt)
                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        GoTo ROWCHECK
                    End If
                End If

                'マイナンバー情報
                If Me.IsMyNumberDataAri = True Then
                    ' IsMyNumberDataAri is cleared at the start of each row, so this entry
                    ' reflects only what this row's steps found. It takes the names and contents
                    ' from the processing kind, plus columns 2 and 1 of the row.
                    CmmCommon.MyNumLogRegist(UserContext, CmmCommon.GetMyNumLogShori(ArgStrShoriKbn),
                    CmmCommon.GetMyNumLogNaiyo(ArgStrShoriKbn), shtDataList(2, CnInt).Text, shtDataList(1, CnInt).Text)
                End If

                '個人情報ログのフラグ
                m_IsPersonalInfoLogRegist = True

                '排他処理のエンド
                Call HaitaEnd()
                ' By this point the row has already set m_IsPersonalInfoLogRegist, so one
                ' completed row is enough for the batch log in the Activated handler.
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    GoTo ROWCHECK
                End If

                'リストカラーの変更（終了）
                PrvSubSetListRowColor(CnInt, "END")

' The message is classified by the part before the first comma. For example, "CANCEL,PrvFuncX"
' splits to ["CANCEL","PrvFuncX"], is rebuilt as "CANCEL,PrvFuncX", and jumps to CODEEND, skipping
' the remaining rows and the common file. Any other non-SUCCESS text marks the row as failed, and
' the loop continues.
ROWCHECK:
                'エラーで抜けてきた時・キャンセルで抜けてきた時の処理
                Dim StrArySplit() As String
                StrArySplit = Split(PrvStrErrMsg, ",")
                Select Case Trim(UCase(StrArySplit(0)))
                    Case "SUCCESS"
                    Case "CANCEL"
                        Call HaitaEnd()
                        PrvStrErrMsg = "CANCEL," & StrArySplit(1)
                        GoTo CODEEND
                    Case Else

                        'エラーの時
                        '顧問先データのエラー情報に更新
                        PrvSubKmnDataErr(CnInt, PrvStrErrMsg)

                End Select

            Catch ex As Pap05InvalidOperationException
                ' A cancel raised in the middle of a row ends exclusive control and leaves a
                ' CANCEL message, which the caller turns into PrvSubCmmErr.
                Call HaitaEnd()
                PrvStrErrMsg = "CANCEL,PrvFuncDataListPressShori"
                GoTo CODEEND

            Catch ex As Exception
                ' The log context is built from columns 1, 2 and 3 of the failing row joined by
                ' colons, for example "123:Name:Text".
                Dim PrvStrSMsg(4) As String
                PrvStrSMsg(0) = shtDataList(1, CnInt).Text
                PrvStrSMsg(1) = ":"
                PrvStrSMsg(2) = shtDataList(2, CnInt).Text
                PrvStrSMsg(3) = ":"
                PrvStrSMsg(4) = shtDataList(3, CnInt).Text
                Dim StrMsg As String

                StrMsg = String.Concat(PrvStrSMsg)
                Call PrvObjCommon.PubSubWriteLog(ex, StrMsg)

                ' The inner exception's message is preferred when there is one, and
                ' ",PrvFuncDataListPressShori" is appended so the message keeps the
                ' "<message>,<source>" shape.
                If ex.InnerException Is Nothing Then
                    PrvStrErrMsg = ex.Message & ",PrvFuncDataListPressShori"
                Else
                    PrvStrErrMsg = ex.InnerException.Message & ",PrvFuncDataListPressShori"
                End If


                '現在処理中の行をエラーの行に色をチェンジ
                PrvSubKmnDataErr(CnInt, PrvStrErrMsg)

                ' Exit Try leaves the row's handler and goes on to the next row.
                Exit Try

            End Try

        Next


        Try

            ' The common backup file is written once after all rows, only for BACKUP, and only if
            ' no cancel jumped past it.
            If Trim(UCase(ArgStrShoriKbn)).Equals("BACKUP") Then
                PrvObjEsmPrgDlog.Message = "顧問先共通データに対する処理中"


                Call PrvFuncCreateBakCmmDtFL()
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    GoTo CODEEND
                End If
            End If

            ' This overwrites any error left by a single row, so the caller treats the batch as
            ' successful; failed rows keep their error marking on the list.
            PrvStrErrMsg = "SUCCESS"

        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncDataListPressShori"
        Catch ex As System.Exception
            ' Any other exception reaches the Activated handler's generic Catch, which shows the
            ' error message and sets Status to 2.
            Throw ex
        End Try



CODEEND:

        Return Nothing

    End Function

    ''' <summary>
    '''  マイナンバー保有DBを附属データベースに含まない場合、顧問先のマイナンバーZIPファイルを削除する
    ''' </summary>
    ''' <param name="ArgKmnID">顧問先ID</param>
    ''' <remarks></remarks>
    Private Sub DelMyNumKbtData(ByVal ArgKmnID As String)

        Dim TmpDtFile As String

        'ZIPファイル操作対象ディレクトリ一覧
        Dim TmpDirList As New List(Of String)

        'データ出力先のパスを設定
        'データ出力先パスは入れ替えのもの（退避→移送）
        TmpDirList.Add(Me.PrvStrShoriFolPath)

        '顧問先選択時出力されるフォルダは入れ替えのもの（移送→退避）
        TmpDirList.Add(Me.PrvStrSaveFolPath)


        'マイナンバー保有DBを附属データベースに含まない場合、
        '作成したzipファイルを削除
        If Me.MyDataHolder.WithoutMyNumberDB = True Then
            ' Nothing is deleted unless WithoutMyNumberDB is True, and a missing file is simply
            ' skipped in each folder.
            For Each dirpas As String In TmpDirList
                ' The folder path and file name are joined without a separator, so each folder
                ' must end in one. For example, "D:\Out\" with ID "123" gives
                ' "D:\Out\BAKCMMNM_123.zip".
                TmpDtFile = dirpas & "BAKCMMNM_" & ArgKmnID & ".zip"
                If IO.File.Exists(TmpDtFile) Then
                    IO.File.Delete(TmpDtFile)
                End If

            Next

        End If

    End Sub
#End Region

End Class
