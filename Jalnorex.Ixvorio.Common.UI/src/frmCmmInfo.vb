''' <summary>
''' Shows a list of news items, which the user can mark read or unread and open, beside a separate
''' grid of urgent notices. Load takes a per-user exclusion record and a named mutex shared with the
''' download screen, checks the server connection, then fetches categories, the fixed guide and the
''' latest 50 news items. SetGrid copies the news into a local DataTable, and UpdateGrid filters the
''' DataView bound to the grid by unread state and category. A news item counts as read when
''' DwldNoticeCancelData has a row with its NoticeID whose UpdateTime is at or after the item's
''' UpdateTime. DataBackup writes that store back, both before a year change and on close. Search is
''' done through frmCmmInfoWordSearch, which is handed this form and can call SearchString,
''' ClearColor and SetColorCore.
''' </summary>
Public Class frmCmmInfo
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' The four images are loaded from embedded resources during Load and are put into the image
    ''' columns: unread or read into MidokuFlg_Disp, new or normal into NewFlg_Disp.
    ''' </summary>
    Private imgMidoku As Image = Nothing
    Private imgKidoku As Image = Nothing
    Private imgNew As Image = Nothing
    Private imgNormal As Image = Nothing
    ''' <summary>
    ''' Category master from GetWindowContext. SetCategory filters it into the category combo.
    ''' </summary>
    Private mDwldCategory As DataTable = Nothing
    ''' <summary>
    ''' Obtained once in Load and passed to every GetNewsInfo call, both the first load and each
    ''' year change.
    ''' </summary>
    Private ePAPInfo As DataSet = Nothing
    ''' <summary>
    ''' Raw news rows from the server. SetGrid copies them into downloadDT, so edits in the grid
    ''' never touch this table.
    ''' </summary>
    Private cDwldNewsShow As DataTable = Nothing
    ''' <summary>
    ''' Years offered by the server. SetNewsNendo turns each one into a combo entry.
    ''' </summary>
    Private cDwldNewsNendo As DataTable = Nothing
    ''' <summary>
    ''' Base location for news items that have an htmlName. The click handler appends the file name
    ''' to it.
    ''' </summary>
    Private htmlPath As String = ""

    ''' <summary>
    ''' Working table behind the grid, rebuilt by each SetGrid. downloadDV is recreated over it at
    ''' the same time and carries the row filter.
    ''' </summary>
    Private downloadDT As New DataTable
    Private downloadDV As New DataView
    ''' <summary>
    ''' The one search window. F6 reuses it while its isClosed is False and creates a new one
    ''' otherwise.
    ''' </summary>
    Private searchForm As frmCmmInfoWordSearch = Nothing
    Private library As New Framework.UI.DownloadLibrary
    ''' <summary>
    ''' Last text passed to SearchString. After a header sort it is used to highlight matches again,
    ''' and ClearColor empties it.
    ''' </summary>
    Private searchWord As String = ""
    ''' <summary>
    ''' Set by the mouse click handler as the NewsID, row and column of the first selected cell, or
    ''' as empty and -2 when nothing is selected. After a sort the NewsID is used to find the row
    ''' again.
    ''' </summary>
    Private selectedID As String = String.Empty
    Private rowIndex As Integer = 0
    Private columnIndex As Integer = 0
    ''' <summary>
    ''' Grid column that search and highlighting read and colour. SearchString, SetColorCore and
    ''' ClearColorCore all depend on it.
    ''' </summary>
    Private titleCol As Integer = 6
    ''' <summary>
    ''' True for the whole of Load, so the year and category combo handlers ignore the SelectedIndex
    ''' changes made by SetNewsNendo and SetCategory. It is reset only when Load finishes, so an
    ''' early exit leaves it True.
    ''' </summary>
    Private isLoad As Boolean = False
    'ダウンロード画面との複数起動チェック用文字列
    Private Const dlMxKeyword As String = "Jalnorex.Ixvorio.ePAPDownload.{A093A4F5-4441-454A-8B6B-E6A429DB5650}"
    ''' <summary>
    ''' Held from a successful WaitOne in Load until FormClosed. It stays Nothing when the mutex
    ''' could not be taken, so the close handler releases only a mutex this form owns.
    ''' </summary>
    Private dlMx As System.Threading.Mutex = Nothing
    ''' <summary>
    ''' Filled in Load and passed unchanged to ExclusionRelease in FormClosed, so the same GUID
    ''' names the record being released.
    ''' </summary>
    Private exclusionDataParam As Framework.Data.ExclusionResultData.ExclusionParameters

#Region " 列挙クラス "

    ''' <summary>
    ''' These values are used as grid column indexes. NewsName 6 matches titleCol.
    ''' </summary>
    Private Enum ColumnKind
        NewsID = 0
        MidokuImage = 1
        MidokuData = 2
        NewImage = 3
        NewData = 4
        PublicDate = 5
        NewsName = 6
        htmlName = 7
        AutoLoginURL = 8
        UnAutoLoginURL = 9
        Category = 10
        UpdateTime = 11
        ChangeKidoku = 12
    End Enum

#End Region

#Region " イベント "

    ''' <summary>
    ''' 画面起動処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the Try so that every combo event raised during setup is skipped.
        Me.isLoad = True

        Try
            ' In the designer the form shows without connecting or loading data.
            If Me.DesignMode Then
                Return
            End If

            ' 排他制御ロジック

            ' 画面を開くのは一つだけなので、排他制御を行う
            exclusionDataParam.ExclusionGuid = System.Guid.NewGuid().ToString()
            exclusionDataParam.JimushoID = Me.UserContext.JimushoID
            exclusionDataParam.UserID = Me.UserContext.User.UserID
            exclusionDataParam.NaibuID = -1
            exclusionDataParam.FromNendo = Nothing
            exclusionDataParam.ToNendo = Nothing
            exclusionDataParam.SystemFromNendo = Nothing
            exclusionDataParam.SystemToNendo = Nothing
            exclusionDataParam.SubSystemID = "Cmm"
            exclusionDataParam.DetailesFuncID = "Cmm" + Me.UserContext.User.UserID

            ' 排他チェック実行.
            Dim resultData As Framework.Data.ExclusionResultData = New Framework.UI.ExclusionController().ExclusionRegister( _
                                                            Me.UserContext, exclusionDataParam, _
                                                            Framework.Data.ExclusionResultData.ExclusionLevel.ExToUser, _
                                                            False)
            ' チェック実行結果がFalseならば、ユーザが存在しているので終了する
            If resultData.CheckResult = False Then
                Framework.UI.UIUtil.ShowErrorMessage("お知らせ情報の複数起動はできません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.CloseMe()
                Exit Sub
            End If

            ' ダウンロード画面との起動チェック
            Me.dlMx = New System.Threading.Mutex(False, dlMxKeyword)
            If Not Me.dlMx.WaitOne(0, False) Then
                ' The handle is closed and the field cleared, so FormClosed will not call
                ' ReleaseMutex on a mutex this thread never acquired.
                Me.dlMx.Close()
                Me.dlMx = Nothing
                Framework.UI.UIUtil.ShowErrorMessage("スマートアップデートが起動しています。複数起動はできません。", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.CloseMe()
                Exit Sub

            End If


            ' These are manifest resource names. If a name does not match, the stream is Nothing,
            ' the Bitmap constructor throws and the outer Catch closes the form.
            imgMidoku = New System.Drawing.Bitmap(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.midoku2.gif"))
            imgKidoku = New System.Drawing.Bitmap(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.kidoku2.gif"))
            imgNew = New System.Drawing.Bitmap(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.new.gif"))
            imgNormal = New System.Drawing.Bitmap(Me.GetType().Assembly.GetManifestResourceStream("Jalnorex.Ixvorio.Common.UI.Nothing.BMP"))

            'バージョンチェック用の通信テストを行う
            Try
                ' A False result and an exception from the connection test both close the form,
                ' and in both cases nothing has been fetched yet.
                If library.IsConnect.IsSuccess = False Then
                    Framework.UI.UIUtil.ShowErrorMessage("サンプル社のサーバーへ接続できませんでした。", _
                             MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Me.CloseMe()
                    Exit Sub
                End If
            Catch ex As Exception
                Framework.UI.UIUtil.ShowErrorMessage("サンプル社のサーバーへ接続できませんでした。", ex, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.CloseMe()
                Exit Sub
            End Try

            Dim WindowFixGuide As New DataTable
            Try
                Dim ds As Framework.UI.SmartUpdate.ResultDataSet = Me.library.GetWindowContext(Me.UserContext)
                If ds.ResultData.IsSuccess = False Then
                    Framework.UI.UIUtil.ShowErrorMessage(ds.ResultData.ErrMessage, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Me.CloseMe()
                    Exit Sub
                End If

                ' Tables are looked up by name in the returned DataSet. The category table feeds
                ' SetCategory, and the guide table is searched near the end of Load.
                Me.mDwldCategory = ds.Ds.Tables("M_DwldCategory")
                WindowFixGuide = ds.Ds.Tables("M_DwldFixGuide")
            Catch ex As Exception
                Framework.UI.UIUtil.ShowErrorMessage("画面情報の取得ができませんでした。", ex, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.CloseMe()
                Exit Sub
            End Try

            'お知らせ情報の取得処理
            Me.ePAPInfo = Me.library.GetePAPInfo(Me.UserContext)
            Try
                ' "50" asks for the latest 50 items. This is the same value GetSelectedNendo
                ' returns for the first year entry, so the first load matches the combo's initial
                ' selection.
                Dim ds2 As Framework.UI.SmartUpdate.ResultDataSetCloud = Me.library.GetNewsInfo(Me.UserContext, ePAPInfo, "50", False)
                If ds2.ResultData.IsSuccess = False Then
                    Framework.UI.UIUtil.ShowErrorMessage(ds2.ResultData.ErrMessage, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Me.CloseMe()
                    Exit Sub
                End If

                Me.cDwldNewsShow = ds2.Ds.Tables("C_DwldNewsShow")
                Me.cDwldNewsNendo = ds2.Ds.Tables("NewsNendo")
                Me.htmlPath = ds2.HTMLPath
            Catch ex As Exception
                Framework.UI.UIUtil.ShowErrorMessage("お知らせ情報の取得ができませんでした。", ex, _
                          MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.CloseMe()
                Exit Sub
            End Try

            ' The saved unread-only setting is restored before SetGrid, which reads the check box.
            ' The CheckedChanged handler does not look at isLoad, so it also runs here.
            Me.chkInfoMidoku.Checked = Framework.Data.DwldServiceData.Instance.InfoOnlyMidokuFlg
            ' Both combos must be filled before SetGrid, because UpdateGrid filters by the text of
            ' cboCategory.
            Me.SetNewsNendo()
            Me.SetCategory()

            'ミニ掲示板を呼び出し
            GetJuyoInfoData()

            Me.SetGrid()
            ' 前回データの復元
            Me.DataRestore()

            ' The guide text is taken from the first row whose GuideID equals this form's FormID.
            ' With no match the guide control keeps its current text.
            Dim guideRows() As DataRow = WindowFixGuide.Select("GuideID='" + Me.FormID + "'")
            If guideRows.Length > 0 Then
                Me.uclFixGuide.FixGuideString = Framework.Library.NullReplace.NStr(guideRows(0).Item("GuideInfo"))
            End If
            ' Run after the grid is filled, so F6 search is enabled only when the filtered view
            ' has rows.
            Me.SetFunction()
            Me.isLoad = False

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("画面起動時にエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Me.CloseMe()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Ignored during Load. Otherwise it checks the connection, reloads news for the chosen year
    ''' and then refreshes the F6 state.
    ''' </summary>
    Private Sub cboDisplayNendo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDisplayNendo.SelectedIndexChanged
        Try
            If Me.isLoad = False Then
                '通信確認
                If Me.library.IsConnect.IsSuccess = False Then
                    Framework.UI.UIUtil.ShowErrorMessage("サンプル社のサーバーへ接続できませんでした。", _
                             MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Exit Sub
                End If

                Me.GetNewsData()
                Me.SetFunction()
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("表示年選択欄の処理でエラー発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' Column101 is hidden again in Finally, whether the reload succeeded or not.
            Me.dgdInfoList.Columns("Column101").Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' The search window is closed before the new filter changes which rows are visible. The filter
    ''' is then rebuilt with the current unread-only setting.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        Try
            If Me.isLoad = False Then
                Me.CloseSearchForm()
                Me.UpdateGrid(Me.chkInfoMidoku.Checked)
                Me.SetFunction()
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("カテゴリー選択欄の処理でエラーが発生しました。", ex, _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            Me.dgdInfoList.Columns("Column101").Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the combo handlers this one has no isLoad check, so it also runs when Load sets
    ''' Checked.
    ''' </summary>
    Private Sub chkInfoMidoku_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInfoMidoku.CheckedChanged
        Try
            Me.CloseSearchForm()
            Me.UpdateGrid(Me.chkInfoMidoku.Checked)
            Me.SetFunction()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("未読のみ表示チェックの切り替え時にエラー発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Earth6ファンクションF6キー(検索)押下処理
    ''' </summary>
    ''' <remarks>F6キー(検索)押下時の処理を記述
    ''' </remarks>
    Private Sub uclBaseFunction_F6KeyDown() Handles uclBaseFunction.F6KeyDown
        Try
            ' Focus moves to the grid first, so a found cell is selected in a focused grid.
            Me.dgdInfoList.Focus()

            If Not Me.searchForm Is Nothing AndAlso Me.searchForm.isClosed = False Then
                Me.searchForm.Activate()
                Me.searchForm.BringToFront()
                Exit Sub
            End If

            ' The new search window opens at this form's top-left corner, is owned by this form
            ' and gets this form as CalledForm.
            Me.searchForm = New frmCmmInfoWordSearch
            searchForm.StartPosition = FormStartPosition.Manual
            searchForm.Left = Me.Left
            searchForm.Top = Me.Top
            searchForm.Owner = Me
            searchForm.CalledForm = Me
            searchForm.Show()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("検索画面呼び出し時にエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 指定された文字列によるグリッド内検索処理
    ''' </summary>
    ''' <param name="isFirst"></param>
    ''' <param name="target"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SearchString(ByVal isFirst As Boolean, ByVal target As String) As Integer
        ' Stored before the blank check, so a blank search also replaces the remembered word.
        searchWord = target

        Dim startRow As Integer = -1
        If target.Trim() = String.Empty Then
            Return -2
        End If

        startRow = 0

        '最初行以外からの検索の場合はカレント行からのスタートとする。
        If isFirst = False AndAlso dgdInfoList.SelectedCells.Count > 0 Then
            ' For a follow-up search the scan starts one row below the first selected cell, so
            ' repeated calls step through the matches.
            startRow = dgdInfoList.SelectedCells(0).RowIndex
            startRow += 1
        End If

        ' Selection is cleared before the scan, so only the matched cell ends up selected. When
        ' nothing matches, nothing stays selected.
        dgdInfoList.ClearSelection()

        Dim ci As System.Globalization.CompareInfo = System.Globalization.CultureInfo.CurrentCulture.CompareInfo

        '最初の検索の場合は色をクリア->
        If isFirst Then
            ' Only the first search resets all highlights and paints every matching title
            ' PaleGreen. Follow-up searches keep those colours.
            Me.ClearColorCore(dgdInfoList)
            For i As Integer = startRow To dgdInfoList.Rows.Count - 1
                If ci.IndexOf(Framework.Library.NullReplace.NStr(dgdInfoList.Item(titleCol, i).Value).ToUpper, target.ToUpper, System.Globalization.CompareOptions.IgnoreWidth) > -1 Then
                    dgdInfoList.Item(titleCol, i).Style.BackColor = Color.PaleGreen
                End If
            Next
        End If

        For i As Integer = startRow To dgdInfoList.Rows.Count - 1
            If ci.IndexOf(Framework.Library.NullReplace.NStr(dgdInfoList.Item(titleCol, i).Value).ToUpper, target.ToUpper, System.Globalization.CompareOptions.IgnoreWidth) > -1 Then
                dgdInfoList.Item(titleCol, i).Selected = True
                If dgdInfoList.Item(titleCol, i).Displayed = False Then
                    ' Scrolls only when the match is off screen, so a visible match does not move
                    ' the view.
                    dgdInfoList.FirstDisplayedScrollingRowIndex = i
                End If
                Return i
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Clearing searchWord keeps the header-click handler from highlighting again after a sort.
    ''' </summary>
    Protected Friend Sub ClearColor()
        searchWord = String.Empty
        Me.ClearColorCore(dgdInfoList)
    End Sub

    ''' <summary>
    ''' Resets the back colour of the titleCol cell in every row and leaves other columns untouched.
    ''' </summary>
    Protected Friend Sub ClearColorCore(ByVal dgd As DataGridView)
        '一度色をクリア->

        For i As Integer = 0 To dgd.Rows.Count - 1
            dgd.Item(titleCol, i).Style.BackColor = Color.Empty
        Next
    End Sub

    ''' <summary>
    ''' Earth6ファンクションF8キー(設定)押下処理
    ''' </summary>
    ''' <remarks>F8キー(設定)押下時の処理を記述
    ''' </remarks>
    Private Sub uclBaseFunction_F8KeyDown() Handles uclBaseFunction.F8KeyDown
        Dim f As New frmCmmInfoSettei()
        Try
            ' The search window is closed before the modal settings dialog opens.
            Me.CloseSearchForm()
            Framework.UI.FormController.Instance.ShowDialog(f, Me, Nothing)
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("設定画面の呼び出し処理でエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Earth6ファンクションF12キー(終了)押下処理
    ''' </summary>
    ''' <remarks>F12キー(終了)押下時の処理を記述
    ''' </remarks>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Close raises FormClosed, which saves state and releases the locks.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 画面終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Saving settings and read marks has its own Try, so a failure there still lets the
            ' mutex and the exclusion record be released.
            Try
                ' Saves the unread-only setting so Load can restore it next time, then writes the
                ' read marks through DataBackup.
                Framework.Data.DwldServiceData.Instance.InfoOnlyMidokuFlg = Me.chkInfoMidoku.Checked
                Framework.Data.DwldServiceData.Instance.Save()
                DataBackup()
            Catch ex As Exception
                Framework.UI.UIUtil.ShowErrorMessage("画面終了時にエラーが発生しました。", ex, _
                                       MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End Try

            If Not Me.dlMx Is Nothing Then
                ' ReleaseMutex must run on the thread that acquired the mutex. Load and this
                ' handler both run on the form's UI thread.
                Me.dlMx.ReleaseMutex()
                Me.dlMx.Close()
            End If
            ' 排他制御ロジック

            Call New Framework.UI.ExclusionController().ExclusionRelease( _
                                                            Me.UserContext, exclusionDataParam, True)

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("画面終了時にエラーが発生しました。", ex, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' お知らせ情報タイトルをクリックした時の既読処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgdInfoList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgdInfoList.CellContentClick
        Try
            Dim infoBrowser As String = String.Empty
            Dim infoFileName As String = String.Empty
            Dim yuriUtil As New Framework.UI.DorveraUtil
            ' Acts only on data rows in the column bound to NewsName. Header clicks have RowIndex
            ' -1.
            If e.RowIndex <> -1 AndAlso Me.dgdInfoList.Columns(e.ColumnIndex).DataPropertyName = "NewsName" Then

                ' Column 7 is htmlName. When it is set, the item opens as that file under
                ' htmlPath, and AppendTrailingSlash makes sure exactly one separator sits between
                ' them. Process.Start hands the path to its default handler.
                If Framework.Library.NullReplace.NStr(Me.dgdInfoList.Item(7, e.RowIndex).Value) <> "" Then
                    infoFileName = CType(Me.dgdInfoList.Item(7, e.RowIndex).Value, String)
                    infoBrowser = Web.VirtualPathUtility.AppendTrailingSlash(Me.htmlPath) + infoFileName
                    Process.Start(infoBrowser)
                Else

                    ' Without an htmlName, a URL is built from the user's stored login settings
                    ' and the row's AutoLoginURL and UnAutoLoginURL cells (columns 8 and 9). The
                    ' auto-login URL is chosen when the result's IsAutoLogin is True.
                    Dim fwkGw As New Framework.UI.ServiceGateway.FwkHirobaLogicGW
                    Dim hirobaLoginData As New Framework.Data.HirobaLoginData
                    hirobaLoginData = fwkGw.GetLoginSetting(Me.UserContext, Me.UserContext.User.UserID)


                    Dim hirobaUrlData As New Framework.Data.WebMenuContextData

                    hirobaUrlData = yuriUtil.GetDwldHirobaInfoContext(hirobaLoginData.HirobaUserID, hirobaLoginData.HirobaPassword, _
                                                                      Framework.Library.NullReplace.NStr(Me.dgdInfoList.Item(8, e.RowIndex).Value), _
                                                                      Framework.Library.NullReplace.NStr(Me.dgdInfoList.Item(9, e.RowIndex).Value), _
                                                                      "HirobaLogin", "papmanual")

                    If hirobaUrlData.IsAutoLogin Then
                        infoBrowser = hirobaUrlData.AutoLoginUrl
                    Else
                        infoBrowser = hirobaUrlData.NonAutoLoginUrl
                    End If


                    Process.Start(infoBrowser)
                End If

                ' Opening an unread item marks it read. Setting ChangeKidokuFlg (column 12) keeps
                ' the row matching the unread-only filter until the next UpdateGrid clears that
                ' flag.
                If CType(Me.dgdInfoList.Item(2, e.RowIndex).Value, Boolean) = True Then
                    Me.dgdInfoList.Item(2, e.RowIndex).Value = 0
                    Me.dgdInfoList.Item(1, e.RowIndex).Value = imgKidoku
                    Me.dgdInfoList.Item(12, e.RowIndex).Value = 1
                End If
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("タイトル列のリンク押下時にエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' 列ヘッダーのクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgdInfoList_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgdInfoList.ColumnHeaderMouseClick
        Try
            Dim c As DataGridViewColumn = Me.dgdInfoList.Columns(e.ColumnIndex)
            ' Only columns with Programmatic sort mode are sorted here. The column index is cast
            ' to ColumnKind, so the grid column order has to follow that enum.
            If c.SortMode = DataGridViewColumnSortMode.Programmatic Then
                Dim ck As ColumnKind = CType(e.ColumnIndex, ColumnKind)

                Call Me.TargetColumnSort(sender, e, ck)
            End If

            ' Sorting moves rows, so the row remembered by NewsID is found again and made current
            ' at the remembered column. When nothing was remembered, selectedID is empty and this
            ' step is skipped.
            If Me.selectedID <> String.Empty Then
                For i As Integer = 0 To Me.dgdInfoList.Rows.Count - 1
                    If Me.dgdInfoList.Item(0, i).Value.ToString = Me.selectedID Then
                        Me.dgdInfoList.CurrentCell = Me.dgdInfoList.Item(columnIndex, i)
                        Exit For
                    End If
                Next
            End If

            ' Highlights are repainted over the new row order, but only while a search window is
            ' open and a word is remembered.
            If Not searchForm Is Nothing AndAlso searchForm.isClosed = False AndAlso Me.searchWord <> String.Empty Then
                Me.SetColorCore(dgdInfoList, searchWord)
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("列ヘッダーのクリック処理でエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' Cycles the clicked column's sort glyph: no glyph or Ascending becomes Descending, and
    ''' Descending becomes Ascending, so the first click always sorts descending. The glyph is shown
    ''' on the clicked column while the rows are ordered by the column after it.
    ''' </summary>
    Private Sub TargetColumnSort(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs, ByVal workType As ColumnKind)
        Dim dgdTmp As DataGridView = CType(sender, DataGridView)
        Dim dgvcolDate As DataGridViewColumn = Nothing

        Dim colIndex As Integer = CType(workType, Integer)
        ' The sort key is the column right after the clicked one, so an image column sorts by the
        ' data column beside it. For example, NewImage 3 sorts by NewData 4.
        Dim colNameIndex As Integer = colIndex + 1


        If e.ColumnIndex = colIndex Then

            dgvcolDate = dgdTmp.Columns(e.ColumnIndex)

            If dgvcolDate.HeaderCell.SortGlyphDirection = _
                    SortOrder.None Then
                dgdTmp.Sort(dgdTmp.Columns(colNameIndex), System.ComponentModel.ListSortDirection.Descending)
                dgvcolDate.HeaderCell.SortGlyphDirection = _
                        SortOrder.Descending
            ElseIf dgvcolDate.HeaderCell.SortGlyphDirection = _
                    SortOrder.Ascending Then
                dgdTmp.Sort(dgdTmp.Columns(colNameIndex), System.ComponentModel.ListSortDirection.Descending)
                dgvcolDate.HeaderCell.SortGlyphDirection = _
                        SortOrder.Descending
            ElseIf dgvcolDate.HeaderCell.SortGlyphDirection = _
                    SortOrder.Descending Then
                dgdTmp.Sort(dgdTmp.Columns(colNameIndex), System.ComponentModel.ListSortDirection.Ascending)
                dgvcolDate.HeaderCell.SortGlyphDirection = _
                        SortOrder.Ascending
            End If
        End If
    End Sub

    ''' <summary>
    ''' マウスクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgdInfoList_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdInfoList.MouseClick
        Try
            If Me.dgdInfoList.SelectedCells.Count > 0 Then
                ' The first selected cell is remembered, and its NewsID is read from column 0.
                Me.columnIndex = Me.dgdInfoList.SelectedCells(0).ColumnIndex
                Me.rowIndex = Me.dgdInfoList.SelectedCells(0).RowIndex
                Me.selectedID = Me.dgdInfoList.Item(0, Me.rowIndex).Value.ToString
            Else
                ' -2 marks an empty selection. Because selectedID is then empty, the header-click
                ' handler does not try to restore a cell.
                Me.columnIndex = -2
                Me.rowIndex = -2
                Me.selectedID = String.Empty
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("グリッド内のマウスクリック処理でエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub dgdInfoList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgdInfoList.CellClick
        Try
            If e.RowIndex = -1 Then
                Exit Sub
            End If

            ' A click on the read-state image cell toggles the row. Unread becomes read with
            ' ChangeKidokuFlg 1, so it stays visible under the unread-only filter, and read
            ' becomes unread with ChangeKidokuFlg 0. NBool treats a DBNull flag as read.
            If Me.dgdInfoList.Columns(e.ColumnIndex).DataPropertyName = "MidokuFlg_Disp" Then
                If CType(Framework.Library.NullReplace.NBool(Me.dgdInfoList.Item(2, e.RowIndex).Value), Boolean) = True Then
                    Me.dgdInfoList.Item(2, e.RowIndex).Value = 0
                    Me.dgdInfoList.Item(1, e.RowIndex).Value = imgKidoku
                    Me.dgdInfoList.Item(12, e.RowIndex).Value = 1
                Else
                    Me.dgdInfoList.Item(2, e.RowIndex).Value = 1
                    Me.dgdInfoList.Item(1, e.RowIndex).Value = imgMidoku
                    Me.dgdInfoList.Item(12, e.RowIndex).Value = 0
                End If
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("グリッド内のセルクリック処理でエラーが発生しました。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub dgdInfoList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgdInfoList.KeyDown
        ' Space on column 1, the read-state image, toggles the current row the same way as
        ' clicking that cell. The local rowIndex hides the field of the same name.
        If e.KeyCode = Keys.Space Then
            If Not Me.dgdInfoList.CurrentCell Is Nothing Then
                If Me.dgdInfoList.CurrentCell.ColumnIndex = 1 Then
                    Dim rowIndex As Integer = Me.dgdInfoList.CurrentCell.RowIndex
                    If CType(Framework.Library.NullReplace.NBool(Me.dgdInfoList.Item(2, rowIndex).Value), Boolean) = True Then
                        Me.dgdInfoList.Item(2, rowIndex).Value = 0
                        Me.dgdInfoList.Item(1, rowIndex).Value = imgKidoku
                        Me.dgdInfoList.Item(12, rowIndex).Value = 1
                    Else
                        Me.dgdInfoList.Item(2, rowIndex).Value = 1
                        Me.dgdInfoList.Item(1, rowIndex).Value = imgMidoku
                        Me.dgdInfoList.Item(12, rowIndex).Value = 0
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' The first entry stands for the latest 50 items. Each server year follows, taken from the
    ''' first column with 年 appended. Setting SelectedIndex to 0 makes GetSelectedNendo return "50"
    ''' until the user picks a year.
    ''' </summary>
    Public Sub SetNewsNendo()
        Dim dt As DataTable = Me.cDwldNewsNendo

        Dim l As New List(Of String)
        l.Add("最新50件")
        For Each dr As DataRow In dt.Rows
            l.Add(Framework.Library.NullReplace.NStr(dr(0)) + "年")
        Next

        Me.cboDisplayNendo.Items.Clear()
        Me.cboDisplayNendo.Items.AddRange(l.ToArray())
        Me.cboDisplayNendo.Text = "最新50件"
        Me.cboDisplayNendo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Maps the combo text back to the value GetNewsInfo takes: "50" for the first entry or empty
    ''' text, otherwise the first four characters. This relies on every year entry starting with a
    ''' four-character year.
    ''' </summary>
    Public Function GetSelectedNendo() As String
        Dim nendo As String = Me.cboDisplayNendo.Text
        Dim result As String = String.Empty

        If nendo.IndexOf("最新50件") > -1 Then
            result = "50"
        Else
            If nendo = String.Empty Then
                result = "50"
            Else
                result = nendo.Substring(0, 4)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Lists categories whose CategoryKbn is '02'. For a user whose IsKomonsakiUser is True, the
    ''' list is further limited to Category '01' and '03'. Names come after the show-all entry,
    ''' which UpdateGrid treats as no category filter, and the Category column of each news item is
    ''' compared with the chosen name text.
    ''' </summary>
    Public Sub SetCategory()
        Dim dt As DataTable = Me.mDwldCategory

        Dim dv As DataView = New DataView(dt)
        Dim l As New List(Of String)

        dv.RowFilter = "CategoryKbn = '02'" + _
                     If(UserContext.User.IsKomonsakiUser, " AND Category in ('01' ,'03')", "")

        l.Add("すべて表示")
        For Each dr As DataRowView In dv
            l.Add(Framework.Library.NullReplace.NStr(dr("CategoryName")))
        Next

        Me.cboCategory.Items.Clear()
        Me.cboCategory.Items.AddRange(l.ToArray())
        Me.cboCategory.Text = "すべて表示"
        Me.cboCategory.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds a fresh table whose first 13 columns follow ColumnKind order, matching the numeric
    ''' cell indexes used by the click and key handlers. Every server row must have each copied
    ''' column. The filter is applied before the view is bound, so an unfiltered list is never
    ''' shown.
    ''' </summary>
    Public Sub SetGrid()
        Dim midoku As Boolean = Me.chkInfoMidoku.Checked

        Dim downloadDtTmp As New DataTable("C_DwldNewsShow")

        downloadDtTmp.Columns.Add("NewsID", GetType(String))
        downloadDtTmp.Columns.Add("MidokuFlg_Disp", GetType(Image))
        downloadDtTmp.Columns.Add("MidokuFlg", GetType(Boolean))
        downloadDtTmp.Columns.Add("NewFlg_Disp", GetType(Image))
        downloadDtTmp.Columns.Add("NewFlg", GetType(Boolean))
        downloadDtTmp.Columns.Add("PublicDate", GetType(Date))
        downloadDtTmp.Columns.Add("NewsName", GetType(String))
        downloadDtTmp.Columns.Add("htmlName", GetType(String))
        downloadDtTmp.Columns.Add("AutoLoginURL", GetType(String))
        downloadDtTmp.Columns.Add("UnAutoLoginURL", GetType(String))
        downloadDtTmp.Columns.Add("Category", GetType(String))
        downloadDtTmp.Columns.Add("UpdateTime", GetType(Date))
        downloadDtTmp.Columns.Add("ChangeKidokuFlg", GetType(Boolean))
        downloadDtTmp.Columns.Add("DeleteFlg", GetType(Boolean))

        For Each dataRow As DataRow In Me.cDwldNewsShow.Rows
            Dim newRow As DataRow = downloadDtTmp.NewRow()

            newRow("NewsID") = dataRow("NewsID")
            newRow("MidokuFlg") = dataRow("MidokuFlg")
            newRow("NewFlg") = dataRow("NewFlg")
            newRow("PublicDate") = dataRow("PublicDate")
            newRow("NewsName") = dataRow("NewsName")
            newRow("htmlName") = dataRow("htmlName")
            newRow("AutoLoginURL") = dataRow("AutoLoginURL")
            newRow("UnAutoLoginURL") = dataRow("UnAutoLoginURL")
            newRow("Category") = dataRow("Category")
            newRow("UpdateTime") = dataRow("UpdateTime")
            newRow("ChangeKidokuFlg") = dataRow("ChangeKidokuFlg")
            newRow("DeleteFlg") = dataRow("DeleteFlg")

            downloadDtTmp.Rows.Add(newRow)
        Next

        Me.downloadDT = downloadDtTmp
        For Each dr2 As DataRow In Me.downloadDT.Rows
            ' The image columns exist only in this local table, so they are filled after the rows
            ' are copied.
            SetReadImage(dr2)
            SetNewImage(dr2)
        Next

        Me.downloadDV = New DataView(Me.downloadDT)
        UpdateGrid(midoku)
        Me.dgdInfoList.DataSource = Me.downloadDV
    End Sub

    ''' <summary>
    ''' Always overwrites the server's MidokuFlg with the local read state: False with the read
    ''' image when IsKidoku holds, True with the unread image otherwise.
    ''' </summary>
    Private Sub SetReadImage(ByVal row As DataRow)
        If IsKidoku(row) Then
            row("MidokuFlg") = False
            row("MidokuFlg_Disp") = imgKidoku
        Else
            row("MidokuFlg") = True
            row("MidokuFlg_Disp") = imgMidoku
        End If
    End Sub

    Private Sub SetNewImage(ByVal row As DataRow)
        ' NBool makes a DBNull NewFlg count as not new, which shows the normal image.
        If Framework.Library.NullReplace.NBool(row("NewFlg")) Then
            row("NewFlg_Disp") = imgNew
        Else
            row("NewFlg_Disp") = imgNormal
        End If
    End Sub

    ''' <summary>
    ''' Looks up the first cancel row with this NewsID, of any NoticeKbn. The item counts as read
    ''' only if that row's UpdateTime is at or after the item's UpdateTime. Example: a read mark
    ''' stored at time T stays valid while the item's UpdateTime is T or earlier; if the server
    ''' raises it above T, the item shows unread again.
    ''' </summary>
    Private Function IsKidoku(ByVal row As DataRow) As Boolean
        Dim noticeCancelDs As DataSet = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs

        Dim noticeCancelRows() As DataRow = _
                    noticeCancelDs.Tables(0).Select("NoticeID='" + Framework.Library.NullReplace.NStr(row("NewsID")) + "'")

        If noticeCancelRows.Length > 0 Then
            If CType(noticeCancelRows(0)("UpdateTime"), Date) >= CType(row("UpdateTime"), Date) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' ChangeKidokuFlg is cleared on every row first, so items read during this session drop out of
    ''' the unread-only view when the filter is rebuilt. Example: unread-only with category X gives
    ''' "( MidokuFlg=True or (MidokuFlg=False and ChangeKidokuFlg=True) ) and Category='X'". With
    ''' neither condition the filter is empty and every row is shown.
    ''' </summary>
    Public Sub UpdateGrid(ByVal midoku As Boolean)
        Dim sb As New System.Text.StringBuilder
        Dim category As String = Me.cboCategory.Text

        For Each r As DataRow In Me.downloadDT.Rows
            If Framework.Library.NullReplace.NBool(r("ChangeKidokuFlg")) Then
                r("ChangeKidokuFlg") = False
            End If
        Next

        If midoku Then
            sb.Append("( MidokuFlg=True or (MidokuFlg=False and ChangeKidokuFlg=True) )")
        End If

        If category <> "すべて表示" Then
            If sb.Length > 0 Then
                sb.Append(" and Category='" + category + "'")
            Else
                sb.Append("Category='" + category + "'")
            End If
        End If

        Me.downloadDV.RowFilter = sb.ToString

        Me.dgdInfoList.Columns("Column101").Visible = False
    End Sub

    ''' <summary>
    ''' Applies the same UpdateTime comparison as IsKidoku, but only ever marks rows read and never
    ''' marks them unread. Assigning 0 to the Boolean MidokuFlg column stores False.
    ''' </summary>
    Public Sub DataRestore()
        Dim cancelRow As DataRow = Nothing
        Dim rows As DataRow() = Nothing

        For Each dr As DataRow In Me.downloadDT.Rows
            rows = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Select("NoticeID='" + _
                                                        Framework.Library.NullReplace.NStr(dr("NewsID")) + "'")
            If rows.Length > 0 Then
                cancelRow = rows(0)
                If CType(cancelRow("UpdateTime"), Date) >= CType(dr("UpdateTime"), Date) Then
                    dr("MidokuFlg") = 0
                    dr("MidokuFlg_Disp") = imgKidoku
                End If
            End If
        Next
    End Sub

    Private Sub GetNewsData()
        Dim nendo As String = String.Empty

        Try
            ' The category combo is disabled while the table is rebuilt and is re-enabled in
            ' Finally, even after an early Exit Sub.
            Me.cboCategory.Enabled = False
            ' Read marks made on the current list are saved before the table is replaced, so they
            ' carry over to the newly fetched year.
            Me.DataBackup()
            Me.CloseSearchForm()

            nendo = GetSelectedNendo()

            Dim ds2 As Framework.UI.SmartUpdate.ResultDataSetCloud = Me.library.GetNewsInfo(Me.UserContext, Me.ePAPInfo, nendo, False)
            If ds2.ResultData.IsSuccess = False Then
                Framework.UI.UIUtil.ShowErrorMessage(ds2.ResultData.ErrMessage, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End If

            Me.cDwldNewsShow = ds2.Ds.Tables("C_DwldNewsShow")
            ' The year list is replaced, but the year combo is not rebuilt from it.
            Me.cDwldNewsNendo = ds2.Ds.Tables("NewsNendo")

            Me.SetGrid()
            Me.DataRestore()

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("お知らせ情報の取得ができませんでした。", ex, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        Finally
            Me.cboCategory.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's read state to the notice-cancel stores with NoticeKbn '01'. An unread row
    ''' removes its matching row from DwldNoticeCancelData. A read row replaces or adds a row
    ''' carrying the item's current UpdateTime in both DwldNoticeCancelData and
    ''' DwldNoticeCancelSubData. Rows are removed and re-added rather than edited. Both stores are
    ''' saved at the end.
    ''' </summary>
    Public Sub DataBackup()

        Dim backupupdateRow As DataRow = Nothing
        Dim backupinsertRow As DataRow = Nothing
        Dim rows As DataRow() = Nothing
        'お知らせ通知用
        For Each dr As DataRow In Me.downloadDT.Rows
            ' Removing the '01' row makes IsKidoku find no mark next time, unless a row with
            ' another NoticeKbn still exists for this NoticeID.
            If Framework.Library.NullReplace.NBool(dr("MidokuFlg")) Then
                rows = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Select("NoticeID='" + _
                                                            Framework.Library.NullReplace.NStr(dr("NewsID")) + "' and NoticeKbn='01'")
                If rows.Length > 0 Then
                    backupupdateRow = rows(0)
                    Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Remove(backupupdateRow)
                End If

            Else
                rows = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Select("NoticeID='" + _
                                                         Framework.Library.NullReplace.NStr(dr("NewsID")) + "' and NoticeKbn='01'")
                If rows.Length = 0 Then
                    backupinsertRow = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).NewRow()
                    backupinsertRow("NoticeKbn") = "01"
                    backupinsertRow("NoticeID") = Framework.Library.NullReplace.NStr(dr("NewsID"))
                    backupinsertRow("UpdateTime") = Framework.Library.NullReplace.NStr(dr("UpdateTime"))
                    Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Add(backupinsertRow)
                Else
                    backupupdateRow = rows(0)
                    Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Remove(backupupdateRow)
                    backupinsertRow = Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).NewRow()
                    backupinsertRow("NoticeKbn") = "01"
                    backupinsertRow("NoticeID") = Framework.Library.NullReplace.NStr(dr("NewsID"))
                    backupinsertRow("UpdateTime") = Framework.Library.NullReplace.NStr(dr("UpdateTime"))
                    Framework.Data.DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Add(backupinsertRow)
                End If

                'サブシステム用
                rows = Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).Select("NoticeID='" + _
                                                         Framework.Library.NullReplace.NStr(dr("NewsID")) + "' and NoticeKbn='01'")
                If rows.Length = 0 Then
                    backupinsertRow = Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).NewRow()
                    backupinsertRow("NoticeKbn") = "01"
                    backupinsertRow("NoticeID") = Framework.Library.NullReplace.NStr(dr("NewsID"))
                    backupinsertRow("UpdateTime") = Framework.Library.NullReplace.NStr(dr("UpdateTime"))
                    Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Add(backupinsertRow)
                Else
                    backupupdateRow = rows(0)
                    Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Remove(backupupdateRow)
                    backupinsertRow = Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).NewRow()
                    backupinsertRow("NoticeKbn") = "01"
                    backupinsertRow("NoticeID") = Framework.Library.NullReplace.NStr(dr("NewsID"))
                    backupinsertRow("UpdateTime") = Framework.Library.NullReplace.NStr(dr("UpdateTime"))
                    Framework.Data.DwldNoticeCancelSubData.Instance.DwldNoticeCancelDs.Tables(0).Rows.Add(backupinsertRow)
                End If
            End If
        Next

        Framework.Data.DwldNoticeCancelData.Instance.Save()
        Framework.Data.DwldNoticeCancelSubData.Instance.Save()
    End Sub
    Public Sub CloseSearchForm()
        If Not Me.searchForm Is Nothing Then
            ' The form is closed and disposed, but the field keeps the reference. F6 checks
            ' isClosed and creates a new window instead of reusing this one.
            Me.searchForm.Close()
            Me.searchForm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Paints every matching title PaleGreen, using the same matching as SearchString. Existing
    ''' colours are not cleared first.
    ''' </summary>
    Protected Friend Sub SetColorCore(ByVal dgd As DataGridView, ByVal target As String)
        Dim ci As System.Globalization.CompareInfo = System.Globalization.CultureInfo.CurrentCulture.CompareInfo

        For i As Integer = 0 To dgd.Rows.Count - 1
            If ci.IndexOf(Framework.Library.NullReplace.NStr(dgd.Item(titleCol, i).Value).ToUpper, target.ToUpper, System.Globalization.CompareOptions.IgnoreWidth) > -1 Then
                dgd.Item(titleCol, i).Style.BackColor = Color.PaleGreen
            End If
        Next
    End Sub

    Public Sub SetFunction()
        ' F6 search is offered only when the filtered view has at least one row. For this reason
        ' every filter change calls this method.
        If Me.downloadDV.Count > 0 Then
            Me.uclBaseFunction.F6KeyText = "検索"
            Me.uclBaseFunction.F6Enabled = True
        Else
            Me.uclBaseFunction.F6KeyText = ""
            Me.uclBaseFunction.F6Enabled = False
        End If
    End Sub

#End Region


    Private Sub GetJuyoInfoData()

        Dim juyoInfo As Framework.Library.InfoResultModel

        Try
            Me.CloseSearchForm()
            Dim isTest As Boolean = False

            ' The JuyoTest registry value sets isTest, which is not read again in this method.
            If Framework.Library.RegUtil.GetSettingString("JuyoTest", Nothing) = "Y" Then
                isTest = True
            End If

            ' Urgent notices are fetched with kind "2". The second grid is filled only when the
            ' result has at least one entry.
            juyoInfo = library.GetJuyoInfoWEBData(Me.UserContext, "2")

            If Not juyoInfo Is Nothing AndAlso juyoInfo.JuyoInfoList.Count > 0 Then
                Me.SetGrid2(juyoInfo)
            End If

        Catch ex As Exception
            ' Errors are written to the log only, so a failure here never interrupts Load.
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Exception, "緊急なお知らせ表示でエラーが発生しました。" + ControlChars.NewLine + ex.ToString())

            ' ポップアップ表示は行わない
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once on an empty list, leaving the grid and labels as they were. Otherwise it
    ''' rebuilds the rows and the PublicDate, Contents and URL cells one for one from JuyoInfoList,
    ''' then shows the notice label. lblShogai is shown according to ShogaiKbn.
    ''' </summary>
    Public Sub SetGrid2(ByVal InfoResultModel As Framework.Library.InfoResultModel)
        If InfoResultModel.JuyoInfoList.Count = 0 Then
            Return
        End If

        Me.shtDLInfo2.Rows.Clear()
        Dim dgc As New DataGridViewLinkColumn

        For i As Integer = 0 To InfoResultModel.JuyoInfoList.Count - 1
            Me.shtDLInfo2.Rows.Add()
            Me.shtDLInfo2.Rows(i).Cells("PublicDate").Value = InfoResultModel.JuyoInfoList(i).PublicDateFrom
            Me.shtDLInfo2.Rows(i).Cells("Contents").Value = InfoResultModel.JuyoInfoList(i).Title
            Me.shtDLInfo2.Rows(i).Cells("URL").Value = InfoResultModel.JuyoInfoList(i).URL

        Next

        Me.shtDLInfo2.DefaultCellStyle.SelectionForeColor = Color.Black

        Me.lblJuyoInfo.Text = "緊急のお知らせがあります。内容をご確認ください。"
        Me.lblShogai.Visible = InfoResultModel.ShogaiKbn
        ' With StandardTab True, the Tab key moves focus out of the grid instead of moving between
        ' its cells.
        Me.shtDLInfo2.StandardTab = True

    End Sub

    Private Sub shtDLInfo2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles shtDLInfo2.CellContentClick
        Try
            Dim dgv As DataGridView = CType(sender, DataGridView)

            ' Only a click in the Contents column opens the URL stored in the same row. Any
            ' exception is discarded without a message.
            If dgv.Columns(e.ColumnIndex).Name = "Contents" Then
                Dim openURL As String = Framework.Library.NullReplace.NStr(Me.shtDLInfo2.Rows(e.RowIndex).Cells("URL").Value)

                Dim myProcess As New Process()
                myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                myProcess.StartInfo.FileName = openURL
                myProcess.Start()
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
