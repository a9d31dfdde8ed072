' Checks Komonsaki rows for duplicates and version mismatches before a restore, shows a progress
' dialog on a worker thread, and restores saved table data from the temporary DB.
' CheckDuplicateKomonsakiInfo and CheckDuplicationRestoreData both query
' CmmDataListProgressLogicGW.GetKomonsakiCount. Each row that fails is reported through
' CreateDataListSituation and left out of the returned table. ChkMatchSubSysDV compares a file
' data version with the DB one and also fills the form fields subSystemName, fileDataVersion and
' dbDataVersion. RestoreDBKmnData reads the saved selections in PrvStrSaveSubSysInf and
' PrvStrSaveNaibuID and reports its outcome through PrvStrErrMsg. The progress dialog is started
' and stopped with PrvSubStartProgressThread and PrvSubClsoeProgressThread.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class frmCmmDataListProgress
    Inherits Framework.UI.FormBase

    '業務データ引継ぎで使うローカル変数クラス

#Region "子供業務名"
#End Region

#Region "ファイルとDBのデータバージョン"
#End Region

#Region "共通部品定数"
    '共通部品 : 副システムID格納プロパティ
#End Region

    '子供プロジェクト情報
    '内部ID情報

    '進捗を表示するスレッドのインスタンス
    '進捗状況を表示するフォームのインスタンス

#Region "重複期間チェック処理"
    ''' <summary>
    ''' 重複期間チェック処理
    ''' </summary>
    ''' <param name="KomonsakiTable">項目データテーブル</param>
    ''' <returns>項目データテーブル</returns>
    ''' <remarks></remarks>
    Private Function CheckDuplicateKomonsakiInfo(ByVal KomonsakiTable As DataTable) As DataTable
        ' Each row goes through up to four checks in order: own ID, parents, Zennen range, then
        ' base-year columns. A GetKomonsakiCount result above 1 sets flag, and flag skips every
        ' later check, so a failing row is reported once and then deleted.
        Try
            Dim objGW As New CmmDataListProgressLogicGW
            Dim row As DataRow
            Dim FromJigyoNendo As String
            Dim ToJigyoNendo As String
            Dim parentKomonsakiIDlist As String()
            Dim parentNendolist As String()
            Dim i As Integer
            Dim ndatFrom As Date
            Dim ndatTo As Date
            Dim jNendoStr As String
            Dim flag As Boolean
            Dim fhogaID As Integer

            ' Rows are only marked by Delete inside this loop; they leave the table when
            ' AcceptChanges runs after the loop, so the returned table holds only rows that passed
            ' every check.
            For Each row In KomonsakiTable.Rows

                flag = False

                ' First check uses the row's own KomonsakiID and FromJigyoNendo with mode 0 and
                ' Date.MinValue as the second date.
                If objGW.GetKomonsakiCount(UserContext, CType(row.Item("KomonsakiID"), String), CType(row.Item("FromJigyoNendo"), Date), 0, Date.MinValue) > 1 Then

                    ' Whichever check fails, the message always shows the row's own FromJigyoNendo
                    ' and ToJigyoNendo, converted by ChgWareki and then formatted with the "年度"
                    ' suffix.
                    FromJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("FromJigyoNendo")), 0)
                    ToJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("ToJigyoNendo")), 0)
                    CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing), NullReplace.NStr(row.Item("KomonsakiID")), NullReplace.NStr(row.Item("KomonsakiName")), _
                                            CmmCommon.ChgFormatWareki(FromJigyoNendo, 1, 2, True, "年度"), _
                                            CmmCommon.ChgFormatWareki(ToJigyoNendo, 1, 2, True, "年度"))

                    flag = True
                End If

                If Not flag Then

                    ' The two comma lists are read pairwise by index, and the loop length comes
                    ' from the nendo list, so the ID list needs at least as many entries. For
                    ' example, IDs "A,B" with nendo "2020/04/01," check A at 2020/04/01 and skip
                    ' the blank second entry.
                    parentKomonsakiIDlist = Split(NullReplace.NStr(row.Item("ParentChildKomonsakiID")), ",")
                    parentNendolist = Split(NullReplace.NStr(row.Item("ParentChildNendo")), ",")
                    For i = 0 To parentNendolist.Length - 1
                        If parentNendolist(i) <> "" Then
                            If objGW.GetKomonsakiCount(UserContext, CType(parentKomonsakiIDlist(i), String), CType(parentNendolist(i), Date), 0, Date.MinValue) > 1 Then

                                FromJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("FromJigyoNendo")), 0)
                                ToJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("ToJigyoNendo")), 0)
                                CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNPARENT", Nothing), NullReplace.NStr(row.Item("KomonsakiID")), NullReplace.NStr(row.Item("KomonsakiName")), _
                                                        CmmCommon.ChgFormatWareki(FromJigyoNendo, 1, 2, True, "年度"), _
                                                        CmmCommon.ChgFormatWareki(ToJigyoNendo, 1, 2, True, "年度"))

                                flag = True
                                ' Stops at the first duplicated parent, so later parents are not
                                ' queried.
                                Exit For
                            End If
                        End If
                    Next
                End If

                If Not flag Then

                    ' This check runs only when both Zennen dates are non-blank after Trim. It
                    ' then passes both dates with mode 2 instead of mode 0.
                    If Not (Trim(CStr(row.Item("ZennenFromJigyoNendo"))) = "") And Not (Trim(CStr(row.Item("ZennenToJigyoNendo"))) = "") Then
                        ndatFrom = CType(row.Item("ZennenFromJigyoNendo"), Date)
                        ndatTo = CType(row.Item("ZennenToJigyoNendo"), Date)
                        If objGW.GetKomonsakiCount(UserContext, CType(row.Item("KomonsakiID"), String), ndatFrom, 2, ndatTo) > 1 Then

                            FromJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("FromJigyoNendo")), 0)
                            ToJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("ToJigyoNendo")), 0)
                            CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNZENNEN", Nothing), NullReplace.NStr(row.Item("KomonsakiID")), NullReplace.NStr(row.Item("KomonsakiName")), _
                                                    CmmCommon.ChgFormatWareki(FromJigyoNendo, 1, 2, True, "年度"), _
                                                    CmmCommon.ChgFormatWareki(ToJigyoNendo, 1, 2, True, "年度"))

                            flag = True
                        End If
                    End If
                End If

                If Not flag Then
                    ' Walks SubSystemBaseFromJigyoNendo1 to 10 and stops at the first blank, so
                    ' the columns are read as filled from 1 upward. If slot 3 is blank, slots 4 to
                    ' 10 are never examined.
                    For fhogaID = 1 To 10
                        jNendoStr = NullReplace.NStr(row.Item("SubSystemBaseFromJigyoNendo" & fhogaID))
                        If Trim(jNendoStr) = "" Then
                            Exit For
                        Else
                            If objGW.GetKomonsakiCount(UserContext, CType(row.Item("KomonsakiID"), String), CType(jNendoStr, Date), 0, Date.MinValue) > 1 Then

                                FromJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("FromJigyoNendo")), 0)
                                ToJigyoNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(row.Item("ToJigyoNendo")), 0)
                                CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing), NullReplace.NStr(row.Item("KomonsakiID")), NullReplace.NStr(row.Item("KomonsakiName")), _
                                                        CmmCommon.ChgFormatWareki(FromJigyoNendo, 1, 2, True, "年度"), _
                                                        CmmCommon.ChgFormatWareki(ToJigyoNendo, 1, 2, True, "年度"))

                                flag = True
                                Exit For
                            End If
                        End If

                    Next
                End If

                If flag Then
                    row.Delete()
                End If

            Next
            ' Commits the deletions and also sets every remaining row back to Unchanged.
            KomonsakiTable.AcceptChanges()

            Return KomonsakiTable

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "DB復元対象データと同じ項目データを削除処理"
    ''' <summary>
    ''' DB復元対象データと同じ項目データを削除処理
    ''' </summary>
    ''' <param name="ArgKmnDT">対象データテーブル</param>
    ''' <returns>項目データが省かれたテーブル</returns>
    ''' <remarks></remarks>
    Private Function CheckDuplicationRestoreData(ByVal ArgKmnDT As DataTable) As DataTable

        ' Unlike CheckDuplicateKomonsakiInfo, this leaves ArgKmnDT as it is and copies passing
        ' rows into a schema-only clone. Each failing row is reported with the ID, name and
        ' formatted dates captured in the slot loop.
        Dim objKmnGW As New CmmDataListProgressLogicGW
        Dim sKmnID As String = Nothing
        Dim sKmnNm As String = Nothing
        Dim strDuplDesc As String
        Dim dt As DataTable
        Dim iFukugyoCnt As Integer
        Dim strKmnNendoFrom As String = Nothing
        Dim strKmnNendoTo As String = Nothing

        Dim customerrow As DataRow

        Dim ParenChildKomonsakiInfo() As String
        Dim data() As String

        '次テーブルのスキーマを複製（レコードはなし）
        dt = ArgKmnDT.Clone
        dt.Rows.Clear()

        Try

            ' For each row, slots 1 to 10 are examined until the first blank
            ' SubSystemBaseFromJigyoNendo or the first failure. strDuplDesc is reset at the start
            ' of each slot, so after the loop it is non-blank only if a slot exited with an error
            ' message.
            For Each customerrow In ArgKmnDT.Rows

                '複業の待避
                For iFukugyoCnt = 1 To 10

                    strDuplDesc = ""
                    ' A blank slot ends the loop with strDuplDesc still blank, so a row whose slot
                    ' 1 is blank is imported without any query.
                    If NullReplace.NStr(customerrow("SubSystemBaseFromJigyoNendo" & iFukugyoCnt.ToString)) = "" Then
                        Exit For
                    End If
                    sKmnID = CType(customerrow.Item("KomonsakiID"), String)
                    sKmnNm = CType(customerrow.Item("KomonsakiName"), String)

                    ' Dates take the same route as the messages in CheckDuplicateKomonsakiInfo: a
                    ' null-safe conversion, then ChgWareki, then ChgFormatWareki with the "年度"
                    ' suffix.
                    strKmnNendoFrom = CommonAction.NullChangedate(customerrow.Item("FromJigyoNendo"))
                    strKmnNendoTo = CommonAction.NullChangedate(customerrow.Item("ToJigyoNendo"))

                    strKmnNendoFrom = CmmCommon.ChgWareki(strKmnNendoFrom, 0)
                    strKmnNendoTo = CmmCommon.ChgWareki(strKmnNendoTo, 0)

                    strKmnNendoFrom = CmmCommon.ChgFormatWareki(strKmnNendoFrom, 1, 2, True, "年度")
                    strKmnNendoTo = CmmCommon.ChgFormatWareki(strKmnNendoTo, 1, 2, True, "年度")

                    ' For ShoriKbn RECEPTION_ZAI or RECEPTION_ZEI (trimmed and upper-cased), the
                    ' outcome depends on the number of IDs returned by GetZaiNaibuID. Nothing or
                    ' none gives ERR_EXISTRCP, exactly one goes on to a data-version check, and
                    ' more than one gives ERR_DUPKMNNENDO.
                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                        Dim NaibuID() As Integer = GetZaiNaibuID(customerrow, iFukugyoCnt.ToString)
                        If NaibuID IsNot Nothing Then

                            Select Case NaibuID.Length
                                Case 0
                                    strDuplDesc = PrvFuncGetErrMessage("ERR_EXISTRCP", Nothing)
                                    Exit For
                                Case 1
                                    ' With one ID, the slot passes only when ChkMatchSubSysDV
                                    ' finds equal versions. For example, a file version of 3
                                    ' against a DB version of 3 passes, while 3 against 4 gives
                                    ' ERR_DV.
                                    strDuplDesc = ""
                                    '子システムのデータバージョンが一致
                                    Dim strSubSystemID As String = NullReplace.NStr(customerrow(ConstSubSystemID & iFukugyoCnt.ToString()))
                                    Dim intcustomerDataVersion As Integer = NullReplace.NInt(customerrow("SubSystemDataVersion" & iFukugyoCnt.ToString()))
                                    If ChkMatchSubSysDV(NaibuID(0), strSubSystemID, intcustomerDataVersion) = False Then
                                        strDuplDesc = PrvFuncGetErrMessage("ERR_DV", Nothing)
                                        Exit For
                                    End If
                                Case Else
                                    '項目情報の重複チェック
                                    strDuplDesc = PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing)
                                    Exit For
                            End Select

                        Else
                            strDuplDesc = PrvFuncGetErrMessage("ERR_EXISTRCP", Nothing)
                            Exit For
                        End If

                    Else
                        '項目情報の重複チェック

                        If objKmnGW.GetKomonsakiCount(UserContext, sKmnID, CType(customerrow("SubSystemBaseFromJigyoNendo" & iFukugyoCnt.ToString()), Date), 0, Date.MinValue) > 1 Then
                            ' For other ShoriKbn values, each slot gets the same three kinds of
                            ' check as CheckDuplicateKomonsakiInfo, but uses that slot's own base
                            ' date, parent info and Zennen columns.
                            strDuplDesc = PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing)
                            Exit For
                        End If

                        '親の重複をチェック
                        If NullReplace.NStr(customerrow("SubSystemParentChildInfo" & iFukugyoCnt.ToString)) <> "" Then
                            ' Each comma entry is split on "_", and parts 1 and 2 are passed as
                            ' the ID and the date, so every entry needs at least three parts. For
                            ' example, "x_A_2020/04/01" checks A at 2020/04/01.
                            ParenChildKomonsakiInfo = Split(CType(customerrow("SubSystemParentChildInfo" & iFukugyoCnt.ToString), String), ",")
                            For i As Integer = 0 To ParenChildKomonsakiInfo.Length - 1
                                data = Split(ParenChildKomonsakiInfo(i), "_")
                                If objKmnGW.GetKomonsakiCount(UserContext, CType(data(1), String), CType(data(2), Date), 0, Date.MinValue) > 1 Then
                                    strDuplDesc = PrvFuncGetErrMessage("ERR_DUPKMNPARENT", Nothing)
                                    Exit For
                                End If
                            Next i

                            ' The Exit For above leaves only the entry loop, so this test carries
                            ' a parent failure out of the slot loop as well.
                            If Trim(strDuplDesc) <> "" Then
                                Exit For
                            End If

                        End If

                        '前年度のデータが重複がないかチェック
                        If Not (NullReplace.NStr(customerrow("SubSystemBaseZennenFromJigyoNendo" & iFukugyoCnt.ToString)) = "") And _
                        Not (NullReplace.NStr(customerrow("SubSystemBaseZennenToJigyoNendo" & iFukugyoCnt.ToString)) = "") Then

                            ' Zennen check for this slot, run only when both slot dates are
                            ' non-blank, using mode 2 with the From date and the To date.
                            If objKmnGW.GetKomonsakiCount(UserContext, sKmnID, CType(customerrow("SubSystemBaseZennenFromJigyoNendo" & iFukugyoCnt.ToString), DateTime), 2, CType(customerrow("SubSystemBaseZennenToJigyoNendo" & iFukugyoCnt.ToString), DateTime)) > 1 Then
                                strDuplDesc = PrvFuncGetErrMessage("ERR_DUPKMNZENNEN", Nothing)
                                Exit For
                            End If

                        End If

                    End If

                Next iFukugyoCnt


                '重複している項目が存在した場合、オブジェクトに追加
                If Trim(strDuplDesc) = "" Then
                    ' ImportRow copies the row into the clone, so ArgKmnDT itself keeps every row.
                    dt.ImportRow(customerrow)
                Else
                    CreateDataListSituation(strDuplDesc, sKmnID, sKmnNm, strKmnNendoFrom, strKmnNendoTo)
                End If
            Next customerrow

            Return dt

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            ' The returned reference was taken by Return before Finally runs, so clearing dt here
            ' does not affect the caller's table.
            objKmnGW = Nothing
            dt = Nothing
        End Try

    End Function
#End Region

    '------------------------------------------------------------------------------------------
    '処理名　：データバージョンチェック処理
    '------------------------------------------------------------------------------------------
#Region "データバージョンチェック共通処理"
    '------------------------------------------------------------------------------------------
    '機能：・子システムのデータバージョンをチェック
    '　　　・退避ファイルとDBのデータバージョンが一致すればTrue
    '引数：ArgNaibuID：内部ID
    '　　　ArgSubSysID：子システムID
    '　　　ArgMotoDV：退避ファイルのデータバージョン
    '戻値：True：一致　False：不一致
    '------------------------------------------------------------------------------------------
    Private Function ChkMatchSubSysDV(ByVal ArgNaibuID As Integer, ByVal ArgSubSysID As String, ByVal ArgMotoDV As Integer) As Boolean

        Dim objSet As DataSet
        Dim strStr As String
        Dim Rows() As DataRow
        Dim objKmnShoriKbnDW As New CmmDataListProgressLogicGW
        Dim bln As Boolean


        Try

            bln = False

            ' Loads every ShoriKbn row and keeps the ones matching the NaibuID and sub-system
            ' whose SubSystemUseFlg is True. With no match, the result stays False.
            objSet = objKmnShoriKbnDW.GetKmnShoriKbnAll(UserContext).CmmKomonsakiShoriKbnDataDs
            strStr = "NaibuID = " & CType(ArgNaibuID, String) & " AND SubSystemID = '" & ArgSubSysID & "' AND SubSystemUseFlg = True "
            Rows = objSet.Tables(0).Select(strStr)

            If Rows IsNot Nothing Then
                ' Only when a match exists, the shared fields subSystemName, fileDataVersion and
                ' dbDataVersion are overwritten. They therefore describe the most recent call that
                ' found a row. The name falls back to the sub-system ID when FwkSystemControl has
                ' no row for it.
                If Rows.Length > 0 Then

                    Dim controlData As FwkSystemControlData
                    Dim systemData() As DataRow

                    ' 子システム情報取得
                    controlData = New CmmProgramListSelectLogicGW().GetSystemControl(UserContext)
                    ' 子システム情報テーブルのレコード読み取り
                    systemData = controlData.SystemControlDs.Tables("FwkSystemControl").Select("SubSystemID = '" & ArgSubSysID & "'")

                    ' 子システム情報レコードが存在しない場合
                    If systemData.Length = 0 Then
                        ' 子システムIDを子業務名称の変数に設定
                        subSystemName = ArgSubSysID
                    Else
                        ' 子業務名称の変数に子システム名を設定
                        subSystemName = NullReplace.NStr(systemData(0)("SubSystemName"))
                    End If

                    'リストア対象のファイルのデータ バージョン
                    fileDataVersion = ArgMotoDV.ToString()
                    'リストア対象のDBのデータバージョン
                    dbDataVersion = NullReplace.NInt(Rows(0).Item("DataVersion")).ToString()

                    ' Only the first matching row's DataVersion is compared, read through NInt.
                    ' For example, ArgMotoDV 5 with a DB value of 5 returns True, and with a DB
                    ' value of 6 returns False.
                    If ArgMotoDV = NullReplace.NInt(Rows(0).Item("DataVersion")) Then
                        bln = True
                    End If

                End If
            End If

            Return bln


        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex

        Finally
            objKmnShoriKbnDW = Nothing
            objSet = Nothing

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Turns an eight-character yyyyMMdd string into yyyy/MM/dd, so "20200401" becomes
    ''' "2020/04/01". A string shorter than eight characters makes Substring throw.
    ''' </summary>
    Private Function GetNendoStringFromFile(ByVal JigyoNendoYYYYMMDD As String) As String
        Return JigyoNendoYYYYMMDD.Substring(0, 4) & "/" & JigyoNendoYYYYMMDD.Substring(4, 2) & "/" & JigyoNendoYYYYMMDD.Substring(6, 2)
    End Function

#Region "進捗状況画面処理"

    ''' <summary>
    ''' スレッドの中で実行する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrvSubProgressThread()
        ' Runs on the worker thread, which shows the dialog itself and keeps it responsive with
        ' DoEvents between half-second sleeps.
        Dim count As Integer
        Dim strMsg As String = ""
        PrvObjEsmPrgDlog.Maximum = 10
        PrvObjEsmPrgDlog.Minimum = 1

        PrvObjEsmPrgDlog.Show()
        Try
            ' Value goes up by one every 0.5 seconds. A new Message leaves the For loop, and the
            ' outer loop then restarts the bar from the start, as it also does after a full pass.
            ' Nothing in the loop ends it; it stops only when PrvSubClsoeProgressThread aborts the
            ' thread, and the Finally then closes the dialog.
            While (True)

                '次の処理を始めるまで
                For count = 0 To 10

                    'メッセージが変わったかどうか
                    If strMsg <> PrvObjEsmPrgDlog.Message Then
                        strMsg = PrvObjEsmPrgDlog.Message
                        '初期化
                        Exit For
                    End If

                    'メッセージが変わらなければプログレスバーを進める
                    PrvObjEsmPrgDlog.Value = count + 1
                    Application.DoEvents()
                    '0.5秒待つ
                    System.Threading.Thread.Sleep(500)
                Next
            End While
        Finally
            ' The dialog is closed on the thread that showed it.
            PrvObjEsmPrgDlog.Close()
        End Try
    End Sub

    ''' <summary>
    ''' スレッドを起動する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrvSubStartProgressThread()

        ' While a previous progress thread is still alive, this does nothing, so repeated calls do
        ' not create a second dialog.
        If PrvObjThread IsNot Nothing Then
            If PrvObjThread.IsAlive Then
                'すでに動作中ならなにもしない
                Exit Sub
            End If
        End If

        ' The dialog object is created here but is shown by the new thread.
        PrvObjEsmPrgDlog = New Framework.UI.JalnorexProgressDialog()
        PrvObjThread = New System.Threading.Thread(AddressOf PrvSubProgressThread)
        PrvObjThread.Start()
        ' The caller pauses half a second after Start; there is no other handshake with the
        ' thread, so the dialog may not yet be visible when this returns.
        System.Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' スレッドを終了する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrvSubClsoeProgressThread()

        ' Does nothing unless the thread is alive. Join waits until the aborted thread's Finally
        ' has run, so the dialog is normally closed already, and the IsDisposed test guards the
        ' second Close.
        If PrvObjThread IsNot Nothing Then
            If PrvObjThread.IsAlive Then
                'スレッドを中断してJoinする
                PrvObjThread.Abort()
                PrvObjThread.Join()
                'ダイアログを閉じます
                If Not PrvObjEsmPrgDlog.IsDisposed Then PrvObjEsmPrgDlog.Close()
            End If
        End If

    End Sub

#End Region


#Region "DB復元処理"
    ''' <summary>
    ''' Builds one list of per-table DataSets from the temporary DB, rewrites their IDs, and
    ''' restores them all in one DBRestore call. The returned structure carries only the sub-system
    ''' IDs that were processed, and other outcomes are left in PrvStrErrMsg.
    ''' </summary>
    Private Function RestoreDBKmnData() As RRKDataStructure

        '退避データの一覧が入ったデータセット
        Dim impDataSet As DataSet
        'DBに存在するテーブルの一覧が入ったデータセット
        Dim ExitsDbData As DataSet
        Dim RestoreData As DataSet
        '退避データの一覧から復元対象テーブルを判定するためのレコード
        Dim ctRows As DataRow()

        Dim count As Integer
        Dim ImportGW As New CmmImportExportLogicGW
        Dim cols As New CmmImportInfoCollection


        Dim columnName As String
        Dim tableColumncnt As Integer
        Dim subCnt As Integer
        Dim tableateindex As Integer

        Dim whereClause As String
        Dim naibuCol As String() = Nothing
        Dim naibusakiID As String() = Nothing
        Dim naibusakiIDTmp() As String = Nothing
        Dim SubSysID As String
        Dim tableName As String

        Dim RestoreDataSet() As DataSet = Nothing
        Dim validRestoreDataFlg As Boolean = True
        Dim RestoreDataSetcnt As Integer
        '復元する子システムデータのデータテーブル名(パーティション対応)
        Dim subTableName() As String = Nothing
        Dim subTableNamecnt As Integer = 0

        '子システムデータの場合項目データテーブルのレコード数が０の場合
        Dim nrecordZero As Boolean = True

        Dim RRKStructure As New RRKDataStructure
        Dim UpdSubSystemIDList As New ArrayList

        Dim j As Integer

        Try

            RestoreDataSetcnt = 0
            subTableNamecnt = 0
            RestoreDataSet = Nothing
            subTableName = Nothing

            ExitsDbData = InstDBBakResDelGW.GetDBTableList(UserContext).IsExistDBDS
            impDataSet = InstDBBakResDelGW.GetTempDataList(UserContext).DataListDS

            'DB復元の対象となる子供および項目の指定
            For j = 0 To PrvStrSaveSubSysInf.Length

                '自身が持つ項目の内部IDの取得
                If j = PrvStrSaveSubSysInf.Length Then
                    ' Each PrvStrSaveNaibuID entry is split on "_". Part 1 is the ID looked for in
                    ' the saved data and part 0 is its replacement, so "15_7" turns NaibuID 7 into
                    ' 15.
                    ReDim Preserve naibuCol(PrvStrSaveNaibuID.Length - 1)
                    ReDim Preserve naibusakiID(PrvStrSaveNaibuID.Length - 1)
                    For count = 0 To (PrvStrSaveNaibuID.Length - 1)
                        naibusakiIDTmp = Split(PrvStrSaveNaibuID(count), "_")
                        naibuCol(count) = naibusakiIDTmp(1)
                        naibusakiID(count) = naibusakiIDTmp(0)
                    Next
                    SubSysID = "CMM"
                Else
                    ' Sub-system entries need at least four "_" parts. Part 0 is the replacement
                    ' ID, part 1 the sub-system ID, part 2 the table suffix and part 3 the saved
                    ' ID. Only these sub-system IDs go into UpdSubSystemIDList; "CMM" does not.
                    naibusakiIDTmp = Split(PrvStrSaveSubSysInf(j), "_")
                    ReDim Preserve naibuCol(0)
                    ReDim Preserve naibusakiID(0)
                    naibuCol(0) = naibusakiIDTmp(3)
                    naibusakiID(0) = naibusakiIDTmp(0)
                    SubSysID = naibusakiIDTmp(1)
                    UpdSubSystemIDList.Add(SubSysID)
                End If

                ' Restore targets are rows of the saved list with this SubSystemID, TableAttribute
                ' 2 and Option3 0.
                whereClause = "SubSystemID = '" & SubSysID & "' AND TableAttribute = 2 AND Option3 = 0"

                ctRows = impDataSet.Tables(0).Select(whereClause)
                If ctRows Is Nothing AndAlso ctRows.Length = 0 Then
                    'なにもしない

                Else
                    'レストア一覧テーブル分レストアする対象となるテーブルがあった場合
                    For tableColumncnt = 0 To ctRows.Length - 1
                        tableName = CStr(ctRows(tableColumncnt).Item("TableName"))

                        'パーティションテーブルの場合はパーティションを含めテーブル名を生成する
                        If ctRows(tableColumncnt)("NendoKbn") = True _
                            And Trim(UCase(SubSysID)) <> "CMM" _
                            AndAlso (Trim(naibusakiIDTmp(2)) <> "0" _
                            And Trim(naibusakiIDTmp(2)) <> "") Then
                            tableName = tableName & naibusakiIDTmp(2)
                        End If

                        RestoreData = Nothing
                        'テーブルが存在するかをチェック
                        If ExitsDbData.Tables(0).Select("TABLE_NAME = '" & tableName & "'").Length > 0 Then
                            ' Becomes False as soon as any target table exists in the DB. It stays
                            ' True only if no table was found in any pass, and that leads to
                            ' ERR_TABLE.
                            validRestoreDataFlg = False
                            '一時DBに退避したテーブルのデータを取得
                            RestoreData = InstDBBakResDelGW.GetTempDBRestoreData(UserContext, tableName, naibuCol, 0).RestoreDataDS
                        End If

                        ' nrecordZero is cleared once any fetched table has rows, so ERR_RECORD
                        ' means every existing table was empty.
                        If RestoreData IsNot Nothing AndAlso RestoreData.Tables(0).Select().Length > 0 Then
                            nrecordZero = False

                            ' For each row, column names are matched after Trim and UCase. A
                            ' NaibuID equal to a saved ID takes its replacement, and
                            ' LastUpdateUserID is set to the current user.
                            For subCnt = 0 To RestoreData.Tables(0).Select.Length - 1
                                'データの修正をしてＤＢへの復元
                                For tableateindex = 0 To RestoreData.Tables(0).Columns.Count - 1
                                    columnName = RestoreData.Tables(0).Columns.Item(tableateindex).ColumnName
                                    Select Case Trim(UCase(columnName))
                                        Case "NAIBUID"
                                            For count = 0 To naibuCol.Length - 1
                                                '退避一覧に保存されている内部IDを選択した内部IDに変換
                                                If RestoreData.Tables(0).Rows.Item(subCnt).Item(columnName) = CType(naibuCol(count), String) Then
                                                    RestoreData.Tables(0).Rows.Item(subCnt).Item(columnName) = naibusakiID(count)
                                                    Exit For
                                                End If
                                            Next count
                                        Case "LASTUPDATEUSERID"
                                            RestoreData.Tables(0).Rows.Item(subCnt).Item(columnName) = UserContext.User.UserID

                                    End Select
                                Next tableateindex
                            Next subCnt

                            'テーブル単位のデータセットをまとめてテーブルを復元する
                            'テーブルのデータがある場合復元DataSetの配列を切り替えインデックスを一つ進める
                            ReDim Preserve RestoreDataSet(RestoreDataSetcnt)
                            'Move先のテーブル配列を再生成
                            ReDim Preserve subTableName(subTableNamecnt)
                            'Move先のテーブル配列にテーブル名を保存する
                            subTableName(subTableNamecnt) = tableName
                            'Move先のDataSet配列に取得データをセットする
                            RestoreDataSet(RestoreDataSetcnt) = RestoreData
                            'テーブル名配列用のindexとしてのカウントアップ
                            subTableNamecnt = subTableNamecnt + 1
                            'テーブル単位のデータ取得Dataset配列用にindexとしてのカウントアップ
                            RestoreDataSetcnt = RestoreDataSetcnt + 1
                        End If

                    Next tableColumncnt

                End If
            Next j

            ' The checks are ordered: no table, then no rows, then no collected data. Each error
            ' is written as "code,method" into PrvStrErrMsg, and DBRestore runs only when none
            ' applies.
            If validRestoreDataFlg = True Then
                'テーブルが一つも存在しない場合
                PrvStrErrMsg = "ERR_TABLE,RestoreDBKmnData"

            ElseIf nrecordZero = True Then
                '項目データテーブルのレコード数がメインシステムで使う部分も子システム内使う部分も０の場合
                PrvStrErrMsg = "ERR_RECORD,RestoreDBKmnData"

            ElseIf RestoreDataSet Is Nothing Then
                'DB復元の確認が終わりリストテーブルが一つもない場合
                '削除対象となる項目指定でレコードが一件も選択されなかった場合
                PrvStrErrMsg = "ERR_KMNDATA,RestoreDBKmnData"

            Else
                'トランザクションで保護（１ブロック)
                Application.DoEvents()
                Try
                    ' Every collected table goes in one call. A failure is logged and stored as
                    ' ERR_IMP rather than thrown, and RRKStructure is still returned.
                    InstDBBakResDelGW.DBRestore(UserContext, RestoreDataSet, subTableName, 0)
                Catch ex As System.Exception
                    PrvStrErrMsg = "ERR_IMP,RestoreDBKmnData"
                    PrvObjCommon.PubSubWriteLog(ex, "")
                End Try
            End If

            RRKStructure.UpdSubSystemIDList = UpdSubSystemIDList

            Return RRKStructure

        Catch expPCN As Jalnorex.Ixvorio.Framework.Library.Pap05InvalidOperationException
            ' This exception is treated as a cancellation. PrvStrErrMsg is set to CANCEL, and the
            ' function then ends without a Return, so it gives back Nothing.
            PrvStrErrMsg = "CANCEL,RestoreDBKmnData"

        Catch exp As Exception
            PrvObjCommon.PubSubWriteLog(exp, "")
            Throw exp
        Finally

        End Try

    End Function
#End Region


End Class
