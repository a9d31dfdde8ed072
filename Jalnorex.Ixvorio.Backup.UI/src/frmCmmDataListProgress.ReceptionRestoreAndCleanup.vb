' Restores one grid row's backup or received archives into the database and removes archive files
' that are no longer needed. Each routine reads the row's name from column 1 and, where needed,
' its period from column 3. It builds archive names from these, extracts them into the processing
' folder with PrvFuncMeltZip, and passes the extracted data to CmmImportExportLogicGW. Status
' passes between the routines and their caller through the shared PrvStrErrMsg string, which must
' read "SUCCESS" before the next step runs. PrvStrReceptionChk carries the missing-client-archive
' result from the client-data restore to the common-data restore.
Imports System.IO

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway


Partial Public Class frmCmmDataListProgress
    Inherits FormBase

#Region " 変数 "

#End Region

#Region " メソッド "
    ''' <summary>
    ''' 受領消去データを復旧（存在チェック）
    ''' </summary>
    ''' <param name="ArgIntRowCnt">行カウント</param>
    ''' <remarks>
    ''' </remarks>
    Private Function PrvFuncRestoreReceptionKmnData(ByVal ArgIntRowCnt As Integer) As RRKDataStructure

        ' When the method leaves through Exit Try or the cancel catch, this structure is never
        ' returned and the caller gets the type's default, so callers must check PrvStrErrMsg and
        ' PrvStrReceptionChk first.
        Dim RetData As New RRKDataStructure
        ' Collects each distinct update-side internal ID (field 0 of every pair) and is returned
        ' as UpdNaibuIDList.
        Dim UpdSubSystemIDList As New ArrayList
        ' 受領サブシステムリスト
        Dim RcpSubSystemIDList As New ArrayList
        Dim CmmImportExportLogicGW As New CmmImportExportLogicGW
        Dim CmmImportInfoCollection As New CmmImportInfoCollection

        ' Integer internal IDs from the Nen and Nky subsystems only, passed to
        ' CallUpdateNenchoRendoTaishoKbn after the import.
        Dim UpdateNaibuIDList As New System.Collections.Generic.List(Of Integer)

        Dim i As Integer
        Dim k As Integer

        Dim SubSysInfo() As String = Nothing               ' 内部IDの一時格納場所
        Dim JigyoNendo() As String                         ' 区切った時の一時格納場所
        Dim FileName As String                             ' ZIPファイル名
        Dim DateStrForFileName As Integer                  ' 日付文字列（数字で切り出されたもの）

        Dim ICmn2SubSys As String
        Dim SubSysID As String                             ' サブシステムID

        Dim colNen As Integer
        Try
            ICmn2SubSys = shtDataList(1, ArgIntRowCnt).Text
            '  対象期間（年度）(1900年表示にする)
            JigyoNendo = Split(shtDataList(3, ArgIntRowCnt).Text, "～", -1)

            ' Only the text before "～" (the period start) is used; it is converted to a
            ' western-calendar date, then to a file-name date string, then to an integer that
            ' becomes the archive-name suffix.
            DateStrForFileName = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(JigyoNendo(0))))
            ' The prefix encodes the mode: BAKKMNDT for restore, COMKMNDT for reception, COMZEIDT
            ' for tax reception. For example, reception of row "123" gives
            ' COMKMNDT_123_<date>.ZIP.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "RESTORE"
                    FileName = "BAKKMNDT_" & ICmn2SubSys & "_" & DateStrForFileName & ".ZIP"
                Case "RECEPTION"
                    FileName = "COMKMNDT_" & ICmn2SubSys & "_" & DateStrForFileName & ".ZIP"
                Case "RECEPTION_ZEI"
                    FileName = "COMZEIDT_" & ICmn2SubSys & "_" & DateStrForFileName & ".ZIP"
                Case Else
                    'なにもしない
            End Select

            ' Only the reception modes tolerate a missing archive; they record NOKMNDT and report
            ' success so the common-data step can decide whether to raise an error.
            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION") OrElse Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                ' 消去年度
                If Not System.IO.File.Exists(PrvStrSaveFolPath + FileName) Then
                    PrvStrReceptionChk = "NOKMNDT"
                    PrvStrErrMsg = "SUCCESS"
                    Exit Try
                End If
            End If

            ' Removes leftover .TXT files so the processing folder holds only what this row's
            ' archive extracts.
            Dim fls() As String = IO.Directory.GetFiles(PrvStrShoriFolPath, "*.TXT")
            For i = 0 To fls.Length - 1
                System.IO.File.Delete(fls(i))
            Next
            ' 【メイン】共通データを現在のバックアップデータフォルダから現在のインポート作成フォルダへ解凍する。

            PrvFuncMeltZip(PrvStrShoriFolPath, PrvStrSaveFolPath, FileName, "", False)

            ' PrvFuncMeltZip reports failure through PrvStrErrMsg rather than a return value.
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try
            ' Runs one pass more than there are saved subsystem entries; the extra final pass (k =
            ' Length) handles the common CMM data after every subsystem.
            For k = 0 To PrvStrSaveSubSysInf.Length
                If k = PrvStrSaveSubSysInf.Length Then
                    ' Tax reception with ExecKbn 1 skips the common-data pass entirely.
                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") AndAlso MyDataHolder.ExecKbn = 1 Then
                        Exit For
                    End If
                    FileName = "Cmm.ZIP" ' the name the backup gives it (file names are case-sensitive under Mono)
                    ' The common pass uses every saved internal ID pair, in "update_backup" form,
                    ' rather than a single one.
                    SubSysInfo = PrvStrSaveNaibuID
                    ' ''大分類名を入れる
                    SubSysID = "CMM"

                Else
                    ' Each entry has at least four "_" fields: field 0 is the update internal ID,
                    ' field 1 the subsystem ID and inner archive name, and field 3 the backup
                    ' internal ID. For example, "12_Nen_x_34" gives Nen.ZIP, SubSysID Nen and the
                    ' pair "12_34".
                    JigyoNendo = Split(PrvStrSaveSubSysInf(k), "_")
                    FileName = JigyoNendo(1) & ".ZIP"
                    ' Shrinks the work array to a single slot, because a subsystem entry carries
                    ' exactly one ID pair.
                    ReDim Preserve SubSysInfo(0)
                    SubSysInfo(0) = JigyoNendo(0) & "_" & JigyoNendo(3)
                    SubSysID = JigyoNendo(1)
                    '受領サブシステムリスト
                    RcpSubSystemIDList.Add(SubSysID)
                End If

                CmmImportInfoCollection.Add(SubSysID)
                '2014/5/23 内部ID郡が旧新で逆だった為修正
                With CmmImportInfoCollection(SubSysID)
                    ' All three arrays are sized to the number of ID pairs; NowNaibuID is
                    ' allocated but not filled here.
                    .BackupNaibuID = New String(SubSysInfo.Length - 1) {}
                    .NowNaibuID = New String(SubSysInfo.Length - 1) {}
                    .UpdateNaibuID = New String(SubSysInfo.Length - 1) {}
                End With
                For colNen = 0 To SubSysInfo.Length - 1
                    ' Continuing the example, "12_34" gives BackupNaibuID "34" and UpdateNaibuID
                    ' "12".
                    JigyoNendo = Split(SubSysInfo(colNen), "_")
                    With CmmImportInfoCollection(SubSysID)
                        .BackupNaibuID(colNen) = JigyoNendo(1)
                        .UpdateNaibuID(colNen) = JigyoNendo(0)
                    End With
                    ' Both branches add field 0 only when it is absent, so the list stays free of
                    ' duplicates.
                    If UpdSubSystemIDList.Count > 0 Then
                        If Not UpdSubSystemIDList.Contains(JigyoNendo(0)) Then
                            UpdSubSystemIDList.Add(JigyoNendo(0))
                        End If
                    Else
                        UpdSubSystemIDList.Add(JigyoNendo(0))
                    End If

                    ' UpdateNaibuIDListに内部IDを加えて行く。
                    If SubSysID.Equals("Nen") OrElse SubSysID.Equals("Nky") Then
                        ' NullReplace.NInt converts the update ID text to an integer for the
                        ' year-end linkage update.
                        UpdateNaibuIDList.Add(NullReplace.NInt(JigyoNendo(0)))
                    End If
                Next

                ' An inner archive exists only if the outer archive contained it. Subsystems
                ' without one keep no MeltFolPath and are skipped by the cleanup loop.
                If System.IO.File.Exists(PrvStrShoriFolPath + FileName) Then
                    Dim FolPath As String
                    FolPath = PrvStrShoriFolPath + SubSysID
                    If System.IO.Directory.Exists(FolPath) Then
                        ' A folder left from an earlier run is removed so its files cannot mix
                        ' with this extraction.
                        System.IO.Directory.Delete(FolPath, True)
                    End If
                    PrvFuncMeltZip(FolPath, PrvStrShoriFolPath, FileName, "", False)

                    If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                        Exit Try
                    End If

                    ' Records where this subsystem's data now sits so CsvImport can read it and
                    ' the cleanup loop can delete it.
                    CmmImportInfoCollection(SubSysID).MeltFolPath = FolPath

                    ' The inner archive is removed once extracted; the outer extraction's files
                    ' remain until later passes.
                    System.IO.File.Delete(PrvStrShoriFolPath + FileName)
                End If
            Next

            '実行区分が2の場合は対象顧問先を削除対象に設定する
            If MyDataHolder.ExecKbn = 2 Then
                ' With ExecKbn 2, the row's name is handed to the import as the client to delete;
                ' any other value clears it.
                CmmImportInfoCollection.DelKomonsakiID = ICmn2SubSys
            Else
                CmmImportInfoCollection.DelKomonsakiID = Nothing
            End If

            '強制的にイベントを完了する
            Application.DoEvents()

            ' Imports every subsystem collected above in a single call; the mode string is passed
            ' through unchanged.
            CmmImportExportLogicGW.CsvImport(UserContext, MyDataHolder.ShoriKbn, CmmImportInfoCollection, Nothing)

            'CSVのインポート完了
            '強制的にイベントを完了する
            Application.DoEvents()

            ' 解凍したフォルダとファイルを削除
            'インポートの取り込みサブシステムの数だけ繰り返す。
            Dim endIndex As Integer
            For endIndex = 0 To CmmImportInfoCollection.Count - 1
                ' Directory.Exists returns False for entries whose MeltFolPath was never set, so
                ' those entries are skipped.
                If System.IO.Directory.Exists(CmmImportInfoCollection(endIndex).MeltFolPath) Then
                    System.IO.Directory.Delete(CmmImportInfoCollection(endIndex).MeltFolPath, True)
                End If
            Next

            'Logic終了後に年調連動対象区分を更新する
            If RcpSubSystemIDList.Contains("Nen") OrElse RcpSubSystemIDList.Contains("Nky") Then
                ' Runs only after the import, and only when Nen or Nky data was actually received.
                CallUpdateNenchoRendoTaishoKbn(UpdateNaibuIDList)
            End If

            With RetData
                .UpdNaibuIDList = UpdSubSystemIDList
            End With

            'UPDSUBSYSTEMIDLIST作成
            Dim cSssEnv As New ArrayList : cSssEnv.Add("Cmm")
            cSssEnv.Add("Hcs")
            cSssEnv.Add("Htt")
            cSssEnv.Add("Nen")
            cSssEnv.Add("Nky")
            cSssEnv.Add("Kkt")
            cSssEnv.Add("Szk")

            ' Refers to the same ArrayList as cSssEnv, not a copy.
            Dim cSssEnvOne As ArrayList = cSssEnv
            Dim cSssId As String
            Dim i2 As Integer
            ' Copies each received subsystem ID that is in the fixed set, without duplicates and
            ' in arrival order, creating the list on first use.
            For i2 = 0 To RcpSubSystemIDList.Count - 1
                If cSssEnvOne.Contains(RcpSubSystemIDList(i2)) = True Then
                    If RetData.UpdSubSystemIDList Is Nothing Then
                        RetData.UpdSubSystemIDList = New ArrayList
                    End If

                    cSssId = NullReplace.NStr(RcpSubSystemIDList(i2))
                    If RetData.UpdSubSystemIDList.Contains(cSssId) = False Then
                        RetData.UpdSubSystemIDList.Add(cSssId)
                    End If
                End If
            Next

            PrvStrErrMsg = "SUCCESS"

            Return RetData

        Catch Pap05operationEx As Pap05InvalidOperationException  '' その他の場合
            ' A cancel is turned into a status string instead of an exception; the function then
            ' returns without a result.
            PrvStrErrMsg = "CANCEL,PrvFuncRestoreReceptionKmnData"
        Catch ex As Exception
            ' Records which subsystem failed, as reported by the import collection, before the
            ' exception is logged and rethrown.
            ErrSubSysID = CmmImportInfoCollection.ErrSubSystemID
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 個別手動復旧のマイナンバーデータの取得
    ''' </summary>
    ''' <param name="ArgRowCnt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ImpMyNumRcpData(ByVal ArgRowCnt As Integer) As String

        ' Returns the string produced by CsvImportMyNumber, or an empty string whenever the import
        ' is skipped or extraction fails.
        Dim CmmImportExportLogicGW As New CmmImportExportLogicGW
        Dim CmmImportInfoCollection As New CmmImportInfoCollection


        Dim SubSysId As String
        Dim strZipFilePath As String
        Dim strDataKmnNam As String
        Dim SubSysInfo() As String                         ' _で区切った時の一時格納場所
        Dim gstrShokaiNaibuIDs1 As String = ""             ' 内部ID
        Dim KmnIDArrayList As New List(Of String)

        SubSysId = "BAK"

        Try
            ' Set first so every early return below counts as success.
            PrvStrErrMsg = "SUCCESS"
            ' Reception without the import check, or restore when the database is excluded, skips
            ' the personal-number import.
            If MyDataHolder.ShoriKbn.ToUpper.Trim.StartsWith("RECEPTION") AndAlso Not MyDataHolder.ImportMyNumberChk Then
                Return gstrShokaiNaibuIDs1
            End If

            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RESTORE") AndAlso MyDataHolder.WithoutMyNumberDB Then
                Return gstrShokaiNaibuIDs1
            End If

            strDataKmnNam = shtDataList(1, ArgRowCnt).Text

            ' 消去年度
            For Each itm As String In PrvStrSaveSubSysInf
                ' Collects the distinct field-0 internal IDs of all saved subsystem entries; they
                ' are passed to the import as the target IDs.
                SubSysInfo = Split(itm, "_")
                If Not KmnIDArrayList Is Nothing AndAlso Not KmnIDArrayList.Contains(SubSysInfo(0)) Then
                    KmnIDArrayList.Add(SubSysInfo(0))
                End If
            Next

            If Trim(UCase(MyDataHolder.ShoriKbn)).StartsWith("RECEPTION") Then
                SubSysId = "COM"
            End If

            ' Restore reads BAKCMMNM_<name>.zip and reception reads COMCMMNM_<name>.zip; for
            ' example, reception of row "123" uses COMCMMNM_123.zip. If the file is absent, the
            ' method returns the empty string.
            strZipFilePath = SubSysId & "CMMNM_" & strDataKmnNam & ".zip"

            ' インポート元ファイルパス
            If System.IO.File.Exists(PrvStrSaveFolPath + strZipFilePath) Then

                ' 圧縮ファイルを作成フォルダに解凍
                PrvFuncMeltZip(PrvStrShoriFolPath, PrvStrSaveFolPath, strZipFilePath, "", True)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Return gstrShokaiNaibuIDs1
                End If

                ' The last argument gives the folder the archive was just extracted into, and the
                ' boolean tells the import whether this is a reception.
                gstrShokaiNaibuIDs1 = CmmImportExportLogicGW.CsvImportMyNumber(UserContext, strDataKmnNam, KmnIDArrayList, Trim(UCase(MyDataHolder.ShoriKbn)).StartsWith("RECEPTION"), PrvStrShoriFolPath)

                'Number.iniの読み込み
                If IniFileUtil.GetIni("NumberBasicInfo", "NumberUmu", "False", PrvStrShoriFolPath & "Number.ini") = "True" Then
                    '対象顧問先のマイナンバーがあるかを保持
                    IsMyNumberDataAri = True
                Else
                    ' Any value other than "True", including a missing Number.ini (which yields
                    ' the default "False"), marks the client as having no personal-number data.
                    IsMyNumberDataAri = False
                End If


                ' Logic終了後にNumber.iniを含む全ファイル削除

                'フォルダ内のテキストデータを削除
                Dim fls() As String = IO.Directory.GetFiles(PrvStrShoriFolPath, "*.txt")
                If fls IsNot Nothing AndAlso fls.Length > 0 Then
                    Dim LoopEnd As Integer
                    For LoopEnd = 0 To fls.Length - 1
                        ' Extracted text files are removed so the next row starts with an empty
                        ' folder.
                        System.IO.File.Delete(fls(LoopEnd))
                    Next
                End If

                'Number.iniの削除
                System.IO.File.Delete(PrvStrShoriFolPath + "Number.ini")


            End If


            Return gstrShokaiNaibuIDs1

        Catch ex As Exception
            ' Logs through the shared common object, then rethrows so the caller still sees the
            ' failure.
            PrvObjCommon.PubSubWriteLog(ex, "")         ' ログ出力
            Throw ex
        Finally
            ' Runs on every exit path, including the early returns.
            CmmImportExportLogicGW = Nothing
            CmmImportInfoCollection = Nothing
            KmnIDArrayList = Nothing
        End Try


    End Function

    ''' <summary>
    ''' 個別手動復旧の共通データの取得
    ''' </summary>
    ''' <param name="ArgIntRowCnt">対象行インデックス</param>
    ''' <remarks></remarks>
    Private Function PrvFuncReceptionCmmData(ByVal ArgIntRowCnt As Integer) As String
        Dim FileName As String
        Dim JigyoNendo() As String         ' ～で区切った時の一時格納場所
        Dim ICmn2SubSys As String          ' 小分類

        Dim i As Integer

        Dim CmmImportExportLogicGW As New CmmImportExportLogicGW
        Dim CmmImportInfoCollection As New CmmImportInfoCollection

        Dim DateStrForFileName As Integer  ' 日付文字列

        Dim fls() As String

        Try
            ICmn2SubSys = shtDataList(1, ArgIntRowCnt).Text
            '  対象期間（年度）(1900年表示にする)
            JigyoNendo = Split(shtDataList(3, ArgIntRowCnt).Text, "～", -1)
            DateStrForFileName = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(JigyoNendo(0))))
            ' For example, row "123" gives COMCMMDT_123_<date>.ZIP, with the same date suffix as
            ' the client-data archive.
            FileName = "COMCMMDT_" & ICmn2SubSys & "_" & DateStrForFileName & ".ZIP"

            ' ファイル存在チェック
            If Not System.IO.File.Exists(PrvStrSaveFolPath + FileName) Then
                ' 共通不足メッセージで終了
                If Trim(UCase(PrvStrReceptionChk)) = "NOKMNDT" Then
                    PrvStrErrMsg = "ERR_EXISTCOMDT,PrvFuncReceptionCmmData"
                    Exit Try
                End If
                PrvStrErrMsg = "SUCCESS"
                Exit Try
            End If

            'フォルダ内のテキストデータを削除
            fls = IO.Directory.GetFiles(PrvStrShoriFolPath, "*.TXT")
            ' Clears text files left from the client-data import so only common data is imported.
            For i = 0 To fls.Length - 1
                System.IO.File.Delete(fls(i))
            Next

            ' -- 復旧データフォルダの圧縮ファイルを一時保存先フォルダに解凍
            PrvFuncMeltZip(PrvStrShoriFolPath, PrvStrSaveFolPath, FileName, "", False)
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try

            ' 共通データのインポート
            CmmImportInfoCollection.Add("", PrvStrShoriFolPath, Nothing, Nothing, Nothing)
            CmmImportInfoCollection.DelKomonsakiID = Nothing

            '強制的にイベントを完了する
            Application.DoEvents()

            ' A zero result from the import is treated as missing common data and reported with
            ' the same error as a missing archive.
            If CmmImportExportLogicGW.CsvImport(UserContext, _
                    MyDataHolder.ShoriKbn, CmmImportInfoCollection, Nothing) = 0 Then
                ' 共通不足メッセージで終了
                PrvStrErrMsg = "ERR_EXISTCOMDT,PrvFuncReceptionCmmData"
                Exit Try
            End If

            '強制的にイベントを完了する
            Application.DoEvents()
            'フォルダ内のテキストデータを削除
            fls = IO.Directory.GetFiles(PrvStrShoriFolPath, "*.TXT")
            ' Cleans up after the import so the folder is empty for the next row.
            For i = 0 To fls.Length - 1
                System.IO.File.Delete(fls(i))
            Next
            PrvStrErrMsg = "SUCCESS"
            ' ---------------------------------------
        Catch Pap05operationEx As Pap05InvalidOperationException '
            PrvStrErrMsg = "CANCEL,PrvFuncReceptionCmmData"
        Catch ex As Exception
            ' Records the failing subsystem before rethrowing.
            ErrSubSysID = CmmImportInfoCollection.ErrSubSystemID
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 印刷物の削除
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DelComFile(ByVal ArgRowCnt As Integer)
        Dim strDataKmnNam As String               ' 書類名
        Dim JigyoNendo() As String                         ' ～で区切った時の一時格納場所
        Dim i As Integer
        Dim DateStrForFileName As Integer                  ' 日付文字列
        Dim strFileNameList() As String
        Dim strChkColName() As String                      ' チェックboxいずれかのチェックを確認するため
        Dim strProgramIDList() As String
        Dim IsExecute As Boolean
        Dim FilePostFix As String
        Dim strZipFile As String

        Try


            strDataKmnNam = shtDataList(1, ArgRowCnt).Text
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                ' Each mode pairs archive prefixes with the check-box columns that select them,
                ' plus program-ID file prefixes. The tax modes have one archive but two program
                ' IDs.
                Case "TRANSMISSION_ZAI", "RECEPTION_ZAI", "COMDELETE_ZAI"
                    ' 対象期間（年度）(1900年表示にする)
                    JigyoNendo = Split(GetSubSysJigyoNendo(ArgRowCnt, "ZAI"), "～")

                    ReDim Preserve strFileNameList(1), strChkColName(1), strProgramIDList(1)
                    strFileNameList(0) = "COMZAIMT" : strFileNameList(1) = "COMZAISW"
                    strChkColName(0) = "MstChk" : strChkColName(1) = "SwkChk"
                    strProgramIDList(0) = "COMZAIIF" : strProgramIDList(1) = "COMZAISP"
                Case "RECEPTION", "COMDELETE"
                    ' 対象期間（年度）(1900年表示にする)
                    JigyoNendo = Split(shtDataList(3, ArgRowCnt).Text, "～", -1)

                    ReDim Preserve strFileNameList(1), strChkColName(1), strProgramIDList(1)
                    strFileNameList(0) = "COMCMMDT" : strFileNameList(1) = "COMKMNDT"
                    strChkColName(0) = "CommonDataChk" : strChkColName(1) = "KomonsakiDataChk"
                    strProgramIDList(0) = "COMKMNIF" : strProgramIDList(1) = "COMKMNSP"
                Case "RECEPTION_ZEI", "COMDELETE_ZEI"
                    ' 対象期間（年度）(1900年表示にする)
                    JigyoNendo = Split(shtDataList(3, ArgRowCnt).Text, "～", -1)

                    ReDim Preserve strFileNameList(0), strChkColName(0), strProgramIDList(1)
                    strFileNameList(0) = "COMZEIDT"
                    strChkColName(0) = "KomonsakiDataChk"
                    strProgramIDList(0) = "COMZEIIF" : strProgramIDList(1) = "COMZEISP"
            End Select

            ' The date suffix is built from the period start, as in the restore routines, so the
            ' names match the archives they created.
            DateStrForFileName = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(JigyoNendo(0))))
            FilePostFix = "_" & strDataKmnNam & "_" & DateStrForFileName.ToString
            IsExecute = True

            'チェックボックスの確認
            For i = 0 To strFileNameList.Length - 1
                ' Only checked archives are deleted, for example COMCMMDT_123_<date>.ZIP when
                ' CommonDataChk is set.
                If PrvObjCmmDataComInfoRow.Item(strChkColName(i)) = True Then
                    PrvFuncDeleteFile(PrvStrSaveFolPath & strFileNameList(i) & FilePostFix & ".ZIP")
                    If PrvStrErrMsg <> "SUCCESS" Then Exit Try
                End If

                ' Any archive still present, whether unchecked or not deleted, blocks removal of
                ' the program-ID files below.
                If System.IO.File.Exists(PrvStrSaveFolPath & strFileNameList(i) & FilePostFix & ".ZIP") Then
                    IsExecute = False
                End If

            Next

            'すべてのファイルが削除済みの状態
            If IsExecute = True Then
                For i = 0 To strProgramIDList.Length - 1
                    ' Program-ID files are named by prefix and suffix only, with no .ZIP extension
                    ' appended.
                    PrvFuncDeleteFile(PrvStrSaveFolPath & strProgramIDList(i) & FilePostFix)
                Next
                If PrvStrErrMsg <> "SUCCESS" Then Exit Try
            End If

            '// 既存ファイル削除: COMCMMNM
            If IO.Directory.GetFiles(PrvStrSaveFolPath, "*" & "_" & strDataKmnNam & "_" & "*").Length <= 0 Then
                strZipFile = "COMCMMNM_" & strDataKmnNam & ".ZIP"

                PrvFuncDeleteFile(PrvStrSaveFolPath & strZipFile)
                If PrvStrErrMsg <> "SUCCESS" Then Exit Try
            End If

        Catch Pap05operationEx As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,DelComFile"
        Catch ex As Exception

            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 財務導入用デリートデータの削除
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DelTRMData(ByVal ArgRowCnt As Integer)
        Dim strZipFilePath As String
        Dim fileNameList As New List(Of String)
        Dim JigyoNendo() As String                         ' ～で区切った時の一時格納場所
        Dim DateStrForFileName As Integer  '日付の数字

        Try
            Dim strDataKmnNam As String                             ' 書類名
            strDataKmnNam = shtDataList(1, ArgRowCnt).Text
            ' Unlike DelComFile, the archives whose boxes are NOT checked are queued here, so only
            ' the selected data remains after transmission. Other modes queue no dated archives.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "TRANSMISSION"
                    ' 対象期間（年度）(1900年表示にする)
                    JigyoNendo = Split(shtDataList(3, ArgRowCnt).Text, "～", -1)

                    DateStrForFileName = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(JigyoNendo(0))))

                    If Not NullReplace.NBool(PrvObjCmmDataComInfoRow.Item("CommonDataChk")) Then
                        fileNameList.Add("COMCMMDT" & "_" & strDataKmnNam & "_" & DateStrForFileName.ToString)
                    End If


                    If Not NullReplace.NBool(PrvObjCmmDataComInfoRow.Item("KomonsakiDataChk")) Then
                        fileNameList.Add("COMKMNDT" & "_" & strDataKmnNam & "_" & DateStrForFileName.ToString)
                    End If

                Case "TRANSMISSION_ZAI"
                    ' 対象期間（年度）(1900年表示にする)
                    JigyoNendo = Split(GetSubSysJigyoNendo(ArgRowCnt, "ZAI"), "～")
                    DateStrForFileName = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(JigyoNendo(0))))

                    If Not NullReplace.NBool(PrvObjCmmDataComInfoRow.Item("MstChk")) Then
                        fileNameList.Add("COMZAIMT" & "_" & strDataKmnNam & "_" & DateStrForFileName.ToString)
                    End If

                    If Not NullReplace.NBool(PrvObjCmmDataComInfoRow.Item("SwkChk")) Then
                        fileNameList.Add("COMZAISW" & "_" & strDataKmnNam & "_" & DateStrForFileName.ToString)
                    End If

            End Select

            'マイナンバーの出力がいずれも指定されていない場合のみ
            If Not MyDataHolder.ExportKomonsakiMNChk AndAlso _
                Not MyDataHolder.ExportJyugyoinMNChk AndAlso _
                Not MyDataHolder.ExportTorihikisakiMNChk Then
                ' The personal-number archive is dropped only when none of the three
                ' personal-number exports is selected.
                fileNameList.Add("COMCMMNM" & "_" & strDataKmnNam)
            End If

            If Not fileNameList Is Nothing AndAlso fileNameList.Count > 0 Then

                For Each ele As String In fileNameList
                    strZipFilePath = ele
                    ' Each name gets ".ZIP" here, and deletion stops at the first failure reported
                    ' through PrvStrErrMsg.
                    PrvFuncDeleteFile(PrvStrSaveFolPath & strZipFilePath & ".ZIP")
                    If PrvStrErrMsg <> "SUCCESS" Then Exit Try
                Next
            End If

        Catch Pap05operationEx As Pap05InvalidOperationException '
            ' Reports a cancel through the shared status string rather than an exception.
            PrvStrErrMsg = "CANCEL,DelComFile"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' マイナンバーのログ出力
    ''' </summary>
    ''' <param name="RowCnt"></param>
    ''' <remarks></remarks>
    Private Sub MyNumRestoreLogRegist(ByVal RowCnt As Integer)

        Dim strDataKmnNam As String
        Dim strUserMsg1 As String
        Dim strUserMsg2 As String

        Dim PrvStrBKSakiDrvFilePath As String         ' バックアップデータ保存先フォルダパス

        ' For this destination kind, the path is built from the application's drive (the first two
        ' characters of StartupPath, such as "C:"). Otherwise it depends on MethodKbn: a database
        ' archive for "DB" or the row's BAKCMMNM archive for "KH".
        If PrvStrBKSakiDrvKbnNM = "会計事務所の広場データお預り所" Then
            PrvStrBKSakiDrvFilePath = (Mid(Application.StartupPath.Trim, 1, 2)) & "\PAPBACK\YURIDATA\z999\ePAPNMDatabase.bak"
        Else
            Select Case MyDataHolder.MethodKbn

                Case "DB"
                    PrvStrBKSakiDrvFilePath = BackupDrive & "\ePAPNMDatabase.zip"
                Case "KH"
                    PrvStrBKSakiDrvFilePath = BackupDrive & "\PAPBACK\DATA\" & "BAKCMMNM_" & shtDataList(1, RowCnt).Text & ".zip"
            End Select
        End If

        'バックアップデータの最終更新日をとる
        Dim NowBkup As DateTime = File.GetLastWriteTime(PrvStrBKSakiDrvFilePath)
        ' File.GetLastWriteTime does not throw for a missing file but returns a fixed early
        ' default date, which then appears in the message.
        Dim strTmpDate As String = NowBkup.ToString("yyyy/MM/dd")

        ' The log message names the backup's last-write date, for example "…2020/04/01分…".
        strUserMsg1 = "[復旧]個別手動（バックアップデータ:" + strTmpDate + "分）"

        strDataKmnNam = shtDataList(1, RowCnt).Text
        ' Column 2 of the row is logged as the second message, alongside the row's name from
        ' column 1.
        strUserMsg2 = shtDataList(2, RowCnt).Text

        'ログの出力
        CmmCommon.MyNumLogRegist(UserContext, "バックアップ復旧", strUserMsg1, strUserMsg2, strDataKmnNam)
    End Sub
#End Region

End Class
