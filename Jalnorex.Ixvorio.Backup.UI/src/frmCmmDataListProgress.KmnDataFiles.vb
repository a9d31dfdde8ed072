' Builds KMN data, common-master and INF/SP output files for one row of the shtDataList grid, as
' part of a backup, restore, transmission or reception run chosen by MyDataHolder.ShoriKbn.
' PrvFuncGetListKmnInf must run first: it scans the row's cells and fills the shared arrays
' PrvStrSaveSubSysInf, PrvStrSaveNaibuID and PrvStrSaveDataVersion. The other functions read those
' arrays and call PrvFuncCreateTXTFile once per collected subsystem, plus one extra common "Cmm"
' pass. They then zip the results and, when PrvIntBKSakiDrvKbn is 2, move them with
' PrvFuncMoveDataFile. No function returns a value; each reports through PrvStrErrMsg as "SUCCESS"
' or "STATUS,FunctionName", and callers split that on the comma.
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library.CSV
Imports System.Text

Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'MODIFY Start 2009.07.08 SEPERATE_DP_DISK
    'MODIFY End 2009.07.08 SEPERATE_DP_DISK

    ''' <summary>
    ''' KMNDATA処理 
    ''' </summary>
    ''' <param name="ArgIntRowCnt">処理対象スプレッドの行数</param>
    ''' <remarks></remarks>
    Private Function PrvFuncGetListKmnInf(ByVal ArgIntRowCnt As Integer) As String

        ' Reused buffer for building the suffixed internal-ID names in restore and reception
        ' modes; it is cleared before each use.
        Dim PsbDataVer As New System.Text.StringBuilder
        Try
            'カウント・内部ＩＤの初期化
            PrvIntSubSysInfCnt = 0
            ' Every call starts the subsystem and internal-ID lists from empty, so only the
            ' current row's cells are collected.
            PrvIntNIDCnt = 0
            PrvStrSaveSubSysInf = Nothing
            PrvStrSaveNaibuID = Nothing
            'データバージョンの初期化
            'バックアップの場合
            If MyDataHolder.ShoriKbn.Equals("TRANSMISSION") OrElse _
               MyDataHolder.ShoriKbn.Equals("RECEPTION") OrElse _
               MyDataHolder.ShoriKbn.Equals("TRANSMISSION_ZAI") OrElse _
               MyDataHolder.ShoriKbn.Equals("RECEPTION_ZAI") OrElse _
               MyDataHolder.ShoriKbn.Equals("TRANSMISSION_ZEI") OrElse _
               MyDataHolder.ShoriKbn.Equals("RECEPTION_ZEI") Then
                ' The data-version list is reset only in transmission and reception modes. In
                ' BACKUP and RESTORE it carries over between calls, so versions seen on earlier
                ' rows are not added again.
                PrvIntDVCnt = 0
                PrvStrSaveDataVersion = Nothing
            End If

            ' This is the column stride of the scan. It stays 0 when ShoriKbn matches none of the
            ' cases below.
            Dim IntCmsPtn As Integer     '分割パターン

            'サブシステムの分割パターンを設定
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                    ' Backup and transmission rows are read at every second column from
                    ' PrvIntSubSysStartCol.
                    IntCmsPtn = 2
                Case "RESTORE", "RECEPTION", "RECEPTION_ZAI", "RECEPTION_ZEI"
                    ' Restore and reception rows are read at every fourth column.
                    IntCmsPtn = 4
            End Select

            '内部ＩＤ取得処理
            For IntCnt As Integer = PrvIntSubSysStartCol To shtDataList.MaxColumns - 1 Step IntCmsPtn
                Dim StrArrSplitData() As String

                ' Cells of three characters or fewer are skipped. Any other cell must split on "_"
                ' into at least three parts, or indexing below throws and the exception is
                ' rethrown.
                If shtDataList(IntCnt, ArgIntRowCnt).Text.Length > 3 Then
                    '列コンポーネント名「表示名称＿内部ＩＤ」での分割
                    StrArrSplitData = Split(shtDataList(IntCnt, ArgIntRowCnt).Text, "_")

                    Dim StrNaibuID As String '内部ＩＤ
                    Dim StrDataVerID As String   'データバージョンＩＤ
                    Dim StrNaibuDataName As String '属性名称
                    ' Example: "ABC_Zai_V01" gives name "ABC", part 1 "Zai" (used later as the
                    ' subsystem code) and data version "V01".
                    StrNaibuDataName = StrArrSplitData(0)
                    StrNaibuID = StrArrSplitData(1)
                    StrDataVerID = StrArrSplitData(2)

                    ' A cell whose second part is blank adds nothing to any of the three lists.
                    If Trim(StrNaibuID).Length <> 0 Then
                        '内部ＩＤと処理日時の配列に追加
                        ReDim Preserve PrvStrSaveSubSysInf(PrvIntSubSysInfCnt)
                        ' The whole cell text is stored, not the parts, because
                        ' PrvFuncCreateKMNDTFile and PrvFuncCreateComCmmDtFL split it again.
                        PrvStrSaveSubSysInf(PrvIntSubSysInfCnt) = shtDataList(IntCnt, ArgIntRowCnt).Text
                        PrvIntSubSysInfCnt = PrvIntSubSysInfCnt + 1

                        '外部区分が取得されていない場合
                        If PrvFuncHasDataVersion(PrvStrSaveDataVersion, StrDataVerID) = False Then
                            ' ReDim Preserve grows the array by one element, and the counter
                            ' doubles as the next free index. Each distinct version is added once.
                            ReDim Preserve PrvStrSaveDataVersion(PrvIntDVCnt)
                            PrvStrSaveDataVersion(PrvIntDVCnt) = StrDataVerID
                            '外部区分個数加算
                            PrvIntDVCnt = PrvIntDVCnt + 1
                        End If

                        '内部ＩＤが取得されていない場合
                        If PrvFuncHasNaibuName(PrvStrSaveNaibuID, StrNaibuDataName) = False Then
                            '内部ＩＤの配列に追加
                            ReDim Preserve PrvStrSaveNaibuID(PrvIntNIDCnt)
                            ' A name is added only if no stored entry has the same text before its
                            ' first "_". This deduplicates by name even after a suffix has been
                            ' appended.
                            PrvStrSaveNaibuID(PrvIntNIDCnt) = StrNaibuDataName

                            'リストアまたは受信の場合
                            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RESTORE") OrElse _
                                Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION") OrElse _
                                Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse _
                                Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                                '内部ＩＤ（後半４桁の場合）
                                PsbDataVer.Remove(0, PsbDataVer.Length)
                                ' In restore and reception modes, the fourth part of the cell is
                                ' appended. Example: "ABC_Zai_V01_0001" stores "ABC_0001", and a
                                ' later "ABC" still counts as a duplicate.
                                PsbDataVer.Append(PrvStrSaveNaibuID(PrvIntNIDCnt))
                                PsbDataVer.Append("_")
                                PsbDataVer.Append(StrArrSplitData(3))
                                PrvStrSaveNaibuID(PrvIntNIDCnt) = PsbDataVer.ToString
                            End If

                            '内部ＩＤカウントを１加算
                            PrvIntNIDCnt = PrvIntNIDCnt + 1
                        End If
                    End If
                End If
            Next
            ' Success is reported through PrvStrErrMsg; the function itself returns no value.
            PrvStrErrMsg = "SUCCESS"

        Catch ExCancel As Pap05InvalidOperationException
            ' The Pap05InvalidOperationException type marks a cancel. It becomes the
            ' "CANCEL,function" status instead of propagating, while every other exception is
            ' rethrown.
            PrvStrErrMsg = "CANCEL,PrvFuncGetListKmnInf"
        Catch ExIgnore As Exception
            '集合例外をスロー
            Throw ExIgnore
        End Try

    End Function

    ''' <summary>
    ''' 外部区分の重複チェック
    ''' </summary>
    ''' <param name="ArgStrTarget">チェック対象配列</param>
    ''' <param name="ArgStrChkItem">チェック対象項目</param>
    ''' <returns>True:設定済み False:未設定</returns>
    ''' <remarks>チェック対象項目が配列に設定されているか</remarks>
    Private Function PrvFuncHasDataVersion(ByVal ArgStrTarget() As String, _
                                            ByVal ArgStrChkItem As String) As Boolean

        Try
            Dim IntCount As Integer

            'チェック対象が存在しないときはFalse
            If ArgStrTarget Is Nothing Then Return False

            '既存の配列に指定された要素がある場合は、Trueを返す
            For IntCount = 0 To ArgStrTarget.Length - 1
                ' Exact whole-string match; a Nothing array returns False, as checked above.
                If ArgStrTarget(IntCount) = ArgStrChkItem Then
                    Return True
                End If
            Next

            '指定された要素がない場合、Falseを返す
            Return False

        Catch ExIgnore As Exception
            '集合例外をスロー
            Throw ExIgnore
        End Try

    End Function

    ''' <summary>
    ''' 内部ＩＤ名称の重複チェック（"_"以降を除いて比較）
    ''' </summary>
    Private Function PrvFuncHasNaibuName(ByVal ArgStrTarget() As String, _
                                          ByVal ArgStrChkItem As String) As Boolean
        ' A Nothing array means nothing has been collected yet, so the name counts as new.
        If ArgStrTarget Is Nothing Then Return False
        For Each StrItem As String In ArgStrTarget
            ' Only the text before the first "_" of each stored entry is compared. This lets
            ' "ABC_0001" match "ABC".
            If Split(StrItem, "_")(0) = ArgStrChkItem Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' KMNDatファイル生成処理
    ''' </summary>
    ''' <param name="ArgIntRowCnt">処理対象の行数</param>
    ''' <remarks></remarks>
    Private Function PrvFuncCreateKMNDTFile(ByVal ArgIntRowCnt As Integer) As String

        ' One counter per failure kind. Each is compared against the pass count after the loop to
        ' decide the final status.
        Dim IntKMNDTCnt As Integer = 0      '成功したKMNDatファイル生成数
        Dim IntFLErrCnt As Integer = 0      'テーブルアクセスエラー数を示すカウンタ
        Dim IntDBErrCnt As Integer = 0      'レコード取得エラー数を示すカウンタ
        Dim IntWTErrCnt As Integer = 0      'テキストファイル書込みエラー数を示すカウンタ
        Dim IntZipErrCnt As Integer = 0     '圧縮エラー数を示すカウンタ
        Dim PrvStrKmnFName As New System.Text.StringBuilder   '圧縮ファイル名

        Try
            '処理対象のサブシステムなし
            If PrvStrSaveSubSysInf Is Nothing Then
                PrvStrErrMsg = "ERR_KMNDATA,PrvFuncCreateKMNDTFile"
                Exit Try
            End If

            Dim ZipPathList() As String      '圧縮したファイル名一覧
            Dim IntCnt As Integer
            ' The loop below makes one pass per collected subsystem plus one extra common pass.
            ' For example, three subsystems give IntPassCnt = 4.
            Dim IntPassCnt As Integer = PrvStrSaveSubSysInf.Length + 1

            'サブシステム数分ループ
            For IntCnt = 0 To PrvStrSaveSubSysInf.Length
                Dim StrSubSysCode As String   'サブシステムコード
                Dim StrKmnDataVer As String   '区分データバージョン
                Dim StrArrKmnNaibuID() As String '内部ＩＤ

                ' This is the extra final pass. It writes the "Cmm" data for every collected
                ' internal ID together, with an empty data version.
                If IntCnt = PrvStrSaveSubSysInf.Length Then

                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("TRANSMISSION_ZEI") AndAlso MyDataHolder.ExecKbn = 1 Then
                        'INF作成でCSVデータ指定の場合は処理しない
                        IntPassCnt -= 1
                        ' For TRANSMISSION_ZEI with ExecKbn 1, the common pass is skipped.
                        ' IntPassCnt is reduced so the all-failed checks below still compare
                        ' against the passes actually made.
                        Exit For
                    End If

                    'サブシステムコードとデータバージョンに共通を設定
                    StrSubSysCode = "Cmm"

                    'サブシステム配列に内部ＩＤ配列を設定
                    StrArrKmnNaibuID = PrvStrSaveNaibuID

                    StrKmnDataVer = ""

                Else
                    Dim StrArrSaveDataVer() As String           '内部ＩＤ、データバージョンバージョンＩＤの分割バッファ
                    ' The stored cell text is split again: part 1 is the subsystem code, part 0
                    ' the internal ID and part 2 the data version.
                    StrArrSaveDataVer = Split(PrvStrSaveSubSysInf(IntCnt), "_")

                    'サブシステムコードとデータバージョンを設定
                    StrSubSysCode = StrArrSaveDataVer(1)

                    'サブシステム配列に内部ＩＤ配列を設定
                    ReDim Preserve StrArrKmnNaibuID(0)
                    ' A one-element ID array is passed, so each subsystem pass extracts only its
                    ' own internal ID.
                    StrArrKmnNaibuID(0) = StrArrSaveDataVer(0)

                    'データバージョンを設定
                    StrKmnDataVer = StrArrSaveDataVer(2)
                End If

                'データリストパラメータ構造体に戻した、TXTファイル生成関数
                Call PrvFuncCreateTXTFile(PrvFuncSetDataListParam(StrSubSysCode, "", -1, "", "", "0", "", ""), _
                                            StrArrKmnNaibuID, StrKmnDataVer, Nothing)

                ' PrvFuncCreateTXTFile reports through PrvStrErrMsg. Only the token before the
                ' comma decides the outcome.
                Dim StrArrResBuf() As String   'TXTファイル生成関数戻り値

                'TXTファイル生成関数戻り値分割
                StrArrResBuf = Split(PrvStrErrMsg, ",")

                '結果判定
                Select Case Trim(StrArrResBuf(0))
                    ' A cancel stops the whole loop at once; no zip list is built and no status
                    ' aggregation runs.
                    Case "CANCEL"
                        PrvStrErrMsg = "CANCEL,PrvFuncCreateKMNDTFile"
                        Exit Try
                    Case "ERR_TABLE"
                        IntFLErrCnt += 1    'テーブルアクセスエラー数をカウント
                    Case "ERR_RECORD"
                        IntDBErrCnt += 1    'レコード取得エラー数をカウント
                    Case "ERR_TXTFILE"
                        IntWTErrCnt += 1    'テキストファイル書込みエラー数をカウント
                    Case "SUCCESS"
                        '圧縮するファイルパスの設定
                        Dim StrArrPathList(0) As String
                        ' Everything matching *.TXT in the work folder is zipped into
                        ' "<subsystem>.ZIP", for example "Zai.ZIP", or "Cmm.ZIP" for the common
                        ' pass.
                        StrArrPathList(0) = "*.TXT"

                        '圧縮ファイル名の設定
                        PrvStrKmnFName.Remove(0, PrvStrKmnFName.Length)
                        PrvStrKmnFName.Append(Trim(StrSubSysCode))
                        PrvStrKmnFName.Append(".ZIP")

                        'ファイルの圧縮処理
                        Call PrvFuncPressZip(PrvStrShoriFolPath, PrvStrKmnFName.ToString, StrArrPathList)

                        '圧縮処理成功判定
                        If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                            IntZipErrCnt += 1

                        Else
                            ' Only zips that succeed are listed, and this list is the input to the
                            ' final archive below.
                            ReDim Preserve ZipPathList(IntKMNDTCnt)
                            ZipPathList(IntKMNDTCnt) = PrvStrKmnFName.ToString
                            'KMNDatファイル生成数をカウント()
                            IntKMNDTCnt += 1
                        End If
                End Select
            Next

            ' Success is assumed first. Each check below overrides it only when every pass failed
            ' with the same error kind; a later match wins.
            PrvStrErrMsg = "SUCCESS"
            '全てのサブシステムが失敗した場合
            If IntFLErrCnt = IntPassCnt Then
                PrvStrErrMsg = "ERR_TABLE,PrvFuncCreateKMNDTFile"
            End If

            If IntDBErrCnt = IntPassCnt Then
                PrvStrErrMsg = "ERR_RECORD,PrvFuncCreateKMNDTFile"
            End If

            If IntWTErrCnt = IntPassCnt Then
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncCreateKMNDTFile"
            End If

            If IntZipErrCnt = IntPassCnt Then
                PrvStrErrMsg = "ERR_PRESSZIP,PrvFuncCreateKMNDTFile"
            End If

            ' Mixed failures that still cover every pass also fail. For example, with 3 passes, 1
            ' table error plus 2 write errors sum to 3 and give ERR_KMNDATA. A status outside the
            ' listed ones is neither counted nor zipped.
            If (Trim(UCase(PrvStrErrMsg)) = "SUCCESS") And _
                IntFLErrCnt + IntDBErrCnt + IntWTErrCnt + IntZipErrCnt = IntPassCnt Then

                PrvStrErrMsg = "ERR_KMNDATA,PrvFuncCreateKMNDTFile"
            End If

            '失敗した場合
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                ' If at least one pass produced a zip, processing goes on to the final archive.
                Exit Try
            End If

            Dim StrArrBikoBuf() As String                   '分割バッファ
            Dim StrZipName As String                        '圧縮後ファイル名前


            '作業フォルダ内Zipへ圧縮
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP"
                    ' The text of grid column 3 before "～" is converted by CmmCommon.ChgSeireki
                    ' and formatted for a file name. It is then joined with column 1 and a mode
                    ' prefix to form the archive name.
                    StrArrBikoBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrZipName = "BAKKMNDT_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrBikoBuf(0))) + ".ZIP"     '20091001 mod strart 2009.07.08 BUILD_FROM_CLIENT 1004対応

                Case "TRANSMISSION"
                    StrArrBikoBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrZipName = "COMKMNDT_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrBikoBuf(0))) + ".ZIP"     '20091001 mod end 2009.07.08 BUILD_FROM_CLIENT 1004対応

                Case "TRANSMISSION_ZEI"
                    StrArrBikoBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrZipName = "COMZEIDT_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrBikoBuf(0))) + ".ZIP"     '20091001 mod strart 2009.07.08 BUILD_FROM_CLIENT 1004対応

            End Select

            'ファイルの圧縮処理
            Call PrvFuncPressZip(PrvStrShoriFolPath, StrZipName, ZipPathList)      '作業フォルダ内Zipへ圧縮

            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try

            ' When PrvIntBKSakiDrvKbn is 2, the output is moved by PrvFuncMoveDataFile, and a
            ' failure there becomes the function's result.
            If (PrvIntBKSakiDrvKbn = 2) Then                              'ADD 2011/05/30
                Call PrvFuncMoveDataFile()  'バックアップ内フォルダへの移動処理     'ADD 2011/05/30

                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try   'ADD 2011/05/30
            End If                                                       'ADD 2011/05/30

            ' Reached only when zipping and the optional move both succeeded.
            PrvStrErrMsg = "SUCCESS"

        Catch ExCancel As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncCreateKMNDTFile"
        Catch ExIgnore As Exception
            '集合例外をスロー
            Throw ExIgnore
        End Try

    End Function

    ''' <summary>
    ''' 共通コンポーネントマスタの抽出
    ''' </summary>
    ''' <param name="ArgIntRowCnt">処理対象の行数</param>
    ''' <remarks></remarks>
    Private Function PrvFuncCreateComCmmDtFL(ByVal ArgIntRowCnt) As String

        ' Same aggregation scheme as PrvFuncCreateKMNDTFile, but without a zip-error count,
        ' because zipping happens once after the loop.
        Dim IntFLErrCnt As Integer = 0                                          'テーブルアクセスエラー数を示すカウンタ
        Dim IntDBErrCnt As Integer = 0                                          'レコード取得エラー数を示すカウンタ
        Dim IntWTErrCnt As Integer = 0                                          'テキストファイル書込みエラー数を示すカウンタ

        Try

            '処理対象のサブシステムなし
            If PrvStrSaveSubSysInf Is Nothing Then
                ' With no collected subsystems, nothing is extracted and the function ends with an
                ' error status.
                PrvStrErrMsg = "ERR_TABLE,PrvFuncCreateKMNDTFile"
                Exit Try
            End If

            Dim StrArrResBuf() As String                                            '分割バッファ
            Dim StrZipName As String                                                '圧縮後ファイル名前


            ' この名前は、送信の場合エンドに期間が入らないから気を付けてね
            StrArrResBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
            ' The archive name is fixed before the loop from grid columns 1 and 3, in the same way
            ' as in the KMN function.
            StrZipName = "COMCMMDT_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                        CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0))) + ".ZIP"        '20091001 mod end 2009.07.08 BUILD_FROM_CLIENT 1004対応


            Dim IntCnt As Integer
            Dim IntCnt2 As Integer

            'サブシステム数分ループ
            For IntCnt = 0 To PrvStrSaveSubSysInf.Length

                ' The final pass writes common "Cmm" master data once per collected data version.
                ' PrvStrErrMsg is overwritten on each call, so the status checked below is the
                ' last call's.
                If IntCnt = PrvStrSaveSubSysInf.Length Then
                    For IntCnt2 = 0 To PrvStrSaveDataVersion.Length - 1
                        'TXTファイル生成関数呼び出し(共通マスタ抽出)
                        Call PrvFuncCreateTXTFile(PrvFuncSetDataListParam("Cmm", "", -1, "", "", "1", "", ""), Nothing, _
                                                PrvStrSaveDataVersion(IntCnt2), Nothing)
                    Next
                Else
                    'TXTファイル生成関数呼び出し
                    StrArrResBuf = Split(PrvStrSaveSubSysInf(IntCnt), "_")

                    'データリストパラメータ構造体に戻した、TXTファイル生成関数
                    Call PrvFuncCreateTXTFile(PrvFuncSetDataListParam(Trim(StrArrResBuf(1)), "", -1, "", "", "1", "", ""), _
                                                Nothing, StrArrResBuf(2), Nothing)
                End If

                Dim StrArrResBuf2() As String   'TXTファイル生成関数戻り値
                ' As above, the status token before the comma decides the outcome of each pass.
                StrArrResBuf2 = Split(PrvStrErrMsg, ",")
                Select Case Trim(StrArrResBuf2(0))
                    Case "CANCEL"
                        ' A cancel ends the function, and PrvStrErrMsg keeps the CANCEL status set
                        ' by PrvFuncCreateTXTFile.
                        Exit Try
                    Case "ERR_TABLE"
                        IntFLErrCnt += 1    'テーブルアクセスエラー数をカウント
                    Case "ERR_RECORD"
                        IntDBErrCnt += 1    'レコード取得エラー数をカウント
                    Case "ERR_TXTFILE"
                        IntWTErrCnt += 1    'テキストファイル書込みエラー数をカウント
                End Select
            Next

            ' The pass count is the subsystem count plus one, with no skip case as in the KMN
            ' function. Example: two subsystems, with both and the common pass failing on records,
            ' give ERR_RECORD.
            PrvStrErrMsg = "SUCCESS"
            '全てのサブシステムが失敗した場合
            If IntFLErrCnt = PrvStrSaveSubSysInf.Length + 1 Then
                PrvStrErrMsg = "ERR_TABLE,PrvFuncCreateComCmmDtFL"
            End If

            If IntDBErrCnt = PrvStrSaveSubSysInf.Length + 1 Then
                PrvStrErrMsg = "ERR_RECORD,PrvFuncCreateComCmmDtFL"
            End If

            If IntWTErrCnt = PrvStrSaveSubSysInf.Length + 1 Then
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncCreateComCmmDtFL"
            End If

            ' Mixed failures that together cover every pass give ERR_CMMDATA.
            If (Trim(UCase(PrvStrErrMsg)) = "SUCCESS") And _
                IntFLErrCnt + IntDBErrCnt + IntWTErrCnt = PrvStrSaveSubSysInf.Length + 1 Then

                PrvStrErrMsg = "ERR_CMMDATA,PrvFuncCreateComCmmDtFL"
            End If

            '失敗した場合
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                Exit Try
            End If

            'サーバーへzipアップし解凍
            Dim StrArrZipPath(0) As String
            ' All TXT files the passes left in the work folder go into one COMCMMDT archive.
            StrArrZipPath(0) = "*.TXT"

            '作業フォルダ内Zipへ圧縮
            Call PrvFuncPressZip(PrvStrShoriFolPath, Trim(StrZipName), StrArrZipPath)

            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try

            ' The optional move to the backup folder runs only after a successful zip.
            If (PrvIntBKSakiDrvKbn = 2) Then                              'ADD 2011/05/30
                Call PrvFuncMoveDataFile()  'バックアップ内フォルダへの移動処理     'ADD 2011/05/30

                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try   'ADD 2011/05/30
            End If                                                       'ADD 2011/05/30

            ' Success requires the zip and, where it applies, the move to have succeeded.
            PrvStrErrMsg = "SUCCESS"

        Catch ExCancel As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncCreateComCmmDtFL"
        Catch ExIgnore As Exception
            '集合例外をスロー
            Throw ExIgnore
        End Try

    End Function

    ''' <summary>
    ''' INFファイル生成処理
    ''' </summary>
    ''' <param name="ArgIntRowCnt">処理対象スプレッドの行数</param>
    ''' <remarks></remarks>
    Private Function PrvFuncCreateKMNIFFile(ByVal ArgIntRowCnt As Integer) As String

        Dim StrInfName As String    'Infファイル名
        Dim StrSpName As String     'SPファイル名
        Dim StrArrResBuf() As String    '分割バッファ
        ' A single time stamp is taken at the start and passed to PrvFuncCreateInfFile, so the INF
        ' content uses one fixed time.
        Dim dtmInfCrtTime As DateTime

        Try

            '日付の設定
            dtmInfCrtTime = Date.Now
            ' Each mode chooses the INF file prefix. BACKUP builds no SP name, since only
            ' transmission modes write an SP file.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP"
                    StrArrResBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrInfName = "BAKKMNIF_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0)))     '20091001 mod strart 2009.07.08 BUILD_FROM_CLIENT 1004対応

                Case "TRANSMISSION"
                    StrArrResBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrInfName = "COMKMNIF_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0)))     '20091001 mod end 2009.07.08 BUILD_FROM_CLIENT 1004対応
                    StrSpName = String.Format("COMKMNSP_{0}_{1}", shtDataList(1, ArgIntRowCnt).Text, CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0))))

                Case "TRANSMISSION_ZAI"
                    ' TRANSMISSION_ZAI takes its date text from GetSubSysJigyoNendo for "ZAI"
                    ' instead of grid column 3; the text before "～" is used.
                    StrArrResBuf = Split(GetSubSysJigyoNendo(ArgIntRowCnt, "ZAI"), "～")                            '協力事業所、年度を抽出
                    StrInfName = "COMZAIIF_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0)))
                    StrSpName = "COMZAISP_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0)))

                Case "TRANSMISSION_ZEI"
                    StrArrResBuf = Split(shtDataList(3, ArgIntRowCnt).Text, "～")
                    StrInfName = "COMZEIIF_" + shtDataList(1, ArgIntRowCnt).Text + "_" + _
                                CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0)))       'ADD 2011/03/02
                    StrSpName = String.Format("COMZEISP_{0}_{1}", shtDataList(1, ArgIntRowCnt).Text, CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(StrArrResBuf(0))))       'ADD 2011/03/02
            End Select

            'Infファイル生成処理
            Call PrvFuncCreateInfFile(PrvStrShoriFolPath + StrInfName, ArgIntRowCnt, dtmInfCrtTime)
            ' If the INF file fails, the SP file and the move are not attempted.
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try


            'add start 2014/08/20 SPファイル作成対応
            'Spファイル生成(作業フォルダに生成）
            If MyDataHolder.ShoriKbn.ToUpper.Trim.Contains("TRANSMISSION") Then
                ' The SP file is written to the work folder for any mode whose name contains
                ' "TRANSMISSION".
                Call CreateSPFile(PrvStrShoriFolPath + StrSpName)
            End If
            ' This check also runs when no SP file was written, and then sees the INF status that
            ' already passed.
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try
            'add end 2014/08/20 SPファイル作成対応

            If (PrvIntBKSakiDrvKbn = 2) Then                              'ADD 2011/05/30
                ' The INF and SP files are moved only when PrvIntBKSakiDrvKbn is 2.
                Call PrvFuncMoveDataFile()  'バックアップ内フォルダへの移動処理     'ADD 2011/05/30

                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then Exit Try   'ADD 2011/05/30
            End If                                                       'ADD 2011/05/30

            ' The status is "SUCCESS" only after the INF file, any SP file and any move all
            ' succeeded.
            PrvStrErrMsg = "SUCCESS"

        Catch ExCancel As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncCreateKMNIFFile"
        Catch ExIgnore As Exception
            '集合例外をスロー
            Throw ExIgnore
        End Try

    End Function

End Class
