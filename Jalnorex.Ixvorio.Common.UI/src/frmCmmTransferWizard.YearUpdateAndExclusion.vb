' Runs the processing-year update for the clients checked in the wizard, and releases the wizard's
' exclusion locks when the form closes. The F10 handler drives the flow. It gathers the checked
' range and target year into one TransferData and runs the pre-checks: previous-year internal ID,
' CheckUpdate, parent/child transferability, and the server-side financial checks with user
' confirmations. It then calls ExecTransfer for each client and writes the outcome into the first
' column of Sheet1. The checks pass results to each other through IsCanTransfer on each GroupList
' entry, which is read by the same index as KomonsakiList and ShoriKbnCollectionList, so the three
' lists must stay parallel.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Data.ExclusionResultData
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

Partial Public Class frmCmmTransferWizard
    Inherits FormBase

#Region " 宣言部 "

#End Region

#Region " プロパティ定義 "

#End Region

#Region " 処理年度更新 "

    ''' <summary>
    ''' Any exception during the pre-checks is logged and rethrown wrapped, after the dialog and
    ''' cursor are reset, so nothing is transferred. Exceptions during the update phase are caught
    ''' instead and reported in a message box.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F10KeyDown() Handles JalnorexFunctionControl1.F10KeyDown

        '１件以上指示がないとき、エラー
        If ShijiNashiCheck() = False Then
            UIUtil.ShowErrorMessage("チェックがひとつもされていません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Exit Sub
        End If

        '１０ー１．「開始」ボタンが押されたとき以下のメッセージを表示する
        If UIUtil.ShowConfirmMessage("処理年度更新を開始します。よろしいですか？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, False) <> DialogResult.OK Then
            Exit Sub
        End If

        ' 処理年度更新データセット
        Dim dtc As New TransferData
        ' The check methods below change the IsCanTransfer flags on this same holder, and the
        ' update loop reads them afterwards.
        Dim dth As TransferShijiDataHolder = DataHolder

        Me.Cursor = Cursors.WaitCursor

        Dim prgrBar As New JalnorexProgressDialog
        prgrBar.Title = "処理年度更新"

        ' A single client gets a timer-driven bar with no text, because there is no count to step
        ' through. Several clients get a bar from 0 to the client count. CheckSubSystemTransfer
        ' advances it once per client, and the update loop advances it again.
        If dth.KomonsakiList.Length = 1 Then
            prgrBar.UseTimer = True
            prgrBar.TextVisible = False
            prgrBar.Style = CType(0, Infragistics.Win.UltraWinProgressBar.ProgressBarStyle)
            prgrBar.Show(Me)
        Else
            prgrBar.Minimum = 0
            prgrBar.Maximum = dth.KomonsakiList.Length
            prgrBar.TextVisible = True
            prgrBar.Style = CType(1, Infragistics.Win.UltraWinProgressBar.ProgressBarStyle)
            prgrBar.Show(Me)
        End If

        '●１次チェック
        prgrBar.Message = "処理年度更新チェック中..."

        '１ー１．事前処理
        'DB接続
        Try

            ' TransferSubSystem is a flag string with one character per subsystem across all
            ' categories; IsCheckedSubSystem reads slices of it.
            dtc.TransferSubSystem = ShijiDataSet()                  '処理年度更新範囲
            dtc.Nendo = UserContext.SubSystemVersion                '年度更新後の事業年度

            dtc.TransferSettingDataSet = Me.TransferSetting.SettingDataSet

            ' This runs before any other check. A failure points the user to technical support
            ' instead of showing a plain error.
            If Not CheckZennenNaibuID(dth) Then
                prgrBar.Close()
                Me.Cursor = Cursors.Default
                CommonUIUtil.ShowTechnicalSupportMessage(UserContext, Me, "エラー", MessageBoxIcon.Error, "前年内部ＩＤが不正なため、処理年度更新がおこなえませんでした。" & Environment.NewLine & "お手数ですが、テクニカルセンターに連絡してください。")
                Exit Sub
            End If

            '１－２．処理年度更新対象チェック
            If Not CheckUpdate(dth, dtc) Then
                prgrBar.Close()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Must run before CheckSubSystemTransfer, which skips every group whose IsCanTransfer
            ' this call has already set to False.
            CheckChildCanTransfer(dth, dtc.TransferSubSystem)

            ' May show confirmation dialogs for each client and clears IsCanTransfer when one is
            ' declined. With several clients it marks each row "レ" and steps the bar up to the
            ' count.
            CheckSubSystemTransfer(dth, dtc, prgrBar)

            ' Removes the "レ" marks from the check pass so that the column shows only update
            ' results.
            If dth.KomonsakiList.Length > 1 Then
                'ステータスのクリア
                ResetIchiranJyotai()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            prgrBar.Close()
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
            Throw New Pap05CommonUIException("処理年度更新事前チェック処理が異常終了しました。", ex)
        End Try


        '処理年度更新およびログ出力
        '２．処理年度更新
        prgrBar.Message = "処理年度更新中..."

        If dth.KomonsakiList.Length > 1 Then
            ' The check pass left the bar full, so it is rewound before the update loop steps it
            ' again.
            prgrBar.Value = 0
        End If

        Dim w_TfControl As New CmmTransferControllLogicGW
        Dim myResultData As TransferResultData

        ' Grows by one entry for each client whose update failed, each entry holding the ID and
        ' name. It feeds the error section of the final message.
        Dim tenkiKomonsakiList() As String = New String() {}

        Try

            ' boolNG is True when the current client was not updated, either because it was
            ' excluded or because the update failed; it decides the row status below.
            Dim boolNG As Boolean
            Dim intAuthErr As Integer
            Dim i, j As Integer
            ' Collects the excluded clients, each on a new line as ID, full-width space and name.
            Dim msgNG As String
            Dim msgAuthErr As String = ""
            Dim msgAll As String = ""

            boolNG = False
            msgNG = ""
            intAuthErr = 0

            'チェックが入っている顧問先のみループ
            For i = 0 To dth.KomonsakiList.Length - 1

                Me.Refresh()

                ' dtc is reused across iterations; only the client and its processing-category
                ' list are replaced.
                dtc.TransferKomonsaki = dth.KomonsakiList(i)

                '処理区分
                For j = 0 To dth.KomonsakiList.Length - 1
                    ' Picks the collection whose "Zai" entry carries this client's internal ID.
                    ' The loop runs to KomonsakiList.Length, so ShoriKbnCollectionList needs at
                    ' least that many entries.
                    If dth.KomonsakiList(i).NaibuID = dth.ShoriKbnCollectionList(j).GetShoriKbnData("Zai").NaibuID Then
                        dtc.TransferKomonsakiShoriKbnList = dth.ShoriKbnCollectionList(j)
                    End If
                Next

                Try

                    ' Excluded clients are never sent to the server. Exit Try jumps to the
                    ' row-status update with boolNG set to True.
                    If dth.GroupList(i).IsCanTransfer = False Then
                        boolNG = True
                        msgNG = msgNG & vbCrLf & dth.KomonsakiList(i).KomonsakiID & ChrW(12288) & dth.KomonsakiList(i).Name
                        Exit Try
                    End If

                    ' Clears the value left over from the previous client.
                    boolNG = False
                    '１２．更新用ストアド（スプロ）の実行
                    '実際に更新処理されるストアド（スプロ）を実行する
                    myResultData = w_TfControl.ExecTransfer(UserContext, dtc)

                    '処理結果が０以外の時、他の顧問先に対する処理を初める
                    If myResultData.Code <> 0 Then
                        ' ReDim to the old Length adds exactly one slot at index Length-1. For
                        ' example, an empty array (Length 0) becomes one element at index 0.
                        ReDim Preserve tenkiKomonsakiList(tenkiKomonsakiList.Length)
                        tenkiKomonsakiList(tenkiKomonsakiList.Length - 1) = dtc.TransferKomonsaki.KomonsakiID & "  " & dtc.TransferKomonsaki.Name
                        boolNG = True
                    End If
                Catch ex As Exception
                    'エラー箇所に印をつけ他の顧問先に対する処理を初める
                    ReDim Preserve tenkiKomonsakiList(tenkiKomonsakiList.Length)
                    tenkiKomonsakiList(tenkiKomonsakiList.Length - 1) = dtc.TransferKomonsaki.KomonsakiID & "  " & dtc.TransferKomonsaki.Name
                    boolNG = True
                    'DB例外
                    Select Case CommonUIUtil.GetExceptionBaseType(ex)
                        Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                            intAuthErr = 1
                            msgAuthErr = "他で使用中のため、処理年度更新を中断します。処理年度更新画面を終了後、しばらくしてから再度、処理年度更新をおこなってください。"
                    End Select

                End Try

                ' With one client, the subsystem rows of Sheet1 are marked: every row k whose
                ' subsystem lies in the update range gets the outcome. With several clients, row i
                ' stands for client i.
                If dth.KomonsakiList.Length = 1 Then
                    For k As Integer = 0 To Sheet1.MaxRows - 1
                        If IsSubSystemTransfered(dtc.TransferSubSystem, k) = True Then
                            If boolNG = False Then
                                '年度更新　済
                                Sheet1(0, k).Text = "済"
                                Sheet1.Rows(k).BackColor = Color.FromArgb(244, 226, 189)
                            ElseIf dth.GroupList(i).IsCanTransfer = False Then
                                '中断
                                Sheet1(0, k).Text = "中断"
                                Sheet1.Rows(k).BackColor = Color.FromArgb(244, 226, 189)
                            Else
                                Sheet1(0, k).Text = "エラー"
                                Sheet1.Rows(k).BackColor = Color.FromArgb(255, 48, 48)
                                Sheet1.Rows(k).ForeColor = Color.FromArgb(255, 255, 255)
                            End If
                        End If
                    Next
                Else
                    If boolNG = False Then
                        '年度更新　済
                        Sheet1(0, i).Text = "済"
                        Sheet1.Rows(i).BackColor = Color.FromArgb(244, 226, 189)
                    ElseIf dth.GroupList(i).IsCanTransfer = False Then
                        Sheet1(0, i).Text = "中断"
                        Sheet1.Rows(i).BackColor = Color.FromArgb(244, 226, 189)
                    Else
                        Sheet1(0, i).Text = "エラー"
                        Sheet1.Rows(i).BackColor = Color.FromArgb(255, 48, 48)
                        Sheet1.Rows(i).ForeColor = Color.FromArgb(255, 255, 255)
                    End If
                    ' After the last client the bar equals the number of clients processed.
                    prgrBar.Value = i + 1
                End If


                If intAuthErr <> 0 Then
                    'DBエラーがあれば中断
                    Exit For
                End If

            Next

            'ダイアログクローズ
            prgrBar.Close()

            '２－２．終了処理
            If tenkiKomonsakiList.Length = 0 And msgNG = "" Then
                '「処理年度更新処理が終了しました。」とメッセージ表示する
                UIUtil.ShowInfomationMessage("処理年度更新処理が終了しました。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else

                'システムエラーの場合
                If intAuthErr <> 0 Then
                    '処理年度更新処理が中断するとき
                    msgAll = msgAuthErr
                Else

                    ' Example: one failed and one excluded client give the error header and its
                    ' entry, a blank line, then the interruption header followed by msgNG. Because
                    ' msgNG starts with a line break, its first entry lands on its own line.
                    If tenkiKomonsakiList.Length > 0 Then
                        msgAll = "＜「状況」が""エラー""の顧問先＞" _
                            & vbCrLf & "処理年度更新時にエラーが発生したため、処理年度更新がおこなえなかった顧問先です。"
                        For i = 0 To tenkiKomonsakiList.Length - 1
                            msgAll = msgAll & vbCrLf & tenkiKomonsakiList(i)
                        Next
                    End If
                    If msgNG <> "" Then
                        If msgAll <> "" Then
                            msgAll = msgAll & vbCrLf & vbCrLf
                        End If
                        msgAll = msgAll _
                            & "＜「状況」が""中断""の顧問先＞" _
                            & vbCrLf & "処理年度更新を中断したため処理年度更新をおこなっていない顧問先です。" _
                            & msgNG
                    End If

                End If

                ' The error icon is used when at least one client failed, which includes a timeout
                ' or deadlock because that also adds an entry. The warning icon is used when
                ' clients were only excluded.
                If tenkiKomonsakiList.Length > 0 Then
                    UIUtil.ShowErrorMessage(msgAll, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Else
                    UIUtil.ShowWarningMessage(msgAll, MessageBoxButtons.OK, MessageBoxIcon.Warning, False)
                End If

                'エラーがあればボタン非表示
                JalnorexFunctionControl1.F2KeyText = ""
                JalnorexFunctionControl1.F2Enabled = False
                JalnorexFunctionControl1.F3KeyText = ""
                JalnorexFunctionControl1.F3Enabled = False
                JalnorexFunctionControl1.F10KeyText = ""
                JalnorexFunctionControl1.F10Enabled = False

            End If

        Catch ex As Exception
            ' Update-phase exceptions do not propagate. They are logged with the stack trace and
            ' shown, and the cursor is restored in Finally.
            Logger.Instance.WriteLine(LogLevel.Error, String.Concat("処理年度更新が異常終了しました。", ex.ToString()))
            UIUtil.ShowErrorMessage("処理年度更新が異常終了しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        JalnorexFunctionControl1.Refresh()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' 前年内部ID存在チェック
    ''' </summary>
    Private Function CheckZennenNaibuID(ByVal dth As TransferShijiDataHolder) As Boolean
        ' Asks the server about each client's internal ID and returns False at the first failure.
        ' It returns True when all clients pass, including an empty list. Exceptions are logged
        ' and rethrown, and the caller's catch wraps them.
        Dim clTf As New CmmTransferControllLogicGW
        Try
            For i As Integer = 0 To dth.KomonsakiList.Length - 1
                If clTf.CheckZennenNaibuID(UserContext, dth.KomonsakiList(i).NaibuID) = False Then
                    Return False
                End If
            Next
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
            Throw ex
        End Try
        Return True
    End Function


    ''' <summary>
    ''' 処理年度更新可否判定
    ''' </summary>
    Private Sub CheckChildCanTransfer(ByVal dth As TransferShijiDataHolder, ByVal TransferSubSystem As String)
        ' A single checked client is always treated as transferable; the group rules below apply
        ' only to several clients.
        If dth.KomonsakiList.Length = 1 Then
            dth.GroupList(0).IsCanTransfer = True
            Exit Sub
        End If

        Dim blnCanTransfer As Boolean
        Dim blnSubSystem As Boolean
        Dim k, l As Integer
        Dim SubSystemID() As String = Nothing

        ' Index j into this ID array is matched against the same index in the checked-flag slice
        ' read by IsCheckedSubSystem.
        Select Case m_Kbn
            Case "H"
                SubSystemID = HojinSubSystemID
            Case "K"
                SubSystemID = KojinSubSystemID
            Case "N"
                SubSystemID = NenchoSubSystemID
            Case "Nky"
                SubSystemID = KyuyoSubSystemID
            Case "S"
                SubSystemID = SubSystemIDListSozokuZoyo
        End Select
        ' Reset so that the flag reflects only this run.
        IsCheckChildCanTransferErr = False

        For i As Integer = 0 To UBound(dth.GroupList)
            ' Clients outside a multi-business group need no parent/child checks.
            If dth.GroupList(i).FukusuJigyoKbn = False Then
                dth.GroupList(i).IsCanTransfer = True
            ElseIf dth.GroupList(i).ParentKbn = True Then
                l = dth.GroupList(i).NaibuID
                ' A parent is transferable if at least one checked subsystem passes. To pass, the
                ' parent's FromJigyoNendo must not convert to "－" and every child must pass
                ' IsSubSystemCanTransfer. Example: with two checked subsystems, where the first
                ' gives "－" for the parent and the second passes for all children, the result is
                ' True.
                blnCanTransfer = False
                For j As Integer = 0 To UBound(SubSystemID)
                    If IsCheckedSubSystem(TransferSubSystem, j) = True Then
                        If CnvNendo(True, dth.ShoriKbnCollectionList(i).GetShoriKbnData(SubSystemID(j)).SubSystemUseFlg, dth.ShoriKbnCollectionList(i).GetShoriKbnData(SubSystemID(j)).FromJigyoNendo, SubSystemID(j), dth.ShoriKbnCollectionList) = "－" Then
                            blnSubSystem = False
                        Else
                            blnSubSystem = IsSubSystemCanTransfer(dth.GroupList(i).NaibuID, SubSystemID(j), dth)
                        End If
                        blnCanTransfer = blnCanTransfer Or blnSubSystem
                    End If
                Next

                For k = 0 To UBound(dth.GroupList)
                    ' Copies the result to the parent itself (k = i) and to every group whose
                    ' ParentNaibuID matches, wherever it sits in the list.
                    If ((i = k) Or (dth.GroupList(k).ParentNaibuID = dth.GroupList(i).NaibuID)) Then
                        dth.GroupList(k).IsCanTransfer = blnCanTransfer
                    End If
                Next
            End If
        Next

        ' The error flag is raised if any client ended up non-transferable.
        For i As Integer = 0 To dth.KomonsakiList.Length - 1
            If dth.GroupList(i).IsCanTransfer = False Then
                IsCheckChildCanTransferErr = True
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' サブシステムが年度更新されているかを確認する（子のチェック）
    ''' </summary>
    Private Function IsSubSystemCanTransfer(ByVal ParentID As Integer, ByVal SubSystemID As String, ByVal dth As TransferShijiDataHolder) As Boolean
        ' Looks only at children of ParentID and converts their ToJigyoNendo, whereas the caller
        ' uses the parent's FromJigyoNendo. The first child that gives "－" makes the result False.
        ' A parent with no children yields True.
        For i As Integer = 0 To UBound(dth.KomonsakiList)
            If dth.GroupList(i).ParentKbn = False And dth.GroupList(i).ParentNaibuID = ParentID Then

                Dim sdd As ShoriKbnData = dth.ShoriKbnCollectionList(i).GetShoriKbnData(SubSystemID)
                If CnvNendo(True, sdd.SubSystemUseFlg, sdd.ToJigyoNendo, SubSystemID, dth.ShoriKbnCollectionList) = "－" Then
                    Return False
                End If
                sdd = Nothing

            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' 指示対象かを判定
    ''' </summary>
    Private Function IsCheckedSubSystem(ByVal TransferSubSystem As String, ByVal SubSystemIndex As Integer) As Boolean
        Dim strTransferSubSystem As String
        Dim SubStart As Integer = 1
        Dim SubLength As Integer = 0

        ' The flag string concatenates the categories in the order Hojin, Kojin, Nencho, Kyuyo,
        ' SozokuZoyo, and the current wizard page selects which slice to read. Mid is 1-based,
        ' hence the leading 1. Example: with 5 Hojin and 4 Kojin subsystems on the Kojin page, the
        ' slice starts at 6 with length 4, and index 2 reads the 8th character.
        Select Case Me.pnlWizard.Controls(m_current).Name
            Case ShijiControlNames(1)
                SubStart = 1
                SubLength = HojinSubSystemID.Length
            Case ShijiControlNames(2)
                SubStart = 1 + HojinSubSystemID.Length
                SubLength = KojinSubSystemID.Length
            Case ShijiControlNames(3)
                SubStart = 1 + HojinSubSystemID.Length + KojinSubSystemID.Length
                SubLength = NenchoSubSystemID.Length
            Case ShijiControlNames(4)
                SubStart = 1 + HojinSubSystemID.Length + KojinSubSystemID.Length + NenchoSubSystemID.Length
                SubLength = KyuyoDenSetSubSystemNames.Length
            Case ShijiControlNames(5)
                SubStart = 1 + HojinSubSystemID.Length + KojinSubSystemID.Length + NenchoSubSystemID.Length + KyuyoDenSetSubSystemNames.Length
                SubLength = SubSystemNameListSozokuZoyo.Length
        End Select

        strTransferSubSystem = Mid(TransferSubSystem, SubStart, SubLength)

        ' Chars is 0-based. Only "0" means unchecked; any other character counts as checked.
        If strTransferSubSystem.Chars(SubSystemIndex) = "0" Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' サブシステムが年度更新されているかを確認する
    ''' </summary>
    Private Sub CheckSubSystemTransfer(ByVal dth As TransferShijiDataHolder, ByVal dtc As TransferData, ByVal prgrBar As JalnorexProgressDialog)
        Try
            Dim i, j, k As Integer

            Dim clTf As New CmmTransferControllLogicGW

            ' Runs the server checks client by client. It also marks a row "レ" and advances the
            ' bar for skipped clients, since that step sits outside the IsCanTransfer branch.
            For i = 0 To dth.KomonsakiList.Length - 1

                dtc.TransferKomonsaki = dth.KomonsakiList(i)

                '処理区分
                For j = 0 To dth.KomonsakiList.Length - 1
                    ' Same category-list selection as in the update loop, so that each server
                    ' check sees the client's own list.
                    If dth.KomonsakiList(i).NaibuID = dth.ShoriKbnCollectionList(j).GetShoriKbnData("Zai").NaibuID Then
                        dtc.TransferKomonsakiShoriKbnList = dth.ShoriKbnCollectionList(j)
                    End If
                Next

                If dth.GroupList(i).IsCanTransfer = False Then
                    '処理しない
                Else

                    ' Skips the server checks and prompts for a multi-business member when the
                    ' entry just before it is its parent, or a sibling under the same parent, and
                    ' is already excluded. This relies on group members being listed next to each
                    ' other.
                    If i > 0 AndAlso dth.GroupList(i).IsCanTransfer = True AndAlso dth.GroupList(i - 1).IsCanTransfer = False AndAlso _
                        (((dth.GroupList(i - 1).FukusuJigyoKbn And dth.GroupList(i).FukusuJigyoKbn) And (dth.GroupList(i - 1).NaibuID = dth.GroupList(i).ParentNaibuID)) OrElse _
                        ((dth.GroupList(i - 1).FukusuJigyoKbn And dth.GroupList(i).FukusuJigyoKbn) And (dth.GroupList(i - 1).ParentNaibuID = dth.GroupList(i).ParentNaibuID))) Then

                        dth.GroupList(i).IsCanTransfer = False

                    Else

                        ' Code 0 passes and code 1 excludes after an error message. Codes 2 to 5
                        ' ask the user and exclude the client on any answer other than Yes. Code 3
                        ' first runs GenyokinZandakaCheck: a result of 1 leads into the same
                        ' prompts as code 4, and any other result goes straight to TsuukiCheck.
                        Select Case clTf.TransferErrorChek(UserContext, dtc)
                            Case 0
                            Case 1
                                'エラーメッセージを表示して処理を終了する。
                                '財務_年度更新エラー_分散データ有り である。
                                UIUtil.ShowMessage(UserContext, "Zai_Err_BunsanDenpyoAri", "", "", "", "", "", "")
                                dth.GroupList(i).IsCanTransfer = False
                            Case 2
                                '　財務_年度更新継続確認_事業年度変更
                                If UIUtil.ShowMessage(UserContext, "Zai_Con_JigyoNendoHenko", "", "", "", "", "", "") <> DialogResult.Yes Then
                                    '   このステップの処理を中止し、処理を終了する。
                                    dth.GroupList(i).IsCanTransfer = False
                                End If
                            Case 3
                                If UIUtil.ShowMessage(UserContext, "Zai_Con_CfCheckChoseiGaku", "", "", "", "", "", "") = DialogResult.Yes Then
                                    Dim retCTLChoseigaku As Integer
                                    retCTLChoseigaku = clTf.GenyokinZandakaCheck(UserContext, dtc)
                                    Select Case retCTLChoseigaku
                                        Case 1
                                            If UIUtil.ShowMessage(UserContext, "Zai_Con_CfDifferenceBsGenkinYokin", "", "", "", "", "", "") = DialogResult.Yes Then
                                                If clTf.TsuukiCheck(UserContext, dtc) = False Then
                                                    If UIUtil.ShowMessage(UserContext, "Zai_Con_CfNoMakeTsuuki", "", "", "", "", "", "") <> DialogResult.Yes Then
                                                        dth.GroupList(i).IsCanTransfer = False
                                                    End If
                                                End If
                                            Else
                                                dth.GroupList(i).IsCanTransfer = False
                                            End If
                                        Case Else
                                            If clTf.TsuukiCheck(UserContext, dtc) = False Then
                                                If UIUtil.ShowMessage(UserContext, "Zai_Con_CfNoMakeTsuuki", "", "", "", "", "", "") <> DialogResult.Yes Then
                                                    dth.GroupList(i).IsCanTransfer = False
                                                End If
                                            End If
                                    End Select
                                Else
                                    dth.GroupList(i).IsCanTransfer = False
                                End If
                            Case 4
                                If UIUtil.ShowMessage(UserContext, "Zai_Con_CfDifferenceBsGenkinYokin", "", "", "", "", "", "") = DialogResult.Yes Then
                                    If clTf.TsuukiCheck(UserContext, dtc) = False Then
                                        If UIUtil.ShowMessage(UserContext, "Zai_Con_CfNoMakeTsuuki", "", "", "", "", "", "") <> DialogResult.Yes Then
                                            dth.GroupList(i).IsCanTransfer = False
                                        End If
                                    End If
                                Else
                                    dth.GroupList(i).IsCanTransfer = False
                                End If
                            Case 5
                                '通貨通信データが作成されていないときの確認
                                If UIUtil.ShowMessage(UserContext, "Zai_Con_CfNoMakeTsuuki", "", "", "", "", "", "") <> DialogResult.Yes Then
                                    dth.GroupList(i).IsCanTransfer = False
                                End If
                        End Select

                    End If

                    If dth.GroupList(i).IsCanTransfer = True Then
                        '金額ゼロ円伝票があるときのメッセージ出力
                        If clTf.CheckZaiShiwakeDenpyoZeroYen(UserContext, dtc) = True Then
                            '戻り値がTrueのとき確認メッセージを出力する
                            If UIUtil.ShowMessage(UserContext, "Zai_Con_ZeroYenDenpyoAri", "", "", "", "", "", "") <> DialogResult.Yes Then
                                '[年度更新対象外]として取り扱う
                                dth.GroupList(i).IsCanTransfer = False
                            End If
                        End If
                    End If

                    If dth.GroupList(i).IsCanTransfer = True Then
                        ' A calculation error takes precedence. The allocation-difference check is
                        ' made only without one, and its message receives the department code and
                        ' count as named parameters.
                        Dim retCheckProject As ZaiPjTransferCheckData = clTf.CheckZaiProject(UserContext, dtc)

                        'プロジェクトマスタチェック
                        If retCheckProject.ProjectCalcErrorFlg = True Then
                            UIUtil.ShowMessage(UserContext, "Zai_Err_ProjectCalc", "", "", "", "", "", "")
                            dth.GroupList(i).IsCanTransfer = False
                        Else
                            'プロジェクトマスタチェック（部門按分金額）
                            If retCheckProject.HaifugakuSagakuErrorFlg = True Then
                                UIUtil.ShowMessage(UserContext, "Zai_Err_ProjectHaifuSagaku", "BumonCode", retCheckProject.BumonCode, "OtherCountChar", retCheckProject.OtherCountChar, "", "")
                                dth.GroupList(i).IsCanTransfer = False
                            End If
                        End If
                    End If

                    If dth.GroupList(i).IsCanTransfer = False Then
                        'エラーがあればエラーフラグをセット
                        IsCheckSubSystemTransferErr = True
                    End If

                End If

                If dth.KomonsakiList.Length > 1 Then
                    '年度更新対象　ー＞　レ
                    Sheet1(0, i).Text = "レ"
                    prgrBar.Value += 1
                End If

            Next

            ' A multi-business parent stays transferable only if every one of its children does.
            ' Example: with the parent at 2 and children at 3 and 4, where 4 is excluded, cnt is 2
            ' and bln is False, so rows 2 to 4 all become non-transferable.
            For i = 0 To dth.KomonsakiList.Length - 1
                If dth.GroupList(i).FukusuJigyoKbn AndAlso dth.GroupList(i).IsCanTransfer AndAlso dth.GroupList(i).ParentKbn Then
                    Dim cnt As Integer = 0
                    Dim bln As Boolean = True
                    For j = i + 1 To dth.KomonsakiList.Length - 1
                        If dth.GroupList(j).FukusuJigyoKbn Then
                            If dth.GroupList(i).NaibuID = dth.GroupList(j).ParentNaibuID Then
                                If dth.GroupList(j).IsCanTransfer = False Then
                                    bln = False
                                End If
                                cnt += 1
                            End If
                        End If
                    Next

                    ' Treats the cnt rows right after the parent as its children, so children must
                    ' directly follow their parent.
                    For j = i To i + cnt
                        dth.GroupList(j).IsCanTransfer = bln
                    Next

                    ' Skips the children just handled; the For loop then adds one more.
                    i += cnt

                End If
            Next

            Return

        Catch ex As Exception
            ' Every failure in these checks is wrapped, and the handler's pre-check catch logs it
            ' and rethrows it.
            Throw New Pap05CommonUIException("財務関連チェックが異常終了しました。", ex)
        End Try

    End Sub
    ''' <summary>
    ''' 一覧状態の初期化
    ''' </summary>
    Private Sub ResetIchiranJyotai()

        ' Clears the status column on every row, not only the rows for checked clients.
        For i As Integer = 0 To Sheet1.Rows.Count - 1
            Sheet1(0, i).Text = ""
        Next

    End Sub

    ''' <summary>
    ''' 処理年度更新ウィザードのクローズ
    ''' </summary>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' Closes forms through FormController.Instance.AllClose rather than Me.Close.
        FormController.Instance.AllClose()
    End Sub

#End Region

#Region " 排他制御 "

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Locks are released before the base closing logic runs, on every close path, including
        ' the successful close after the update.
        Me.ClearExclusion()
        MyBase.OnClosing(e)
    End Sub

    ''' <summary>
    ''' Releases ExParam locks with the third argument False and sharedParam locks with True. For
    ''' ExParam only Pap05DBException is caught, which shows a message and moves on to the next
    ''' entry; other exception types propagate. Any exception from sharedParam is caught. ReDim to
    ''' -1 empties each array, so a second call releases nothing.
    ''' </summary>
    Private Sub ClearExclusion()
        Dim exCtrl As New ExclusionController
        If Not ExParam Is Nothing AndAlso ExParam.Length > 0 Then
            For i As Integer = 0 To ExParam.Length - 1
                Try
                    exCtrl.ExclusionRelease(UserContext, ExParam(i), False)
                Catch ex As Pap05DBException
                    UIUtil.ShowErrorMessage("排他解除に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End Try
            Next
            ReDim ExParam(-1)
        End If
        If Not sharedParam Is Nothing AndAlso sharedParam.Length > 0 Then
            For Each p As ExclusionParameters In sharedParam
                Try
                    exCtrl.ExclusionRelease(UserContext, p, True)
                Catch ex As Exception
                    UIUtil.ShowErrorMessage("３画面用の排他解除に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End Try
            Next
            ReDim sharedParam(-1)
        End If
    End Sub

#End Region

End Class
