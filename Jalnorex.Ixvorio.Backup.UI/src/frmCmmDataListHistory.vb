' Shows a paged, filterable list of backup, restore or delete history records and lets the user
' delete the selected ones. On load, the DataHolder's ShoriKbn sets processShubetu, which every
' data call passes on. The year and device combo boxes are then filled and DataLoad shows the
' first page. Each reload runs DataLoad, then SheetDataLoad, then getCmmBackupDataHistoryData,
' which reruns the count query with the current filters, recomputes the page range and fetches one
' page of up to 1000 rows. DataBindFormat then rewrites each row into display text before the
' sheet is bound to it. A filter change resets pageIndex to 0; F5, F6 and the page box move
' between pages, and F8 deletes the selected records and reloads.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("11.1.0")> Public Class frmCmmDataListHistory
    Inherits Framework.UI.FormBase

#Region "  変数宣言  "
    '-------------------------------------------------------------------------
    ' 変数宣言
    '-------------------------------------------------------------------------
    Private messageInfo As New FwkMessageInfoLogicGW
    Private cmmAction As New CommonAction()
    ''' <summary>
    ''' Process kind sent to every data call: "0" for BACKUP, "1" for RESTORE, "2" for DELETE. It is
    ''' set once in the Load handler before any query runs.
    ''' </summary>
    Private processShubetu As String
    Private help As HelpController
    Private cmmDataListHistryLogic As New CmmDataListHistoryLogicGW()
    ''' <summary>
    ''' Current page of history rows; DataBindFormat rewrites it in place into 22 display columns,
    ''' and the sheet binds to its DefaultView.
    ''' </summary>
    Private cmmBackupDataHistoryDT As DataTable
    Private cmmBackupSelectDT As DataTable
    ''' <summary>
    ''' Subsystem rows, read again on each page load; GetSubSystemUseFlg filters its DefaultView to
    ''' decide whether a subsystem column shows dates.
    ''' </summary>
    Private fwkSystemControlDT As DataTable
    ''' <summary>
    ''' Year filter: 0 means all years and sends an empty year, -1 is the "最新年度" entry, and any
    ''' other value is a western calendar year.
    ''' </summary>
    Private nendoSelect As Integer
    ''' <summary>
    ''' Corporate/individual filter held as '0', '1' or '2'; '2' means all and sends an empty value
    ''' to the queries.
    ''' </summary>
    Private hojinKojinSelect As Char
    ''' <summary>
    ''' Device filter holding the combo text itself; "すべての媒体" means all devices and sends an empty
    ''' value.
    ''' </summary>
    Private deviceSelect As String
    Private PrvObjCommon As New CmmCommon()
    ''' <summary>
    ''' Total rows matching the current filters, taken from the count query; it drives the page
    ''' range and the count label.
    ''' </summary>
    Private dataMaxCount As Integer
    ''' <summary>
    ''' Zero-based index of the shown page; it is kept between reloads and moved by F5, F6, the page
    ''' box and filter changes.
    ''' </summary>
    Private pageIndex As Integer = 0
    ''' <summary>
    ''' Last zero-based page index; -1 when no rows match, which DataLoad checks to blank the F6
    ''' caption.
    ''' </summary>
    Private pageIndexMaxCount As Integer = 0
    ''' <summary>
    ''' Rows per page, passed to the page query and used for the row numbers in the count label.
    ''' </summary>
    Private Const pageRowMaxCount As Integer = 1000
    ''' <summary>
    ''' Captions placed on F6 and F5 when a next or previous page exists; otherwise DataLoad sets an
    ''' empty caption.
    ''' </summary>
    Private Const nextButtonName As String = "次へ"
    Private Const backButtonName As String = "前へ"
#End Region
    '-------------------------------------------------------------------------
    '	機能：フォームロード時
    '	備考：
    '
    Private Sub frmCmmDataListHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim border As New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin)

        Try
            'DataHolder処理区分
            Dim shoriKbn As String = CType(Me.DataHolder, CommonBackupDataHolder).ShoriKbn

            ' This Select Case must run before SetCmbLineData and DataLoad, because the year,
            ' device and history queries all pass processShubetu. A ShoriKbn outside the three
            ' cases leaves processShubetu unset and the header and guide label unchanged.
            Select Case shoriKbn
                Case "BACKUP"
                    processShubetu = "0"
                    Me.JalnorexHeaderControl1.GyomuName = "バックアップ"
                    lblGuide.Text = "顧問先名欄の先頭 ""(ﾏ)""マーク は、マイナンバーも対象にバックアップしていることを表します。"
                Case "RESTORE"
                    processShubetu = "1"
                    Me.JalnorexHeaderControl1.GyomuName = "復旧"
                    lblGuide.Text = "顧問先名欄の先頭 ""(ﾏ)""マーク は、マイナンバーも対象に復旧していることを表します。"
                Case "DELETE"
                    processShubetu = "2"
                    Me.JalnorexHeaderControl1.GyomuName = "削除"
                    lblGuide.Visible = False
            End Select

            ' Column 6 is the update time column (bRUpdate in DataBindFormat), so its caption
            ' reads as the process name plus "日時".
            shtKomonsakiList.ColumnHeaders(6).Caption = (Me.JalnorexHeaderControl1.GyomuName + "日時")

            '削除用のEnter操作の無効化
            txtPageJump.Shortcuts.Remove(System.Windows.Forms.Keys.Return)

            Me.dgdKomonsakiList.AutoCalculate = False

            'コンボボックスの初期化をここでします。
            Call Me.ConvertDriveKind()
            Call Me.SetCmbLineData()
            ' データ表示
            Call Me.DataLoad()
        Catch ex As Exception
            ' Any failure during load shows a generic error, logs the exception and closes the
            ' form rather than leaving a partly set up list open.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：シートクリック時
    '	備考：
    '
    Private Sub shtKomonsakiList_Click(sender As Object, e As EventArgs) Handles shtKomonsakiList.Click
        ' With item help mode on, a click on the sheet shows the cell help registered under the
        ' sheet's name.
        If HelpController.Instance.IsItemHelp = True Then
            Me.shtKomonsakiList.Controller.ShowCellHelp("shtKomonsakiList")
        End If
    End Sub

    '履歴データの内容を取得します
    Private Sub getCmmBackupDataHistoryData()

        Dim cmmBackupDataHistoryData As New CmmDataListHistoryData()

        Dim nendo As String = ""
        Dim hojinKojin As String = ""
        Dim device As String = ""

        ' Refreshes fwkSystemControlDT on every page read, so DataBindFormat, called right after
        ' this in SheetDataLoad, sees the current subsystem rows.
        getFwkSystemControlData()

        '年度が指定されていれば
        If nendoSelect <> 0 Then
            ' The Integer is converted to text, so "最新年度" is sent as "-1" and a chosen year as its
            ' number; 0 keeps the empty string, which applies no year filter.
            nendo = nendoSelect
        End If

        '法人/個人が指定されていれば
        If hojinKojinSelect <> "2"c Then
            hojinKojin = hojinKojinSelect
        End If

        '媒体が指定されていれば
        If deviceSelect <> "すべての媒体" Then
            device = deviceSelect
        End If

        '取得データ件数を求める
        dataMaxCount = cmmDataListHistryLogic.GetCmmDataListHistoryCount(Me.UserContext, processShubetu, hojinKojin, device, nendo).CmmDataListHistoryDs.Tables(0).Rows(0).Item(0)

        'ページ数をセットする
        Dim wPageCount As Double
        ' The literal 1000 equals pageRowMaxCount, so the two must change together. With 2000 rows
        ' the quotient 2.0 is whole, so the last index is 1 and no empty third page appears. With
        ' 2500 rows the fractional 2.5 goes to RoundDown. With 0 rows the quotient 0 is whole, so
        ' pageIndexMaxCount becomes -1.
        wPageCount = dataMaxCount / 1000
        If wPageCount Mod 1 = 0 Then
            pageIndexMaxCount = wPageCount - 1
        Else
            pageIndexMaxCount = RoundDown(wPageCount, 0)
        End If

        ' A page past the new last index moves back to the last page.
        If pageIndex > pageIndexMaxCount Then
            ' Math.Max keeps the index at 0 when pageIndexMaxCount is -1 for an empty result.
            pageIndex = Math.Max(pageIndexMaxCount, 0)
        End If

        '現在のページのデータ表示する
        cmmBackupDataHistoryData = cmmDataListHistryLogic.GetCmmDataListHistory(Me.UserContext, processShubetu, pageIndex, pageRowMaxCount, dataMaxCount, hojinKojin, device, nendo)

        ' Only the first table of the returned dataset is kept, and it replaces the table the
        ' sheet was bound to.
        cmmBackupDataHistoryDT = cmmBackupDataHistoryData.CmmDataListHistoryDs.Tables(0)

        cmmBackupDataHistoryData = Nothing

    End Sub

    'FwkSystemControlの内容を取得します
    Private Sub getFwkSystemControlData()

        Dim fwkSystemControlData As New FwkSystemControlData

        ' Reads the system control rows for the current user context; only the first table is
        ' kept.
        fwkSystemControlData = cmmDataListHistryLogic.GetFwkSystemControlLogic(Me.UserContext)

        fwkSystemControlDT = fwkSystemControlData.SystemControlDs.Tables(0)

        fwkSystemControlData = Nothing
    End Sub
    '-----------------------------------------------------------------------
    '	機能：ヘルプボタン
    '	備考：
    '
    Private Sub frmCmmDataListHistry_F1KeyDown() Handles JalnorexFunctionControl1.F1KeyDown
        Try
            ' F1 shows the form-level help; a failure is logged and reported, and the form stays
            ' open.
            Dim help As HelpController = HelpController.Instance
            help.ShowFormHelp(Me)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：F5キー
    '	備考：
    '
    Private Sub JalnorexFunctionControl1_F5KeyDown() Handles JalnorexFunctionControl1.F5KeyDown
        Try
            ' The index is decremented first and restored to 0 if it goes negative, so F5 on the
            ' first page changes nothing and skips the reload.
            pageIndex = pageIndex - 1
            If pageIndex >= 0 Then
                DataLoad()
            Else
                pageIndex = 0
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：F6キー
    '	備考：
    '
    Private Sub JalnorexFunctionControl1_F6KeyDown() Handles JalnorexFunctionControl1.F6KeyDown
        Try
            ' Likewise, F6 on the last page puts the index back to pageIndexMaxCount without
            ' reloading.
            pageIndex = pageIndex + 1
            If pageIndex <= pageIndexMaxCount Then
                DataLoad()
            Else
                pageIndex = pageIndexMaxCount
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：F8キー
    '	備考：
    '
    Private Sub frmCmmDataListHistory_F8KeyDown() Handles JalnorexFunctionControl1.F8KeyDown
        Dim res As DialogResult  ' ユーザの選択結果
        Dim progressDlg As JalnorexProgressDialog = Nothing
        Dim messageInfoData As New MessageInfoData
        Dim keyValue As New ArrayList()

        Try
            'Regionの取得
            Dim rangeList As GrapeCity.Win.ElTabelle.Range() = Me.shtKomonsakiList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Cell)

            '選択がない場合
            If rangeList.Length = 0 Then
                'エラーメッセージを表示する()
                CmmCommon.ShowMessage(Me.UserContext, "DLH_ERR_001", Nothing, Nothing)
                ' With no selected block, an error message is shown and nothing is deleted.
                Exit Sub
            End If

            ' ユーザに確認メッセージ
            res = CmmCommon.ShowMessage(Me.UserContext, "DLH_CONFIRM_001", Nothing, Nothing)

            ' Only an OK answer to the confirmation proceeds; any other result leaves the list
            ' untouched.
            If (res = Windows.Forms.DialogResult.OK) Then
                Dim i As Integer
                Dim k As Integer
                Dim line As Integer = 0
                Dim j As Integer

                For i = 0 To rangeList.Length - 1

                    For k = 0 To rangeList(i).RowCount - 1

                        ' Each selected row contributes the text of the sheet's last column, which
                        ' is the hidden DataHistoryID column that DataBindFormat places at index
                        ' 21. Inserting at the running counter appends, so keys keep their block
                        ' and row order.
                        keyValue.Insert(line, Me.shtKomonsakiList.Item(Me.shtKomonsakiList.MaxColumns - 1, rangeList(i).TopRow + k).Text)

                        line = line + 1
                    Next

                Next

                ' A progress dialog is shown while the delete call runs and the combo lists are
                ' rebuilt; it is closed before the list is reloaded.
                progressDlg = New JalnorexProgressDialog()
                'ダイアログボックスの設定
                progressDlg.TextVisible = False
                progressDlg.UseTimer = True

                progressDlg.Title = Me.JalnorexHeaderControl1.GyomuName + "履歴削除中"
                progressDlg.Message = "履歴データを削除しています．．．"
                progressDlg.Minimum = 1
                progressDlg.Maximum = 10

                ' 処理中のダイアログ表示をする
                progressDlg.Show()

                ' All collected keys go to a single delete call together with processShubetu.
                cmmDataListHistryLogic.DeleteCmmDataListHistoryLogic(Me.UserContext, keyValue, processShubetu)

                Dim nendoControlText As String
                Dim hojinKojinControlText As String
                Dim deviceControlText As String

                ' The current combo texts are saved because SetNendo and SetDevice clear and
                ' refill their item lists, and a deletion can remove a year or device from those
                ' lists.
                nendoControlText = cboNendoSelect.Text
                hojinKojinControlText = cboHojinKojinSelect.Text
                deviceControlText = cboDeviceSelect.Text

                Call Me.SetNendo()
                Call Me.SetDevice()

                progressDlg.Close()

                ' Writing the saved texts back keeps the user's filters after the lists are
                ' rebuilt. The corporate/individual combo is not refilled, but its text is written
                ' back as well.
                cboNendoSelect.Text = nendoControlText
                cboHojinKojinSelect.Text = hojinKojinControlText
                cboDeviceSelect.Text = deviceControlText

                ' pageIndex is kept, so the same page is read again with the new count, or the
                ' last page if the count now ends before it.
                Call DataLoad()
            End If
        Catch ex As Exception
            ' On failure, the progress dialog is closed before the error is shown and logged.
            progressDlg.Close()
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：F12キー
    '	備考：
    '
    Private Sub frmCmmDataListHistory_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        ' F12 closes the form.
        Me.Close()
    End Sub
    '-----------------------------------------------------------------------
    '	機能：処理年度選択イベント
    '	備考：
    '
    Private Sub cboNendoSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNendoSelect.SelectedIndexChanged

        Dim nendoData As DateTime

        Try
            Dim nendoStr As String
            Dim nendoFlg As Boolean = False

            ' Either fixed entry always triggers a reload, even when selected again; a year entry
            ' reloads only when its western year differs from nendoSelect.
            If Me.cboNendoSelect.Text = "最新年度" Then
                nendoSelect = -1
                nendoFlg = True
            ElseIf Me.cboNendoSelect.Text = "すべての年度" Then
                nendoSelect = 0
                nendoFlg = True
            Else
                ' The periods and "年度" are dropped, the text goes through DelOldEra, ".01.01" is
                ' appended and ChgSeireki converts the result to a date. Only the Year of that
                ' date is kept as the filter.
                nendoStr = Me.cboNendoSelect.Text.Replace(".", "")
                nendoStr = nendoStr.Replace("年度", "")
                nendoData = CmmCommon.ChgSeireki(CmmCommon.DelOldEra(nendoStr) & ".01.01")

                If nendoSelect <> nendoData.Year Then
                    nendoSelect = nendoData.Year
                    nendoFlg = True
                End If
            End If

            'データ表示
            If nendoFlg = True Then
                ' Any filter change starts again at the first page, because the old page index may
                ' lie past the new last page.
                pageIndex = 0
                Call Me.DataLoad()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub

    Private Sub cboNendoSelect_DropDownClose(sender As Object, e As EventArgs) Handles cboNendoSelect.DropDownClose
        ' When the drop-down closes, focus returns to the sheet.
        Call shtKomonsakiList.Select()
    End Sub
    '-----------------------------------------------------------------------
    '	機能：法人/個人選択イベント
    '	備考：0:法人 1:個人  2：すべて
    '
    Private Sub cboHojinKojinSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHojinKojinSelect.SelectedIndexChanged
        Dim hojinKojinData As Char

        Try

            Dim comboSellectValue As String
            comboSellectValue = cboHojinKojinSelect.Text

            ' The three texts map to '0', '1' and '2' as the note above states; a reload happens
            ' only when the code differs from hojinKojinSelect.
            Select Case comboSellectValue
                Case "法人"
                    hojinKojinData = "0"c
                Case "個人"
                    hojinKojinData = "1"c
                Case "すべて"
                    hojinKojinData = "2"c
            End Select

            If hojinKojinSelect <> hojinKojinData Then
                hojinKojinSelect = hojinKojinData
                pageIndex = 0
                Call Me.DataLoad()
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    Private Sub cboHojinKojinSelect_DropDownClose(sender As Object, e As EventArgs) Handles cboHojinKojinSelect.DropDownClose
        Call shtKomonsakiList.Select()
    End Sub
    '-----------------------------------------------------------------------
    '	機能：媒体選択イベント
    '	備考：
    '
    Private Sub cboDeviceSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDeviceSelect.SelectedIndexChanged
        Try
            ' The combo text itself is the filter value; the reload and page reset occur only when
            ' it changes.
            If deviceSelect <> cboDeviceSelect.Text Then
                deviceSelect = cboDeviceSelect.Text
                pageIndex = 0
                Call Me.DataLoad()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub
    Private Sub cboDeviceSelect_DropDownClose(sender As Object, e As EventArgs) Handles cboDeviceSelect.DropDownClose
        Call shtKomonsakiList.Select()
    End Sub
    '-----------------------------------------------------------------------
    '	機能：全て選択
    '	備考：
    '
    Private Sub btnAllSelect_Click(sender As Object, e As EventArgs) Handles btnAllSelect.Click
        Try
            If shtKomonsakiList.MaxRows > 0 Then
                ' The range string "1:n" covers rows 1 to the row count, so every row of the
                ' current page is selected; one F8 delete can therefore cover at most one page.
                shtKomonsakiList.CellRange = New GrapeCity.Win.ElTabelle.Range("1:" & shtKomonsakiList.Rows.Count)
                shtKomonsakiList.UIAction = GrapeCity.Win.ElTabelle.UIAction.SelectAll
                shtKomonsakiList.Select()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '	機能：ページ指定
    '	備考：
    '
    Private Sub txtJumpPage_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPageJump.KeyDown

        Try
            ' Only Enter acts; other keys edit the box normally. Non-numeric text makes CInt throw
            ' inside txtJumpPagekeyDownEnter, and this Catch then shows the generic error.
            If (e.KeyCode = Keys.Enter) Then
                Call Me.txtJumpPagekeyDownEnter()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub

    '---------------------------------------------------------------
    '	機能：処理年度をセットする処理
    '	備考：
    '
    Private Sub SetNendo()
        Dim dateUtil As New DateUtil
        Dim nendoDT As DataTable
        Dim defaultViewSortText As String

        ' The years come from the history of the current process kind, so processShubetu must
        ' already be set.
        nendoDT = Me.GetJigyoNendo()

        'ソート条件の設定
        defaultViewSortText = "FromJigyoNendo" & " " & "DESC"

        Dim cboItems As GrapeCity.Win.Input.ListItemCollectionBase = cboNendoSelect.Items
        'コンボボックスのItemをクリア
        cboItems.Clear()

        'DataViewのソート
        nendoDT.DefaultView.Sort = defaultViewSortText

        '先頭行にすべての年度と最新年度を追加
        cboNendoSelect.Items.Add("すべての年度")
        ' These two fixed texts must match the strings tested in
        ' cboNendoSelect_SelectedIndexChanged and set in SetCmbLineData.
        cboNendoSelect.Items.Add("最新年度")

        ' The view is sorted descending, so the newest start year follows the two fixed entries.
        ' Rows with a null FromJigyoNendo are skipped, and the rest are shown in era form using
        ' format 1.
        If nendoDT.DefaultView.Count > 0 Then

            For i = 0 To nendoDT.DefaultView.Count - 1

                If Not IsDBNull(nendoDT.DefaultView.Item(i).Item("FromJigyoNendo")) Then
                    cboNendoSelect.Items.Add(CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(nendoDT.DefaultView.Item(i).Item("FromJigyoNendo")), 1))
                End If
            Next
        End If

        If nendoDT IsNot Nothing Then
            ' The table is disposed once its values have been copied into the combo.
            nendoDT.Dispose()
        End If


    End Sub
    '-------------------------------------------------------------------------
    '	機能：媒体をセットする処理
    '	備考：
    '
    Private Sub SetDevice()
        Dim defaultDeviceKind As String = ""
        Dim deviceDT As DataTable
        Dim defaultViewSortText As String

        'データの取得
        deviceDT = Me.GetDevice()
        'ソート条件の設定
        defaultViewSortText = "BackupDriveKind"

        Dim cboItems As GrapeCity.Win.Input.ListItemCollectionBase = cboDeviceSelect.Items

        'コンボボックスのItemをクリア
        cboItems.Clear()

        'DataViewのソート
        deviceDT.DefaultView.Sort = defaultViewSortText

        '先頭行にすべての媒体を追加
        cboDeviceSelect.Items.Add("すべての媒体")

        ' The view is sorted ascending by BackupDriveKind. Each value is added as it stands after
        ' the fixed "すべての媒体" entry, which is the text getCmmBackupDataHistoryData compares
        ' against.
        For i = 0 To deviceDT.DefaultView.Count - 1
            cboDeviceSelect.Items.Add(deviceDT.DefaultView.Item(i).Item("BackupDriveKind"))
            defaultDeviceKind = deviceDT.DefaultView.Item(i).Item("BackupDriveKind")
        Next

        If deviceDT IsNot Nothing Then
            deviceDT.Dispose()
        End If


    End Sub

    '-------------------------------------------------------------------------
    '	機能：日付を和暦でフォーマットする処理
    '	戻り値：formatDate：和暦フォーマット結果文字列
    '	備考：
    '
    Private Function GetJapaneseNendo(ByVal nendo As DateTime, Optional ByVal formatFlg As Integer = 0) As String

        Dim result As String = ""
        Dim dateUtil As New DateUtil
        Dim formatDate As String ' フォーマット結果
        Dim jp As JapaneseEra ' JapaneseEra オブジェクト
        jp = dateUtil.ToJapaneseEra(nendo)
        ' Joins the era symbol, year, month and day with periods. For example, symbol "X", year 5,
        ' month 4 and day 1 give "X5.4.1", and formatFlg 1 cuts at the first period to return
        ' "X5".
        formatDate = jp.Symbol & jp.Year & "." & jp.Month & "." & jp.Day

        '0:formatDateをそのまま返す
        '1:ピリオドを削除する
        If formatFlg = 1 Then
            result = formatDate.Substring(0, formatDate.IndexOf("."))
        Else
            result = formatDate
        End If

        Return result

    End Function
    '---------------------------------------------------------------
    '	機能：閉じるボタン
    '	備考：
    '
    Private Sub frmCmmDataListHistory_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Drops the references to the logic gateway and the message object when the form closes.
        cmmDataListHistryLogic = Nothing
        messageInfo = Nothing
    End Sub


#Region "共通メソッド"
    '-------------------------------------------------------------------------
    '	機能：連動するコンボボックスの初期化
    '	戻り値：なし
    '	備考：
    '
    Private Sub SetCmbLineData()
        Dim border As New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin)

        '処理年度コンボボックス設定\
        Call Me.SetNendo()
        Call Me.SetDevice()
        ' The fields are set before the combo texts. If a Text assignment raises
        ' SelectedIndexChanged, the corporate/individual and device handlers find no change and
        ' skip a reload, while the year handler reloads for "すべての年度" regardless.
        nendoSelect = 0
        cboNendoSelect.Text = "すべての年度"
        hojinKojinSelect = "2"c
        cboHojinKojinSelect.Text = "すべて"
        deviceSelect = "すべての媒体"
        cboDeviceSelect.Text = "すべての媒体"

        ' The range I:U spans thirteen columns, the same number as the subsystem columns that
        ' DataBindFormat writes after BackupDriveKind; those cells get thin black horizontal and
        ' vertical lines.
        shtKomonsakiList.CellRange = New GrapeCity.Win.ElTabelle.Range("I:U")
        Me.shtKomonsakiList.SetBorder(Me.shtKomonsakiList.CellRange, border, GrapeCity.Win.ElTabelle.Borders.Horizontal Or GrapeCity.Win.ElTabelle.Borders.Vertical)

    End Sub
    '-----------------------------------------------------------------------
    '	機能：画面再表示
    '	備考：
    '
    Private Sub DataLoad()

        Dim progressDlg As JalnorexProgressDialog = Nothing
        Try
            ' The previous page is emptied before the new one is fetched; on the first load the
            ' table is still Nothing.
            If cmmBackupDataHistoryDT IsNot Nothing Then
                cmmBackupDataHistoryDT.Clear()
            End If
            progressDlg = New JalnorexProgressDialog()

            'ダイアログボックスの設定
            progressDlg.TextVisible = False
            progressDlg.UseTimer = True

            progressDlg.Title = Me.JalnorexHeaderControl1.GyomuName + "履歴表示中"
            progressDlg.Message = "履歴データを収集しています．．．"
            progressDlg.Minimum = 1
            progressDlg.Maximum = 10

            ' 処理中のダイアログ表示をする
            progressDlg.Show()

            ' Layout is suspended while the sheet is rebound and resumed once the F5 and F6
            ' captions are updated.
            Me.SuspendLayout()

            'シートの表示を行います
            SheetDataLoad()

            ' The F5 caption is empty on the first page, where F5 changes nothing.
            If pageIndex = 0 Then
                JalnorexFunctionControl1.F5KeyText = ""
            Else
                JalnorexFunctionControl1.F5KeyText = backButtonName
            End If

            ' The F6 caption is empty on the last page and also when no rows match, which is when
            ' pageIndexMaxCount is -1.
            If (pageIndex = pageIndexMaxCount) Or (pageIndexMaxCount = -1) Then
                JalnorexFunctionControl1.F6KeyText = ""
            Else
                JalnorexFunctionControl1.F6KeyText = nextButtonName
            End If

            shtKomonsakiList.Select()

            Me.ResumeLayout()
        Finally
            ' The Finally closes the progress dialog even when loading throws; the exception still
            ' reaches the caller's Catch.
            If (progressDlg IsNot Nothing) Then
                progressDlg.Close()
            End If

        End Try
    End Sub
    '---------------------------------------------------------------
    '	機能：データー参照処理(DB参照)
    '	戻り値：DataTable 事業年度取得結果
    '	備考：
    '
    Private Function GetJigyoNendo() As DataTable
        Dim cmmDataListHistryData As New CmmDataListHistoryData()

        Try
            ' Returns the first table of the year query for the current process kind; the wrapper
            ' reference is dropped in Finally after the table is taken.
            cmmDataListHistryData = cmmDataListHistryLogic.GetJigyoNendo(Me.UserContext, processShubetu)

            Return cmmDataListHistryData.CmmDataListHistoryDs.Tables(0)
        Finally
            cmmDataListHistryData = Nothing
        End Try
    End Function
    '---------------------------------------------------------------
    '	機能：データー参照処理(DB参照)
    '	戻り値：DataTable 媒体取得結果
    '	備考：
    '
    Private Function GetDevice() As DataTable
        Dim cmmDataListHistryData As New CmmDataListHistoryData()

        Try
            ' Same pattern as GetJigyoNendo, but for the device query.
            cmmDataListHistryData = cmmDataListHistryLogic.GetDevice(Me.UserContext, processShubetu)

            Return cmmDataListHistryData.CmmDataListHistoryDs.Tables(0)
        Finally
            cmmDataListHistryData = Nothing
        End Try
    End Function
    '---------------------------------------------------------------
    '	機能：シートデータ取得処理
    '	戻り値：
    '	備考：
    '
    Private Sub SheetDataLoad()
        'データ取得
        getCmmBackupDataHistoryData()

        'シート変換設定
        DataBindFormat()

        ' Redraw stays off until the rows, labels and count text are all set.
        dgdKomonsakiList.BeginUpdate()
        dgdKomonsakiList.Redraw = False

        ' Binding happens after DataBindFormat, so the sheet sees the 22 display columns in their
        ' final order.
        shtKomonsakiList.DataSource = cmmBackupDataHistoryDT.DefaultView

        'IDの列は非表示にする
        shtKomonsakiList.Columns(21).Hidden = True

        'データシートの行ヘッダのキャプションをセット
        shtKomonsakiList.RowHeaders.GetColumn(0).CaptionFormat = ""

        '行の高さを設定します
        shtKomonsakiList.Rows.SetAllRowsHeight(21)

        Dim fromNum As Integer = 0
        Dim toNum As Integer = 0

        ' With no rows, every page label shows 0 and the count reads "0 ～ 0 / 0".
        If dataMaxCount = 0 Then

            lblPageCount.Text = "0"
            lblPageCountMax.Text = "0"
            txtPageJump.Text = "0"
            fromNum = 0
            toNum = 0
        Else
            lblPageCount.Text = (pageIndex + 1).ToString
            lblPageCountMax.Text = (pageIndexMaxCount + 1).ToString
            txtPageJump.Text = (pageIndex + 1).ToString

            ' With 2500 rows, page index 1 gives rows 1001 to 2000. Index 2 is the last page and
            ' gives 2001 to 2500, so the label reads "2001 ～ 2500 / 2500".
            If pageIndex = 0 Then
                fromNum = 1
            Else
                fromNum = (pageRowMaxCount * pageIndex) + 1
            End If

            If pageIndexMaxCount = 0 Then
                toNum = dataMaxCount
            Else
                If pageIndex = pageIndexMaxCount Then
                    toNum = dataMaxCount
                Else
                    toNum = pageRowMaxCount * (pageIndex + 1)
                End If
            End If

        End If

        lblDataCount.Text = (fromNum.ToString + " ～ " + toNum.ToString + " / " + dataMaxCount.ToString)

        dgdKomonsakiList.Redraw = True
        dgdKomonsakiList.EndUpdate()

    End Sub

    '-------------------------------------------------------------------------------
    '機能：画面表示用に値の変換を行う
    Private Sub DataBindFormat()

        Dim subSystemZaiUseFlg As Boolean = False
        Dim subSystemHtsUseFlg As Boolean = False
        Dim subSystemKusUseFlg As Boolean = False
        Dim subSystemJgsUseFlg As Boolean = False
        Dim subSystemGskUseFlg As Boolean = False
        Dim subSystemHttUseFlg As Boolean = False
        Dim subSystemHcsUseFlg As Boolean = False
        Dim subSystemNenUseFlg As Boolean = False
        Dim subSystemKktUseFlg As Boolean = False
        Dim subSystemKojUseFlg As Boolean = False
        Dim subSystemShzUseFlg As Boolean = False
        Dim subSystemNkyUseFlg As Boolean = False
        Dim subSystemKxtUseFlg As Boolean = False
        Dim datarow As DataRow

        Dim hojinKojinKbn As Object
        Dim komonsakiID As Object
        Dim fromJigyoNendo As Object
        Dim toJigyoNendo As Object
        Dim bRUpdate As Object

        ' Each flag is looked up once, before the loop; every lookup overwrites the RowFilter on
        ' the shared view.
        subSystemZaiUseFlg = GetSubSystemUseFlg("Zai")
        subSystemHtsUseFlg = GetSubSystemUseFlg("Hts")
        subSystemKusUseFlg = GetSubSystemUseFlg("Kus")
        subSystemJgsUseFlg = GetSubSystemUseFlg("Jgs")
        subSystemGskUseFlg = GetSubSystemUseFlg("Gsk")
        subSystemHttUseFlg = GetSubSystemUseFlg("Htt")
        subSystemHcsUseFlg = GetSubSystemUseFlg("Hcs")
        subSystemNenUseFlg = GetSubSystemUseFlg("Nen")
        subSystemKktUseFlg = GetSubSystemUseFlg("Kkt")
        subSystemKojUseFlg = GetSubSystemUseFlg("Koj")
        subSystemShzUseFlg = GetSubSystemUseFlg("Shz")
        subSystemNkyUseFlg = GetSubSystemUseFlg("Nky")
        ' The flag used for the Szk column is the one looked up under "Szk".
        subSystemKxtUseFlg = GetSubSystemUseFlg("Szk")

        ' Every raw value is read from the row before its ItemArray is replaced. This order
        ' matters because the new values are written by position into the first 22 columns,
        ' whatever those columns are named.
        For index = 0 To cmmBackupDataHistoryDT.Rows.Count - 1

            datarow = cmmBackupDataHistoryDT.Rows(index)

            '内部処理で使用するデータを取得する
            hojinKojinKbn = datarow.Item("HojinKojinKbn")
            komonsakiID = datarow.Item("KomonsakiID")
            fromJigyoNendo = datarow.Item("FromJigyoNendo")
            toJigyoNendo = datarow.Item("ToJigyoNendo")
            bRUpdate = datarow.Item("BRUpdate")

            'DBNULLデータのとき表示を"－"にする
            If (komonsakiID Is DBNull.Value) Then
                ' A null ID or null start/end year shows as "－"; a present year is converted to
                ' era form with "年度" appended.
                komonsakiID = "－"
            End If

            If (fromJigyoNendo Is DBNull.Value) Then
                fromJigyoNendo = "－"
            Else
                fromJigyoNendo = CmmCommon.ChgFormatWareki(CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(datarow.Item("FromJigyoNendo")), 0), 1, 2, True, "年度")
            End If

            If (toJigyoNendo Is DBNull.Value) Then
                toJigyoNendo = "－"
            Else
                toJigyoNendo = CmmCommon.ChgFormatWareki(CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(datarow.Item("ToJigyoNendo")), 0), 1, 2, True, "年度")
            End If

            'BRUpdateNULLの場合には「0」をセットする→ BRUpadatが存在しない場合は更新されていないからこのような処理にする
            If (bRUpdate Is DBNull.Value) Then
                bRUpdate = "0"
            Else
                Dim wDate As Date
                wDate = CmmCommon.NullReplaceDate(datarow.Item("BRUpdate"))
                ' A present update time shows as the era date followed by the hour, minute and
                ' second text; a null one shows "0".
                bRUpdate = CmmCommon.ChgFormatWareki(CmmCommon.ChgWareki(wDate, 0), 1, 2, True, "年度") + " " + CmmCommon.GetHorMinSec(wDate, 0, True)
            End If

            'シートに表示するデータをセットする
            Dim wValue As Object() = {komonsakiID _
                                    , datarow.Item("KomonsakiName") _
                                    , fromJigyoNendo _
                                    , datarow.Item("Blank") _
                                    , toJigyoNendo _
                                    , datarow.Item("HojinKojin") _
                                    , bRUpdate _
                                    , datarow.Item("BackupDriveKind") _
                                    , SetSubDate(datarow.Item("ZaiFromJigyoNendo"), datarow.Item("ZaiToJigyoNendo"), hojinKojinKbn, subSystemZaiUseFlg, "Zai") _
                                    , SetSubDate(datarow.Item("GskFromJigyoNendo"), datarow.Item("GskToJigyoNendo"), hojinKojinKbn, subSystemGskUseFlg, "Gsk") _
                                    , SetSubDate(datarow.Item("HtsFromJigyoNendo"), datarow.Item("HtsToJigyoNendo"), hojinKojinKbn, subSystemHtsUseFlg, "Hts") _
                                    , SetSubDate(datarow.Item("KusFromJigyoNendo"), datarow.Item("KusToJigyoNendo"), hojinKojinKbn, subSystemKusUseFlg, "Kus") _
                                    , SetSubDate(datarow.Item("JgsFromJigyoNendo"), datarow.Item("JgsToJigyoNendo"), hojinKojinKbn, subSystemJgsUseFlg, "Jgs") _
                                    , SetSubDate(datarow.Item("HttFromJigyoNendo"), datarow.Item("HttToJigyoNendo"), hojinKojinKbn, subSystemHttUseFlg, "Htt") _
                                    , SetSubDate(datarow.Item("KojFromJigyoNendo"), datarow.Item("KojToJigyoNendo"), hojinKojinKbn, subSystemKojUseFlg, "Koj") _
                                    , SetSubDate(datarow.Item("KktFromJigyoNendo"), datarow.Item("KktToJigyoNendo"), hojinKojinKbn, subSystemKktUseFlg, "Kkt") _
                                    , SetSubDate(datarow.Item("ShzFromJigyoNendo"), datarow.Item("ShzToJigyoNendo"), hojinKojinKbn, subSystemShzUseFlg, "Shz") _
                                    , SetSubDate(datarow.Item("NenFromJigyoNendo"), datarow.Item("NenToJigyoNendo"), hojinKojinKbn, subSystemNenUseFlg, "Nen") _
                                    , SetSubDate(datarow.Item("HcsFromJigyoNendo"), datarow.Item("HcsToJigyoNendo"), hojinKojinKbn, subSystemHcsUseFlg, "Hcs") _
                                    , SetSubDate(datarow.Item("NkyFromJigyoNendo"), datarow.Item("NkyToJigyoNendo"), hojinKojinKbn, subSystemNkyUseFlg, "Nky") _
                                    , SetSubDate(datarow.Item("SzkFromJigyoNendo"), datarow.Item("SzkToJigyoNendo"), hojinKojinKbn, subSystemKxtUseFlg, "Szk") _
                                    , datarow.Item("DataHistoryID")}

            ' Assigning 22 values overwrites only the first 22 columns. The loop below then drops
            ' every column after index 21, which leaves DataHistoryID last, where F8 reads it.
            datarow.ItemArray = wValue
        Next

        ' Columns are removed at index 22 until exactly 22 remain, matching the shape that the
        ' sheet and the hidden column 21 expect.
        While cmmBackupDataHistoryDT.Columns.Count > 22
            cmmBackupDataHistoryDT.Columns.RemoveAt(22)
        End While

    End Sub

    '表示する項目をセットする
    Private Function SetSubDate(ByVal FromDt As Object, ByVal ToDt As Object, ByVal HojinKojinKbn As Object, ByVal useFlg As Boolean, ByVal SubSystemID As String) As String

        Dim setText As String = ""
        Dim japaneseNendo As String

        ' An unused subsystem shows "－" whatever its dates.
        If useFlg Then

            ' A HojinKojinKbn of "1" (individual) shows the start date in 年分 form; any other value
            ' uses the end date in 年度 form.
            If cmmAction.NullChangestr(HojinKojinKbn).Equals("1") Then
                If Not (IsDBNull(FromDt)) Then
                    japaneseNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(FromDt), 0)
                    ' An empty era conversion leaves the result as an empty string rather than
                    ' "－".
                    If japaneseNendo.Length > 0 Then
                        setText = CmmCommon.ChgFormatWareki(japaneseNendo, 1, 3, True, "年分")
                    End If
                Else
                    setText = "－"
                End If
            Else
                If Not (IsDBNull(ToDt)) Then
                    japaneseNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(ToDt), 0)

                    If japaneseNendo.Length > 0 Then

                        Select Case SubSystemID
                            ' For these four subsystems the end date is only checked for null; the
                            ' start date is what is shown, in 年分 form.
                            Case "Nen", "Hcs", "Nky", "Szk"
                                japaneseNendo = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(FromDt), 0)
                                setText = CmmCommon.ChgFormatWareki(japaneseNendo, 1, 3, True, "年分")

                            Case Else
                                setText = CmmCommon.ChgFormatWareki(japaneseNendo, 1, 2, True, "年度")
                        End Select

                    End If
                Else
                    setText = "－"
                End If
            End If
        Else
            setText = "－"
        End If

        Return setText

    End Function

    ''' <summary>
    ''' ジャンプさせる処理
    ''' </summary>
    Private Sub txtJumpPagekeyDownEnter()

        ' With no rows there is no page to jump to, so the entry is ignored.
        If dataMaxCount = 0 Then
            Exit Sub
        End If

        If txtPageJump.Text.Length = 0 Then
            Exit Sub
        End If

        ' 入力された値が、一覧に表示されているページ数の範囲内の数値でない場合は、入力した値を無視します。
        If (pageIndex + 1) <> CInt(txtPageJump.Text) Then
            ' With 2500 rows the last index is 2. Entering 3 jumps to index 2, while 0 or 4 is
            ' ignored and the box keeps the typed text.
            If CInt(txtPageJump.Text) <= pageIndexMaxCount + 1 And CInt(txtPageJump.Text) > 0 Then
                pageIndex = CInt(txtPageJump.Text) - 1
                Me.DataLoad()
            End If
        Else
            ' Entering the current page again only normalizes the text (for example "02" becomes
            ' "2") and returns focus to the sheet.
            txtPageJump.Text = CInt(txtPageJump.Text).ToString
            shtKomonsakiList.Select()
        End If

    End Sub
    ''' <summary>
    ''' fwk_SystemControlのデータチェックを行います
    ''' KEYのデータがある場合true
    ''' </summary>
    Private Function GetSubSystemUseFlg(ByVal key As String) As Object

        Dim useFlg As Boolean = False

        ' The key is placed inside single quotes in the filter expression, and the filter stays on
        ' the view after the call returns.
        fwkSystemControlDT.DefaultView.RowFilter = "SubSystemID = '" & key & "'"

        If fwkSystemControlDT.DefaultView.Count > 0 Then
            useFlg = True
        End If

        ' The Object return value holds a Boolean, and the callers store it in Boolean variables.
        Return useFlg

    End Function

    ''' <summary>
    ''' CmmBackupDriveをCmmDataListHistoryに反映するロジックを呼び出します
    ''' </summary>
    Private Sub ConvertDriveKind()
        ' Passes the user context to the gateway; Load runs this before the combo boxes are
        ' filled.
        cmmDataListHistryLogic.ConvertDriveKind(Me.UserContext)
    End Sub

#End Region

End Class
