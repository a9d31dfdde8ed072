' Fills the wizard's ElTabelle sheet with current-year and next-year period labels for each
' subsystem, and handles the wizard's back, next and cancel keys. With several clients there is
' one row per client and one column per subsystem. With a single client there is one row per
' subsystem, with separate current and next columns. Each label comes from the subsystem's stored
' processing-division data when its use flag and dates are set; otherwise it comes from the
' gateway's HasSubSystemDataUsed query, and "－" means there is nothing to show. Navigation shows
' and hides pnlWizard.Controls(m_current), so every change to m_current is paired with hiding the
' old control and showing the new one.
Imports System.Threading
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

Partial Public Class frmCmmTransferWizard
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "メンバ変数、定数"

    '指示のコントロール名

    '次へボタン


    '法人
    '個人

    '年調

    '給与伝票

    'プラス：相続贈与のサブシステム


    '処理中のIDがわかる（カンマ区切りでＢＬへ）
    '法人
    '個人
    '年調

#End Region

#Region "サブルーチン"
    '複数顧問先の時使用　当年度・翌年度の表示を設定
    Private Sub SetFukusuKomonsakiList(ByVal dth As TransferShijiDataHolder, _
                                      ByVal subSystemName() As String, _
                                      ByVal subSystemID() As String, _
                                      ByVal shijiCheck() As String)

        ' ReDim without Preserve drops earlier labels; both arrays are indexed (client row,
        ' subsystem index) and filled at the end of each subsystem pass below.
        ReDim TonenJigyonendo(dth.KomonsakiList.Length - 1, subSystemName.Length - 1)
        ReDim YokunenJigyonendo(dth.KomonsakiList.Length - 1, subSystemName.Length - 1)

        ' One sheet row per client, in KomonsakiList order.
        Sheet1.MaxRows = dth.KomonsakiList.Length
        '１行目の表示設定
        Sheet1.ColumnHeaders(0, 0).Caption = "状況"
        Sheet1.ColumnHeaders(1, 0).Caption = "顧問先名"
        Sheet1.ColumnHeaders(2, 0).Caption = "年度"
        Sheet1.Columns(2).Width = 40

        ' Three fixed columns (status, client name, year) come first, then one column per
        ' subsystem; with 5 subsystems MaxColumns is 8 and columns 3..7 map to
        ' subSystemName(0..4). Freezing 3 keeps the client columns visible while scrolling
        ' horizontally.
        Sheet1.MaxColumns = subSystemName.Length + 3
        Sheet1.FreezeColumns = 3
        For c As Integer = 3 To Sheet1.MaxColumns - 1
            Sheet1.ColumnHeaders(c, 0).Caption = subSystemName(c - 3)
            Sheet1.Columns(c).Width = 115
            ' Selecting the whole column as CellRange makes the following left alignment apply to
            ' every row of that subsystem column.
            Sheet1.CellRange = New Range(c, 0, c, Sheet1.MaxRows, RangeStyle.DefaultRangeStyle)

            Sheet1.CellAlignHorizontal = AlignHorizontal.Left
        Next

        Dim tonenJigyoNendoStr As String
        Dim yokunenJigyoNendoStr As String
        For r As Integer = 0 To dth.KomonsakiList.Length - 1
            Sheet1.Rows(r).Height = 28
            Sheet1.Rows(r).BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
            Sheet1.Rows(r).ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            Sheet1.RowHeaders(0, r).BackColor = System.Drawing.SystemColors.Control
            Sheet1(0, r).Text = ""

            Sheet1(1, r).Text = dth.KomonsakiList(r).Name
            ' Each row's year cell has two lines, current over next, matching the two-line text
            ' built into each subsystem cell below.
            Sheet1(2, r).Text = "当年" & vbCrLf & "翌年"

            ' Searches ShoriKbnCollectionList for the collection whose "Zai" entry has this
            ' client's NaibuID, so collections need not follow client order; the bound is the
            ' client count, so the list must hold at least that many collections.
            For c As Integer = 0 To dth.KomonsakiList.Length - 1

                If dth.KomonsakiList(r).NaibuID = dth.ShoriKbnCollectionList(c).GetShoriKbnData("Zai").NaibuID Then
                    '処理区分表示設定
                    For j As Integer = 0 To subSystemID.Length - 1
                        ' Copies only the value of cell A1 into the target subsystem cell before
                        ' its text is set.
                        Sheet1.Copy(New Range("A1:A1"), New Position(j + 3, r), DataTransferMode.Value)
                        ' Default next-year label; it stays "－" when the current label is "－" or
                        ' ShijiNashiCheckSub returns False, so the array then records "－".
                        yokunenJigyoNendoStr = "－"

                        ' Subsystems listed in IsDispJigyonendo get a full from～to period range;
                        ' the others get an era-year label from CnvNendo2.
                        If IsDispJigyonendo(subSystemID(j)) Then
                            tonenJigyoNendoStr = _
                            CnvJigyonendo(True, dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).SubSystemUseFlg _
                                        , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).FromJigyoNendo _
                                        , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).ToJigyoNendo _
                                        , subSystemID(j), dth.ShoriKbnCollectionList(c))

                            Sheet1(j + 3, r).Text = tonenJigyoNendoStr

                            ' A next-year line is only worked out when there is a current-year
                            ' value; when ShijiNashiCheckSub returns False the second line is just
                            ' "－".
                            If Sheet1(j + 3, r).Text <> "－" Then
                                If ShijiNashiCheckSub(Me.pnlWizard.Controls(m_current), shijiCheck(j)) = False Then
                                    Sheet1(j + 3, r).Text = Sheet1(j + 3, r).Text & vbNewLine & "－"
                                Else
                                    yokunenJigyoNendoStr = _
                                   CnvJigyonendo(False, dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).SubSystemUseFlg _
                                                        , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).FromJigyoNendo _
                                                        , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).ToJigyoNendo _
                                                        , subSystemID(j), dth.ShoriKbnCollectionList(c))

                                    Sheet1(j + 3, r).Text = Sheet1(j + 3, r).Text & vbNewLine & yokunenJigyoNendoStr
                                End If
                            End If

                        Else
                            tonenJigyoNendoStr = CnvNendo2(True, dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).SubSystemUseFlg _
                                        , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).FromJigyoNendo _
                                        , subSystemID(j), dth.ShoriKbnCollectionList(c))
                            Sheet1(j + 3, r).Text = tonenJigyoNendoStr

                            If Sheet1(j + 3, r).Text <> "－" Then
                                If ShijiNashiCheckSub(Me.pnlWizard.Controls(m_current), shijiCheck(j)) = False Then
                                    Sheet1(j + 3, r).Text = Sheet1(j + 3, r).Text & vbNewLine & "－"
                                Else
                                    ' ToJigyoNendo is passed here, and CnvNendo2 adds one day to
                                    ' it for the next year, giving the start of the following
                                    ' period.
                                    yokunenJigyoNendoStr = CnvNendo2(False, dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).SubSystemUseFlg _
                                            , dth.ShoriKbnCollectionList(c).GetShoriKbnData(subSystemID(j)).ToJigyoNendo _
                                            , subSystemID(j), dth.ShoriKbnCollectionList(c))

                                    Sheet1(j + 3, r).Text = Sheet1(j + 3, r).Text & vbNewLine & yokunenJigyoNendoStr
                                End If
                            End If


                        End If

                        ' The arrays keep the separate labels, not the two-line cell text.
                        TonenJigyonendo(r, j) = tonenJigyoNendoStr
                        YokunenJigyonendo(r, j) = yokunenJigyoNendoStr
                    Next
                End If
            Next

        Next

    End Sub

    '顧問先が１件の時使用　当年度・翌年度の表示を設定
    Private Sub SetTanitsuKomonsakiList(ByVal dth As TransferShijiDataHolder, ByVal gyomuKbn As String _
                                       , ByVal subSystemName() As String, ByVal subSystemID() As String, ByVal shijiCheck() As String)

        ' Holds the next-year label when it is computed; rows that skip the computation write "－"
        ' straight into column 3.
        Dim YokunenJigyoNendoStr As String

        'color
        Dim _selBackColor As Color = System.Drawing.Color.FromArgb(255, 240, 240, 194)

        ' Only row 0 is used because there is a single client; TonenJigyonendo is not resized
        ' here.
        ReDim YokunenJigyonendo(0, subSystemName.Length - 1)

        ' Transposed layout: column 1 holds the subsystem name (IsSubSystemTransfered reads it
        ' from there), and columns 2 and 3 hold the current and next labels.
        Sheet1.ColumnHeaders(0, 0).Caption = "状況"
        Sheet1.ColumnHeaders(1, 0).Caption = "サブシステム名"
        Sheet1.ColumnHeaders(2, 0).Caption = "当年"
        Sheet1.ColumnHeaders(3, 0).Caption = "翌年"
        Sheet1.MaxColumns = 4
        Sheet1.FreezeColumns = 0
        Sheet1.Columns(2).Width = 115
        Sheet1.Columns(3).Width = 115

        ' One row per subsystem.
        Sheet1.MaxRows = subSystemName.Length
        For i As Integer = 0 To subSystemID.Length - 1
            Sheet1.Rows(i).BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
            Sheet1.Rows(i).ForeColor = System.Drawing.Color.FromArgb(0, 0, 0)
            Sheet1.RowHeaders(0, i).BackColor = System.Drawing.SystemColors.Control
            Sheet1.Rows(i).Height = 18
            Sheet1(0, i).Text = ""

            Sheet1(1, i).Text = subSystemName(i)

            ' Same split as the multi-client case: period ranges for most subsystems, era-year
            ' labels for the five listed in IsDispJigyonendo.
            If IsDispJigyonendo(subSystemID(i)) Then
                Sheet1(2, i).Text = CnvJigyonendo(True, dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).SubSystemUseFlg _
                                    , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).FromJigyoNendo _
                                    , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).ToJigyoNendo _
                                    , subSystemID(i), dth.ShoriKbnCollectionList(0))

                If Sheet1(2, i).Text <> "－" Then

                    If ShijiNashiCheckSub(Me.pnlWizard.Controls(m_current), shijiCheck(i)) = False Then
                        Sheet1(3, i).Text = "－"
                    Else
                        YokunenJigyoNendoStr = CnvJigyonendo(False, dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).SubSystemUseFlg _
                                  , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).FromJigyoNendo _
                                  , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).ToJigyoNendo _
                                  , subSystemID(i), dth.ShoriKbnCollectionList(0))

                        Sheet1(3, i).Text = YokunenJigyoNendoStr

                    End If
                Else
                    Sheet1(3, i).Text = "－"

                End If
            Else
                ' CnvNendo receives the whole collection list for its gateway query, whereas
                ' CnvNendo2 wraps a single collection.
                Sheet1(2, i).Text = CnvNendo(True, dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).SubSystemUseFlg _
                                    , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).FromJigyoNendo _
                                    , subSystemID(i), dth.ShoriKbnCollectionList)

                If Sheet1(2, i).Text <> "－" Then

                    If ShijiNashiCheckSub(Me.pnlWizard.Controls(m_current), shijiCheck(i)) = False Then
                        Sheet1(3, i).Text = "－"
                    Else
                        YokunenJigyoNendoStr = CnvNendo(False, dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).SubSystemUseFlg _
                                              , dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).ToJigyoNendo _
                                              , subSystemID(i), dth.ShoriKbnCollectionList)

                        Sheet1(3, i).Text = YokunenJigyoNendoStr

                    End If
                Else
                    Sheet1(3, i).Text = "－"

                End If
            End If

            ' Stores the shown next-year text, including "－".
            YokunenJigyonendo(0, i) = Sheet1(3, i).Text

            ' Highlights both year cells when the client's start is later than the subsystem's
            ' stored start, meaning the subsystem is behind. For "N" and "Nky" only the years are
            ' compared, so a client in year Y+1 against a subsystem in year Y is highlighted, but
            ' two dates in the same year are not.
            If Sheet1(2, i).Text <> "－" Then

                If gyomuKbn = "N" OrElse gyomuKbn = "Nky" Then

                    If dth.KomonsakiList(0).FromJigyoNendo.Year > dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).FromJigyoNendo.Year Then
                        Sheet1(2, i).BackColor = _selBackColor
                        Sheet1(3, i).BackColor = _selBackColor
                    End If
                Else
                    If dth.KomonsakiList(0).FromJigyoNendo > dth.ShoriKbnCollectionList(0).GetShoriKbnData(subSystemID(i)).FromJigyoNendo Then
                        Sheet1(2, i).BackColor = _selBackColor
                        Sheet1(3, i).BackColor = _selBackColor
                    End If

                End If

            End If

        Next

    End Sub

    'Sheet内のデータのクリア処理
    Private Sub ClearSheetData(ByVal sheet As GrapeCity.Win.ElTabelle.Sheet)
        '１行目は固定項目なのでクリアしない、２行目から最大行数までをクリア
        For r As Integer = 1 To sheet.MaxRows - 1
            '１列目は固定項目なのでクリアしない、２列目から最大列数までをクリア
            For c As Integer = 1 To sheet.MaxColumns - 1
                ' Row 0 and column 0 keep their contents; a sheet with a single row or column has
                ' nothing cleared.
                sheet(c, r).Text = ""
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns an era-year label. When the use flag is set and the date is not MinValue, the
    ''' current year is the era year of dt and the next year is that of dt plus one day; a period
    ''' ending on a month's last day thus rolls into the next month. Otherwise the gateway supplies
    ''' the client's from/to dates, and Nothing from it gives "－".
    ''' </summary>
    Private Function CnvNendo(ByVal isTonen As Boolean, ByVal useFlg As Boolean _
                            , ByVal dt As Date, ByVal skbn As String _
                            , ByVal useData() As ShoriKbnCollection) As String
        If useFlg = True And dt <> DateTime.MinValue Then
            If isTonen = True Then
                Return cnvJDate(dt)
            Else
                Return cnvJDate(DateAdd(DateInterval.Day, 1, dt))
            End If
        Else

            Dim svc As New CmmTransferControllLogicGW
            Dim useDt As UserContextData = svc.HasSubSystemDataUsed(Me.UserContext, useData, skbn)

            If useDt IsNot Nothing Then
                If isTonen = True Then
                    Return cnvJDate(useDt.Komonsaki.FromJigyoNendo)
                Else
                    Return cnvJDate(DateAdd(DateInterval.Day, 1, useDt.Komonsaki.ToJigyoNendo))
                End If
            Else
                Return "－"
            End If

        End If
    End Function


    '複数先顧問の時にこちらのサブルーチン使用
    Private Function CnvNendo2(ByVal isTonen As Boolean, ByVal useFlg As Boolean _
                           , ByVal dt As Date, ByVal skbn As String _
                           , ByVal useData As ShoriKbnCollection) As String
        ' Same rules as CnvNendo, but the gateway query gets a one-element array built from the
        ' single collection.
        If useFlg = True And dt <> DateTime.MinValue Then
            If isTonen = True Then
                Return cnvJDate(dt)
            Else
                Return cnvJDate(DateAdd(DateInterval.Day, 1, dt))
            End If
        Else

            Dim svc As New CmmTransferControllLogicGW
            Dim useDt As UserContextData = svc.HasSubSystemDataUsed(Me.UserContext, New ShoriKbnCollection() {useData}, skbn)

            If useDt IsNot Nothing Then
                If isTonen = True Then
                    Return cnvJDate(useDt.Komonsaki.FromJigyoNendo)
                Else
                    Return cnvJDate(DateAdd(DateInterval.Day, 1, useDt.Komonsaki.ToJigyoNendo))
                End If
            Else
                Return "－"
            End If

        End If
    End Function

    ''' <summary>
    ''' Returns a period range from GetJigyonendo. The stored dates are used only when the use flag
    ''' is set and both dates are not MinValue; otherwise the range comes from the gateway's client
    ''' data, or "－" when the gateway returns Nothing.
    ''' </summary>
    Private Function CnvJigyonendo(ByVal isTonen As Boolean, ByVal useFlg As Boolean _
                               , ByVal fromJigyoNendo As Date, ByVal toJigyoNendo As Date _
                               , ByVal skbn As String _
                               , ByVal useData As ShoriKbnCollection) As String
        If useFlg = True And fromJigyoNendo <> DateTime.MinValue And toJigyoNendo <> DateTime.MinValue Then
            Return GetJigyonendo(isTonen, fromJigyoNendo, toJigyoNendo)
        Else
            Dim svc As New CmmTransferControllLogicGW
            Dim useDt As UserContextData = svc.HasSubSystemDataUsed(Me.UserContext, New ShoriKbnCollection() {useData}, skbn)

            If useDt IsNot Nothing Then

                Return GetJigyonendo(isTonen, useDt.Komonsaki.FromJigyoNendo, useDt.Komonsaki.ToJigyoNendo)

            Else
                Return "－"
            End If

        End If

    End Function

    ''' <summary>
    ''' Era symbol followed by the era year right-aligned to two characters; year 5 gives the symbol
    ''' plus " 5", year 12 the symbol plus "12".
    ''' </summary>
    Private Function cnvJDate(ByVal dt As Date) As String

        Dim dutil As New DateUtil
        Dim jdt As JapaneseEra
        jdt = dutil.ToJapaneseEra(dt)
        Return jdt.Symbol & RSet(Format(jdt.Year, "##"), 2)

    End Function

    ''' <summary>
    ''' Like cnvJDate, with month and day added, each padded to two characters and joined by dots;
    ''' year 5, month 4, day 1 gives the symbol plus " 5. 4. 1".
    ''' </summary>
    Private Function cnvJDate2(ByVal dt As Date) As String

        Dim dutil As New DateUtil
        Dim jdt As JapaneseEra
        jdt = dutil.ToJapaneseEra(dt)
        Return jdt.Symbol & RSet(Format(jdt.Year, "##"), 2) & "." & RSet(Format(jdt.Month, "##"), 2) & "." & RSet(Format(jdt.Day, "##"), 2)

    End Function

    ''' <summary>
    ''' For the current year the given range is shown unchanged. For the next year the range starts
    ''' the day after toJigyoNendo and ends one year later minus a day, so a period ending on the
    ''' last day of March becomes April 1 through March 31 of the following year.
    ''' </summary>
    Private Function GetJigyonendo(ByVal isTonen As Boolean, ByVal fromJigyoNendo As Date, ByVal toJigyoNendo As Date) As String

        Dim fromJigyoNendoStr As Date = fromJigyoNendo
        Dim toJigyoNendoStr As Date = toJigyoNendo

        If isTonen = False Then
            fromJigyoNendoStr = DateAdd(DateInterval.Day, 1, toJigyoNendo)
            toJigyoNendoStr = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Year, 1, DateAdd(DateInterval.Day, 1, toJigyoNendo)))
        End If

        Return cnvJDate2(fromJigyoNendoStr) & "～" & cnvJDate2(toJigyoNendoStr)

    End Function

    ''' <summary>
    ''' Only these five subsystem IDs return False and get single era-year labels; every other ID is
    ''' shown as a period range.
    ''' </summary>
    Private Function IsDispJigyonendo(ByVal subSystemID As String) As Boolean
        Select Case subSystemID
            Case "Nen", "Hcs", "Nky", "Kkt", "Szk"
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns True as soon as any collection has the subsystem marked in use with both dates set.
    ''' Otherwise, including for an empty array, the gateway decides: any non-Nothing result counts
    ''' as used.
    ''' </summary>
    Public Function IsUseSubSystemKomons(ByVal useData() As ShoriKbnCollection, ByVal ssid As String) As Boolean
        For i As Integer = 0 To useData.Length - 1
            Dim kbn As ShoriKbnData = useData(i).GetShoriKbnData(ssid)
            If kbn.SubSystemUseFlg = True And kbn.FromJigyoNendo <> DateTime.MinValue And kbn.ToJigyoNendo <> DateTime.MinValue Then
                Return True
            End If
            kbn = Nothing
        Next

        Dim svc As New CmmTransferControllLogicGW
        Dim useDt As UserContextData = svc.HasSubSystemDataUsed(Me.UserContext, useData, ssid)

        If useDt IsNot Nothing Then
            Return True
        Else
            Return False
        End If


    End Function

    '移行処理中のメッセージ
    Private Sub ShoriChu()

        ' Shows the progress dialog, then blocks the calling thread, polling BreakThread once a
        ' second; the dialog closes only after BreakThread becomes True, which must be set from
        ' outside this loop.
        Dim progress As New JalnorexProgressDialog
        progress.Maximum = 10
        progress.Minimum = 1
        progress.Message = "処理年度更新処理中..."
        progress.Show(Me)

        Dim flg As Boolean = True
        Do While BreakThread = False
            Thread.Sleep(1000)
            flg = Not flg


        Loop

        progress.Close()


    End Sub


    '戻るボタンの押下時の処理（サブシステム設定画面）
    Private Sub JalnorexFunctionControl1_F2KeyDown() Handles JalnorexFunctionControl1.F2KeyDown
        ' Steps back one wizard page and returns the function keys to the first page's state,
        ' where only Next (F3) is enabled.
        Try
            SetWizardTopHeader()
            ClearExclusion()

            '現在表示している処理区分を非表示にする
            pnlWizard.Controls(m_current).Visible = False

            '前の処理区分をm_currentにその処理区分の次に表示するコントロールの番号をセット
            m_current -= 1
            '前の処理区分を表示する
            pnlWizard.Controls(m_current).Visible = True

            ' The first page has no previous page, so Back is blanked and disabled.
            JalnorexFunctionControl1.F2KeyText = ""
            JalnorexFunctionControl1.F2Enabled = False

            JalnorexFunctionControl1.F3Enabled = True
            JalnorexFunctionControl1.F3KeyText = WizardButtonNext00

            JalnorexFunctionControl1.F10Enabled = False
            JalnorexFunctionControl1.F10KeyText = ""

            lblKomonList.Visible = False
            dgdKomonInfo.Visible = False
            ' Clearing the business-category code means the next F3 press chooses it again from
            ' the radio buttons.
            m_Kbn = ""

            JalnorexFunctionControl1.F5KeyText = ""
            JalnorexFunctionControl1.F5Enabled = False
            JalnorexFunctionControl1.F6KeyText = String.Empty
            JalnorexFunctionControl1.F6Enabled = False

            lblKoteiGuide.Text = "業務処理の区分に応じたシステムの処理年度更新をおこないます。" & vbCrLf & _
                                  "処理年度更新する業務処理区分を選択後、「次へ」を選択してください。処理年度更新をおこなう顧問先の選択をおこないます。"
            Refresh()

        Catch ex As Exception

            Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteTrace(Jalnorex.Ixvorio.Framework.Library.LogLevel.Error, ex.ToString)
            Jalnorex.Ixvorio.Framework.UI.UIUtil.ShowErrorMessage("戻り処理に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try


    End Sub

    '次へボタン押下時の処理（サブシステム設定画面）
    Private Sub JalnorexFunctionControl1_F3KeyDown() Handles JalnorexFunctionControl1.F3KeyDown

#Region "移行したいシステムの顧問先選択"

        ' Created before the Try so Finally can close it on every path, including the early exit.
        Dim progress As New JalnorexProgressDialog

        Try

            Dim theForm As TransferShijiBusinessKbn = pnlWizard.Controls(m_current)

            ' Maps the checked radio button to the business-category code used by the later calls;
            ' if none is checked, m_Kbn keeps its previous value.
            If theForm.rdoHojin.Checked = True Then
                m_Kbn = "H"
            ElseIf theForm.rdoKojin.Checked = True Then
                m_Kbn = "K"
            ElseIf theForm.rdoNen.Checked = True Then
                m_Kbn = "N"
            ElseIf theForm.rdoNky.Checked = True Then
                m_Kbn = "Nky"
            ElseIf theForm.rdoSzk.Checked = True Then
                m_Kbn = "S"
            End If

            ' Stops when the client-selection step returns False, before the dialog is shown;
            ' Finally still runs Close and Activate.
            If CallKomonsakiSelect(m_Kbn, True) = False Then

                Exit Sub
            End If

            progress.Title = "処理中"
            progress.TextVisible = True
            progress.UseWaitMessage = True
            progress.NotClosedSleep = True
            progress.Message = "処理中です。" & vbCrLf & "しばらくお待ちください．．．"
            progress.Show(Me)

            ' The settings for this category are applied before the page switch, while the old
            ' page is still displayed.
            SetTransferSettingFunction(m_Kbn)

            '現在表示している処理区分を非表示にする
            pnlWizard.Controls(m_current).Visible = False

            '次の処理区分をm_currentにその処理区分の次に表示するコントロールの番号をセット
            m_current += 1

            ' When the new index is the last control in the panel, that control's setting instance
            ' is reset before it is filled.
            If pnlWizard.Controls.Count - 1 = m_current Then
                resetSetteiInstance(m_current)
            End If

            '*******************************************************************************************
            ' 業務処理区分に応じて、アドバンスドシートのサブシステムに設定するコントロールを表示
            '******************************************************************************************
            ShijiSetForms(m_Kbn)

            '次の処理区分を表示する
            pnlWizard.Controls(m_current).Visible = True

            ' Fills the client-information display for the chosen category once the new page is
            ' visible.
            SetKomonInfoData(m_Kbn)

            Focus()
            Refresh()

            ' On the settings page Back is enabled, Next is disabled, and F10 starts the update.
            JalnorexFunctionControl1.F2KeyText = "戻る"
            JalnorexFunctionControl1.F2Enabled = True

            JalnorexFunctionControl1.F3Enabled = False
            JalnorexFunctionControl1.F3KeyText = ""

            JalnorexFunctionControl1.F10KeyText = WizardButtonNext01
            JalnorexFunctionControl1.F10Enabled = True

            lblKoteiGuide.Text = "［設定］でサブシステムの金額・文字をクリアするかしないか選択できます。" & vbCrLf & _
                        "処理年度更新をおこなうシステムを選択し、［Ｆ１０：開始］で処理年度更新をおこなってください。" & vbCrLf & _
                        """財務会計""と""消費税""を利用している場合は、一緒に処理年度更新をおこなってください。" & vbCrLf & _
                        """財務会計""と""個人決算""を利用している場合は、一緒に処理年度更新をおこなってください。"

        Catch ex As Exception
            Jalnorex.Ixvorio.Framework.Library.Logger.Instance.WriteTrace(Jalnorex.Ixvorio.Framework.Library.LogLevel.Error, ex.ToString)
            Jalnorex.Ixvorio.Framework.UI.UIUtil.ShowErrorMessage("次へ処理に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            ' On failure ClearExclusion is called, the same call the Back handler makes.
            ClearExclusion()

        Finally
            ' Runs on success, failure and early exit, and returns focus to the wizard after the
            ' dialog closes.
            progress.Close()
            Me.Activate()
        End Try

#End Region

    End Sub

    '確認メッセージ
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown

        ' The wizard closes only when the user answers Yes; any other answer leaves it open.
        If Jalnorex.Ixvorio.Framework.UI.UIUtil.ShowConfirmMessage("処理を中断します。よろしいですか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False) _
           = Windows.Forms.DialogResult.Yes Then

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' TransferSubSystem holds one flag character per subsystem, in blocks for each category in the
    ''' order Hojin, Kojin, Nencho, KyuyoDenSet, Sozoku. startPointer is the 1-based Mid position of
    ''' the block for the page on display; with 10 Hojin and 8 Kojin IDs, the Nencho block starts at
    ''' 19.
    ''' </summary>
    Private Function IsSubSystemTransfered(ByVal TransferSubSystem As String, ByVal RowIndex As Integer) As Boolean

        Dim TransferSubSystems As String
        Dim startPointer As Integer = 1
        Dim namesList() As String
        'サブシステム名をチェックする
        Dim controlName As String = pnlWizard.Controls(m_current).Name
        If controlName = ShijiControlNames(1) Then
            namesList = HojinSubSystemNames

        ElseIf controlName = ShijiControlNames(2) Then
            startPointer += HojinSubSystemID.Length
            namesList = KojinSubSystemNames

        ElseIf controlName = ShijiControlNames(3) Then
            startPointer += HojinSubSystemID.Length + KojinSubSystemID.Length
            namesList = NenchoSubSystemNames

        ElseIf controlName = ShijiControlNames(4) Then
            startPointer += HojinSubSystemID.Length + KojinSubSystemID.Length + NenchoSubSystemID.Length
            namesList = KyuyoDenSetSubSystemNames

        ElseIf controlName = ShijiControlNames(5) Then
            startPointer += (HojinSubSystemID.Length + KojinSubSystemID.Length + NenchoSubSystemID.Length + KyuyoDenSetSubSystemNames.Length)
            namesList = SubSystemNameListSozokuZoyo

        End If

        ' Takes just the flags for the current category, one per entry in namesList.
        TransferSubSystems = Mid(TransferSubSystem, startPointer, namesList.Length)

        ' Reads the subsystem name from column 1, which in the single-client layout holds the
        ' subsystem name.
        Dim str As String = Sheet1.Item(1, RowIndex).Text

        For i As Integer = 0 To namesList.Length - 1

            If namesList(i) = str Then
                ' Flag "0" means not transferred; any other character counts as transferred.
                If Mid(TransferSubSystems, i + 1, 1) = "0" Then
                    Return False
                Else
                    Return True
                End If
            End If

        Next
        ' A row name that is not in the current category's list counts as not transferred.
        Return False

    End Function

#End Region

End Class
