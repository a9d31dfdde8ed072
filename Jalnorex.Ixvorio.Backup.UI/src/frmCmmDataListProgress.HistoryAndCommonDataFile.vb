' Looks up fiscal-year ranges for an install target, writes one backup or restore history record
' built from a row of the data-list sheet, and builds the common-data text and ZIP files for each
' saved data version. UpdateDataHistory and PrvFuncCreateBakCmmDtFL report their outcome through
' the shared PrvStrErrMsg field as "CODE,Method" strings rather than through return values, so
' callers must read that field after each call. In both, a Pap05InvalidOperationException becomes
' a "CANCEL" code and any other exception is rethrown. Database work goes through
' CmmDataListProgressLogic with UserContext.
Imports System.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data


Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region " 変数の定義 "

#End Region

#Region " PrivateFunctionの定義 "

    ''' <summary>
    ''' 広域インストール先情報取得処理
    ''' </summary>
    ''' <returns>事業年度(開始～終了)</returns>
    ''' <remarks>
    ''' Histroy 2019/08/14 機能拡張要望 (b)
    ''' </remarks>
    Private Function PrvFuncGetCmmKomonsakiInfo(ByVal ArgStrNaibuID As String, ByVal ArgStrKbn As String) As String
        ' Returns "From～To" for the row whose NaibuID matches ArgStrNaibuID ("JIGYO"), or for the
        ' row named by that row's ZennenNaibuID ("ZENNEN"). A lone "～" means no matching row or no
        ' previous ID, and any other ArgStrKbn falls through to return Nothing.
        Dim RtnStrJigyoNendo As String = Nothing
        Dim RowsSelected() As DataRow
        Dim Results As DataSet
        Dim ArrStrKomonsakiIgyo(0) As String
        Dim ArrStrKomonsakicmb(0) As String
        Dim StrJigyoNendo As String
        Dim StrZennenNendo As String

        Try
            Results = New DataSet()
            StrJigyoNendo = ""
            ' These single "すべて" entries are the two filter lists passed to the lookup below.
            ArrStrKomonsakiIgyo(0) = "すべて"
            ArrStrKomonsakicmb(0) = "すべて"

            '広域インストール先の情報を取得している
            '→広域用アップロード処理の最初のコンボデータを取得する。
            Results = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic(UserContext, ArrStrKomonsakiIgyo, ArrStrKomonsakicmb)
            ''2019/08/14 機能拡張要望 (b)

            RowsSelected = Results.Tables(0).Select("NaibuID = " & ArgStrNaibuID)

            ' The filter is built by plain concatenation as a numeric comparison, so the ID must
            ' parse as a number for DataTable.Select; only the first matching row is read below.
            Select Case UCase(Trim(ArgStrKbn))
                Case "ZENNEN"
                    StrZennenNendo = ""

                    If RowsSelected.Length <> 0 And Not RowsSelected Is Nothing Then
                        StrZennenNendo = CommonAction.NullChangestr(RowsSelected(0)("ZennenNaibuID"))
                    End If

                    ' A blank ZennenNaibuID means there is no previous-year target, which yields
                    ' "～".
                    If Trim(StrZennenNendo) = "" Then
                        RtnStrJigyoNendo = "～"
                        Return RtnStrJigyoNendo
                    Else
                        ' The second lookup runs against the same table, now keyed by the
                        ' previous-year ID.
                        RowsSelected = Results.Tables(0).Select("NaibuID = " & StrZennenNendo)

                        If RowsSelected.Length <> 0 And Not RowsSelected Is Nothing Then
                            StrJigyoNendo = CommonAction.NullChangestr(RowsSelected(0)("FromJigyoNendo"))
                            ' Example: FromJigyoNendo "A" and ToJigyoNendo "B" give "A～B".
                            StrJigyoNendo = StrJigyoNendo & "～" & CommonAction.NullChangestr(RowsSelected(0)("ToJigyoNendo"))
                            RtnStrJigyoNendo = StrJigyoNendo
                            Return RtnStrJigyoNendo
                        ElseIf Trim(StrJigyoNendo) <> "" Then
                            Exit Select                 'Import処理へ
                        Else
                            RtnStrJigyoNendo = "～"
                            Return RtnStrJigyoNendo
                        End If
                    End If

                Case "JIGYO"
                    If RowsSelected.Length <> 0 And Not RowsSelected Is Nothing Then
                        StrJigyoNendo = CommonAction.NullChangestr(RowsSelected(0)("FromJigyoNendo"))
                        StrJigyoNendo = StrJigyoNendo & "～" & CommonAction.NullChangestr(RowsSelected(0)("ToJigyoNendo"))
                        RtnStrJigyoNendo = StrJigyoNendo
                        Return RtnStrJigyoNendo
                    ElseIf Trim(StrJigyoNendo) = "" Then                                                '該当するデータがない場合
                        RtnStrJigyoNendo = "～"
                        Return RtnStrJigyoNendo
                    End If
            End Select

        Catch Apo5ex As Exception
            Throw Apo5ex
        End Try

        Return RtnStrJigyoNendo
    End Function

    Private Function UpdateDataHistory(ByVal updateNaibuID As String, ByVal RowCount As Integer) As String
        ' Builds nine header fields and up to thirty per-subsystem values from sheet row RowCount,
        ' then inserts one history record keyed by updateNaibuID converted to an integer. The
        ' outcome is reported only through PrvStrErrMsg.
        Dim IntCount As Integer
        Dim DsCmmHistory As CmmDataListProgressData
        Dim IntSheetIndex As Integer
        Dim ArrKomokuHist(8) As String
        Dim DelCount As Integer
        Dim ColCount As Integer
        Dim ArrDtHistoryValue(29) As String
        Dim IntDataIdx As Integer
        Dim intSubSysCount As Integer
        Dim ArrStrDay() As String

        Try
            DsCmmHistory = CmmDataListProgressLogic.GetCmmBackupDataHistoryLogic(UserContext)
            ' The first cell of the history query is the current record count, checked against the
            ' 500000 limit below.
            IntCount = CommonAction.NullChangeint(DsCmmHistory.CmmBackupDataHistoryDS.Tables(0).Rows(0)(0))

            If MyDataHolder.ShoriKbn.Equals("BACKUP") Then
                ' Kind code 0 is backup, 1 is restore and 2 is any other ShoriKbn; these
                ' comparisons are exact and case-sensitive.
                ArrKomokuHist(0) = "0"
                ColCount = 7
            ElseIf MyDataHolder.ShoriKbn.Equals("RESTORE") Then
                ArrKomokuHist(0) = "1"
                ColCount = 9
            Else
                ArrKomokuHist(0) = "2"
                ColCount = 9
            End If

            ArrKomokuHist(1) = shtDataList(1, RowCount).Text
            ''20220916 バックアップリストのマイナンバーのみか判定する
            If IsMyNumberDataAri Then                                                                       '20220916
                ArrKomokuHist(2) = "(ﾏ)" & shtDataList(2, RowCount).Text                                    '20220916 'マイナンバーバックアップの場合に「(ﾏ)」を付加する
            Else
                ArrKomokuHist(2) = shtDataList(2, RowCount).Text
            End If
            ' Column 3 holds "start～end" and must contain "～", since both halves are read. Each
            ' half goes through ChgSeireki and is then formatted with the "年度" suffix.
            ArrStrDay = Split(CommonAction.NullChangestr(shtDataList(3, RowCount).Value), "～")

            ArrKomokuHist(3) = CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(ArrStrDay(0)), 0, True, "年度")
            ArrKomokuHist(4) = CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(ArrStrDay(1)), 0, True, "年度")

            If shtDataList(4, RowCount).Text.Equals(Hojin) Then    '2019/08/07
                ' "0" when column 4 shows the Hojin label, otherwise "1".
                ArrKomokuHist(5) = "0"
            Else
                ArrKomokuHist(5) = "1"
            End If

            ArrKomokuHist(6) = DateTime.Now.ToString
            ArrKomokuHist(7) = BackupDrive         '2019/12/23
            ArrKomokuHist(8) = PrvStrBKSakiDrvKbnNM       '2019/12/23

            IntDataIdx = 0
            ' Subsystem columns start at PrvIntSubSysStartCol and come in groups: step 2 for
            ' backup and transmission, step 4 for restore, reception and delete. In each group the
            ' first column holds "prefix_value" and the next holds a "start～end" range.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "TRANSMISSION"
                    intSubSysCount = 2
                Case "RESTORE", "RECEPTION", "DELETE"
                    intSubSysCount = 4
            End Select

            For IntSheetIndex = PrvIntSubSysStartCol To PrvIntSubSysMaxCol Step intSubSysCount
                Dim ArrSubSysTmp() As String

                ArrSubSysTmp = Split(shtDataList(IntSheetIndex, RowCount).Text, "_")

                '2020/10/13　過去データの場合、ＳＢＫ事業を含まないデータが存在するので、事業年度をブランクにする
                If ArrSubSysTmp.Length < 2 Then
                    Exit For
                End If
                ''20220916
                ArrDtHistoryValue(IntDataIdx) = ArrSubSysTmp(1)

                IntDataIdx = IntDataIdx + 1
                ArrStrDay = Split(CommonAction.NullChangestr(shtDataList(IntSheetIndex + 1, RowCount).Value), "～")
                ArrDtHistoryValue(IntDataIdx) = CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(ArrStrDay(0)), 0, True, "年度")
                IntDataIdx = IntDataIdx + 1
                ArrDtHistoryValue(IntDataIdx) = CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(ArrStrDay(1)), 0, True, "年度")
                IntDataIdx = IntDataIdx + 1

            Next


            ' Counts the record about to be added; above 500000 the delete logic runs before the
            ' insert.
            IntCount = IntCount + 1
            If IntCount > 500000 Then
                DelCount = CmmDataListProgressLogic.DeleteCmmBackupDataHistoryLogic(UserContext)
            End If

            CmmDataListProgressLogic.InsertBackupDataHistoryLogic(UserContext, NullReplace.NInt(updateNaibuID), ArrKomokuHist, ArrDtHistoryValue, 0)

            PrvStrErrMsg = "SUCCESS"

        Catch Apo5ex As Pap05InvalidOperationException
            ' A cancel skips the insert's success code and leaves this marker for the caller.
            PrvStrErrMsg = "CANCEL,UpdateDataHistory"
        Catch Apo5ex As Exception
            Throw Apo5ex
        End Try
    End Function

    '''<summary>
    ''' 共通データ作成処理 2018/01 機能追加 企画3670 
    '''</summary>
    Private Function PrvFuncCreateBakCmmDtFL() As String
        ' Runs PrvFuncCreateTXTFile once for each entry of PrvStrSaveDataVersion plus one final
        ' pass without a version, and zips the output of each successful pass. It then moves the
        ' files when the target drive kind requires it. The outcome is left in PrvStrErrMsg.
        Dim IntCnt As Integer
        Dim IntErrCntTable As Integer
        Dim IntErrCntRecord As Integer
        Dim StrErrMsgSpl() As String
        Dim IntErrCntTextFile As Integer
        Dim ArrStrZipFilenm() As String
        Dim IntErrCntPRESSZIP As Integer
        Dim StrSaveDataVersion As String

        Try
            IntErrCntTable = 0
            IntErrCntRecord = 0
            IntErrCntTextFile = 0
            IntErrCntPRESSZIP = 0

            If PrvStrSaveDataVersion Is Nothing Then
                UIUtil.ShowErrorMessage("処理の対象となる共通データが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvStrErrMsg = "ERR_CMMDATA,PrvFuncCreateComCmmDtFL"
                Exit Function
            End If

            ' The loop runs Length+1 times. The extra pass at IntCnt = Length sends a Nothing
            ' version and 0 instead of 1 as the third parameter.
            For IntCnt = 0 To PrvStrSaveDataVersion.Length
                If IntCnt = PrvStrSaveDataVersion.Length Then
                    StrSaveDataVersion = Nothing
                    PrvFuncCreateTXTFile(PrvFuncSetDataListParam("", "", 0, "", "", "1", "", ""), Nothing, StrSaveDataVersion, Nothing)
                Else
                    StrSaveDataVersion = PrvStrSaveDataVersion(IntCnt)
                    PrvFuncCreateTXTFile(PrvFuncSetDataListParam("", "", 1, "", "", "1", "", ""), Nothing, StrSaveDataVersion, Nothing)
                End If

                ' Only the code before the first comma is examined, and codes other than those
                ' listed are not counted.
                StrErrMsgSpl = Split(PrvStrErrMsg, ",")
                Select Case Trim(StrErrMsgSpl(0))
                    ' A cancel stops at once, keeps the CANCEL code and skips the later passes and
                    ' the move.
                    Case "CANCEL"
                        Exit Function
                    Case "ERR_TABLE"
                        IntErrCntTable = IntErrCntTable + 1
                    Case "ERR_RECORD"
                        IntErrCntRecord = IntErrCntRecord + 1
                    Case "ERR_TXTFILE"
                        IntErrCntTextFile = IntErrCntTextFile + 1
                    Case "SUCCESS"
                        ReDim ArrStrZipFilenm(0)
                        ArrStrZipFilenm(0) = "*.TXT"
                        ' Zips every *.TXT file in the work folder. On the final pass
                        ' Trim(Nothing) gives "", so the archive is BAKCMMDT.ZIP; version "5"
                        ' would give BAKCMMDT5.ZIP.
                        PrvFuncPressZip(PrvStrShoriFolPath, "BAKCMMDT" & Trim(StrSaveDataVersion) & ".ZIP", ArrStrZipFilenm)    '2019/09/04 機能拡張要望(e)
                        If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                            IntErrCntPRESSZIP = IntErrCntPRESSZIP + 1
                        End If
                End Select
            Next
            ' The code is reset before the counts are judged. A category counts as an error only
            ' when it failed on every pass; if several checks hold, each message is shown and the
            ' last code wins.
            PrvStrErrMsg = "SUCCESS"

            ' Example: two versions mean three passes, so three table errors give ERR_TABLE.
            If IntErrCntTable = PrvStrSaveDataVersion.Length + 1 Then
                UIUtil.ShowErrorMessage("処理の対象となるテーブルが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvStrErrMsg = "ERR_TABLE,PrvFuncCreateComCmmDtFL"
            End If
            If IntErrCntRecord = PrvStrSaveDataVersion.Length + 1 Then        '2019/01/30
                UIUtil.ShowErrorMessage("処理の対象となるレコードが１件も存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvStrErrMsg = "ERR_RECORD,PrvFuncCreateComCmmDtFL"
            End If
            If IntErrCntTextFile = PrvStrSaveDataVersion.Length + 1 Then
                UIUtil.ShowErrorMessage("処理の対象となるTXTファイルが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncCreateComCmmDtFL"
            End If
            If IntErrCntPRESSZIP = PrvStrSaveDataVersion.Length + 1 Then
                UIUtil.ShowErrorMessage("共通データの圧縮処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)        '2020/07/08
                PrvStrErrMsg = "ERR_PRESSZIP,PrvFuncCreateBakCmmDtFL"
            End If

            ' Catches mixed failures that together fill every pass. For example, one table error
            ' and two record errors over three passes give ERR_CMMDATA.
            If Trim(UCase(PrvStrErrMsg)) = "SUCCESS" And IntErrCntTable + IntErrCntRecord + IntErrCntTextFile + IntErrCntPRESSZIP = PrvStrSaveDataVersion.Length + 1 Then
                UIUtil.ShowErrorMessage("共通データが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)        '2019/09/04 機能拡張要望(e)
                PrvStrErrMsg = "ERR_CMMDATA,PrvFuncCreateComCmmDtFL"
            End If

            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                Exit Function
            End If

            ' Drive kind 2 moves the produced files with PrvFuncMoveDataFile. Its three known
            ' error codes map to messages; an unknown code shows nothing but still exits with the
            ' code kept.
            If PrvIntBKSakiDrvKbn = 2 Then                                                     '2019/12/23
                PrvFuncMoveDataFile()
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Dim StrErrMsg() As String

                    StrErrMsg = Split(PrvStrErrMsg, ",")

                    Select Case Trim(UCase(StrErrMsg(0)))
                        Case "ERR_EXISTFOL"
                            UIUtil.ShowErrorMessage("共通データを保管するフォルダが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)              '2019/08/07
                        Case "ERR_EXISTDATA"
                            UIUtil.ShowErrorMessage("共通データが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)              '2019/09/05
                        Case "ERR_MOVEDATA"
                            UIUtil.ShowErrorMessage("共通データの移動に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)          '2019/09/05
                    End Select
                    Exit Function
                End If
            End If

            ' Reached only when every pass ran without a cancel and no move error occurred.
            PrvStrErrMsg = "SUCCESS"

        Catch Apo5ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncCreateBakCmmDtFL"
        Catch Apo5ex As Exception
            Throw Apo5ex
        End Try
    End Function
#End Region

End Class
