' Fills the rows of the shtDataList grid from customer (顧問先) DataRows, shows each row's progress
' by color, and records errors. PrvFuncSetDataListSht writes columns 0–12 and then one four-column
' group per subsystem, getting internal IDs from PrvFuncGetNaibuID. PrvFuncGetNaibuID keeps
' "ID_year_naibuID" entries in PrvStrKmnInf and calls PrvFuncGetRestoreReceptionNaibuID (a
' database lookup, or a newly numbered ID) only when no entry matches. On an error,
' PrvSubKmnDataErr colors the row, builds a message with PrvFuncGetErrMessage, calls HaitaEnd, and
' has CreateDataListSituation append a line to the progress file. CreateDataListSituation reads
' the ID, name and year range back from grid columns 1–3, so the row must already be filled.
' PrvSubCmmErr sets the end status from a "kind,detail" string and closes the form.
Option Explicit On 

Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.IO
Imports GrapeCity.Win.ElTabelle

Partial Public Class frmCmmDataListProgress
    Inherits FormBase

    '-------------------------------------------------------------------------------
    ' フィールドの定義
    '-------------------------------------------------------------------------------


    '---------------------------------------------------------------
    ' メソッド名   : PrvFuncSetDataListSht
    ' Overview     : 一覧に顧問先情報を設定する
    '---------------------------------------------------------------
    ' Arguments    : ArgObjDataRow As DataRow  顧問先情報
    '              : ArgIntRowCnt As Int32     行カウント
    '---------------------------------------------------------------
    ' Returns      : 0
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Private Function PrvFuncSetDataListSht(ByVal ArgObjDataRow As DataRow,
                                           ByVal ArgIntRowCnt As Int32) As Int32

        ' Column layout of a row: 0 status mark, 1 customer ID, 2 name, 3 fiscal-year range, 4
        ' corporate/individual, 5 update time, 6 internal ID, 7–12 raw strings, then subsystem
        ' groups from column 13.
        Try
            ' The status cell is blanked here; PrvSubSetListRowColor writes "済" into it when the
            ' row reaches END.
            shtDataList(0, ArgIntRowCnt).Value = ""
            shtDataList(1, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("KomonsakiID"))
            shtDataList(2, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("KomonsakiName"))

            Dim IntNaibuID As Int32             '内部ID
            Dim StrKomonsakiID As String        '顧問先ID
            Dim StrNendo As String              '年度
            ' The From/To era strings are computed once here and reused for each subsystem's own
            ' range inside the loop below.
            Dim StrFromWareki As String = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(ArgObjDataRow("FromJigyoNendo")), 0)
            Dim DteKosin As Date                '更新日時
            Dim StrToWareki As String = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(ArgObjDataRow("ToJigyoNendo")), 0)

            '事業年度
            shtDataList(3, ArgIntRowCnt).Value = CmmCommon.ChgFormatWareki(StrFromWareki, 1, 2, True, "年度") & "～" &
                                                 CmmCommon.ChgFormatWareki(StrToWareki, 1, 2, True, "年度")

            '法人・個人区分
            If NullReplace.NInt(ArgObjDataRow("HojinKojinKbn")) = 0 Then
                ' A HojinKojinKbn of 0 shows the Hojin value; any other value shows 個人.
                shtDataList(4, ArgIntRowCnt).Value = Hojin
            Else
                shtDataList(4, ArgIntRowCnt).Value = "個人"
            End If

            '更新日時
            DteKosin = CmmCommon.NullReplaceDate(ArgObjDataRow("Kosin"))
            ' The update time uses the same era-year formatting as the fiscal years, followed by
            ' the time of day from GetHorMinSec.
            shtDataList(5, ArgIntRowCnt).Value = CmmCommon.ChgFormatWareki(CmmCommon.ChgWareki(DteKosin, 0), 1, 2, True, "年度") & " " &
                                                 CmmCommon.GetHorMinSec(DteKosin, 0, True)

            '内部ID
            StrKomonsakiID = NullReplace.NStr(ArgObjDataRow("KomonsakiID"))
            ' The cache key is the customer ID plus FromJigyoNendo as a string, so later lookups
            ' for the same pair reuse the ID found here.
            StrNendo = CommonAction.NullChangestr(ArgObjDataRow("FromJigyoNendo"))
            IntNaibuID = PrvFuncGetNaibuID(StrKomonsakiID, StrNendo)
            ' Column 6 holds the internal ID for the base fiscal year; each subsystem's ID is
            ' stored separately in its own group below.
            shtDataList(6, ArgIntRowCnt).Value = IntNaibuID

            ' Columns 7–12 are copied as plain strings with no date or era conversion.
            shtDataList(7, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("KensakuKey"))
            shtDataList(8, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("ParentKbn"))
            shtDataList(9, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("ParentChildKomonsakiID"))
            shtDataList(10, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("ParentChildNendo"))
            shtDataList(11, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("ZennenFromJigyoNendo"))
            shtDataList(12, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("ZennenToJigyoNendo"))

            Dim IntLoop As Int32                'ループカウンタ
            Dim StrSubSysInf As String          'サブシステム情報
            Dim StrSubSysNo As String           'サブシステム番号
            ' IntSubSysCnt advances only when a subsystem is written, so groups are packed with no
            ' gaps. If subsystem 2 is skipped, subsystem 3 goes into columns 17–20.
            Dim IntSubSysCnt As Int32 = 0       'サブシステム件数

            'サブシステム情報
            For IntLoop = 0 To 9
                ' Builds the column-name suffix "1" to "10". For example, IntLoop 2 gives "3",
                ' which reads ConstSubSystemID & "3" and "SubSystemFromJigyoNendo3".
                StrSubSysNo = Trim(CStr(IntLoop + 1))

                ' The first subsystem whose ID or From year is DBNull ends the loop, so no later
                ' suffix is read. Subsystems are expected to be filled in order from 1.
                If IsDBNull(ArgObjDataRow(ConstSubSystemID & StrSubSysNo)) Or
                   IsDBNull(ArgObjDataRow("SubSystemFromJigyoNendo" & StrSubSysNo)) Then
                    Exit For
                End If

                ' A non-null but empty ID or From year skips only this subsystem; the loop goes on
                ' and IntSubSysCnt does not change.
                If NullReplace.NStr(ArgObjDataRow(ConstSubSystemID & StrSubSysNo)).Length > 0 AndAlso
                   NullReplace.NStr(ArgObjDataRow("SubSystemFromJigyoNendo" & StrSubSysNo)).Length > 0 Then

                    ' StrNendo now holds the subsystem's base year, so each subsystem can get a
                    ' different internal ID for the same customer.
                    StrNendo = CommonAction.NullChangestr(ArgObjDataRow("SubSystemBaseFromJigyoNendo" & StrSubSysNo))

                    ' When ExecKbn is 1 and ShoriKbn is RECEPTION_ZAI or RECEPTION_ZEI (ignoring
                    ' case and outer spaces), the ID is the first element returned by
                    ' GetZaiNaibuID. Otherwise it comes from the cached lookup on the row's
                    ' customer ID and this base year.
                    If MyDataHolder.ExecKbn = 1 AndAlso
                       (Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse
                        Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI")) Then
                        IntNaibuID = GetZaiNaibuID(ArgObjDataRow, StrSubSysNo.ToString())(0)
                    Else
                        IntNaibuID = PrvFuncGetNaibuID(StrKomonsakiID, StrNendo)
                    End If

                    ' The cell value is "internalID_subsystemID_dataVersion_subsystemNaibuID". For
                    ' example, 15, "X", "2" and "8" give "15_X_2_8".
                    StrSubSysInf = CStr(IntNaibuID)
                    StrSubSysInf = StrSubSysInf & "_" & NullReplace.NStr(ArgObjDataRow(ConstSubSystemID & StrSubSysNo))
                    StrSubSysInf = StrSubSysInf & "_" & NullReplace.NStr(ArgObjDataRow("SubSystemDataVersion" & StrSubSysNo))
                    StrSubSysInf = StrSubSysInf & "_" & NullReplace.NStr(ArgObjDataRow("SubSystemNaibuID" & StrSubSysNo))
                    ' Group n (from 0) fills columns 13+4n to 16+4n: the first uses 13–16, the
                    ' second 17–20, and a tenth would reach 49–52. The grid needs that many
                    ' columns.
                    shtDataList(13 + IntSubSysCnt * 4, ArgIntRowCnt).Value = StrSubSysInf

                    StrFromWareki = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(ArgObjDataRow("SubSystemFromJigyoNendo" & StrSubSysNo)), 0)
                    StrToWareki = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(ArgObjDataRow("SubSystemToJigyoNendo" & StrSubSysNo)), 0)
                    shtDataList(14 + IntSubSysCnt * 4, ArgIntRowCnt).Value = CmmCommon.ChgFormatWareki(StrFromWareki, 1, 2, True, "年度") & "～" &
                                                                             CmmCommon.ChgFormatWareki(StrToWareki, 1, 2, True, "年度")

                    '前年度
                    Dim StrZennenNendo As String = ""
                    ' The previous-year range is shown only when both ends are non-null. It joins
                    ' the raw strings with "～" and does not convert them to era form, unlike
                    ' column 14; otherwise the cell gets an empty string.
                    If Not IsDBNull(ArgObjDataRow("SubSystemBaseZennenFromJigyoNendo" & StrSubSysNo)) And
                       Not IsDBNull(ArgObjDataRow("SubSystemBaseZennenToJigyoNendo" & StrSubSysNo)) Then
                        StrZennenNendo = NullReplace.NStr(ArgObjDataRow("SubSystemBaseZennenFromJigyoNendo" & StrSubSysNo)) & "～" &
                                         NullReplace.NStr(ArgObjDataRow("SubSystemBaseZennenToJigyoNendo" & StrSubSysNo))
                    End If
                    shtDataList(15 + IntSubSysCnt * 4, ArgIntRowCnt).Value = StrZennenNendo

                    shtDataList(16 + IntSubSysCnt * 4, ArgIntRowCnt).Value = NullReplace.NStr(ArgObjDataRow("SubSystemParentChildInfo" & StrSubSysNo))

                    ' Advances only after all four cells are written, which moves the next
                    ' subsystem to the next free group.
                    IntSubSysCnt += 1
                End If
            Next

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function

    '---------------------------------------------------------------
    ' メソッド名   : PrvFuncGetNaibuID
    ' Overview     : 顧問先・年度に対応する内部IDを取得する
    '---------------------------------------------------------------
    ' Arguments    : ArgStrKomonsakiNo As String   顧問先ID
    '              : ArgStrNendo As String         年度
    '---------------------------------------------------------------
    ' Returns      : 内部ID
    '---------------------------------------------------------------
    ' Notes        : 取得済みの内部IDは退避して再利用する
    '
    '---------------------------------------------------------------
    Private Function PrvFuncGetNaibuID(ByVal ArgStrKomonsakiNo As String,
                                       ByVal ArgStrNendo As String) As Int32
        ' Looks up the cache first and calls the database only when needed, so many rows for the
        ' same customer and year share one lookup and one ID.
        Dim IntLoop As Int32                'ループカウンタ
        Dim IntKmnInfCnt As Int32           '退避件数
        Dim StrKmnInf() As String           '退避情報
        Dim IntNewNaibuID As Int32          '取得した内部ID
        Dim StrKomonsakiID() As String      '顧問先ID配列
        Dim StrNendo() As String            '年度配列

        Try
            ' PrvStrKmnInf is the form-level cache of "customerID_year_naibuID" strings; Nothing
            ' means it is empty.
            If PrvStrKmnInf Is Nothing Then
                IntKmnInfCnt = 0
            Else
                IntKmnInfCnt = PrvStrKmnInf.Length
                For IntLoop = 0 To PrvStrKmnInf.Length - 1
                    ' Each entry is split by position: index 0 is the customer ID, 1 the year, 2
                    ' the internal ID.
                    StrKmnInf = Split(PrvStrKmnInf(IntLoop), "_")
                    ' Both sides are trimmed before comparing. The scan is linear and returns on
                    ' the first match.
                    If Trim(ArgStrKomonsakiNo) = Trim(StrKmnInf(0)) And
                       Trim(ArgStrNendo) = Trim(StrKmnInf(1)) Then
                        Return CInt(StrKmnInf(2))
                    End If
                Next
            End If

            ' One-element arrays are built because the lookup method takes arrays of IDs and
            ' years.
            ReDim StrKomonsakiID(0)
            ReDim StrNendo(0)
            StrKomonsakiID(0) = ArgStrKomonsakiNo
            StrNendo(0) = ArgStrNendo

            ' This may number a brand-new ID when no database row exists. Caching it below means a
            ' later row with the same customer and year gets the same new ID and does not trigger
            ' another numbering.
            IntNewNaibuID = PrvFuncGetRestoreReceptionNaibuID(StrKomonsakiID, StrNendo)

            '取得した内部IDを退避
            ReDim Preserve PrvStrKmnInf(IntKmnInfCnt)
            PrvStrKmnInf(IntKmnInfCnt) = ArgStrKomonsakiNo & "_" & ArgStrNendo & "_" & CStr(IntNewNaibuID)

            Return IntNewNaibuID

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function

    '---------------------------------------------------------------
    ' メソッド名   : PrvFuncGetRestoreReceptionNaibuID
    ' Overview     : 顧問先情報から内部IDを取得する
    '---------------------------------------------------------------
    ' Arguments    : ArgStrKomonsakiID() As String 顧問先ID
    '              : ArgStrNendo() As String       年度
    '---------------------------------------------------------------
    ' Returns      : 内部ID(存在しない場合は新規採番)
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Public Function PrvFuncGetRestoreReceptionNaibuID(ByVal ArgStrKomonsakiID() As String,
                                                      ByVal ArgStrNendo() As String) As Int32

        Try
            Dim RowKmnInf() As DataRow
            Dim DsKmnInf As DataSet = New DataSet

            DsKmnInf = Nothing
            RowKmnInf = Nothing

            ' The query gets the ID and year arrays; Select() with no filter returns every row of
            ' the first table.
            DsKmnInf = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic(UserContext, ArgStrKomonsakiID, ArgStrNendo)
            RowKmnInf = DsKmnInf.Tables(0).Select()

            ' With no matching row, a new number is taken from the "NaibuID" sequence. Caching
            ' that number is left to PrvFuncGetNaibuID.
            If RowKmnInf.Length = 0 Then
                '内部IDを採番
                Dim SaibanLogic As FwkSaibanLogicGW = New FwkSaibanLogicGW
                Return SaibanLogic.GetNumber(UserContext, "NaibuID")
            End If

            ' With one or more rows, only the first row's NaibuID is used, converted through NInt.
            Return NullReplace.NInt(RowKmnInf(0)("NaibuID"))

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function

    '---------------------------------------------------------------
    ' メソッド名   : PrvSubKmnDataErr
    ' Overview     : 顧問先データにて発生していたエラー
    '---------------------------------------------------------------
    ' Arguments    : ArgIntRowCnt As Int32     行カウント
    '              : ArgStrErrKbn As String    エラー情報
    '---------------------------------------------------------------
    ' Returns      : なし
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Private Sub PrvSubKmnDataErr(ByVal ArgIntRowCnt As Int32,
                                 ByVal ArgStrErrKbn As String)
        ' Handles an error reported for one customer row: colors the row, resolves the message,
        ' ends exclusive control, and logs the row to the progress file.
        Dim StrErrMsg As String     'エラーメッセージ
        Dim StrErrMsgWk() As String 'エラーメッセージ配列(ﾜｰｸ)

        Try


            '選択対象リストの背景色を設定()
            PrvSubSetListRowColor(ArgIntRowCnt, "ERR")

            'エラーメッセージ格納
            StrErrMsgWk = Strings.Split(ArgStrErrKbn, ",")
            'エラーメッセージ設定
            StrErrMsg = PrvFuncGetErrMessage(StrErrMsgWk(0), StrErrMsgWk(1))   'エラーメッセージ設定

            '終了処理(排他制御解除・ログ出力)
            HaitaEnd()

            '経過確認用ファイル書き込み
            CreateDataListSituation(StrErrMsg, ArgIntRowCnt)

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Sub

    '---------------------------------------------------------------
    ' メソッド名   : PrvSubSetListRowColor
    ' Overview     : 一覧の行の背景色を設定する
    '---------------------------------------------------------------
    ' Arguments    : ArgIntRowCnt As Int32 行カウント
    '              : ArgStrKbn As String 判断区分
    '                                       ERR:エラー・UNDER:処理中・END:完了・CANCEL:中止 
    '---------------------------------------------------------------
    ' Returns      : なし
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Private Function PrvSubSetListRowColor(ByVal ArgIntRowCnt As Int32,
                                           ByVal ArgStrKbn As String)

        Try
            ' The key is trimmed and uppercased. ERR, UNDER, END and CANCEL are handled, and any
            ' other value leaves the row unchanged.
            Select Case UCase(Trim(ArgStrKbn))
                Case "ERR"
                    shtDataList.Rows(ArgIntRowCnt).BackColor = Color.Red

                Case "UNDER"
                    ' DoEvents before and after each change lets the form repaint and handle
                    ' messages while long processing runs on the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    ' UNDER also moves the grid's active position to column 0 of the row being
                    ' processed.
                    shtDataList.ActivePosition = New Position(0, ArgIntRowCnt)
                    shtDataList.Rows(ArgIntRowCnt).BackColor = Color.FromArgb(RGB(175, 230, 230))
                    System.Windows.Forms.Application.DoEvents()

                Case "END"
                    System.Windows.Forms.Application.DoEvents()
                    shtDataList.Rows(ArgIntRowCnt).BackColor = Color.White
                    ' END turns the row white and writes the completion mark into status column 0.
                    shtDataList(0, ArgIntRowCnt).Text = "済"
                    System.Windows.Forms.Application.DoEvents()

                Case "CANCEL"
                    System.Windows.Forms.Application.DoEvents()
                    ' CANCEL only restores white; unlike END, it leaves no mark in column 0.
                    shtDataList.Rows(ArgIntRowCnt).BackColor = Color.White
                    System.Windows.Forms.Application.DoEvents()

                Case Else
            End Select

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function
    '---------------------------------------------------------------
    ' メソッド名   : PrvFuncGetErrMessage
    ' Overview     : エラーメッセージ格納
    '---------------------------------------------------------------
    ' Arguments    : ArgStrErrKbn As String        エラー対象
    '              : ArgStrErrMethod As String     エラー対象(詳細)
    '---------------------------------------------------------------
    ' Returns      : エラーメッセージ
    '---------------------------------------------------------------
    ' Notes        :
    '---------------------------------------------------------------
    Private Function PrvFuncGetErrMessage(ByVal ArgStrErrKbn As String,
                                           Optional ByVal ArgStrErrMethod As String = Nothing) As String
        ' Maps an error key to a user message. Most keys append ArgStrErrMethod in parentheses as
        ' the detail.
        Dim RtnStrErrMsg As String      'メソッド戻り値

        Try
            'エラーメッセージ設定
            Select Case UCase(Trim(ArgStrErrKbn))
                ' ERR_EC and the keys from ERR_DUPKMNNENDO through ERR_EXISTRCP give fixed texts
                ' and ignore ArgStrErrMethod.
                Case "ERR_EC"   '同一の顧問先が他で使用中
                    RtnStrErrMsg = "同一の顧問先が他で使用中。"

                Case "ERR_ER"   '排他制御の解除に失敗しました。
                    RtnStrErrMsg = "排他制御の解除に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_TABLE"    '処理の対象となるﾃｰﾌﾞﾙが存在しません。
                    RtnStrErrMsg = "処理の対象となるテーブルが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_RECORD"   '処理の対象となるﾚｺｰﾄﾞが１件も存在しません。
                    RtnStrErrMsg = "処理の対象となるレコードが１件も存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_KMNDATA"  '処理の対象となる顧問先ﾃﾞｰﾀが存在しません。
                    RtnStrErrMsg = "処理の対象となる顧問先データが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_CMMDATA"  '処理の対象となる共通ﾃﾞｰﾀが存在しません。
                    RtnStrErrMsg = "処理の対象となる共通データが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_TXTFILE"  '処理の対象となるﾃｷｽﾄﾌｧｲﾙが存在しません。
                    RtnStrErrMsg = "処理の対象となるTXTファイルが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_EXISTFOL"  '指定されたフォルダが存在しません。
                    RtnStrErrMsg = "フォルダが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_EXISTDATA"  '指定されたデータが存在しません。(C021941)
                    RtnStrErrMsg = "データが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_EXISTMELTFILE"  '指定されたファイルが存在しません。(C024729)
                    RtnStrErrMsg = "解凍処理するファイルがみつかりません。(" & ArgStrErrMethod & ")"

                Case "ERR_EXISTCOMDT"   'データの存在チェックでエラーとなった場合(C024729)
                    RtnStrErrMsg = "通信データが存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_EXISTKMN"   '処理の対象となる顧問先が存在しません(A変形)
                    RtnStrErrMsg = "処理の対象となる顧問先が存在しません。(" & ArgStrErrMethod & ")"

                Case "ERR_CREATEFOL"                                                                          'フォルダーの作成に失敗しました。
                    RtnStrErrMsg = "フォルダーの作成に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_PRESSZIP"                                                                          '圧縮処理に失敗しました。
                    RtnStrErrMsg = "圧縮処理に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_MELTZIP"                                                                          '解凍処理に失敗しました。
                    RtnStrErrMsg = "解凍処理に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_MOVEDATA"                                                                          'ファイルの移動に失敗しました。
                    RtnStrErrMsg = "ファイルの移動に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_KMNINF"                                                                             '顧問先情報ファイルの作成に失敗しました。
                    RtnStrErrMsg = "顧問先情報ファイルの作成に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_IMP"
                    RtnStrErrMsg = "インポートに失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_DELFILE"                                                                          'ファイルの削除処理に失敗しました。
                    RtnStrErrMsg = "ファイルの削除処理に失敗しました。(" & ArgStrErrMethod & ")"

                Case "ERR_DUPKMNNENDO"                                                                          '取込側の顧問先データが重複しています。
                    RtnStrErrMsg = "取込側の顧問先データが重複しています。vbCrLfテクニカルセンターへお問い合わせください。"

                Case "ERR_DUPKMNPARENT"                                                                          '取込側の顧問先データが重複しています。
                    RtnStrErrMsg = "取込側の顧問先データが重複しています。vbCrLfテクニカルセンターへお問い合わせください。"

                Case "ERR_DUPKMNZENNEN"                                                                          '取込側の顧問先データが重複しています。
                    RtnStrErrMsg = "取込側の顧問先データが重複しています。vbCrLfテクニカルセンターへお問い合わせください。"

                Case "ERR_SWKKANJO"  '仕訳に使用されている勘定科目が、マスタでは未使用（未登録）です。
                    RtnStrErrMsg = "仕訳に使用されている勘定科目が、マスタでは未使用（未登録）です。"

                Case "ERR_SWKHOJO"  '仕訳に使用されている補助科目が、マスタに登録されていません。
                    RtnStrErrMsg = "仕訳に使用されている補助科目が、マスタに登録されていません。"

                Case "ERR_SWKBMN"  '仕訳に使用されている部門が、マスタに登録されていません。
                    RtnStrErrMsg = "仕訳に使用されている部門が、マスタに登録されていません。"

                Case "ERR_KMKTK"  '送信(出力)側と取込側の科目体系が異なっているため、取り込むことができません。
                    RtnStrErrMsg = "送信(出力)側と取込側の科目体系が異なるため、取り込むことができません。" &
                                    "①または②をおこなってから、取込処理をおこなってください。vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg &
                                    "①グループメニュー内『13．特別処理』⇒『62．科目体系変更』で、同じ科目体系に変更する。vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg &
                                    "②取込側で送信(出力)側と同じ科目体系の顧問先を作成する。"

                Case "ERR_SWKJIGYO"     '事業年度以外の仕訳が含まれています。
                    RtnStrErrMsg = "事業年度以外の仕訳が含まれています。"

                Case "ERR_SENDMST"  '送信するマスタデータが存在しません。
                    RtnStrErrMsg = "送信するマスタデータが存在しません。"

                Case "ERR_SENDSWK"  '送信する仕訳データが存在しません。
                    RtnStrErrMsg = "送信する仕訳データが存在しません。"

                Case "ERR_ZEIMU"    '指定されたサブシステムが使用されていません
                    RtnStrErrMsg = "指定されたサブシステムが使用されていません。"

                Case "ERR_EXISTRCP"     '事業年度が異なるため、処理を行わない
                    RtnStrErrMsg = "送信(出力)側と取込側で「事業年度」が異なるため、取り込むことができません。" &
                        "（「事業年度」が一致している場合は、ヘルプ⇒目次『困ったときには』⇒「Ｑ&Ａ」⇒データ通信のＱ５をご覧ください。）vbCrLf" &
                        "vbCrLf" &
                        "＜取込側の事業年度が古い場合＞vbCrLf" &
                        "取込側で『処理年度更新』をおこない、再度、取込処理をおこなってください。vbCrLf" &
                        "vbCrLf" &
                        "＜送信（出力）側の事業年度が古い場合＞vbCrLf" &
                        "送信（出力）側で『処理年度更新』をおこない、再度、送信（出力）処理をおこなってください。"


                ' ERR_DV builds its text from the form members subsystemName, fileDataVersion and
                ' dbDataVersion, which must hold the current values before this call;
                ' ArgStrErrMethod is not used.
                Case "ERR_DV"   'バージョン相違
                    RtnStrErrMsg = "データ形式が異なるため、取り込むことができません。vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & subSystemName & "のデータ形式vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "　送信(出力)側：" & fileDataVersion & "vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "　　　　  取込側：" & dbDataVersion & "vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "＜取込側のデータ形式が古い場合＞vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "取込側で処理メニュー画面を表示し、最新データに変換後、取込処理をおこなってください。vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "＜送信（出力）側のデータ形式が古い場合＞vbCrLf"
                    RtnStrErrMsg = RtnStrErrMsg & "送信（出力）側で処理メニュー画面を表示し、最新データに変換後、送信（出力）処理からおこなってください。"

                Case "ERR_MOTO_VEROLD", "ERR_MOTO_VERNEW" 'バージョン相違 zh3
                    ' These two keys are passed on as received, not trimmed or uppercased,
                    ' together with the detail.
                    RtnStrErrMsg = SetVerErrMsg(ArgStrErrKbn, ArgStrErrMethod) 

                Case Else
                    ' An unknown key is returned unchanged, so a caller can pass a ready-made
                    ' message text as the key.
                    RtnStrErrMsg = ArgStrErrKbn
            End Select

            ' The result is returned by assigning to the function name.
            PrvFuncGetErrMessage = RtnStrErrMsg

        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function

    '---------------------------------------------------------------
    ' メソッド名   : CreateDataListSituation
    ' Overview     : エラー内容とエラーが発生した顧問先情報をテキストファイルに書き出す
    '---------------------------------------------------------------
    ' Arguments    : ErrMessage As String  エラーメッセージ
    '              : RowCount As Integer   行カウント
    '---------------------------------------------------------------
    ' Returns      : なし
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Private Function CreateDataListSituation(ByVal ErrMessage As String, ByVal RowCount As Integer) As Integer
        ' Fills in the customer details for a grid row and forwards them to the five-string
        ' overload.
        Dim FromNendoSeireki As String
        Dim ToNendoSeireki As String
        Dim ErrKomonsakiID As String
        Dim ErrKomonsakiName As String

        Dim NendoInfo() As String

        Dim i As Integer

        Try

            ' The ID and name are read as the displayed text of columns 1 and 2, which
            ' PrvFuncSetDataListSht filled.
            ErrKomonsakiID = shtDataList(1, RowCount).Text
            ErrKomonsakiName = shtDataList(2, RowCount).Text

            ' Column 3 holds "from年度～to年度", so splitting on "～" gives the two era-year strings;
            ' each is turned into a Western year by ChgSeireki.
            NendoInfo = Split(CommonAction.NullChangestr(shtDataList(3, RowCount).Value), _
                                                               "～")

            ' Part 0 becomes the From year, and any later part is converted from NendoInfo(1).
            For i = 0 To NendoInfo.Length - 1
                If (i = 0) Then
                    FromNendoSeireki = CmmCommon.ChgSeireki(NendoInfo(0))
                Else
                    ToNendoSeireki = CmmCommon.ChgSeireki(NendoInfo(1))
                End If
            Next

            ' The result is the five-string overload's return value.
            CreateDataListSituation = CreateDataListSituation(ErrMessage, ErrKomonsakiID, ErrKomonsakiName, _
                                                              FromNendoSeireki, ToNendoSeireki)


        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function

    ''' <summary>
    ''' [メソッド名] CreateDataListSituation
    ''' [機能] エラー内容と顧問先情報をテキストファイルに追記する
    ''' </summary>
    ''' <param name="ErrMessage">メッセージ</param>
    ''' <param name="ErrKomonsakiID">顧問先ID</param>
    ''' <param name="ErrKomonsakiName">顧問先名</param>
    ''' <param name="ErrFromNendo">事業年度（開始）</param>
    ''' <param name="ErrToNendo">事業年度（終了）</param>
    ''' <remarks>テキスト出力</remarks>
    Private Function CreateDataListSituation(ByVal ErrMessage As String, ByVal ErrKomonsakiID As String, ByVal ErrKomonsakiName As String, _
                                             ByVal ErrFromNendo As String, ByVal ErrToNendo As String) As Integer
   	
        'ファイルパス
        Dim strFilePath As String

        'ファイル情報クラス
        Dim FiFileInfo As FileInfo

        'ファイルストリーム
        Dim FsFileStream As System.IO.FileStream

        'ストリームライタークラス
        Dim SwStreamWriter As StreamWriter

        'データ
        Dim StrOutData As String

        Try

            ' Every error line goes to the file returned by GetDLSFilePath(0).
            strFilePath = CmmCommon.GetDLSFilePath(0)


            'ファイル情報クラスの取得

            FiFileInfo = New FileInfo(strFilePath)
            'ディレクトリが存在しない場合ディレクトリを作成
            If System.IO.Directory.Exists(FiFileInfo.DirectoryName) = False Then
                System.IO.Directory.CreateDirectory(FiFileInfo.DirectoryName)
            End If
            '使用が終わったら、解放する
            FiFileInfo = Nothing

            'ファイルストリームの作成
            '引数 (1-ファイル名 2-動作)
            FsFileStream = New System.IO.FileStream(strFilePath, System.IO.FileMode.Append)

            'ストリームライタークラスの作成
            SwStreamWriter = New StreamWriter(FsFileStream)

            ' One comma-joined line: message, customer ID, name, From year, To year.
            StrOutData = ErrMessage & "," & ErrKomonsakiID & "," & ErrKomonsakiName & "," & _
                                     ErrFromNendo & "," & ErrToNendo

            ' WriteLine ends the record with a line break, so each error is one line in the file.
            SwStreamWriter.WriteLine(StrOutData)                       '書き込み
            '閉じる
            SwStreamWriter.Close()
            ' The writer is closed before the stream, which flushes the buffered line to the file.
            FsFileStream.Close()
        Catch exp As Exception
            '呼び出し元に例外処理を任せる
            Throw exp

        End Try

    End Function
    '---------------------------------------------------------------
    ' メソッド名   : PrvSubCmmErr
    ' Overview     : 共通関係エラー 
    '---------------------------------------------------------------
    ' Arguments    : ArgStrErrMsg As String エラーメッセージ
    '---------------------------------------------------------------
    ' Returns      : なし
    '---------------------------------------------------------------
    ' Notes        :
    '
    '---------------------------------------------------------------
    Private Sub PrvSubCmmErr(ByVal ArgStrErrMsg As String)
        ' Ends the whole run on a common error: sets the end status, releases exclusive control,
        ' and closes the form.
        Dim StrErrMsgWk() As String

        'エラーメッセージ格納
        StrErrMsgWk = Strings.Split(ArgStrErrMsg, ",")

        ' Only the first comma field is read, so no comma is needed. A field of "CANCEL" (any
        ' case, outer spaces ignored) means the run was cancelled; anything else is an error exit.
        If Trim(UCase(StrErrMsgWk(0))) = "CANCEL" Then
            MyDataHolder.Status = Me.EndStatusCons.Cancel
        Else
            MyDataHolder.Status = Me.EndStatusCons.ErrExit
        End If

        '終了処理(排他制御解除・ログ出力)
        HaitaEnd()

        ' The status is set and HaitaEnd has run before the form closes.
        Me.Close()

    End Sub
End Class
