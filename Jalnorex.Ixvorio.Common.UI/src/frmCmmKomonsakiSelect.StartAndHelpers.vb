' Code-behind for the client selection dialog: confirming a selection, opening a read-only client
' information screen, and checking client-count limits. StartOrChildShow decides how the dialog
' closes. It may first open a nested copy of this form, then checks every selected entry against
' the mobile lock and latest-year-only rules before returning OK. GetKanendoFlg and IsSelectParent
' read shared state: the result table komonTable and the grid's hidden parent column. The
' Activated handler runs its limit checks once per form instance, guarded by ActivatedFlg.
Imports Jalnorex.Ixvorio.Common.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Utility
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>顧問先選択画面　検索結果の行をダブルクリックすると選択完了。次画面表示無し。</summary>
''' <remarks>スプレッドデザイナーには検索ボタンを押す前の状態にしておいてください。</remarks>
Partial Public Class frmCmmKomonsakiSelect
    Inherits FormBase

#Region "Enum"
    ''' <summary>顧問先選択画面を呼ぶ時の呼び元種別</summary>
    Public Enum SzkCallKbnType
        ''' <summary>トップメニュー</summary>
        TopMenu
        ''' <summary>顧問先入力</summary>
        KomonsakiInyo
        ''' <summary>年末調整</summary>
        NenmatsuChosei
        ''' <summary>給与計算</summary>
        KyuyoKeisan
        ''' <summary>財産評価</summary>
        ZaisanHyoka
        ''' <summary>財務会計</summary>
        ZaimuKaikei
        ''' <summary>法人税</summary>
        Hojinzei
    End Enum
#End Region

#Region "private変数"

#End Region

#Region "Eventhandler"
#Region "Form"
#Region "Import Methods"
    '2019/06/20 add strat
    '2019/06/20 add end

    ''' <summary>
    ''' フォーム開始、または子画面クローズ時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartOrChildShow()
        ' ver.08.00.00-002 START
        If "S".Equals(m_BusinessKbn) Then
            ' When the business type is "S", the selection must pass the parent-client check
            ' first; on failure IsSelectParent has already shown its message and the dialog stays
            ' open.
            If IsValidSozokuZoyoKomonsaki() = False Then
                Return
            End If
        End If
        ' ver.08.00.00-002 END

        ' 2019/06/07 Add Start
        Dim message1 As String = "最新年度のみのデータが取り込まれているため、" & vbCrLf & "過年度の顧問先は選択できません。"
        Dim message2 As String = "選択された顧問先は、現在モバイルで使用されています。"
        ' For corporate users every message says 会社 instead of 顧問先, so the word is swapped in both
        ' texts before they are shown.
        If m_isKigyoUser Then
            message1 = message1.Replace("顧問先", "会社")
            message2 = message2.Replace("顧問先", "会社")
        End If
        ' 2019/06/07 Add end

        If CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg AndAlso Not m_IsFukusuJigyoSelect Then
            'ParentFlgがTrue and 複数選択フラグがFalse　（顧問先名称が法人、個人可能なボタン全てに適用される)
            Dim parentNumber As Integer = IsDataKbnParent()
            ' An Integer compared with Nothing is compared with 0, so this branch runs only when
            ' IsDataKbnParent returns a nonzero parent number and the form is not in transfer
            ' mode.
            If parentNumber <> Nothing And IsTransfer = False Then
                '法人なら法人個人選択画面を個人なら個人法人選択画面を出す
                Dim sender As New frmCmmKomonsakiSelect(Me)
                ' This local shadows the DataHolder property for the rest of the block; the CType
                ' above still read the form's own holder, while the one passed to the nested
                ' dialog has ParentFlg False, so it never opens a third level.
                Dim DataHolder As New KomonsakiSelectDataHolder
                sender.BusinessKbn = BusinessKbn
                sender.MultiSelect = MultiSelect
                sender.NendoEnabled = NendoEnabled
                sender.IsTransfer = IsTransfer
                Dim dlgRes As DialogResult
                ' The nested dialog gets this form's function-key captions, enable states and
                ' tooltips, so it offers the same keys.
                Copy2FunctionSettings(sender.JalnorexFunctionControl1, JalnorexFunctionControl1)
                DataHolder.ParentFlg = False
                DataHolder.ParentNumber = parentNumber
                DataHolder.SelectedNendo = Me.cboNendo.Text
                dlgRes = FormController.Instance.ShowDialog(sender, Me, DataHolder)

                ' When the nested dialog returns Cancel with IsBack False, this dialog also closes
                ' with Cancel. When IsBack is True, nothing here runs and this dialog stays open
                ' for a new choice.
                If dlgRes = DialogResult.Cancel Then
                    If sender.IsBack = False Then
                        'frmCmmKomonsakiSelect内で行われた処理ってkomonsakiIDを詰めているだけっぽいからこれでOK。
                        Me.DialogResult = DialogResult.Cancel
                        CloseAction()
                        Return
                    End If
                Else
                    ' On OK the parent form receives the context returned by Copy2NewUserContext,
                    ' and the nested dialog's selection becomes this form's selection.
                    m_ParentBase.UserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
                    'ありえないかもだけど
                    KomonsakiSelectCollection = sender.KomonsakiSelectCollection


                    ' 2019/06/07 Add Start
                    For i As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                        ' The LocalType registry setting picks the check. Number3 blocks past-year
                        ' clients whose data holds only the latest year. None skips all checks.
                        ' Any other value blocks clients checked out to mobile.
                        Dim s_select As New FwkMobileControlLogicGW
                        Select Case CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)
                            Case FwkConst.LocalType.Number3
                                ' A client is rejected only when IsTounenOnly is True and
                                ' GetKanendoFlg finds no latest-year row for its start date.
                                If s_select.IsTounenOnly(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                                    If GetKanendoFlg(KomonsakiSelectCollection.GetKomonsakiSelectData(i)) Then
                                        UIUtil.ShowInfomationMessage(message1, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                        ' A For loop evaluates its upper bound once, so removing
                                        ' index 0 that many times empties the whole collection;
                                        ' the caller then sees no selection and the dialog stays
                                        ' open.
                                        For j As Integer = 0 To m_KomonsakiSelectCollectiON.Count - 1
                                            m_KomonsakiSelectCollection.Remove(0)
                                        Next
                                        Return
                                    End If
                                End If

                            ' No check is made for this type; the loop goes on to the next entry.
                            Case FwkConst.LocalType.None

                            Case Else
                                ' Any other local type rejects a client that IsCheckOut reports as
                                ' in use on mobile, with the same emptying of the selection.
                                If s_select.IsCheckOut(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                                    UIUtil.ShowInfomationMessage(message2, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                    For j As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                                        m_KomonsakiSelectCollection.Remove(0)
                                    Next
                                    Return
                                End If
                        End Select
                    Next
                    ' 2019/06/07 Add End


                    DialogResult = DialogResult.OK
                    CloseAction()
                    Return
                End If
            Else
                ' Without a parent number, or in transfer mode, this form's own selection is
                ' written to the user context, then put through the same per-entry checks.
                SelectToUserContext()
                ' 2019/06/07 Add Start
                For i As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                    Dim s_select As New FwkMobileControlLogicGW
                    Select Case CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)
                        Case FwkConst.LocalType.Number3
                            If s_select.IsTounenOnly(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                                If GetKanendoFlg(KomonsakiSelectCollection.GetKomonsakiSelectData(i)) Then
                                    UIUtil.ShowInfomationMessage(message1, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                    For j As Integer = 0 To m_KomonsakiSelectCollectiON.Count - 1
                                        m_KomonsakiSelectCollection.Remove(0)
                                    Next
                                    Return
                                End If
                            End If

                        Case FwkConst.LocalType.None

                        Case Else
                            If s_select.IsCheckOut(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                                UIUtil.ShowInfomationMessage(message2, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                For j As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                                    m_KomonsakiSelectCollection.Remove(0)
                                Next
                                Return
                            End If
                    End Select
                Next
                ' 2019/06/07 Add End

                Me.DialogResult = DialogResult.OK
                ' The dialog closes with OK only when every selected entry passed its check.
                CloseAction()
            End If
        Else
            '自身を閉じて呼び元に戻る
            SelectToUserContext()
            ' 2019/06/07 Add Start
            For i As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                Dim s_select As New FwkMobileControlLogicGW
                Select Case CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)
                    Case FwkConst.LocalType.Number3
                        If s_select.IsTounenOnly(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                            If GetKanendoFlg(KomonsakiSelectCollection.GetKomonsakiSelectData(i)) Then
                                UIUtil.ShowInfomationMessage(message1, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                                For j As Integer = 0 To m_KomonsakiSelectCollectiON.Count - 1
                                    m_KomonsakiSelectCollection.Remove(0)
                                Next
                                Return
                            End If
                        End If

                    Case FwkConst.LocalType.None

                    Case Else
                        If s_select.IsCheckOut(UserContext, KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.KomonsakiID) Then
                            UIUtil.ShowInfomationMessage(message2, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                            For j As Integer = 0 To m_KomonsakiSelectCollection.Count - 1
                                m_KomonsakiSelectCollection.Remove(0)
                            Next
                            Return
                        End If
                End Select
            Next
            ' 2019/06/07 Add End

            Me.DialogResult = DialogResult.OK
            CloseAction()
        End If
    End Sub

    ''' <summary>F12イベント　顧問先選択画面を呼び出したかはしらないが全閉じする</summary>
    ''' <remarks>過年度の顧問先が選択されたときなんかに呼ばれるはず</remarks>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' Shift+F12 closes every form held by the FormController, not only this dialog.
        FormController.Instance.AllClose()
    End Sub

    ''' <summary>F9イベント　顧問先選択画面は子画面を持たないので、機能の説明を見せる</summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F9KeyDown() Handles JalnorexFunctionControl1.F9KeyDown
        ' An empty F9 caption means the key is unassigned, so the handler does nothing.
        If JalnorexFunctionControl1.F9KeyText = "" Then
            Return
        End If
        Dim ksd As New KomonsakiSelectData

        ' 2019/06/07 Add Start
        Dim message1 As String = "Common2.UI.dll"
        Dim message2 As String = "顧問先を選択してください。"
        Dim message3 As String = "最新年度のみのデータが取り込まれているため、" & vbCrLf & "過年度の顧問先は選択できません。"
        If m_isKigyoUser Then
            message2 = message2.Replace("顧問先", "会社")
            message3 = message3.Replace("顧問先", "会社")
        End If
        ' 2019/06/07 Add

        Try

            ' ActivePosition.Row is -1 when no cell is active; then the user is asked to pick a
            ' client and nothing opens.
            If Sheet1.ActivePosition.Row <> -1 Then
                ' Column 0 of the grid holds the internal ID, and SearchBLResultData uses it to
                ' find the full result row.
                Dim intNaibuID As Integer = CInt(Sheet1(0, Sheet1.ActivePosition.Row).Value)
                Dim drw As DataRow = SearchBLResultData(intNaibuID)

                ksd.NaibuID = intNaibuID
                ksd.KomonsakiID = DirectCast(drw.Item("Code"), String)
                ksd.Name = DirectCast(drw.Item("Name"), String)
                ksd.FromBasicJigyoNendo = DirectCast(drw.Item("FromNendo"), Date)
                ksd.ToBasicJigyoNendo = DirectCast(drw.Item("ToNendo"), Date)
                ' A True HojinKojinKbn means an individual (Kojin) and False means a corporation
                ' (Hojin); this value later picks the form.
                ksd.Kubun = CInt(IIf(CBool(drw.Item("HojinKojinKbn")), KomonsakiKubun.Kojin, KomonsakiKubun.Hojin))
                ' The working year range starts equal to the basic year range, so the information
                ' screen sees both.
                ksd.FromJigyoNendo = ksd.FromBasicJigyoNendo
                ksd.ToJigyoNendo = ksd.ToBasicJigyoNendo


            Else
                ' 2019/06/07 Mod
                UIUtil.ShowInfomationMessage(message2, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                Return
            End If

            Dim infoForm As String
            Dim infoType As Type

            Dim currentLocalType As FwkConst.LocalType = CType(RegUtil.GetSettingInteger("LocalType", "SystemInfo"), FwkConst.LocalType)
            Dim usCont As New UserContextData
            ' The past-year check runs on the context from Copy2NewUserContext with this client
            ' set, because GetKanendoFlg reads the client from a UserContextData.
            usCont = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            usCont.Komonsaki = ksd

            Dim s_select As New FwkMobileControlLogicGW
            If currentLocalType = FwkConst.LocalType.Number3 Then
                If (s_select.IsTounenOnly(usCont, usCont.Komonsaki.KomonsakiID)) Then
                    ' 2019/06/20 Mod Start
                    If (GetKanendoFlg(usCont)) Then
                        ' 2019/06/20 Mod End
                        UIUtil.ShowInfomationMessage(message3, MessageBoxButtons.OK, MessageBoxIcon.Information, False)
                        Return
                    End If
                End If
            End If
            ' Corporations open frmCmmKomonsakiInfo and individuals open frmCmmKomonsakiInfoKojin.
            If ksd.Kubun = KomonsakiKubun.Hojin Then
                infoForm = "frmCmmKomonsakiInfo"
            Else
                infoForm = "frmCmmKomonsakiInfoKojin"
            End If
            ' The form is created by class name from the library at runtime; a Nothing result is
            ' turned into an exception, so the Catch below reports it.
            Dim inf As FormBase = CType(InstanceUtil.CreateInstance2(message1, infoForm, InstanceUtil.PathType.Library, False, False), FormBase)
            If inf Is Nothing Then
                Throw New Pap05InvalidOperationException("クラス名 : " & infoForm & " が見つかりませんでした。")
            End If
            infoType = inf.GetType()
            ' IsReadOnly is set by late binding, since the instance is only typed as FormBase
            ' here.
            infoType.InvokeMember("IsReadOnly", BindingFlags.SetProperty, Nothing, inf, New Object() {True})
            ' Unlike the check above, the information form gets this form's own UserContext with
            ' its Komonsaki set to the chosen client.
            inf.UserContext = Me.UserContext
            inf.UserContext.Komonsaki = ksd
            Dim rs As DialogResult = FormController.Instance.ShowDialog(inf, Me, Nothing)
        Catch ex As Exception
            ' Any failure while reading the row, creating the form or showing it is logged and
            ' shown as an error; this dialog stays open.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString())
            ' 2019/06/07 Mod Start
            UIUtil.ShowErrorMessage("顧問先情報画面が表示できません。" + vbCrLf + ex.Message + "", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            ' 2019/06/07 Mod End
        End Try
    End Sub

#Region "Common"

    ''' <summary>
    ''' シートクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Sheet1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Sheet1.Click
        '個別ヘルプ表示処理
        If HelpController.Instance.IsItemHelp = True Then
            ' In item-help mode a click on the grid shows the grid's help for this form's HelpID
            ' instead of acting on the row.
            HelpController.Instance.ShowItemHelpForGrid(Me, HelpID)
        End If
    End Sub
#End Region

#End Region
#End Region
#End Region

#Region "Privateメソッド"

#Region "コピー系"

    ''' <summary>
    ''' ファンクションコントロールの設定をコピーする
    ''' </summary>
    ''' <param name="saki">呼び出し先ファンクションコントロール</param>
    ''' <param name="moto">呼び出し元ファンクションコントロール</param>
    ''' <remarks></remarks>
    Private Sub Copy2FunctionSettings(ByVal saki As JalnorexFunctionControl, ByVal moto As JalnorexFunctionControl)
        ' For F1 to F12, the enable state, caption and tooltip are copied from moto onto saki.
        With saki
            .F1Enabled = moto.F1Enabled
            .F1KeyText = moto.F1KeyText
            .F1ToolTipText = moto.F1ToolTipText
            .F2Enabled = moto.F2Enabled
            .F2KeyText = moto.F2KeyText
            .F2ToolTipText = moto.F2ToolTipText
            .F3Enabled = moto.F3Enabled
            .F3KeyText = moto.F3KeyText
            .F3ToolTipText = moto.F3ToolTipText
            .F4Enabled = moto.F4Enabled
            .F4KeyText = moto.F4KeyText
            .F4ToolTipText = moto.F4ToolTipText
            .F5Enabled = moto.F5Enabled
            .F5KeyText = moto.F5KeyText
            .F5ToolTipText = moto.F5ToolTipText
            .F6Enabled = moto.F6Enabled
            .F6KeyText = moto.F6KeyText
            .F6ToolTipText = moto.F6ToolTipText
            .F7Enabled = moto.F7Enabled
            .F7KeyText = moto.F7KeyText
            .F7ToolTipText = moto.F7ToolTipText
            .F8Enabled = moto.F8Enabled
            .F8KeyText = moto.F8KeyText
            .F8ToolTipText = moto.F8ToolTipText
            .F9Enabled = moto.F9Enabled
            .F9KeyText = moto.F9KeyText
            .F9ToolTipText = moto.F9ToolTipText
            .F10Enabled = moto.F10Enabled
            .F10KeyText = moto.F10KeyText
            .F10ToolTipText = moto.F10ToolTipText
            .F11Enabled = moto.F11Enabled
            .F11KeyText = moto.F11KeyText
            .F11ToolTipText = moto.F11ToolTipText
            .F12Enabled = moto.F12Enabled
            .F12KeyText = moto.F12KeyText
            .F12ToolTipText = moto.F12ToolTipText

            ' For Shift+F1 to Shift+F12 only the enable state and caption are copied; no tooltip
            ' is set.
            .SF1Enabled = moto.SF1Enabled
            .SF1KeyText = moto.SF1KeyText
            .SF2Enabled = moto.SF2Enabled
            .SF2KeyText = moto.SF2KeyText
            .SF3Enabled = moto.SF3Enabled
            .SF3KeyText = moto.SF3KeyText
            .SF4Enabled = moto.SF4Enabled
            .SF4KeyText = moto.SF4KeyText
            .SF5Enabled = moto.SF5Enabled
            .SF5KeyText = moto.SF5KeyText
            .SF6Enabled = moto.SF6Enabled
            .SF6KeyText = moto.SF6KeyText
            .SF7Enabled = moto.SF7Enabled
            .SF7KeyText = moto.SF7KeyText
            .SF8Enabled = moto.SF8Enabled
            .SF8KeyText = moto.SF8KeyText
            .SF9Enabled = moto.SF9Enabled
            .SF9KeyText = moto.SF9KeyText
            .SF10Enabled = moto.SF10Enabled
            .SF10KeyText = moto.SF10KeyText
            .SF11Enabled = moto.SF11Enabled
            .SF11KeyText = moto.SF11KeyText
            .SF12Enabled = moto.SF12Enabled
            .SF12KeyText = moto.SF12KeyText
        End With
    End Sub

    ''' <summary>
    ''' 過年度顧問先のチェック
    ''' </summary>
    ''' <param name="ksd">顧問先選択データクラス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKanendoFlg(ByVal ksd As UserContextData) As Boolean
        ' Returns True for a past-year client. The initial True stays when Select throws, because
        ' the Catch is empty, so a failed lookup also counts as past year.
        Dim ret As Boolean = True
        Try

            Dim selstr As String
            Dim selRet As DataRow()
            ' The filter matches Code unquoted against the client ID and MaxNendo against the
            ' start date written as year/month/day without zero padding, so month 4 appears as 4,
            ' not 04.
            selstr = "( Code = " & ksd.Komonsaki.KomonsakiID & " and " & "MaxNendo = '" & ksd.Komonsaki.FromBasicJigyoNendo.Year.ToString & "/" & ksd.Komonsaki.FromBasicJigyoNendo.Month.ToString & "/" & ksd.Komonsaki.FromBasicJigyoNendo.Day.ToString & "' )"
            selRet = komonTable.Select(selstr)
            ' Any komonTable row whose MaxNendo equals this start date marks the client as
            ' latest-year, so the result is False.
            If selRet.Length > 0 Then
                ret = False
            Else
                ret = True
            End If

        Catch ex As Exception

        End Try
        Return ret
    End Function

#End Region

    ''' <summary>
    ''' 選択されている行番号を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSctKmnCnt() As String()
        ' Stays Nothing when the sheet returns no blocks, so callers must handle a Nothing array.
        Dim ret As String() = Nothing
        Dim cnt As Integer = 0
        Dim rows As String()
        ' Each selection block's Expression is split at ":" into its first and last row number.
        For Each rng As GrapeCity.Win.ElTabelle.Range In Sheet1.GetBlocks(CType(2, GrapeCity.Win.ElTabelle.BlocksType))
            rows = Split(rng.Expression, ":")
            For row As Integer = CInt(rows(0)) To CInt(rows(1))
                ' A row that lies in two overlapping blocks is stored once. For example, blocks
                ' 3:5 and 4:6 give "3","4","5","6".
                If ret Is Nothing OrElse Array.IndexOf(ret, CStr(row)) < 0 Then
                    ' The array grows by one element for each new row, keeping earlier entries.
                    ReDim Preserve ret(cnt)
                    ret(cnt) = CStr(row)
                    cnt += 1
                End If
            Next
        Next
        Return ret
    End Function

    ''' <summary>
    ''' 相続・贈与の顧問先として選択可能かチェックする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsValidSozokuZoyoKomonsaki() As Boolean
        ' The only rule for this business type is that each selected block must start on a parent
        ' client.
        Dim ret As Boolean = IsSelectParent()
        Return ret
    End Function

    ''' <summary>
    ''' 選択行が親顧問先かチェックする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsSelectParent() As Boolean
        ' With no selection blocks the result stays True and no message is shown.
        Dim ret As Boolean = True
        Dim blocks As GrapeCity.Win.ElTabelle.Range() = Sheet1.GetBlocks(CType(2, GrapeCity.Win.ElTabelle.BlocksType))
        For i As Integer = 0 To blocks.Length - 1
            Dim rows As String() = Split(blocks(i).Expression, ":")
            ' The hidden parent column is read at the block's first row number minus one; other
            ' rows in the same block are not checked.
            ret = CBool(Sheet1(HidenColParentKbn, CInt(rows(0)) - 1).Value)
            If Not ret Then
                Exit For
            End If
        Next
        ' The message key is shown once, after the first block that fails.
        If Not ret Then
            UIUtil.ShowMessage(MyBase.UserContext, "Cmm_Err_NoOutputMyNumberSzk", "", "", "", "", "", "")
        End If
        Return ret
    End Function

    ''' <summary>
    ''' 列を非表示にする
    ''' </summary>
    ''' <param name="columnIndex">列番号</param>
    ''' <remarks></remarks>
    Private Sub HideColumn(ByVal columnIndex As Integer)
        Sheet1.Columns(columnIndex).Hidden = True
    End Sub

#End Region


    Private Sub frmCmmKomonsakiSelect_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus; the flag limits the checks below to
        ' the first activation.
        If Not ActivatedFlg Then
            ActivatedFlg = True
            ' Callers that do not set CallCheckRestriction skip the client-count checks.
            If Not CallCheckRestriction Then
                Return
            End If

            Dim OverKomonsakiMessage1 As String = "顧問先が12社以上登録されていますので、処理を継続できません。"
            Dim OverKomonsakiMessage2 As String = "顧問先が{0}社以上登録されています。削除してください。"
            If m_isKigyoUser Then
                OverKomonsakiMessage1 = OverKomonsakiMessage1.Replace("顧問先", "会社")
                OverKomonsakiMessage2 = OverKomonsakiMessage2.Replace("顧問先", "会社")
            End If

            ' Going over the option-license limit is fatal: an error is shown and the dialog
            ' closes itself.
            Dim resultOverKomonsakiOption As RestrictionResultData = AccessController.Instance.CheckRestrictionByOptionLisence(UserContext)
            ' 顧問先数上限チェック
            If resultOverKomonsakiOption.isOver = True Then
                UIUtil.ShowErrorMessage(OverKomonsakiMessage1, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                CloseMe()
                Return
            Else
                ' The plain restriction is checked only when the option limit is not exceeded.
                Dim resultOverKomonsaki As RestrictionResultData = AccessController.Instance.CheckRestriction(UserContext)
                ' This warning applies only when the option result's LowCostFlg is False. Its
                ' message fills {0} with LowCostKomonsakiCount, and the dialog stays open.
                If (resultOverKomonsakiOption.LowCostFlg = False) AndAlso (resultOverKomonsaki.isOver = True) Then
                    UIUtil.ShowWarningMessage(String.Format(OverKomonsakiMessage2, resultOverKomonsaki.LowCostKomonsakiCount), MessageBoxButtons.OK, MessageBoxIcon.Warning, False)
                    Return
                End If
            End If
        End If
    End Sub
End Class
