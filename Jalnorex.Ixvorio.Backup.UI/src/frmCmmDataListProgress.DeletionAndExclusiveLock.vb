' Deletes backup files for rows of the data list grid, writes a row's key=value backup info file,
' builds data list query parameters, and takes and releases exclusive locks. DeleteBakComData
' walks the grid rows. For the DELETE kind it removes a row's three files, updates history, and
' then prunes shared BAKCMMDT archives through PrvFuncDelCmmData. The methods report outcomes
' through the shared PrvStrErrMsg field as "SUCCESS" or "CODE,Origin", and callers branch on its
' first comma-separated token rather than on return values. Locks registered by
' PrvFuncStartExclusionControl stay in aryEcparam until HaitaEnd releases them.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports System.Object
Imports System.Collections
Imports System.Management
Imports System.Runtime.InteropServices
Partial Public Class frmCmmDataListProgress
    Inherits FormBase

#Region "変数宣言"

#Region "Const"
#End Region

#End Region

    ''' <summary>
    ''' 通信データの削除処理
    ''' </summary>
    ''' <remarks>通信データの削除を行う</remarks>
    Private Sub DeleteBakComData()
        Dim StrArgDelMessage() As String
        Dim IntCnt3 As Integer
        Dim IntCnt1 As Integer
        Dim StrToDate As String
        Dim StrFileSetAry() As String
        Dim StrToJigyou As String
        Dim StrFileToDate() As String
        Dim LogMsg As String


        Try

            ' Rows are processed one at a time. A CANCEL status stops the whole run, while any
            ' other failure only marks that row and moves on. An exception that is not a cancel
            ' ends the loop entirely, with IntCnt1 still naming the failing row.
            For IntCnt1 = 0 To shtDataList.MaxRows - 1

                ' Pumps pending window messages so the progress dialog and grid can repaint while
                ' this loop holds the thread.
                Application.DoEvents()
                '支払機関情報一覧の行色を設定する
                Call PrvSubSetListRowColor(IntCnt1, "UNDER")

     
                ' Only the COMDELETE kinds and DELETE do work here. For any other kind,
                ' PrvStrErrMsg keeps its prior value, and that value decides the row result below.
                Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                    Case "COMDELETE", "COMDELETE_ZAI", "COMDELETE_ZEI"
                        PrvObjEsmPrgDlog.Message = "通信データの削除中"
                        Call DelComFile(IntCnt1)
                    Case "DELETE"
                        ' Column 1 supplies the code used in the file names. Column 3 holds the
                        ' period; only its start date before "～" is used, converted to the western
                        ' calendar and then to file-name form.
                        StrToJigyou = Trim(shtDataList(1, IntCnt1).Text)

                        StrFileToDate = Split(shtDataList(3, IntCnt1).Text, "～")
                        StrToDate = CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrFileToDate(0)))
                        ' The first two names carry the code and start date. The third carries
                        ' only the code, so it does not depend on the period.
                        ReDim Preserve StrFileSetAry(2)
                        StrFileSetAry(0) = "BAKKMNDT_" & Trim(StrToJigyou) & "_" & Trim(StrToDate) & ".ZIP"
                        StrFileSetAry(1) = "BAKKMNIF_" & Trim(StrToJigyou) & "_" & Trim(StrToDate)
                        StrFileSetAry(2) = "BAKCMMNM_" & Trim(StrToJigyou) & ".zip"

                        ' The five messages line up with the step indices below: 0 to 2 for the
                        ' three files, 3 for the history update, and 4 for the shared data
                        ' cleanup.
                        ReDim Preserve StrArgDelMessage(4)
                        StrArgDelMessage(0) = "顧問先データの削除中"
                        StrArgDelMessage(1) = "顧問先情報ファイルの削除中"
                        StrArgDelMessage(2) = "マイナンバーデータの削除中"
                        StrArgDelMessage(3) = "履歴の更新中"
                        StrArgDelMessage(4) = "顧問先共通データの削除中"

                        IsMyNumberDataAri = False

                        ' With three file names the loop runs from 0 to 4, and steps 3 (Length)
                        ' and 4 (Length + 1) are the history update and the shared data pruning.
                        ' Adding a file name shifts these two step numbers and needs a matching
                        ' message entry.
                        For IntCnt3 = 0 To StrFileSetAry.Length + 1
                            PrvObjEsmPrgDlog.Message = StrArgDelMessage(IntCnt3)

                            Select Case IntCnt3
                                Case StrFileSetAry.Length '履歴の更新処理
                                    '履歴の更新処理実行

                                    Call UpdateDataHistory(shtDataList(6, IntCnt1).Text, IntCnt1)
                                    'マイナンバーの操作ログ登録
                                    CmmCommon.MyNumLogRegist(Me.UserContext, "バックアップ復旧", "[削除]個別手動", shtDataList(2, IntCnt1).Text, shtDataList(1, IntCnt1).Text)
                                ' Runs last so that this row's info file is already gone when
                                ' PrvFuncDelCmmData collects the data versions still in use. Its
                                ' version then no longer protects shared archives.
                                Case StrFileSetAry.Length + 1 '顧問先共通データの削除中
                                    Call PrvFuncDelCmmData()
                                Case Else '顧問先データ、顧問先情報、マイナンバーの削除処理
                                    Call PrvFuncDeleteFile(PrvStrSaveFolPath & StrFileSetAry(IntCnt3))
                            End Select

                            ' Each step leaves its status in PrvStrErrMsg. The first non-SUCCESS
                            ' status skips the remaining steps for this row, so history is not
                            ' updated when a file could not be removed.
                            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                                Exit For
                            End If

                        Next
                End Select

                '終端
                StrFileToDate = Split(PrvStrErrMsg, ",")

                Select Case Trim(UCase(StrFileToDate(0)))
                    Case Is = "SUCCESS"
                        '支払機関情報一覧の行色を設定する
                        Call PrvSubSetListRowColor(IntCnt1, "END")
                    ' A cancel leaves every later row untouched.
                    Case Is = "CANCEL"
                        Exit Sub
                    Case Else
                        Call PrvSubKmnDataErr(IntCnt1, PrvStrErrMsg)
                End Select

                Application.DoEvents()
            Next
        Catch ex As Pap05InvalidOperationException
            ' A cancel raised anywhere in the run ends the loop and leaves this status for the
            ' caller.
            PrvStrErrMsg = "CANCEL,DeleteBakComData"
        Catch ex As Exception
            ' Held locks are released first, then the row's columns 1 to 3 are logged and the row
            ' is marked as an error. The inner exception's message is preferred when one exists.
            Call HaitaEnd()
            LogMsg = shtDataList(1, IntCnt1).Text & ":" & shtDataList(2, IntCnt1).Text & ":" & shtDataList(3, IntCnt1).Text
            PrvObjCommon.PubSubWriteLog(ex, LogMsg)
            '支払機関情報一覧のエラー行を設定する
            If ex.InnerException Is Nothing Then
                PrvStrErrMsg = ex.Message & ",DeleteBakComData"
            Else
                PrvStrErrMsg = ex.InnerException.Message & ",DeleteBakComData"
            End If
            Call PrvSubKmnDataErr(IntCnt1, PrvStrErrMsg)
            ex = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' ファイルの削除処理
    ''' </summary>
    ''' <param name="ArgStrDelFile">削除するファイル</param>
    ''' <returns>メッセージ</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncDeleteFile(ByVal ArgStrDelFile As String) As String
        Try
            ' The status starts as SUCCESS, so a file that is already absent counts as deleted.
            ' The outcome is reported only through PrvStrErrMsg, which is the value the callers
            ' shown read.
            PrvStrErrMsg = "SUCCESS"

            '存在チェック
            If System.IO.File.Exists(ArgStrDelFile) Then
                ' Attributes such as read-only are cleared first, because File.Delete refuses a
                ' read-only file. A file still present after Delete is reported as ERR_DELFILE.
                System.IO.File.SetAttributes(ArgStrDelFile, System.IO.FileAttributes.Normal)
                'ファイル削除
                System.IO.File.Delete(ArgStrDelFile)
                '存在チェック
                If System.IO.File.Exists(ArgStrDelFile) Then
                    PrvStrErrMsg = "ERR_DELFILE,PrvFuncDeleteFile"
                    Exit Function
                End If
            End If
        Catch ex As Pap05InvalidOperationException
            ' Cancels become a status, while other exceptions are rethrown to the caller's
            ' handler.
            PrvStrErrMsg = "CANCEL,PrvFuncDeleteFile"
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 共通データの削除処理
    ''' </summary>
    ''' <returns>メッセージ</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncDelCmmData() As String
        Dim IntCnt2 As Integer
        Dim IntCnt1 As Integer
        Dim StrFilter() As String
        Dim StrBakCmmFolDataVersion() As String
        Dim StrBakFile As String
        Dim StrFileData() As String
        Dim DeleteCheck As Boolean
        Dim FileName As String
        Dim szExtension As String
        Dim Reader As StreamReader = Nothing

        Try
            '変数の初期化
            IntCnt2 = 0
            StrFilter = Nothing
            StrBakCmmFolDataVersion = Nothing

            '顧問先情報ファイル存在フォルダのファイルを取得
            StrFilter = Directory.GetFiles(PrvStrSaveFolPath, "BAKKMNIF_*")

            ' No info files means no row still needs shared data, so every BAKCMMDT*.ZIP is
            ' deleted. The first failure shows a message and returns with the error status left in
            ' PrvStrErrMsg.
            If StrFilter.Length = 0 Or StrFilter Is Nothing Then
                '存在しない場合、共通データを全削除
                StrFilter = Directory.GetFiles(PrvStrSaveFolPath, "BAKCMMDT*.ZIP")

                For IntCnt1 = 0 To StrFilter.Length - 1
                    PrvFuncDeleteFile(StrFilter(IntCnt1))

                    If PrvStrErrMsg <> "SUCCESS" Then
                        UIUtil.ShowErrorMessage(StrFilter(IntCnt1) + "の削除処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        Exit Function
                    End If
                Next IntCnt1

            Else
                For IntCnt1 = 0 To StrFilter.Length - 1
                    '存在する場合、顧問先情報ファイルにあるデータバージョンを検索
                    Reader = New StreamReader(StrFilter(IntCnt1), Encoding.Default)
                    While Reader.Peek <> -1
                        StrBakFile = Reader.ReadLine()
                        StrFileData = Split(StrBakFile, "=")
                        If InStr(Trim(UCase(StrFileData(0))), "DATAVERSION") Then
                            '顧問先共通ファイル名称の更新
                            If StrBakCmmFolDataVersion Is Nothing Then
                                ' IntCnt2 counts the versions collected so far and is the next
                                ' free index.
                                ReDim Preserve StrBakCmmFolDataVersion(IntCnt2)
                                StrBakCmmFolDataVersion(IntCnt2) = Trim(StrFileData(1))
                                IntCnt2 = IntCnt2 + 1
                            Else
                                '重複してない場合
                                If PrvFuncHasDataVersion(StrBakCmmFolDataVersion, Trim(StrFileData(1))) = False Then
                                    ReDim Preserve StrBakCmmFolDataVersion(IntCnt2)
                                    StrBakCmmFolDataVersion(IntCnt2) = Trim(StrFileData(1))
                                    IntCnt2 = IntCnt2 + 1
                                End If
                            End If
                        End If
                    End While
                    ' Each reader is closed before the next one opens; Finally covers a throw in
                    ' mid-read.
                    Reader.Close()
                Next IntCnt1

                '共通データフォルダの顧問先共通ファイル全数取得
                StrFilter = Directory.GetFiles(PrvStrSaveFolPath, "BAKCMMDT*.ZIP")

                For IntCnt1 = 0 To StrFilter.Length - 1
                    DeleteCheck = False

                    '顧問先共通ファイル名取得
                    FileName = Dir(StrFilter(IntCnt1), FileAttribute.Normal)

                    '拡張子を除いた名称を取得
                    szExtension = Mid(Trim(FileName), 9, 4)

                    '拡張子を含めた名称指定の場合
                    If Trim(UCase(szExtension)) <> ".ZIP" Then
                        ' When no versions were collected, every versioned archive is unmatched
                        ' and therefore deleted.
                        If Not StrBakCmmFolDataVersion Is Nothing Then
                            For IntCnt2 = 0 To StrBakCmmFolDataVersion.Length - 1
                                'ファイルの名称とフォルダデータバージョンが一致している場合
                                If Trim(szExtension) = Trim(StrBakCmmFolDataVersion(IntCnt2)) Then
                                    DeleteCheck = True
                                    Exit For
                                End If
                            Next IntCnt2
                        End If

                        '顧問先共通を削除する顧問先共通ファイル名に一致がない場合
                        If DeleteCheck = False Then
                            '顧問先共通ファイルの削除
                            PrvFuncDeleteFile(StrFilter(IntCnt1))

                            If PrvStrErrMsg <> "SUCCESS" Then
                                UIUtil.ShowErrorMessage(StrFilter(IntCnt1) + "の削除処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                                Exit Function
                            End If
                        End If
                    End If
                Next IntCnt1

            End If

            ' Reached only when no deletion failed, because each failure returns early with its
            ' own status.
            PrvStrErrMsg = "SUCCESS"
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncDelCmmData"
        Catch ex As Exception
            Throw
        Finally
            ' Closes the reader left open if reading threw; calling Close again on an already
            ' closed reader is harmless.
            If Reader IsNot Nothing Then Reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' データ一覧のパラメータセット
    ''' </summary>
    ''' <param name="ArgStrSubSystemID">Sub System ID</param>
    ''' <param name="ArgStrTableName">テーブル名称</param>
    ''' <param name="ArgIntNendoKbn">年度区分</param>
    ''' <param name="ArgStrTableAttribute">テーブル属性</param>
    ''' <param name="ArgStrOption2">Option2</param>
    ''' <param name="ArgStrOption3">Option3</param>
    ''' <param name="ArgStrOption4">Option4</param>
    ''' <param name="ArgStrOption5">Option5</param>
    ''' <returns>業務メニュー情報パラメータ</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncSetDataListParam(ByVal ArgStrSubSystemID As String, _
                                             ByVal ArgStrTableName As String, _
                                             ByVal ArgIntNendoKbn As Integer, _
                                             ByVal ArgStrTableAttribute As String, _
                                             ByVal ArgStrOption2 As String, _
                                             ByVal ArgStrOption3 As String, _
                                             ByVal ArgStrOption4 As String, _
                                             ByVal ArgStrOption5 As String) As DataListResultData.DataListData
        ' Blank or whitespace-only strings become Nothing, and others are stored trimmed, so " X "
        ' becomes "X". Trim turns Nothing into an empty string, so Nothing also maps to Nothing.
        PrvFuncSetDataListParam = New DataListResultData.DataListData

        Try
            If Trim(ArgStrSubSystemID) = "" Then
                PrvFuncSetDataListParam.SubSystemID = Nothing
            Else
                PrvFuncSetDataListParam.SubSystemID = Trim(ArgStrSubSystemID)
            End If

            If Trim(ArgStrTableName) = "" Then
                PrvFuncSetDataListParam.TableName = Nothing
            Else
                PrvFuncSetDataListParam.TableName = Trim(ArgStrTableName)
            End If

            ' Only 0 and 1 are kept as the year kind; any other value, such as 2, is stored as -1.
            If ArgIntNendoKbn = 0 Or ArgIntNendoKbn = 1 Then
                PrvFuncSetDataListParam.NendoKbn = ArgIntNendoKbn
            Else
                PrvFuncSetDataListParam.NendoKbn = -1
            End If

            If Trim(ArgStrTableAttribute) = "" Then
                PrvFuncSetDataListParam.TableAttribute = Nothing
            Else
                PrvFuncSetDataListParam.TableAttribute = Trim(ArgStrTableAttribute)
            End If

            If Trim(ArgStrOption2) = "" Then
                PrvFuncSetDataListParam.Option2 = Nothing
            Else
                PrvFuncSetDataListParam.Option2 = Trim(ArgStrOption2)
            End If

            If Trim(ArgStrOption3) = "" Then
                PrvFuncSetDataListParam.Option3 = Nothing
            Else
                PrvFuncSetDataListParam.Option3 = Trim(ArgStrOption3)
            End If
            If Trim(ArgStrOption4) = "" Then
                PrvFuncSetDataListParam.Option4 = Nothing
            Else
                PrvFuncSetDataListParam.Option4 = Trim(ArgStrOption4)
            End If
            If Trim(ArgStrOption5) = "" Then
                PrvFuncSetDataListParam.Option5 = Nothing
            Else
                PrvFuncSetDataListParam.Option5 = Trim(ArgStrOption5)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 顧問先情報の作成
    ''' </summary>
    ''' <param name="path">パス</param>
    ''' <param name="row">行番号</param>
    ''' <returns>作成結果</returns>
    ''' <remarks>顧問先情報を作成する。</remarks>
    Private Function KomonsakiBackupInfoFile(ByVal path As String, ByVal row As Integer, ByVal kosin As DateTime) As Integer
        Dim filename As String
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim column As Integer
        Dim strKikan() As String
        Dim subsystemcnt As Integer = 1
        Dim sabu_id_start_index As Integer = 7

        Try
            ' The name is DT followed by column 5's value, appended straight to path, so path must
            ' already end with a separator.
            filename = DT
            filename &= CommonAction.NullChangestr(shtDataList(5, row).Value)
            path &= filename
            ' OpenWrite does not truncate an existing file, so SetLength(0) drops old content that
            ' would otherwise remain past the new text.
            fs = File.OpenWrite(path)
            fs.SetLength(0)
            sw = New StreamWriter(fs, Encoding.Default)

            ' 顧問先名称からグループコードを取得する
            If CommonAction.NullChangestr(shtDataList(4, row).Value) = Hojin Then
                sw.WriteLine("HojinKojinKbn=0")
            Else
                sw.WriteLine("HojinKojinKbn=1")
            End If

            sw.WriteLine(ConstNaibuID & CommonAction.NullChangestr(shtDataList(5, row).Value))
            sw.WriteLine(ConstKomonsakiID & CommonAction.NullChangestr(shtDataList(1, row).Value))
            sw.WriteLine(ConstKomonsakiName & CommonAction.NullChangestr(shtDataList(2, row).Value))
            sw.WriteLine(ConstKensakuKey & CommonAction.NullChangestr(shtDataList(6, row).Value))
            ' Column 3 must contain "～". Both halves are converted to western years, and a missing
            ' second half makes strKikan(1) throw, which surfaces as the generic write error
            ' below.
            strKikan = Split(CommonAction.NullChangestr(shtDataList(3, row).Value), "～")

            sw.WriteLine(ConstFromJigyokikan & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(strKikan(0)), 0, True, "年度"))
            sw.WriteLine(ConstToJigyokikan & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(strKikan(1)), 0, True, "年度"))
            ' The update time is written in wareki form, followed by the time of day taken from
            ' kosin.
            sw.WriteLine(ConstKosinDT & CmmCommon.ChgFormatWareki(CStr(kosin), 1, 2, True, "年度") & " " & CmmCommon.GetHorMinSec(kosin, 0, True))

            ' From column 7 the cells alternate between a subsystem ID and its period.
            ' sabu_id_start_index moves ahead by 2 at each ID column, so it marks the next ID
            ' column. Columns 7, 8, 9 and 10 therefore write SubSystemID1, period 1, SubSystemID2
            ' and period 2. The first empty cell ends the list.
            For column = sabu_id_start_index To SubSystemMaxRow
                If ((shtDataList(column, row).Value) Is Nothing) Then
                    Exit For
                End If

                If CommonAction.NullChangestr(shtDataList(column, row).Value) = "" Then
                    Exit For
                End If

                ' Only the first three characters of the ID cell are written, so a shorter value
                ' throws and is reported as a write error.
                If column = sabu_id_start_index Then
                    ' 列番号がサブシステム番号の場合
                    sw.WriteLine(ConstSubSystemID & CStr(subsystemcnt) & "=" & CommonAction.NullChangestr(shtDataList(column, row).Value).Substring(0, 3))

                    ' データ分年度
                    sabu_id_start_index += 2
                Else
                    strKikan = Split(CommonAction.NullChangestr(shtDataList(column, row).Value), "～")

                    sw.WriteLine(ConstSubSystemFromJigyokikan & CStr(subsystemcnt) & "=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(strKikan(0)), 0, True, "年度"))
                    sw.WriteLine(ConstSubSystemToJigyokikan & CStr(subsystemcnt) & "=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(strKikan(1)), 0, True, "年度"))

                    ' The counter advances only after a period is written, so an ID and the period
                    ' that follows it share one number.
                    subsystemcnt += 1


                End If
            Next

            sw.Close()
            fs.Close()
        Catch ex As System.IO.FileNotFoundException
            ' FileNotFoundException is caught before IOException because it derives from it. Each
            ' case is rethrown as Pap05Exception with a user-facing message and the original
            ' exception as the inner exception.
            Throw New Pap05Exception("バックアップ情報ファイルが見つかりませんでした。", ex)
        Catch ex As System.IO.IOException
            Throw New Pap05Exception("バックアップ情報ファイルの入出力障害が発生しました。画面表示処理からやり直してください。", ex)
        Catch ex As Exception
            Throw New Pap05Exception("ファイルの書き込み時にエラーが発生しました。", ex)
        Finally
            ' Closes the writer and stream when an exception skipped the closes above; repeated
            ' Close is harmless.
            If sw IsNot Nothing Then sw.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try

        ' Returns 0 whenever no exception escapes.
        Return 0
    End Function

    ''' <summary>
    ''' 排他制御の開始処理
    ''' </summary>
    ''' <param name="ArgIntRow">ExcelのRow番号</param>
    ''' <returns>メッセージ</returns>
    ''' <remarks>排他制御の開始</remarks>
    Private Function PrvFuncStartExclusionControl(ByVal ArgIntRow As Integer) As String
        Dim ExcCntFlag As Boolean
        Dim IntCnt2 As Integer
        Dim StrExcGuid() As String
        Dim ExcCnt As Integer

        Dim StrBuff() As String
        Dim SubSystemID As String
        Dim KikanDateChk() As String

        Dim SubSystemColStartIdx As Integer
        Dim SubSystemColPitch As Integer

        Try
            ' 排他制御対象条件を設定する
            aryEcparam = New ArrayList

            ' 制御カウントのセット
            ExcCnt = 0

            ' The column step is 2 for the backup and transmission kinds and 4 for the restore and
            ' reception kinds. These are the only kinds that set it.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                    SubSystemColPitch = 2
                Case "RESTORE", "RECEPTION", "RECEPTION_ZAI", "RECEPTION_ZEI"
                    SubSystemColPitch = 4
            End Select

            ' Walks subsystem columns starting at PrvIntSubSysStartCol. Each ID cell is followed
            ' by its period cell, and the first blank ID cell ends the scan.
            For SubSystemColStartIdx = PrvIntSubSysStartCol To PrvIntSubSysMaxCol Step SubSystemColPitch
                SubSystemID = NStr(shtDataList(SubSystemColStartIdx, ArgIntRow).Value)
                ' サブシステム名が設定されていないはループ終了
                If Trim(SubSystemID).Length = 0 Then
                    Exit For
                Else
                    ' The cell joins an internal ID and a subsystem code with "_"; for example,
                    ' "5_ABC" gives 5 and ABC. The ID part must convert with CInt and the period
                    ' cell must contain "～". UserContext is overwritten for each subsystem, so
                    ' after the loop it holds the last one's code and period.
                    StrBuff = Split(SubSystemID, "_")
                    KikanDateChk = Split(shtDataList(SubSystemColStartIdx + 1, ArgIntRow).Text, "～")

                    ' サブシステムコードを設定する
                    UserContext.SubSystemID = Trim(StrBuff(1))

                    ' 事業期間(自)を設定する
                    If KikanDateChk(0).Length > 0 Then
                        UserContext.Komonsaki.FromBasicJigyoNendo = CmmCommon.NullReplaceDate(CmmCommon.ChgSeireki(KikanDateChk(0)))
                    End If

                    ' 事業期間(至)を設定する
                    If KikanDateChk(1).Length > 0 Then
                        UserContext.Komonsaki.ToBasicJigyoNendo = CmmCommon.NullReplaceDate(CmmCommon.ChgSeireki(KikanDateChk(1)))
                    End If

                    ExcCntFlag = False

                    ' Takes one lock per distinct internal ID, since StrExcGuid records the IDs
                    ' already locked. For cells "5_A" then "5_B", only the first registers, and it
                    ' uses that first cell's period.
                    If ExcCnt <> 0 Then
                        For IntCnt2 = 0 To StrExcGuid.Length - 1
                            If Trim(StrBuff(0)).Equals(StrExcGuid(IntCnt2)) Then
                                ExcCntFlag = True
                                Exit For
                            End If
                        Next
                    End If

                    '排他制御用内部IDのチェックがない場合
                    If ExcCntFlag = False Then
                        ReDim Preserve StrExcGuid(ExcCnt)
                        StrExcGuid(ExcCnt) = Trim(StrBuff(0))
                        ExcCnt = ExcCnt + 1

                        ' 排他制御対象条件を設定する
                        ecparam.ExclusionGuid = System.Guid.NewGuid.ToString
                        ecparam.JimushoID = UserContext.JimushoID
                        ecparam.UserID = UserContext.User.UserID
                        ecparam.NaibuID = CInt(Trim(StrBuff(0)))
                        ecparam.FromNendo = CmmCommon.NullReplaceDate(CmmCommon.ChgSeireki(KikanDateChk(0)))
                        ecparam.ToNendo = CmmCommon.NullReplaceDate(CmmCommon.ChgSeireki(KikanDateChk(1)))
                        ecparam.SubSystemID = "Cmm"
                        ecparam.DetailesFuncID = "BakF"

                        ' Registers a lock on the internal ID under subsystem Cmm. On refusal the
                        ' function stops with ERR_EC, and locks taken earlier stay in aryEcparam
                        ' so that HaitaEnd can still release them.
                        ExclusionResult = ExclusionController.ExclusionRegister(UserContext, ecparam, ExclusionResultData.ExclusionLevel.帳票出力中, False)

                        ' 排他制御管理テーブルからのデータ取得に失敗した場合
                        If ExclusionResult.CheckResult = False Then
                            PrvStrErrMsg = "ERR_EC,PrvFuncExclusionControl"
                            Exit Function
                        Else
                            '排他制御に成功した場合、排他制御クラスの引数を変数に格納
                            aryEcparam.Add(ecparam)
                        End If
                    End If
                End If
            Next

            ' Set only after the scan reached a blank ID cell or the last column without a
            ' refusal.
            PrvStrErrMsg = "SUCCESS"
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncStartExclusionControl"
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 排他解除処理
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks>排他解除を行う</remarks>
    Private Function HaitaEnd() As String
        Dim IntCnt1 As Integer
        Dim ExclusionHaitaResult As Boolean

        Try
            ' 排他制御テーブルに登録されていない場合、処理抜け
            If aryEcparam Is Nothing Then
                PrvStrErrMsg = "SUCCESS"
                Exit Function
            End If

            If aryEcparam.Count = 0 Then
                PrvStrErrMsg = "SUCCESS"
                Exit Function
            End If


            ' 排他制御テーブルから排他制御内部IDを削除する
            For IntCnt1 = 0 To aryEcparam.Count - 1
                ' Locks are released in registration order. On the first failure the function
                ' stops with ERR_ER and keeps the list, so a later call starts again from the
                ' first entry, including ones already released.
                ExclusionHaitaResult = ExclusionController.ExclusionRelease(UserContext, CType(aryEcparam(IntCnt1), ExclusionResultData.ExclusionParameters), True)

                ' 排他制御テーブルから排他制御内部IDの削除に失敗した場合（処理連続警告対応）
                If ExclusionHaitaResult = False Then
                    PrvStrErrMsg = "ERR_ER,HaitaEnd"
                    Exit Function
                End If
            Next

            ' Clearing and dropping the list makes the next call see that no lock is held.
            aryEcparam.Clear()
            aryEcparam = Nothing
            PrvStrErrMsg = "SUCCESS"


        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,HaitaEnd"
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
