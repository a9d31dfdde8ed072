' Builds the per-client subsystem columns of a client selection sheet, formats Japanese-era dates,
' and handles closing, disposal and the F2, F7, F8, F10 and F12 keys. GetSubSystemInfo fills four
' DataTables for one row: a year value and back colour, and a status value and back colour. Each
' table is indexed by sheet row and has one column per subsystem ID. SetSubSystemInfo then copies
' one value/colour pair, chosen by HyojiFlg, into Sheet1, so GetSubSystemInfo must have run for a
' row before that row is shown. The date helpers depend on dtUtil, which the Disposed handler
' clears, and F2 reaches the close path through the F12 handler.
Imports Jalnorex.Ixvorio.Common.Data

Partial Public Class frmCmmKomonsakiSelect
    Inherits Framework.UI.FormBase

    ' 前回送信で取得したデータ	

#Region "EventHandle"

    ''' <summary>
    ''' Reads subsystem fields from FindRow by prefixing SubSysID to fixed suffixes. For example,
    ''' "Nen" reads NenFromNendo, NenToNendo, NenLastUpdateTime, NenShorijokyoKbn and NenUseFlg. It
    ''' writes into the four tables at Row, in the column named SubSysID.
    ''' </summary>
    Private Sub GetSubSystemInfo(ByVal FindRow As DataRow, ByVal Row As Integer, ByVal SubSysID As String)

        Dim strFromNendo As String = SubSysID + "FromNendo"
        Dim strToNendo As String = SubSysID + "ToNendo"
        Dim strLastUpdateTime As String = SubSysID + "LastUpdateTime"
        Dim strShorijokyoKbn As String = SubSysID + "ShorijokyoKbn"
        Dim strUseFlg As String = SubSysID + "UseFlg"
        Dim Value As Object

        ' HojinKojinKbn picks the branch: False shows the subsystem ToNendo (or FromNendo for
        ' Nen/Hcs/Nky), and True always shows the subsystem FromNendo as a year.
        Dim bolJyugyoinKbn As Boolean = CBool(FindRow("HojinKojinKbn"))

        ' Both colours start as normal, so the later steps only need to override them with the
        ' not-moved colour or the completion colour.
        SubSystemNendoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNormal
        SubSystemJyokyoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNormal

        ' Or evaluates every operand, but the AndAlso inside guards CBool so it only runs on a
        ' non-null UseFlg. A missing date, a missing flag or a False flag all give "－".
        If bolJyugyoinKbn = False Then
            '査定の場合
            Value = FindRow(strToNendo)

            '顧問先-委託契約の使用有無＝False(使用しない)あ
            If (Value Is DBNull.Value Or FindRow(strUseFlg) Is DBNull.Value _
                Or (FindRow(strUseFlg) IsNot DBNull.Value AndAlso CBool(FindRow(strUseFlg)) = False)) Then

                ' "－" is the marker that the later year-move check and the status text test for.
                SubSystemNendoValue.Rows(Row)(SubSysID) = "－"

            ElseIf SubSysID = "Nen" Or SubSysID = "Hcs" Or SubSysID = "Nky" Then
                '年成 / 法人税 / 年末調整
                Value = FindRow(strFromNendo)
                ' Nen, Hcs and Nky show the subsystem FromNendo as a year through cnvJDate4. Other
                ' subsystems show the ToNendo held in Value as a full date through cnvJDate.
                SubSystemNendoValue.Rows(Row)(SubSysID) = cnvJDate4(Value)
            Else
                '事務所ベースの年度<>顧問先の依頼契約期間To
                SubSystemNendoValue.Rows(Row)(SubSysID) = cnvJDate(Value)
            End If
        Else
            '受託の場合
            Value = FindRow(strFromNendo)
            '顧問先-委託契約の使用有無＝False(使用しない)あ
            If (Value Is DBNull.Value Or FindRow(strUseFlg) Is DBNull.Value _
                Or (FindRow(strUseFlg) IsNot DBNull.Value AndAlso CBool(FindRow(strUseFlg)) = False)) Then

                ' Same "－" rule as the other branch, but tested against the subsystem FromNendo.
                SubSystemNendoValue.Rows(Row)(SubSysID) = "－"
            Else
                ' In this branch every subsystem shows its FromNendo in year form.
                SubSystemNendoValue.Rows(Row)(SubSysID) = cnvJDate4(Value)
            End If
        End If

        ' The year-move check runs only when a date was shown, which guarantees the subsystem
        ' FromNendo is not DBNull before CDate.
        If CStr(SubSystemNendoValue.Rows(Row)(SubSysID)) <> "－" Then
            '年度移行なので委託に対して受託があれば赤背景
            Dim FromNendoDate As Date

            Select Case SubSysID
                ' These four subsystems compare calendar years only. A base FromNendo of
                ' 2024-04-01 against a subsystem 2023-01-01 gives 2024 > 2023, so both cells turn
                ' the not-moved colour. Against 2024-01-01 nothing changes.
                Case "Nen", "Hcs", "Nky", "Szk"

                    FromNendoDate = FindRow.Item("FromNendo")
                    If FromNendoDate.Year > CDate(FindRow(strFromNendo)).Year Then
                        SubSystemNendoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNotNendoMove
                        SubSystemJyokyoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNotNendoMove
                    End If
                Case Else
                    ' Other subsystems compare full dates, so a base of 2024-04-01 against a
                    ' subsystem 2024-01-01 is flagged.
                    If CDate(FindRow.Item("FromNendo")) > CDate(FindRow(strFromNendo)) Then
                        SubSystemNendoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNotNendoMove
                        SubSystemJyokyoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNotNendoMove
                    End If
            End Select
        End If

        ' OrElse stops before CBool when the flag is DBNull. An unused contract resets only the
        ' status colour to normal, so a not-moved colour already set on the year cell stays.
        If FindRow(strUseFlg) Is DBNull.Value _
        OrElse CBool(FindRow(strUseFlg)) = False Then
            SubSystemJyokyoValue.Rows(Row)(SubSysID) = "－"
            SubSystemJyokyoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusNormal
        Else
            If FindRow(strLastUpdateTime) Is DBNull.Value Then
                ' The contract is in use but there is no update time, so the status text is left
                ' empty rather than "－".
                SubSystemJyokyoValue.Rows(Row)(SubSysID) = ""
            Else
                ' CnvSyoriJyokyo returns "完了" or an empty string. The status becomes the formatted
                ' update date, plus a space and "完了" only when the text is non-empty.
                Dim tSyoriJyokyo As String = CnvSyoriJyokyo(FindRow(strShorijokyoKbn))
                If tSyoriJyokyo.Length > 0 Then
                    SubSystemJyokyoValue.Rows(Row)(SubSysID) = _
                        cnvJDate(CDate(FindRow(strLastUpdateTime))) & " " & _
                        tSyoriJyokyo
                Else
                    SubSystemJyokyoValue.Rows(Row)(SubSysID) = _
                        cnvJDate(CDate(FindRow(strLastUpdateTime)))
                End If
            End If
            ' A completed status overrides any not-moved colour set above, on both the year cell
            ' and the status cell.
            If Framework.Library.NullReplace.NBool(FindRow(strShorijokyoKbn)) Then
                '完了なら緑
                SubSystemNendoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusCompletion
                SubSystemJyokyoBackColor.Rows(Row)(SubSysID) = SheetBackColorSubSystemStatusCompletion
            End If

        End If
    End Sub


    ''' <summary>
    ''' Copies one row of the prepared tables onto Sheet1. HyojiFlg 0 shows the year tables, and any
    ''' other value shows the status tables. Table row indexes must line up with sheet rows.
    ''' </summary>
    Private Sub SetSubSystemInfo(ByVal Row As Integer)
        Dim Col As Integer
        Dim SubSysID As String

        Dim NendoBackColor As System.Data.DataTable
        Dim NendoValue As System.Data.DataTable

        If HyojiFlg = 0 Then
            NendoValue = SubSystemNendoValue
            NendoBackColor = SubSystemNendoBackColor
        Else
            NendoValue = SubSystemJyokyoValue
            NendoBackColor = SubSystemJyokyoBackColor
        End If
        For i As Integer = 0 To SubSystemHeaderIDList.Length - 1
            SubSysID = SubSystemHeaderIDList(i)
            ' Subsystem columns start at sheet column 4, so the third header ID (i = 2) lands in
            ' column 6.
            Col = 4 + i
            Sheet1(Col, Row).Value = Framework.Library.NullReplace.NStr(NendoValue.Rows(Row)(SubSysID))
            ' A DBNull colour becomes the default Color value through NColor.
            Sheet1(Col, Row).BackColor = NColor(NendoBackColor.Rows(Row)(SubSysID))
        Next i
    End Sub

    ''' <summary>
    ''' Turns a nullable status flag into display text: DBNull counts as False, True gives "完了", and
    ''' anything else gives an empty string.
    ''' </summary>
    Private Function CnvSyoriJyokyo(ByVal jyokyoFlgObj As Object) As String
        Dim jyokyoFlg As Boolean
        If jyokyoFlgObj Is DBNull.Value Then
            jyokyoFlg = False
        Else
            jyokyoFlg = CBool(jyokyoFlgObj)
        End If
        '処理状況
        If jyokyoFlg Then
            Return "完了"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' 閉じるボタンアクション
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseAction()
        ' When m_CloseMode is true, the form really closes and releases blResult's client data.
        ' Otherwise it is only hidden, so its state survives to be shown again.
        If m_CloseMode Then
            If Me.blResult IsNot Nothing Then
                blResult.KomonData = Nothing
                blResult = Nothing
            End If
            Me.Close()
        Else

            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Form Closed なら 画面クリア
    ''' </summary>
    Private Sub frmCmmKomonsakiSelect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Emptying the sheet on close leaves no rows behind for a later display.
        If Sheet1 IsNot Nothing Then
            Sheet1.MaxRows = 0
        End If

    End Sub

    ''' <summary>リソース破棄を行う。</summary>
    Private Sub frmCmmKomonsakiSelect_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed

        '参照カウントのクリア
        Me.m_ParentBase = Nothing
        ' Dropping these references on Disposed means the date helpers and the subsystem tables
        ' cannot be used after disposal.
        Me.m_KomonsakiSelectCollection = Nothing
        Me.m_KomonsakiGroupCollection = Nothing
        SubSystemNendoValue = Nothing
        SubSystemNendoBackColor = Nothing
        SubSystemJyokyoValue = Nothing
        SubSystemJyokyoBackColor = Nothing
        komonTable = Nothing
        dtUtil = Nothing

        ' Same release of blResult as CloseAction, for when the form is disposed without passing
        ' through it.
        If blResult IsNot Nothing Then
            blResult.KomonData = Nothing
            blResult = Nothing
        End If

    End Sub

#End Region

#Region "ＳＳ　住所"

    ''' <summary>
    ''' Each of era year, month and day is right-aligned to width 2 with spaces. Era year 5, 7 March
    ''' gives the era symbol followed by " 5. 3. 7".
    ''' </summary>
    Private Function cnvJDate(ByVal dt As Date) As String
        Dim warekiVal As Framework.Library.JapaneseEra

        warekiVal = dtUtil.ToJapaneseEra(dt)
        Return String.Format("{0}{1,2}.{2,2}.{3,2}", _
            warekiVal.Symbol, warekiVal.Year, dt.Month, dt.Day)
    End Function

    ''' <summary>
    ''' Returns DateUtil's short era-year text for a western year.
    ''' </summary>
    Private Function cnvJDate3(ByVal yyyy As Integer) As String
        Return dtUtil.CheckMultiEra(yyyy).ToShortEraYear()
    End Function

    ''' <summary>
    ''' Gives the era symbol, then the era year right-aligned to width 2, then "年分". There is no
    ''' month or day.
    ''' </summary>
    Private Function cnvJDate4(ByVal dt As Date) As String
        Dim warekiVal As Framework.Library.JapaneseEra

        warekiVal = dtUtil.ToJapaneseEra(dt)
        Return String.Format("{0}{1,2}年分", warekiVal.Symbol, warekiVal.Year)
    End Function

    ''' <summary>
    ''' 元号記号より元号番号取得
    ''' </summary>
    ''' <param name="symbol">元号記号</param>
    ''' <returns>元号番号</returns>
    ''' <remarks></remarks>
    Private Function cnvSymbolToEraNumber(ByVal symbol As Char) As Integer
        Dim dt As New Framework.Library.DateUtil
        ' The first era whose symbol matches wins, and -1 is returned when none matches.
        Dim retEraNumber As Integer = -1
        For i As Integer = 0 To dt.JapaneseEraInfoCollectionCount - 1
            If dt.JapaneseEraInfoCollectionInfo(i).Symbol = symbol Then
                retEraNumber = dt.JapaneseEraInfoCollectionInfo(i).EraNumber
                Exit For
            End If
        Next
        Return retEraNumber
    End Function

    Private Function NColor(ByVal obj As Object) As System.Drawing.Color
        ' Returning Nothing from a Color function yields the default Color structure, not a null.
        If obj Is DBNull.Value Then
            Return Nothing
        End If
        Return CType(obj, System.Drawing.Color)
    End Function

#End Region

    ''' <summary>
    ''' 処理開始
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F10KeyDown() Handles JalnorexFunctionControl1.F10KeyDown
        Try
            ' With no rows there is nothing to start, so the key is ignored.
            If Sheet1.MaxRows < 1 Then
                Exit Sub
            End If
            Dim sctKmnList() As String = GetSctKmnCnt()
            ' AndAlso means ChkParentSctKmn runs only after ParentFlg, MotoShoriKbn = 1 and more
            ' than one selected entry have all held. When everything holds, an error message is
            ' shown and StartOrChildShow is skipped.
            If CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg AndAlso MotoShoriKbn = 1 _
                AndAlso sctKmnList IsNot Nothing AndAlso sctKmnList.Length > 1 AndAlso ChkParentSctKmn() Then
                Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_Err_Oyako_DeleteKomonsaki", "", "", "", "", "", "")
                Exit Sub
            End If
            StartOrChildShow()
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteTrace(Framework.Library.LogLevel.Error, ex.ToString())
            Framework.UI.UIUtil.ShowErrorMessage("処理開始に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 戻る
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F2KeyDown() Handles JalnorexFunctionControl1.F2KeyDown
        Try
            ' IsBack stays True after the shared F12 path sets DialogResult to Cancel and runs
            ' CloseAction.
            IsBack = True
            JalnorexFunctionControl1_F12KeyDown()
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteTrace(Framework.Library.LogLevel.Error, ex.ToString())
            Framework.UI.UIUtil.ShowErrorMessage("戻るに失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 受贈者情報表示
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F7KeyDown() Handles JalnorexFunctionControl1.F7KeyDown
        ' An empty key caption is treated as the key being disabled.
        If JalnorexFunctionControl1.F7KeyText = "" Then
            Exit Sub
        End If

        Dim juzoshaInfo As String
        Dim szkLogic As Object
        Dim komonDs As DataSet
        Dim transferGW As ServiceGateway.CmmTransferControllLogicGW
        Dim message As String
        Dim naibuID As Integer
        Dim komonRow As DataRow
        Dim context As Framework.Data.UserContextData

        Try
            juzoshaInfo = ""
            ' Nothing happens when no sheet row is active.
            If Sheet1.ActivePosition.Row <> -1 Then
                context = New Framework.Data.UserContextData
                ' Sheet column 0 holds the internal ID used both for the row lookup and for the
                ' context.
                naibuID = CInt(Sheet1(0, Sheet1.ActivePosition.Row).Value)
                komonRow = SearchBLResultData(naibuID)
                context.JimushoID = UserContext.JimushoID
                context.Komonsaki.NaibuID = naibuID
                context.Komonsaki.KomonsakiID = CStr(komonRow("Code"))
                context.Komonsaki.Name = CStr(komonRow("Name"))
                context.Komonsaki.FromBasicJigyoNendo = CDate(komonRow("FromNendo"))
                context.Komonsaki.ToBasicJigyoNendo = CDate(komonRow("ToNendo"))
                ' Kubun is 1 when HojinKojinKbn is True and 0 otherwise.
                context.Komonsaki.Kubun = CInt(IIf(CBool(komonRow("HojinKojinKbn")), 1, 0))
                context.SubSystemID = "Szk"
                ' The Szk data version picks the gateway assembly loaded below. Version 3 would
                ' load "Szk.UI.ServiceGateway3.dll".
                context.SubSystemVersion = New Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().ShoriKbnInfo(context).GetShoriKbnData("Szk").DataVersion

                transferGW = New ServiceGateway.CmmTransferControllLogicGW
                komonDs = transferGW.GetKomonsakiInfo(context, context.JimushoID, context.Komonsaki.NaibuID)

                szkLogic = Framework.Library.InstanceUtil.CreateInstance("Szk.UI.ServiceGateway" & CStr(context.SubSystemVersion) & ".dll", "SzkCommonLogicGW", New Object() {})
                ' GetJuzosha is called by name through InstanceUtil with the context as its only
                ' argument.
                juzoshaInfo = CStr(Framework.Library.InstanceUtil.ExcuteInstanceMethod(szkLogic, "GetJuzosha", New Object() {context}))

                message = ""
                ' The client code is zero-padded to five characters, so "42" becomes "00042". The
                ' display name comes from the first row of the first table returned.
                message = String.Format("顧問先No.{0}：「{1}」の受贈者です。", context.Komonsaki.KomonsakiID.PadLeft(5, "0"c), Framework.Library.NullReplace.NStr(komonDs.Tables(0).Rows(0)("HyojiName")))
                message = message & vbCrLf & vbCrLf & juzoshaInfo
                Framework.UI.UIUtil.ShowMessage2(UserContext, "Cmm_Inf_SzkJuzosha", "Message", message, "", "", "", "")
            End If
        Catch ex As Exception
            ' Every failure in this handler ends here with one fixed message, and nothing is
            ' written to the log.
            Framework.UI.UIUtil.ShowErrorMessage("受贈者情報が取得できませんでした。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 親子一覧プレビュー
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F8KeyDown() Handles JalnorexFunctionControl1.F8KeyDown
        Dim childRows() As DataRow = Nothing
        Dim listData As CmmOyakoKmnListData
        Dim reportCtl As Framework.Report.Engine.ReportController
        Dim outIndex As Integer
        Dim isOutput As Boolean
        Dim outputInfos As New Framework.Report.Engine.OutputInfoCollection

        reportCtl = New Framework.Report.Engine.ReportController(Me.ParentForm)
        listData = New CmmOyakoKmnListData
        outIndex = 0
        isOutput = False

        Dim nameRows() As DataRow
        Dim rowIndex As Integer
        Dim childIndex As Integer
        Dim condition As New System.Text.StringBuilder

        Try
            listData.ShoriNendo = ConvertSymbolToEra(cboNendo.Text)

            For rowIndex = 0 To Sheet1.MaxRows - 1
                ' Only rows whose hidden HojinKojinKbn column reads True go into the list.
                If Framework.Library.NullReplace.NBool(Sheet1(HidenColHojinKojinKbn, rowIndex).Text) Then
                    isOutput = False
                    ' Without ParentFlg, every qualifying row is output with no children. With
                    ' ParentFlg, only multi-business parent rows that have at least one matching
                    ' child in komonTable are output.
                    If Not CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg Then
                        isOutput = True
                        childRows = Nothing
                    ElseIf Framework.Library.NullReplace.NBool(Sheet1(HidenColFukusuJigyoKbn, rowIndex).Text) _
                        AndAlso Framework.Library.NullReplace.NBool(Sheet1(HidenColParentKbn, rowIndex).Text) Then
                        '親顧問先に紐付く子顧問先を取得
                        condition.Remove(0, condition.Length)
                        ' The StringBuilder is cleared and reused for each parent, and the filter
                        ' matches children whose ParentNumber equals the parent's internal ID.
                        condition.Append("FukusuJigyoKbn = 'True' AND ParentKbn = 'False' AND ParentNumber = ")
                        condition.Append(Framework.Library.NullReplace.NInt(Sheet1(0, rowIndex).Text))
                        childRows = komonTable.Select(condition.ToString())
                        If childRows IsNot Nothing AndAlso childRows.Length > 0 Then
                            isOutput = True
                        End If
                    End If

                    If isOutput Then
                        ' The four arrays grow together by one slot each time, so index outIndex
                        ' always describes the same output line in all of them.
                        ReDim Preserve listData.KomonsakiID(outIndex)
                        ReDim Preserve listData.KomonsakiName(outIndex)
                        ReDim Preserve listData.LineKbn(outIndex)
                        ReDim Preserve listData.ParentChildKbn(outIndex)

                        listData.KomonsakiID(outIndex) = Framework.Library.NullReplace.NStr(Sheet1(1, rowIndex).Text)
                        ' The name from komonTable by NCode is preferred, and sheet column 2 is
                        ' the fallback when no row matches.
                        nameRows = komonTable.Select("NCode = " & Framework.Library.NullReplace.NInt(Sheet1(0, rowIndex).Text))
                        If nameRows IsNot Nothing AndAlso nameRows.Length > 0 Then
                            listData.KomonsakiName(outIndex) = Framework.Library.NullReplace.NStr(nameRows(0)("Name"))
                        Else
                            listData.KomonsakiName(outIndex) = Framework.Library.NullReplace.NStr(Sheet1(2, rowIndex).Text)
                        End If
                        listData.ParentChildKbn(outIndex) = GetParentChildKbn(Framework.Library.NullReplace.NBool(Sheet1(HidenColParentKbn, rowIndex).Text))
                        ' LineKbn 1 marks the last line of a group. Without ParentFlg, only the
                        ' last sheet row gets 1. With children, the parent gets 0 and the last
                        ' child gets 1.
                        If Not CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg AndAlso rowIndex = Sheet1.MaxRows - 1 Then
                            listData.LineKbn(outIndex) = 1
                        Else
                            listData.LineKbn(outIndex) = 0
                        End If

                        If childRows IsNot Nothing AndAlso childRows.Length > 0 Then
                            For childIndex = 0 To childRows.Length - 1
                                ' Children follow their parent directly. A parent at index 0 with
                                ' two children fills 0, 1 and 2, and the next output line starts
                                ' at 3.
                                outIndex += 1
                                ReDim Preserve listData.KomonsakiID(outIndex)
                                ReDim Preserve listData.KomonsakiName(outIndex)
                                ReDim Preserve listData.LineKbn(outIndex)
                                ReDim Preserve listData.ParentChildKbn(outIndex)

                                listData.KomonsakiID(outIndex) = Framework.Library.NullReplace.NStr(childRows(childIndex)("Code"))
                                listData.KomonsakiName(outIndex) = Framework.Library.NullReplace.NStr(childRows(childIndex)("Name"))
                                listData.ParentChildKbn(outIndex) = GetParentChildKbn(Framework.Library.NullReplace.NBool(childRows(childIndex)("ParentKbn")))
                                If childIndex = childRows.Length - 1 Then
                                    listData.LineKbn(outIndex) = 1
                                Else
                                    listData.LineKbn(outIndex) = 0
                                End If
                            Next
                        End If
                        outIndex += 1
                    End If
                End If
            Next

            ' All collected lines go out as a single list-type report and open in preview.
            outputInfos.Add(UserContext, "CmmOyakoListEdit", 1, Framework.Report.Engine.ReportSyurui.List, Nothing, listData)
            reportCtl.ReportStart(UserContext, Framework.Report.Engine.OutputSyurui.Preview, Framework.Report.Engine.PrintSyurui.Normal, False, outputInfos, False, False)
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteTrace(Framework.Library.LogLevel.Error, ex.ToString())
            Framework.UI.UIUtil.ShowErrorMessage("親子一覧プレビュー処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            outputInfos = Nothing
            reportCtl = Nothing
            listData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A parent (True) maps to 0 and a child (False) to 1.
    ''' </summary>
    Private Function GetParentChildKbn(ByVal ArgParentChildVal As Boolean) As Integer
        If ArgParentChildVal Then
            Return 0
        ElseIf Not ArgParentChildVal Then
            Return 1
        End If
        Return -1
    End Function

    Private Function ConvertSymbolToEra(ByVal value As String) As String
        ' The latest-year label passes through unchanged, without the "処理年度" prefix.
        If value = "最新年度" Then
            Return value
        End If

        Dim eraUtil As New Framework.Library.DateUtil
        For i As Integer = 0 To eraUtil.JapaneseEraInfoCollectionCount - 1
            Dim eraInfo As Framework.Library.DateUtil.JapaneseEraInfo = eraUtil.JapaneseEraInfoCollectionInfo(i)
            ' Every occurrence of each era symbol character in the combo text is replaced with
            ' that era's name.
            value = value.Replace(CStr(eraInfo.Symbol), eraInfo.Name)
            eraInfo = Nothing
        Next
        Return "処理年度　" & value
    End Function

    ''' <summary>
    ''' 終了
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        Try
            ' DialogResult is set to Cancel before CloseAction, so the result is Cancel whether
            ' the form is closed or only hidden.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            CloseAction()
        Catch ex As Exception
            Framework.Library.Logger.Instance.WriteTrace(Framework.Library.LogLevel.Error, ex.ToString())
            Framework.UI.UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

End Class
