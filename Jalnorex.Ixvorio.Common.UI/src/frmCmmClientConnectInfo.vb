' Shows the client connections returned by CmmClientConnectInfoLogicGW in the sheet
' shtConnectInfo, one row per record. Columns 0 to 4 hold display text, and columns 5 to 7 hold
' the raw user ID, Windows account and terminal GUID that the delete logic reads back later.
' F8View sets the F8 key caption from the active row each time the row can change (load, click,
' key down and key up). F8 either deletes one connection record by its GUID, or, for an
' "e-PAPログイン中" row, uses WMI to kill that account's processes, removes the login record and clears
' the user's locks. ScrollBar recomputes the grid's scroll bars from the sheet's summed sizes on
' load and on every resize event.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Imports System.Management

''' <summary>
''' クライアント接続状況クラス
''' </summary>
''' <remarks></remarks>
Public Class frmCmmClientConnectInfo

    ''' <summary>
    ''' Loads all connection data once and sizes the sheet to the row count of the
    ''' "ClientConnectInfo" table. It fills the rows inside BeginUpdate/EndUpdate, then runs F8View
    ''' so the F8 caption matches the initially active row. Any exception ends the load with one
    ''' error message, which leaves the sheet partly filled.
    ''' </summary>
    Private Sub frmCmmClientConnectInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim cmmcliinfo As New CmmClientConnectInfoLogicGW
            'クライアント接続状況取得
            Dim dsClientConnectInfo As ClientConnectInfoResultData = cmmcliinfo.GetClientConnectInfo(Me.UserContext)

            '行数設定
            Me.shtConnectInfo.MaxRows = dsClientConnectInfo.ConnectInfo.Tables("ClientConnectInfo").Rows.Count

            'シート表示
            Me.shtConnectInfo.Controller.InitSheet()
            'スクロールバー設定
            Call Me.ScrollBar()

            ' With no rows the handler returns before BeginUpdate, so no EndUpdate is needed. F8
            ' is left without a caption.
            If Me.shtConnectInfo.MaxRows = 0 Then
                Me.uclBaseFunction.F8KeyText = ""
                Exit Sub
            Else
                Me.uclBaseFunction.F8KeyText = "削除"
                Me.shtConnectInfo.Focus()
            End If

            Me.shtConnectInfo.BeginUpdate()

            'シート設定
            Dim startrowIndex As Integer = 0
            ' Every cell is emptied first because columns 1, 2 and 4 are built by appending.
            ' Without the reset, text already in the cell would end up in front of the new value.
            For rowIndex As Integer = startrowIndex To Me.shtConnectInfo.MaxRows - 1
                Me.shtConnectInfo.Item(0, rowIndex).Text = ""
                Me.shtConnectInfo.Item(1, rowIndex).Text = ""
                Me.shtConnectInfo.Item(2, rowIndex).Text = ""
                Me.shtConnectInfo.Item(3, rowIndex).Text = ""
                Me.shtConnectInfo.Item(4, rowIndex).Text = ""
                Me.shtConnectInfo.Item(5, rowIndex).Text = ""
                Me.shtConnectInfo.Item(6, rowIndex).Text = ""
                Me.shtConnectInfo.Item(7, rowIndex).Text = ""

                '結果データをシートにセット
                Dim dr As DataRow = dsClientConnectInfo.ConnectInfo.Tables("ClientConnectInfo").Rows(rowIndex)
                ' svalue is reused for each field. NullReplace.NStr turns a DBNull column into
                ' text, and the code then treats "" as absent.
                Dim svalue As String

                '共有制御GUID
                Me.shtConnectInfo.Item(0, rowIndex).Text = NullReplace.NStr(dr("ExclusionGuid"))

                'セル結合する為、第1段目に機能名とe-PAPログイン中を表示
                ''''''''''''''''''''''''''''''
                'サブシステム名+年度
                ''''''''''''''''''''''''''''''
                svalue = NullReplace.NStr(dr("SubSystemName"))
                If svalue <> "" Then
                    Me.shtConnectInfo.Item(1, rowIndex).Text = svalue
                    If Not (dr("SystemFromNendo") Is DBNull.Value) Then
                        Me.shtConnectInfo.Item(1, rowIndex).Text = Me.shtConnectInfo.Item(1, rowIndex).Text & "（" & Me.CnvJYear(CType(dr("SystemFromNendo"), Date)) & "）"
                    End If
                    Me.shtConnectInfo.Item(1, rowIndex).Text = Me.shtConnectInfo.Item(1, rowIndex).Text & "　"
                End If

                ''''''''''''
                '機能名
                ''''''''''''
                svalue = NullReplace.NStr(dr("FuncName"))
                If svalue <> "" Then
                    ' A cell keeps the bare text "e-PAPログイン中" only when SubSystemName was empty.
                    ' F8View and the F8 handler compare column 1 to exactly that text to recognise
                    ' an e-PAP row, so a row with a subsystem prefix is handled as an ordinary
                    ' connection.
                    If svalue = "e-PAPログイン中" Then
                        Me.shtConnectInfo.Item(1, rowIndex).Text = Me.shtConnectInfo.Item(1, rowIndex).Text & svalue
                    Else
                        Me.shtConnectInfo.Item(1, rowIndex).Text = Me.shtConnectInfo.Item(1, rowIndex).Text & svalue & "処理"
                    End If
                End If
                'e-PAPログイン中以外は先頭に空白を追加する
                If Me.shtConnectInfo.Item(1, rowIndex).Text <> "e-PAPログイン中" Then
                    Me.shtConnectInfo.Item(1, rowIndex).Text = "　" & Me.shtConnectInfo.Item(1, rowIndex).Text
                End If

                '''''''''''''''
                '校務先ID
                '''''''''''''''
                svalue = NullReplace.NStr(dr("KomonsakiID"))
                If svalue <> "" Then
                    Me.shtConnectInfo.Item(2, rowIndex).Text = svalue & "：　"
                End If

                '''''''''''''''''''
                '校務先名
                '''''''''''''''''''
                svalue = NullReplace.NStr(dr("KomonsakiName"))
                If svalue <> "" Then
                    Me.shtConnectInfo.Item(2, rowIndex).Text = Me.shtConnectInfo.Item(2, rowIndex).Text & svalue
                End If

                '''''''''''''''''
                '予算・FR等
                '''''''''''''''''
                If Me.shtConnectInfo.Item(2, rowIndex).Text <> "" Then
                    ' The period in column 3 appears only when column 2 has text and both dates
                    ' are non-null. Otherwise column 3 stays empty.
                    If Not (dr("FromNendo") Is DBNull.Value) And Not (dr("ToNendo") Is DBNull.Value) Then
                        Me.shtConnectInfo.Item(3, rowIndex).Text = Me.CnvJDate(CType(dr("FromNendo"), Date)) & " ～ " & Me.CnvJDate(CType(dr("ToNendo"), Date))
                    End If
                End If

                '''''''''''''''''''' 
                'ユーザーID
                '''''''''''''''''''''
                svalue = NullReplace.NStr(dr("UserID"))
                If svalue <> "" Then
                    Me.shtConnectInfo.Item(4, rowIndex).Text = svalue & "：　"
                End If

                '''''''''''''''''''''
                'ユーザー名
                '''''''''''''''''''''
                svalue = NullReplace.NStr(dr("UserName"))
                ' The display name falls back to "未設定". Column 4 therefore always has text, even
                ' when UserID is empty as well.
                If svalue = "" Then
                    svalue = "未設定"
                End If
                Me.shtConnectInfo.Item(4, rowIndex).Text = Me.shtConnectInfo.Item(4, rowIndex).Text & svalue

                '''''''''''''''''''''
                '隠しユーザID
                '''''''''''''''''''''
                Me.shtConnectInfo.Item(5, rowIndex).Text = NullReplace.NStr(dr("UserID"))

                '''''''''''''''''''''
                '隠しWindowsアカウント
                '''''''''''''''''''''
                Me.shtConnectInfo.Item(6, rowIndex).Text = NullReplace.NStr(dr("LoginAccount"))

                '''''''''''''''''''''
                '隠しターミナルGUID
                '''''''''''''''''''''
                Me.shtConnectInfo.Item(7, rowIndex).Text = NullReplace.NStr(dr("TerminalGuid"))

                ' dr is cleared so the next iteration starts from a fresh row reference.
                dr = Nothing
            Next

            '行の高さを設定
            Me.shtConnectInfo.Rows.SetAllRowsHeight(22)
            ' All rows have already been set to height 22, but ScrollBar ran earlier in the load,
            ' before this change.
            Me.shtConnectInfo.EndUpdate()

            '表示ﾓｰﾄﾞ設定
            F8View(Me.shtConnectInfo.ActivePosition.Row)

        Catch ex As Exception

            ' One message covers a failure at any point of the load, including the service call.
            UIUtil.ShowErrorMessage("クライアント接続状況画面の表示に失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' 和暦変換（メニュー日付）
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CnvJYear(ByVal dt As Date) As String

        ' Returns era symbol, year and "年度", with the year right-aligned to two characters. Era
        ' year 5 formats as "5", and RSet pads it to " 5", giving "<symbol> 5年度". Year 19 gives
        ' "<symbol>19年度".
        Dim dateUtil As New DateUtil()
        Dim jDate As JapaneseEra = dateUtil.ToJapaneseEra(dt)
        Return jDate.Symbol & RSet(Format(jDate.Year, "##"), 2) & "年度"

    End Function

    ''' <summary>
    ''' 和暦変換（2007.10.1形式）
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CnvJDate(ByVal dt As Date) As String

        Dim dateUtil As New DateUtil()
        Dim jDate As JapaneseEra = dateUtil.ToJapaneseEra(dt)
        ' Each part is right-aligned to width 2. Era year 19, month 10, day 1 gives
        ' "<symbol>19.10. 1", so dates line up in the sheet's column 3.
        Return jDate.Symbol & RSet(Format(jDate.Year, "##"), 2) & "." & RSet(Format(jDate.Month, "##"), 2) & "." & RSet(Format(jDate.Day, "##"), 2)

    End Function

    ''' <summary>
    ''' ファンクション8:削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_F8KeyDown() Handles uclBaseFunction.F8KeyDown

        ' Acts only when the sheet has focus and a row is active; otherwise the key press is
        ' ignored. The branch is chosen by the column 1 text of the active row, not by the current
        ' F8 caption.
        Try

            '行が選択されていない
            If Me.shtConnectInfo.Focused = False Or Me.shtConnectInfo.ActivePosition.Row < 0 Then
                Exit Sub
            End If

            'e-PAPの場合、Windows機能を使用しログインユーザを強制ログオフする。
            If Me.shtConnectInfo.Item(1, Me.shtConnectInfo.ActivePosition.Row).Text = "e-PAPログイン中" Then

                '画面のシステム終了メッセージを表示する
                '「接続を強制終了しますか？（はい・いいえボタン選択式）」
                If UIUtil.ShowMessage(Me.UserContext, "Cmm_Con_KillClient") = DialogResult.No Then
                    ' Choosing No on the "Cmm_Con_KillClient" confirmation leaves everything
                    ' unchanged.
                    Exit Sub
                End If

                'e-PAPを強制的に終了する
                Dim uid As String
                ' The hidden values are read before any DeleteLine call. Deleting rows shifts
                ' ActivePosition, so reading them later could pick up another row's values.
                Dim acc As String
                Dim ter As String
                Try
                    uid = Me.shtConnectInfo.Item(5, Me.shtConnectInfo.ActivePosition.Row).Text
                    acc = Me.shtConnectInfo.Item(6, Me.shtConnectInfo.ActivePosition.Row).Text
                    ter = Me.shtConnectInfo.Item(7, Me.shtConnectInfo.ActivePosition.Row).Text

                    'Windows機能でe-PAPを強制的に終了する
                    KillProcess(acc)
                    'e-PAPログイン情報テーブルのデータを削除する
                    Dim clientLogin As New FwkLoginLogicGW
                    ' This runs even if KillProcess found or killed nothing. An error in
                    ' KillProcess is logged and rethrown, so this is skipped. The login record
                    ' is removed by terminal GUID from column 7.
                    clientLogin.DeleteLoginUser(Me.UserContext, ter)

                    ''''''''''''
                    '行の削除
                    ''''''''''''
                    Me.shtConnectInfo.Controller.DeleteLine(Me.shtConnectInfo.ActivePosition.Row)

                    'ﾛｸﾞｲﾝしていたユーザがもつ排他制御を解除する
                    'マイコンテキストを使って排他解除処理を行うと、処理対象のユーザコンテキストがクライアント接続情報画面を開いている
                    'ユーザコンテキストになってしまうので、新たにユーザコンテキストを生成する。その生成したユーザコンテキストの入力者はログアウト対象のユーザとする。
                    'ｸﾘｱ処理前にMyExclusionクラスをインスタンス化すること！！
                    Dim myExclusion As New FwkExclusionLogicGW
                    ' A copy of the current context is made with UserID replaced by the target
                    ' user. ClearMyExclusion then releases that user's locks, not the locks of the
                    ' operator viewing this form.
                    Dim newUserContext As UserContextData = Framework.UI.FormController.Instance.Copy2NewUserContext(Me.UserContext) '新しいユーザコンテキスト
                    newUserContext.User.UserID = uid
                    myExclusion.ClearMyExclusion(newUserContext)

                    '同じユーザID、同じWindowsアカウントで他のサブシステムと接続している場合
                    '行を削除する
                    For i As Integer = Me.shtConnectInfo.MaxRows - 1 To 0 Step -1
                        ' The loop runs from the last row down, so a DeleteLine here cannot shift
                        ' rows that are still to be checked. Every row whose hidden user ID equals
                        ' uid (exact, case-sensitive match) is removed, including rows for other
                        ' subsystems.
                        If Me.shtConnectInfo.Item(5, i).Text = uid Then
                            Me.shtConnectInfo.Controller.DeleteLine(i)
                        End If
                    Next

                Catch ex As Exception
                    ' A failure in any step, whether kill, login delete or lock clear, logs the
                    ' full exception and returns without refreshing the F8 caption. Steps that had
                    ' already finished are not rolled back.
                    Logger.Instance.WriteLine(LogLevel.Err, ex.ToString)
                    UIUtil.ShowErrorMessage("e-PAPの強制終了に失敗しました。")
                    Exit Sub
                End Try

            Else
                ' Ordinary connections need a generic Yes/No confirmation before anything is
                ' deleted.
                If UIUtil.ShowConfirmMessage("選択された接続情報を削除します。よろしいですか？") = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                'e-PAPでない場合、クライアント接続情報を削除する
                Try
                    Dim cmmcliinfo As New CmmClientConnectInfoLogicGW
                    ' The server record is matched by the GUID held in column 0. The sheet row is
                    ' removed only after that call returns without an exception.
                    cmmcliinfo.DeleteClientConnectInfo(UserContext, Me.shtConnectInfo.Item(0, Me.shtConnectInfo.ActivePosition.Row).Text)
                    ''''''''''''
                    '行の削除
                    ''''''''''''
                    Me.shtConnectInfo.Controller.DeleteLine(Me.shtConnectInfo.ActivePosition.Row)

                Catch ex As Exception
                    Logger.Instance.WriteLine(LogLevel.Err, ex.ToString)
                    UIUtil.ShowErrorMessage("接続情報の削除に失敗しました。")
                    Exit Sub
                End Try
            End If

            'F8キーイベント
            F8View(Me.shtConnectInfo.ActivePosition.Row)

        Catch ex As Exception

            ' The outer handler catches failures outside the inner Try blocks, such as the message
            ' boxes or the final F8View.
            UIUtil.ShowErrorMessage("選択行削除に失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' ファンクション12:終了
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown

        Try

            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' シフト＋ファンクション12：全終了
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' Closes every form through the shared FormController, not just this one.
        Framework.UI.FormController.Instance.AllClose()
    End Sub


    ''' <summary>
    ''' Clicking can move the active row, so the F8 caption is recomputed. An open item help is also
    ''' re-pointed at the clicked cell.
    ''' </summary>
    Private Sub shtConnectInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtConnectInfo.Click
        ''''''''''''''''
        '表示モード設定
        ''''''''''''''''
        F8View(Me.shtConnectInfo.ActivePosition.Row)

        'ヘルプが開かれている場合、クリックイベントが発生したタイミングで追従するよう自分自身を呼ぶ
        If HelpController.Instance.IsItemHelp Then
            Me.shtConnectInfo.Controller.ShowCellHelp("shtConnectInfo")
        End If
    End Sub

    ''' <summary>
    ''' スクロールバー設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ScrollBar()
        'シートの高さ
        Dim SheetColumnWidth As Integer = Me.shtConnectInfo.ColumnHeaders.GetRow(0).Height
        'シートの幅
        Dim SheetRowSystem As Integer = 0
        'サムトラック時のスクロール制御
        Me.dgdConnectInfo.ScrollOnThumbTrack = GrapeCity.Win.ElTabelle.ScrollOnThumbTrack.Disabled


        'シートの高さを求める
        For iCnt As Integer = 0 To Me.shtConnectInfo.MaxRows - 1
            ' Despite their names, SheetColumnWidth sums the header row height plus every row
            ' height, and SheetRowSystem sums the header widths of columns 1 onward, leaving out
            ' column 0.
            SheetColumnWidth += Me.shtConnectInfo.Rows(iCnt).Height
        Next

        'シートの幅を求める
        For iCnt2 As Integer = 1 To Me.shtConnectInfo.MaxColumns - 1
            SheetRowSystem += Me.shtConnectInfo.ColumnHeaders.GetColumn(iCnt2).Width
        Next

        ' The margins of 22 and 5 pixels sit between content size and grid size. For example, a
        ' 300-high grid with a 22 header and 12 rows of 22 totals 286, which is more than 278, so
        ' a vertical bar appears. A total width of 480 in a 500-wide grid stays below 495, so the
        ' result is Vertical only.
        If SheetColumnWidth > Me.dgdConnectInfo.Height - 22 Then
            If SheetRowSystem > Me.dgdConnectInfo.Width - 5 Then
                Me.dgdConnectInfo.ScrollBars = ScrollBars.Both
            Else
                Me.dgdConnectInfo.ScrollBars = ScrollBars.Vertical
            End If
        Else
            If SheetRowSystem > Me.dgdConnectInfo.Width - 5 Then
                Me.dgdConnectInfo.ScrollBars = ScrollBars.Horizontal
            Else
                Me.dgdConnectInfo.ScrollBars = ScrollBars.None
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resizeイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgdConnectInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgdConnectInfo.Resize

        ' The grid's size changes which bars are needed, so the same calculation runs again.
        Try

            'スクロールバーの設定
            Call Me.ScrollBar()

        Catch ex As Exception

            UIUtil.ShowErrorMessage("グリッドリサイズ処理に失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' ColumnWidthChangedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtConnectInfo_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles shtConnectInfo.ColumnWidthChanged

        ' A wider or narrower column changes the summed width that ScrollBar compares.
        Try

            'スクロールバーの設定
            Call Me.ScrollBar()

        Catch ex As Exception

            UIUtil.ShowErrorMessage("列の幅変更処理に失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' RowHeightChangedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtConnectInfo_RowHeightChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ResizedEventArgs) Handles shtConnectInfo.RowHeightChanged

        ' A new row height changes the summed height that ScrollBar compares.
        Try

            'スクロールバーの設定
            Call Me.ScrollBar()

        Catch ex As Exception

            UIUtil.ShowErrorMessage("行の高さ変更処理に失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' F8キー表示にする処理
    ''' </summary>
    ''' <param name="RowPosion">
    '''     行位置
    ''' </param>
    ''' <remarks></remarks>
    Private Sub F8View(ByVal RowPosion As Integer)
        '表示モード設定
        If Me.shtConnectInfo.Item(1, RowPosion).Text = "e-PAPログイン中" Then

            'e-PAPをローカルPCのスタートから起動した場合に「強制終了」を表示する
            '=============================================================================
            Me.uclBaseFunction.F8KeyText = ""

            'ログイン中のユーザは強制終了不可
            If Me.shtConnectInfo.Item(5, RowPosion).Text.ToUpper = Me.UserContext.User.UserID.ToUpper Then
                ' The caption was blanked first, so each early exit leaves F8 without a caption,
                ' and only when every check passes does it read "強制終了". The first check excludes
                ' the operator's own session, comparing user IDs case-insensitively.
                Exit Sub
            End If

            'クライアント接続管理を行わないクライアントの場合は、強制終了可能な情報にしない。
            If AccessController.Instance.GetRemoteKbn(UserContext) <> "1" Then
                ' Only a remote division value of exactly "1" continues.
                Exit Sub
            End If

            '「リモートアクセス利用時」の場合は、強制終了可能な情報にしない。
            If AccessController.Instance.isRemote() Then
                Exit Sub
            End If

            '「インストール種別」を取得し表示するか判断する
            Dim localType As FwkConst.LocalType
            ' The install type comes from the registry integer "LocalType" under "SystemInfo" and
            ' is cast to FwkConst.LocalType. Only StartLocal continues.
            localType = CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)

            'ローカルインストールでない場合は、強制終了可能な情報にしない。
            If localType <> FwkConst.LocalType.StartLocal Then
                Exit Sub
            End If

            'プロセスが起動していない場合
            If Me.checkProcess(Me.shtConnectInfo.Item(6, RowPosion).Text) = False Then
                ' This runs a WMI process query. Because F8View also runs on each key down, key up
                ' and click, every row change on an e-PAP row that passes the earlier checks
                ' queries WMI again.
                Exit Sub
            End If

            Me.uclBaseFunction.F8KeyText = "強制終了"
        Else
            ' Every row that is not e-PAP shows "削除" without any further checks.
            Me.uclBaseFunction.F8KeyText = "削除"
        End If
    End Sub

    ''' <summary>
    ''' KeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtConnectInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtConnectInfo.KeyDown
        ''''''''''''''''
        '表示モード設定
        ''''''''''''''''
        F8View(Me.shtConnectInfo.ActivePosition.Row)
    End Sub

    ''' <summary>
    ''' KeyUpイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtConnectInfo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtConnectInfo.KeyUp
        ''''''''''''''''
        '表示モード設定
        ''''''''''''''''
        F8View(Me.shtConnectInfo.ActivePosition.Row)
    End Sub

    ''' <summary>
    ''' Windows機能であるWmiServiceを利用してWindowsアカウントが起動しているプロセスをチェックする処理
    ''' </summary>
    ''' <param name="windowsAccount">
    '''     windowsアカウント
    ''' </param>
    ''' <returns>
    '''     true:起動中 false:起動していない
    ''' </returns>
    ''' <remarks></remarks>
    Public Function checkProcess(ByVal windowsAccount As String) As Boolean
        ' Starts as False and changes only on a match. Any error is logged and the method still
        ' returns False, so a failed query reads as "not running".
        Dim ret As Boolean = False

        Try
            ' The searcher, the result collection and each process object are disposed through
            ' Using blocks. The one-element returnValue array receives GetOwner's first output,
            ' the user name.
            Using search As New ManagementObjectSearcher() '検索条件管理(Interface)
                Dim pros As ManagementObjectCollection '検索結果管理(Interface)
                '戻り値用のオブジェクト管理用
                Dim returnValue(0) As Object

                'WmiServiceに検索条件を渡す
                search.Query.QueryString = _
                  "SELECT * FROM Win32_Process WHERE " + _
                  "Name='Ixvorio.exe' or Name='ePAPR.exe'"

                'WmiServiceを起動/結果が渡される
                pros = search.Get()

                Using pros
                    For Each process As ManagementObject In pros
                        Using process
                            'Processを起動しているスレッドのユーザーを確認
                            process.InvokeMethod("GetOwner", returnValue)

                            'windowsのユーザーが一致した場合は結果をTrue
                            If windowsAccount.ToUpper = CStr(returnValue(0)).ToUpper Then
                                ' The method stops at the first Ixvorio.exe or ePAPR.exe process
                                ' owned by the account. The account match ignores case and
                                ' compares the user name only.
                                ret = True
                                Exit For
                            End If
                        End Using

                    Next
                End Using
            End Using

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Err, ex.ToString)

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Windows機能であるWmiServiceを利用してWindowsアカウントが起動しているプロセスを強制終了する処理
    ''' </summary>
    ''' <param name="windowsAccount">
    '''     windowsアカウント
    ''' </param>
    ''' <remarks></remarks>
    Public Sub KillProcess(ByVal windowsAccount As String)

        Try
            Dim search As New ManagementObjectSearcher() '検索条件管理(Interface)
            Dim pros As ManagementObjectCollection '検索結果管理(Interface)
            '戻り値用のオブジェクト管理用
            Dim returnValue(0) As Object

            'WmiServiceに検索条件を渡す
            search.Query.QueryString = _
              "SELECT * FROM Win32_Process WHERE " + _
              "Name='Ixvorio.exe' or Name='ePAPR.exe'"

            'WmiServiceを起動/結果が渡される
            pros = search.Get()

            ' GetOwner writes the owner's user name into returnValue(0). The domain is not
            ' requested, so only the user name is compared, ignoring case. Every matching
            ' Ixvorio.exe or ePAPR.exe process of that account is killed, not just the first.
            For Each process As ManagementObject In pros
                'Processを起動しているスレッドのユーザーを確認
                process.InvokeMethod("GetOwner", returnValue)

                'windowsのユーザーが一致した場合はプロセスを終了する
                If windowsAccount.ToUpper = CStr(returnValue(0)).ToUpper Then

                    ' The WMI ProcessId is converted to an integer and looked up among the local
                    ' processes. The first process with that Id is killed, and the inner loop
                    ' exits.
                    Dim myProcessID As Integer = CInt(process("ProcessId").ToString)
                    Dim myProcess As System.Diagnostics.Process
                    '起動しているプロセス一覧でProcessIDが一致するものを探す
                    For Each myProcess In System.Diagnostics.Process.GetProcesses

                        'ProcessIDが一致した場合
                        If (myProcess.Id = myProcessID) Then
                            'プロセスの削除
                            myProcess.Kill()
                            Exit For
                        End If
                    Next

                End If

            Next

        Catch ex As Exception
            ' Errors are logged and rethrown, so the caller does not delete the login record or
            ' release the locks.
            Logger.Instance.WriteLine(LogLevel.Err, ex.ToString)
            Throw

        End Try
    End Sub

End Class
