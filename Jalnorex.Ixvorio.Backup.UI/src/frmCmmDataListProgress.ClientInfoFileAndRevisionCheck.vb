' Reads and checks the files that come with a backup being imported. Client info files of
' key=value lines become rows of a wide DataTable, a revision file sets a stored revision, and
' per-subsystem revision CSVs are compared with the installed program's subsystem list.
' CreateKomonsakiInfoFileDataTable builds the empty table that PrvFuncGetKmnInfoFileData fills
' with one row per accepted file, so the keys in those files must match its column names.
' CmmDataRevCompareCheck asks the user to confirm when revisions differ. SetVerErrMsgItem stores a
' coded mismatch text in PrvStrErrMsg whose item part has the shape SetVerErrMsg parses. All of
' them read shared form state such as MyDataHolder.ShoriKbn, PrvStrSaveFolPath,
' PrvStrSaveSubSysInf and m_VersionSystemData.
Imports System.IO
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Framework.Library.CSV

Partial Public Class frmCmmDataListProgress
    Inherits FormBase

#Region "データセットを格納"
#End Region

#Region "All画面共通データホルダークラス"
    '共通データクラスを格納する
#End Region

#Region "バックアップフォルダパスのクラス変数を定義"
#End Region

#Region "ザイムサプレビジョン用ファイル名"
#End Region

#Region "共通・会計用版数管理機能データの項目名"
#End Region

#Region "保存用サブシステムID・データ登録バージョン"
#End Region

#Region "手動取込処理区分追加対応"
#End Region

#Region "変数宣言"
#End Region

#Region "Add 2017.11.2"

#End Region

    ''' <summary>
    ''' 顧問先情報ファイル用のデータテーブルを作成する
    ''' </summary>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Private Function CreateKomonsakiInfoFileDataTable() As DataTable

        ' The table holds 114 columns: 14 fixed ones plus ten numbered groups of ten subsystem
        ' columns. PrvFuncGetKmnInfoFileData cannot store a key from a client info file unless it
        ' matches one of these column names exactly.
        Try
            'データテーブル作成
            Dim objDataTable As New DataTable("KmnInfoFileDT")
            'カラムの追加
            objDataTable.Columns.Add("KomonsakiInfoKbn", GetType(String))
            ' These two columns are typed Integer, so the text read for them from a client info
            ' file has to convert to a number when it is assigned.
            objDataTable.Columns.Add("HojinKojinKbn", GetType(Integer))
            objDataTable.Columns.Add("NaibuID", GetType(Integer))
            objDataTable.Columns.Add("KomonsakiID", GetType(String))
            objDataTable.Columns.Add("KomonsakiName", GetType(String))
            objDataTable.Columns.Add("KensakuKey", GetType(String))
            objDataTable.Columns.Add("FromJigyoNendo", GetType(String))
            objDataTable.Columns.Add("ToJigyoNendo", GetType(String))
            objDataTable.Columns.Add("Kosin", GetType(String))
            objDataTable.Columns.Add("ParentKbn", GetType(String))
            objDataTable.Columns.Add("ParentChildKomonsakiID", GetType(String))
            objDataTable.Columns.Add("ParentChildNendo", GetType(String))
            objDataTable.Columns.Add("ZennenFromJigyoNendo", GetType(String))
            objDataTable.Columns.Add("ZennenToJigyoNendo", GetType(String))
            '件数分ループ
            For intCntr As Integer = 1 To 10
                'カラムの追加
                objDataTable.Columns.Add(ConstSubSystemID & intCntr, GetType(String))
                ' Suffixes run from 1 to 10, so a file can describe at most ten subsystems. For
                ' example, the key "SubSystemDataVersion3" lands in the third group.
                objDataTable.Columns.Add("SubSystemNaibuID" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemDataVersion" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemFromJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemToJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemBaseFromJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemBaseToJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemBaseZennenFromJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemBaseZennenToJigyoNendo" & intCntr, GetType(String))
                objDataTable.Columns.Add("SubSystemParentChildInfo" & intCntr, GetType(String))
            Next
            Return objDataTable
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>データテーブルを作成</summary>
    ''' <param name="ArgStrKmnInfFile">顧問先情報ファイル名</param>
    ''' <param name="ArgObjKmnInfDataTable">顧問先情報データテーブル</param>
    ''' <remarks></remarks>
    Private Function PrvFuncGetKmnInfoFileData(ByVal ArgStrKmnInfFile As String _
                                               , ByVal ArgObjKmnInfDataTable As DataTable) As DataTable
        Dim reader As StreamReader = Nothing
        Try
            Dim IntCntr As Integer
            ' The matched file name is split on underscores, and its segments supply the client ID
            ' and the fiscal-year piece that the filters below compare.
            Dim StrTmpFiList As String = Dir(ArgStrKmnInfFile)
            Dim strFileNameSpString() As String = Split(StrTmpFiList, "_")
            Dim m_KikaiFlg As Boolean = True

            ' The first entries of PrtStrKomonsakiId and PrtStrNendo act as switches. "すべて" (all),
            ' or "最新年度" (latest year) for years, turns that filter off; otherwise the arrays list
            ' the selected clients and years.
            If MyDataHolder.PrtStrKomonsakiId(0) <> "すべて" Then
                m_KikaiFlg = False
                For IntCntr = 0 To MyDataHolder.PrtStrKomonsakiId.Length - 1
                    Select Case MyDataHolder.PrtStrNendo(0)
                        Case "すべて", "最新年度"
                            ' When all or latest years are selected, only the second underscore
                            ' segment is compared with each selected client ID. For a name that
                            ' splits into {"A","123","456"}, that segment is "123".
                            If Trim(strFileNameSpString(1)) = MyDataHolder.PrtStrKomonsakiId(IntCntr) Then
                                m_KikaiFlg = True
                                Exit For
                            End If
                        Case Else
                            ' When specific years are selected, the client ID must equal the
                            ' second-to-last segment. The year derived from the last segment must
                            ' also equal the year at the same index. For {"A","123","456"}, this
                            ' checks "123" and the year taken from "456".
                            If Trim(strFileNameSpString(strFileNameSpString.Length - 2)) = MyDataHolder.PrtStrKomonsakiId(IntCntr) And
                               GetNendoStringFromFile(Trim(strFileNameSpString(strFileNameSpString.Length - 1))) = MyDataHolder.PrtStrNendo(IntCntr) Then
                                m_KikaiFlg = True
                                Exit For
                            End If
                    End Select
                Next
            Else
                ' When all clients but specific years are selected, the file passes if its year
                ' matches any selected year, at any index.
                If MyDataHolder.PrtStrNendo(0) <> "すべて" And MyDataHolder.PrtStrNendo(0) <> "最新年度" Then
                    m_KikaiFlg = False
                    For IntCntr = 0 To MyDataHolder.PrtStrNendo.Length - 1
                        If GetNendoStringFromFile(Trim(strFileNameSpString(strFileNameSpString.Length - 1))) = MyDataHolder.PrtStrNendo(IntCntr) Then
                            m_KikaiFlg = True
                            Exit For
                        End If
                    Next
                End If
            End If

            ' A file outside the selection is never opened, and the table comes back unchanged.
            If m_KikaiFlg = False Then Return ArgObjKmnInfDataTable


            'フォーマットファイルをチェックするためのリーダー
            reader = New StreamReader(ArgStrKmnInfFile, System.Text.Encoding.Default)
            Dim strCode As String
            Dim strtmp As String
            Dim strSubSysChcKey As String
            Dim intIndex As Integer
            Dim strName As String

            '個人決算①データの場合
            Dim blnNenZenFlg As Boolean = False
            Dim strZenNenZaiNum As String

            'データ行を追加
            Dim drNewData As DataRow = ArgObjKmnInfDataTable.NewRow

            'データチェック
            While reader.Peek <> -1
                ' Lines are read until Peek reports the end of the stream. Each line containing
                ' "=" fills one column of the single row created above, so an accepted file adds
                ' at most one row.
                strtmp = reader.ReadLine()

                If InStr(strtmp, "=") <> 0 Then

                    ' Only the first "=" splits the line, so a value may itself contain "=".
                    intIndex = strtmp.IndexOf("=")
                    strCode = strtmp.Substring(0, intIndex)
                    strName = strtmp.Substring(intIndex + 1)

                    'コード名称取得
                    strSubSysChcKey = Trim(strCode).TrimEnd("0123456789".ToCharArray())

                    '経理情報データの場合のみ判定
                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                        '中堅・大企業版の場合のみ
                        If Trim(UCase(strSubSysChcKey)).Equals("SUBSYSTEMID") AndAlso
                           AccessController.Instance.CheckNkyuyoSet(UserContext) = Framework.Data.FwkConst.NkyuyoSetKbn.Chuuken Then
                            '年比較フォーマットの場合
                            If Trim(UCase(strName)).Equals("NEN") Then
                                ' Once set, the flag stays on for this entry and for the lines
                                ' after it, so their values are stored as empty strings.
                                blnNenZenFlg = True
                                ' This keeps the numeric suffix of the key, so "SubSystemID3=NEN"
                                ' records "3".
                                strZenNenZaiNum = Mid(Trim(strCode), Len(strSubSysChcKey) + 1)
                            Else
                                ' A SubSystemID line with any other value clears the flag, so
                                ' blanking ends at the next subsystem group.
                                blnNenZenFlg = False
                            End If
                        End If

                        ' Outside RECEPTION_ZEI with the mid-size edition the flag is never set,
                        ' so values keep the text that was read.
                        If blnNenZenFlg Then
                            '個人決算①データの場合
                            drNewData(strCode) = ""
                        Else
                            '個人決算①以外の場合
                            drNewData(strCode) = strName
                        End If
                    Else
                        '個人決算①以外の場合
                        drNewData(strCode) = strName
                    End If

                End If

            End While

            '個人決算①データの場合処理
            If Trim(UCase(MyDataHolder.ShoriKbn)) = "RECEPTION_ZEI" Then
                ' The flag here reflects the last SubSystemID line read in this mode. If that line
                ' named "NEN" with suffix "1", the whole row is discarded. So a file whose last
                ' subsystem line is "SubSystemID1=NEN" adds nothing, while "SubSystemID2=NEN" adds
                ' the row with that group blanked.
                If blnNenZenFlg Then
                    '個人決算①データの場合
                    If strZenNenZaiNum <> "1" Then
                        'データテーブルに追加
                        ArgObjKmnInfDataTable.Rows.Add(drNewData)
                    End If
                Else
                    'データテーブルに追加
                    ArgObjKmnInfDataTable.Rows.Add(drNewData)
                End If
            Else
                'ファイル取込の場合
                'データテーブルに追加
                ArgObjKmnInfDataTable.Rows.Add(drNewData)
            End If

            'リーダーの解放
            reader.Close()
            ' Clearing the reference keeps the Finally block from closing the reader a second
            ' time.
            reader = Nothing

            Return ArgObjKmnInfDataTable

        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on every exit, so the file handle is released even when a column
            ' assignment throws.
            If Not reader Is Nothing Then
                reader.Close()
                reader = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' サプレビジョンファイルを読み込み、変数へ格納
    ''' </summary>
    ''' <remarks>共通のサプレビジョンファイルを読み込む</remarks>
    Private Sub ReadComZaiSpFile(spFile As String)

        Dim reader As StreamReader = Nothing
        Dim line As String = ""
        Dim items() As String = Nothing

        Try
            reader = New StreamReader(spFile, System.Text.Encoding.Default)

            ' Each line overwrites fileZaiRevision with its first comma-separated field, so only
            ' the last line of the file counts. An empty file leaves the previous value in place.
            Do While reader.Peek() <> -1  'Eofまでループ
                line = reader.ReadLine()
                items = line.Split(","c)
                'ザイムサプレビジョン
                fileZaiRevision = items(0)
            Loop

        Catch ex As Exception
            ' Any failure is only logged at Info level and not rethrown, so fileZaiRevision keeps
            ' whatever it held before.
            Logger.Instance.WriteLine(LogLevel.Info, ex.ToString)
        Finally
            If Not reader Is Nothing Then
                reader.Close()
                reader = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 指定のサブシステムのCOMKMNSP_xxxxxxxx_xxxxxxのRevisionCodeが現状と違っていたら確認メッセージを表示する
    ''' </summary>
    ''' <param name="ArgKmnID">対象の顧問先ID</param>
    ''' <param name="ArgFromJigyoNendo">対象の事業年度</param>
    ''' <returns>
    ''' 確認対象外、または相違がない場合：True
    ''' 相違がある場合：メッセージ出力結果
    ''' </returns>
    ''' <remarks>Add 2017.11.2</remarks>
    Private Function CmmDataRevCompareCheck(ByVal ArgKmnID As String, ByVal ArgFromJigyoNendo As String) As Boolean

        ' The CSV is named COMKMNSP_<client ID>_<fiscal year> in the save folder, with no
        ' extension.
        Dim strSaveCmmFilePath As String = Path.Combine(PrvStrSaveFolPath, String.Format("COMKMNSP_{0}_{1}", ArgKmnID, ArgFromJigyoNendo))

        Dim dataReader As CsvLoadResultData = (New CsvUtility).LoadCsvEx(strSaveCmmFilePath, False, New CsvFormat(), True)
        Dim dtCmmSp As DataTable = dataReader.CsvData
        Dim strPriCheck, strSecoCheck As String

        Dim drsCmmCheck() As DataRow
        Dim drsGsiCheck() As DataRow

        Dim strMyRev As String
        Dim strkeyarr() As String
        Dim strKbn As String
        Dim strSubSysKey As String
        Dim strDataVer As String
        Dim dicSubSys As New Dictionary(Of String, String) From
            {
                {"CMM", "共通システム"},
                {"ZAI", "財務会計"},
                {"GSK", "減価償却"},
                {"HTS", "法人税・地方税"},
                {"KUS", "科目内訳書"},
                {"JGS", "概況書"},
                {"HTT", "配当等支払調書"},
                {"KOJ", "個人決算"},
                {"KKT", "確定申告"},
                {"SHZ", "消費税"},
                {"NEN", "年末調整"},
                {"HCS", "支払調書"},
                {"NKY", "給与計算"},
                {"SZK", "相続贈与"}
            }

        ' The capacity is only a size hint of 65 characters per subsystem entry.
        Dim chkMsgSp As New StringBuilder(65 * PrvStrSaveSubSysInf.Length)
        Try
            ' The check runs only for plain RECEPTION with CommonDataChk set in the common info
            ' row. Every other case reports no difference and returns True.
            If Not (MyDataHolder.ShoriKbn.ToUpper.Trim.Equals("RECEPTION") AndAlso
                     NullReplace.NBool(PrvObjCmmDataComInfoRow("CommonDataChk"))) Then
                Return True
            End If
            ' The loop runs one step past the last index. Each PrvStrSaveSubSysInf entry gives a
            ' code and data version from its second and third underscore parts; for example,
            ' "x_ZAI_3" gives ZAI and 3. The extra final step checks CMM with version 0.
            For intIdx As Integer = 0 To PrvStrSaveSubSysInf.Length
                If intIdx = PrvStrSaveSubSysInf.Length Then
                    strKbn = "CMM"
                    strDataVer = "0"
                Else
                    strkeyarr = Split(PrvStrSaveSubSysInf(intIdx), "_")
                    strKbn = strkeyarr(1).ToUpper.Trim
                    strDataVer = strkeyarr(2)
                End If
                ' Codes missing from the name table are skipped without any check.
                If dicSubSys.ContainsKey(strKbn) Then
                    strMyRev = ""
                    strSubSysKey = ""
                    ' DataVersion is written into the filter without quotes, so it is compared as
                    ' a number. The installed DisplayVersion stays empty when no row matches.
                    drsCmmCheck = m_VersionSystemData.SystemListDs.Tables(0).Select(String.Format("SubSystemID = '{0}' AND DataVersion = {1}", strKbn, strDataVer))
                    If drsCmmCheck IsNot Nothing AndAlso drsCmmCheck.Length > 0 Then
                        strSubSysKey = NullReplace.NStr(drsCmmCheck(0)("DisplayVersion"))
                    End If
                    ' Only a CSV that loaded and has exactly four columns is compared. Anything
                    ' else is marked "-1", which reports the subsystem with only the importing
                    ' side's version.
                    If dataReader.Result AndAlso dataReader.CsvData.Columns.Count = 4 Then      'COMKMNSP_xxxxxxxx_xxxxxxの行が取得できた場合
                        ' Column 0 holds the subsystem code and column 1 the data version, both
                        ' matched case-insensitively. Column 2 is the revision that gets compared,
                        ' and column 3 is the text shown to the user.
                        dtCmmSp.CaseSensitive = False
                        strPriCheck = dtCmmSp.Columns(0).ColumnName
                        strSecoCheck = dtCmmSp.Columns(1).ColumnName
                        drsGsiCheck = dtCmmSp.Select(String.Format("{0} = '{2}' AND {1} = '{3}'", strPriCheck, strSecoCheck, strKbn, strDataVer))

                        If drsGsiCheck.Length > 0 Then
                            ' A subsystem is silent only when the installed side has a display
                            ' version and CompareRevision returns 0. AndAlso also keeps
                            ' drsCmmCheck(0) from being read when the lookup found nothing. If the
                            ' CSV has no matching row, strMyRev stays empty and nothing is
                            ' reported.
                            If strSubSysKey.Trim.Length > 0 AndAlso
                               Framework.Library.Strings.CompareRevision(NullReplace.NStr(drsCmmCheck(0)("Revision")), NullReplace.NStr(drsGsiCheck(0)(2))) = 0 Then
                                'revision確認ができたら設定しない
                            Else
                                strMyRev = NullReplace.NStr(drsGsiCheck(0)(3))
                            End If
                        End If
                    Else
                        strMyRev = "-1"     'ファイルなし
                    End If
                    ' Each reported subsystem adds a block: blank lines, then its name in 『』, then
                    ' the sending side's value unless it is "-1", then the importing side's
                    ' display version if one is known.
                    If strMyRev.Trim.Length > 0 Then
                        chkMsgSp.Append(vbCrLf)
                        chkMsgSp.Append(vbCrLf)
                        chkMsgSp.AppendFormat("『{0}』", dicSubSys(strKbn))
                        chkMsgSp.Append(vbCrLf)
                        If Not strMyRev.Trim.Equals("-1") Then
                            chkMsgSp.AppendFormat("送信(出力)側：{0}", strMyRev)
                            chkMsgSp.Append(vbCrLf)
                        End If
                        If strSubSysKey.Trim.Length > 0 Then
                            chkMsgSp.AppendFormat("　　　取込側：{0}", strSubSysKey)
                        End If
                    End If
                End If
            Next
            ' Answering No to the confirmation returns False. Any other answer, or no differences
            ' at all, returns True.
            If 0 < chkMsgSp.Length Then
                If UIUtil.ShowBigMessage(UserContext, "Bak_Confirm_CmmDataRcp", "1", chkMsgSp.ToString, "", "", "", "") = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ' Errors are logged and then rethrown to the caller.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try

    End Function

#Region "手動取込処理区分追加対応"
    Private Sub SetVerErrMsgItem(ArgKmnID As String,
                                 ArgFromJigyoNendo As String,
                                 ArgExErr As String)
        Dim strFi As String
        Dim strVersion As String
        Dim intCnt As Integer
        Dim drsCheck() As DataRow
        Dim SbCheckMsg As New StringBuilder
        Dim drsCheckCurrent() As DataRow
        Dim strCheckKey() As String
        Dim strCurrentRev As String
        Dim strProgramRev As String
        Dim strErr As Integer

        Try

            SbCheckMsg.Remove(0, SbCheckMsg.Length)
            SbCheckMsg.Append(ErrSubSysID)
            SbCheckMsg.Append(":")
            ' The last three characters of the trimmed ShoriKbn choose the CSV prefix; for
            ' example, "RECEPTION_ZEI" gives COMZEISP_. ShoriKbn therefore needs at least three
            ' characters.
            Select Case MyDataHolder.ShoriKbn.Trim.Substring(MyDataHolder.ShoriKbn.Trim.Length - 3, 3).ToUpper
                Case "ZAI"
                    strFi = "COMZAISP_"
                Case "ZEI"
                    strFi = "COMZEISP_"
                Case Else
                    strFi = "COMKMNSP_"
            End Select

            Dim strCheckFi As String = Path.Combine(PrvStrSaveFolPath, String.Format(strFi & "{0}_{1}", ArgKmnID, ArgFromJigyoNendo))
            Dim dataReader As CsvLoadResultData = (New CsvUtility).LoadCsvEx(strCheckFi, False, New CsvFormat(), True)
            Dim dtCmmSp As DataTable = dataReader.CsvData
            Dim columnName As String

            ' A file that did not load is treated as revision "-1", and the file-side part of the
            ' message stays empty.
            If dataReader.Result = True Then
                ' In _ZAI modes, the first cell of the first row is the revision and is shown with
                ' a "Ver" prefix. Other modes look up the row whose first column equals
                ' ErrSubSysID and use column 2 as the revision and column 3 as the display text.
                If MyDataHolder.ShoriKbn.ToUpper.Contains("_ZAI") Then
                    drsCheckCurrent = dtCmmSp.Select()
                    strCurrentRev = NullReplace.NStr(drsCheckCurrent(0)(0))
                    SbCheckMsg.Append("Ver")
                    SbCheckMsg.Append(strCurrentRev)
                Else
                    columnName = dtCmmSp.Columns(0).ColumnName.ToUpper.Trim
                    drsCheckCurrent = dtCmmSp.Select(String.Format("{0} = '{1}'", columnName, ErrSubSysID))
                    If drsCheckCurrent.Length > 0 Then
                        strCurrentRev = NullReplace.NStr(drsCheckCurrent(0)(2))
                        SbCheckMsg.Append(NullReplace.NStr(drsCheckCurrent(0)(3)))
                    Else
                        strCurrentRev = "-1"
                    End If
                End If
            Else
                strCurrentRev = "-1"
            End If

            SbCheckMsg.Append(":")

            If ErrSubSysID.ToUpper.Trim.Equals("CMM") Then
                '共通システムは、ArgErrMsgItemにバージョン情報がないため。
                ErrSubSysID = "CMM"
                strVersion = "0"
            Else
                ' Subsystems other than CMM take their data version from the PrvStrSaveSubSysInf
                ' entry whose second underscore part matches ErrSubSysID.
                For intCnt = 0 To PrvStrSaveSubSysInf.Length - 1
                    strCheckKey = Split(PrvStrSaveSubSysInf(intCnt), "_")
                    If strCheckKey.Length >= 2 Then
                        If (strCheckKey(1).ToUpper.Trim.Equals(ErrSubSysID.ToUpper.Trim) = True) Then
                            strVersion = strCheckKey(2)
                            Exit For
                        End If
                    End If
                Next
            End If
            ' This is the same installed-list lookup as in CmmDataRevCompareCheck. With no
            ' matching row, the program revision becomes "-2" and the third message part stays
            ' empty.
            drsCheck = m_VersionSystemData.SystemListDs.Tables(0).Select(String.Format("SubSystemID = '{0}' AND DataVersion = {1}", ErrSubSysID, strVersion))
            If (drsCheck IsNot Nothing) AndAlso (drsCheck.Length > 0) Then
                If MyDataHolder.ShoriKbn.ToUpper.Contains("_ZAI") Then
                    SbCheckMsg.Append("Ver")
                    SbCheckMsg.Append(NullReplace.NStr(drsCheck(0)("Revision")))
                Else
                    SbCheckMsg.Append(NullReplace.NStr(drsCheck(0)("DisplayVersion")))
                End If
                strProgramRev = NullReplace.NStr(drsCheck(0)("Revision"))
            Else
                strProgramRev = "-2"
            End If

            ' The result of CompareRevision chooses the code: -1 means the file's revision is
            ' older than the program's, and 1 means it is newer. On 0, ArgExErr is kept with
            ' ",SetVerErrMsgItem" appended. Any other result leaves PrvStrErrMsg unchanged. For
            ' example, a ZAI file at "1.2" against a program at "1.3" yields
            ' "ERR_MOTO_VEROLD,ZAI:Ver1.2:Ver1.3".
            strErr = Framework.Library.Strings.CompareRevision(strCurrentRev, strProgramRev)

            Select Case strErr
                Case -1
                    'ファイル版数<ﾌﾟﾛｸﾞﾗﾑversion
                    PrvStrErrMsg = "ERR_MOTO_VEROLD," & SbCheckMsg.ToString
                Case 0
                    PrvStrErrMsg = ArgExErr + ",SetVerErrMsgItem"

                Case 1
                    'ﾌﾟﾛｸﾞﾗﾑversion<ﾌｧｲﾙ版数
                    PrvStrErrMsg = "ERR_MOTO_VERNEW," & SbCheckMsg.ToString
            End Select
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns an error code and a "code:sender:receiver" item into display text. The item must have
    ''' at least three colon-separated parts.
    ''' </summary>
    Private Function SetVerErrMsg(ArgErrMsgKbn As String,
                                  ArgErrMsgItem As String) As String
        Dim SbErrorMsg As New StringBuilder
        Dim strMsg As String
        Dim strMeMsg() As String
        Dim strSbSystem As String
        Dim dicSubSys As New Dictionary(Of String, String) From
        {
        {"CMM", "共通システム"},
        {"ZAI", "財務会計"},
        {"GSK", "減価償却"},
        {"HTS", "法人税・地方税"},
        {"KUS", "科目内訳書"},
        {"JGS", "概況書"},
        {"HTT", "配当等支払調書"},
        {"KOJ", "個人決算"},
        {"KKT", "確定申告"},
        {"SHZ", "消費税"},
        {"NEN", "年末調整"},
        {"HCS", "支払調書"},
        {"NKY", "給与計算"},
        {"SZK", "相続贈与"}
    }
        Try
            strMeMsg = Split(ArgErrMsgItem, ":")
            SbErrorMsg.Remove(0, SbErrorMsg.Length)
            ' _ZAI modes use a fixed system name. Otherwise the first part must be a key of the
            ' name table, or the lookup throws.
            If MyDataHolder.ShoriKbn.ToUpper.Contains("_ZAI") Then
                strSbSystem = "財務会計システムまたは顧問先経理システム"
            Else
                strSbSystem = dicSubSys(strMeMsg(0).ToUpper.Trim)
            End If
            ' An unrecognized code adds no explanation, leaving only the parts appended below.
            Select Case ArgErrMsgKbn.ToUpper.Trim
                Case "ERR_MOTO_VEROLD"
                    'ファイル版数<ﾌﾟﾛｸﾞﾗﾑversion
                    SbErrorMsg.Append("送信(出力)側と取込側で")
                    SbErrorMsg.AppendFormat("『{0}』", strSbSystem)
                    SbErrorMsg.Append("のバージョンが異なるため、取り込むことができません。")
                    SbErrorMsg.Append("vbCrLf")
                    SbErrorMsg.Append("送信(出力)側で、取込側と同じバージョンの")
                    SbErrorMsg.AppendFormat("『{0}』", strSbSystem)
                    SbErrorMsg.Append("のセットアップが必要です。")
                    SbErrorMsg.Append("vbCrLf")
                    SbErrorMsg.Append("vbCrLf")

                Case "ERR_MOTO_VERNEW"
                    'ﾌﾟﾛｸﾞﾗﾑversion<ﾌｧｲﾙ版数
                    SbErrorMsg.Append("送信(出力)側と取込側で")
                    SbErrorMsg.AppendFormat("『{0}』", strSbSystem)
                    SbErrorMsg.Append("のバージョンが異なるため、取り込むことができません。")
                    SbErrorMsg.Append("vbCrLf")
                    SbErrorMsg.Append("取込側で、送信(出力)側と同じバージョンの")
                    SbErrorMsg.AppendFormat("『{0}』", strSbSystem)
                    SbErrorMsg.Append("のセットアップが必要です。")
                    SbErrorMsg.Append("vbCrLf")
                    SbErrorMsg.Append("vbCrLf")

                Case Else
            End Select
            ' Modes other than _ZAI add an import-error heading followed by the subsystem name.
            If Not MyDataHolder.ShoriKbn.ToUpper.Contains("_ZAI") Then
                SbErrorMsg.Append("＜取り込みエラー＞")
                SbErrorMsg.Append("vbCrLf")
                SbErrorMsg.Append("vbCrLf")
                SbErrorMsg.AppendFormat("『{0}』", strSbSystem)
            End If
            ' Sender and receiver values are appended only when they are not blank, so an item
            ' such as "ZAI::1.3" shows only the receiving side.
            If strMeMsg(1).Trim.Length > 0 Then
                SbErrorMsg.Append("vbCrLf")
                SbErrorMsg.AppendFormat("送信(出力)側：{0}", NullReplace.NStr(strMeMsg(1)))
            End If
            If strMeMsg(2).Trim.Length > 0 Then
                SbErrorMsg.Append("vbCrLf")
                SbErrorMsg.AppendFormat("　　　取込側：{0}", NullReplace.NStr(strMeMsg(2)))
            End If
            strMsg = SbErrorMsg.ToString
        Catch ex As Exception
            ' Failures are logged and rethrown, so strMsg is returned only after the text has been
            ' fully built.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
        Return strMsg
    End Function
#End Region

End Class
