' Handles the personal-return menu's navigation buttons, its F12 and SF12 keys, and the saving of
' completion flags when the form closes. Two contexts are shared by these handlers.
' InitialUserContext is the baseline, and each button handler copies it into UserContext, resets
' the working fiscal years to the basic ones and redraws the header before opening another screen.
' On closing, KanryoKbnToroku writes one completion flag per subsystem checkbox; a SQL timeout or
' deadlock cancels the close so the user can retry. After a completed close, the Closed handler
' sets the gateway and result fields to Nothing.
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data
Imports System.IO

''' <summary>
''' 個人申告メニュー画面
''' </summary>
''' <remarks></remarks>
Partial Public Class frmCmmKojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase
#Region "クラス変数定義"

#End Region

    ''' <summary>
    ''' マイナンバー管理クリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCmmMyNumberKanriJT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmMyNumberKanriJT.Click
        ' Both guard checks exit inside the Try, so the Finally block still runs and restores
        ' UserContext from InitialUserContext even though nothing else has changed.
        Try
            '顧問先選択チェック
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If
            'ﾏｲﾅﾝﾊﾞｰ初期化未チェック
            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            ' UserContext becomes a fresh copy of InitialUserContext, so the subsystem switch
            ' below does not touch the baseline; the Finally block repeats this copy, which
            ' restores the menu's own context whether the next screen opens, fails or throws.
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'ユーザコンテキストのサブシステムIDをNmbにする	
            UserContext.SubSystemID = "Nmb"
            UserContext.SubSystemVersion = 0
            ' Header selections are written into both contexts; because InitialUserContext is
            ' updated too, the restore in Finally keeps what the user picked in the header.
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(InitialUserContext, uclBaseHeader, Nothing)
            '要件：ヘッダーの事業年度を操作した時に変更した事業年度を上書きする
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            '個人メニューヘッダー情報更新
            uclBaseHeader.RedrawByContextData()

            'マイナンバー管理画面へ遷移	
            Dim opnResult As Boolean = NextFormOpen(btnCmmMyNumberKanriJT.FormID, Nothing)
            ' A False result from NextFormOpen raises no exception, so it is reported here with
            ' the same message the Catch blocks use.
            If opnResult = False Then
                UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

        Catch ex As Pap05InvalidOperationException
            ' The three Catch blocks do the same thing; VB tests Catch clauses in order, so the
            ' general Exception clause must remain last.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            '個人選択を戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try

    End Sub

    ''' <summary>
    ''' お別れ処理(F12)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown

        ' Close raises the Closing event synchronously, so the completion flags are saved and the
        ' close may be cancelled before this call returns.
        Try

            'Closeイベント		
            Me.Close()

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & Chr(13) + Chr(10) & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

#Region "完了チェック"
    ''' <summary>
    ''' SFキー処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown

        ' The SF12 key closes every form registered with FormController instead of only this one.
        FormController.Instance.AllClose()
    End Sub

    ''' <summary>
    ''' INIファイルから指定キーの値を取得するファンクション
    ''' </summary>
    ''' <param name="ESR"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function STRPAPWIN(ByVal ESR As String) As String

        Dim intRet As Integer
        Dim NG As String
        Dim intT As Integer

        ' FreeFile supplies an unused file number, which is released by FileClose after the loop.
        intRet = FreeFile()
        ' Reads JALNOREX.INI under regPATH1 one line at a time. It returns the trimmed text after
        ' the first "=" on the first line whose opening characters equal ESR. The file is closed
        ' once a line matches or the end of the file is reached.
        FileOpen(intRet, regPATH1 & "\JALNOREX.INI", OpenMode.Input, OpenAccess.Default)
        Do Until EOF(intRet)
            NG = LineInput(intRet)
            ' LSet pads or cuts the line to ESR's length, so this is a prefix match: with ESR
            ' "KEY", a line "KEYX=1" matches as well as "KEY=1".
            If ESR = LSet(NG, ESR.Length) Then
                ' InStr is 1-based and Substring is 0-based, so Substring(intT) starts just after
                ' the "=": for "KEY = abc" the "=" is at 5, Substring(5) is " abc", and Trim gives
                ' "abc". With no "=", InStr returns 0 and the whole trimmed line is returned. With
                ' no matching line the function returns Nothing.
                intT = InStr(NG, "=", CompareMethod.Text)
                STRPAPWIN = Trim(NG.Substring(intT))
                Exit Do
            End If
        Loop
        FileClose(intRet)

    End Function

    ''' <summary>　
    ''' 完了区分登録処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KanryoKbnToroku()
        Dim tempUC As UserContextData

        '顧問先内部IDのコレクションがNothingの場合、ユーザコンテキスト情報がない顧問先であるため、処理を行わない。
        If NaibuIDCollection Is Nothing = False Then
            ' A collection that exists but is empty has no internal IDs to look up, so no flags
            ' are written.
            If NaibuIDCollection.Count < 1 Then
                Exit Sub
            End If

            Try

                ' Each checkbox is written only when it is both visible and enabled. Checkbox
                ' order maps to SSID indices 0 through 7, so each subsystem added needs its own
                ' block and SSID entry. Each block copies UserContext so that changing the
                ' subsystem and internal ID never alters the form's context.
                If chkZai.Visible AndAlso chkZai.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(0)
                    ' The client's internal ID is replaced by the one that NaibuIDCollection holds
                    ' for this subsystem.
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(0)).NaibuID
                    ' The checkbox's Checked state is the flag value stored for that subsystem.
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkZai.Checked, SSID(0))
                End If

                If chkGsk.Visible AndAlso chkGsk.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(1)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(1)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkGsk.Checked, SSID(1))
                End If

                If chkKoj.Visible AndAlso chkKoj.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(2)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(2)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkKoj.Checked, SSID(2))
                End If

                If chkKkt.Visible AndAlso chkKkt.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(3)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(3)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkKkt.Checked, SSID(3))
                End If

                If chkShz.Visible AndAlso chkShz.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(4)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(4)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkShz.Checked, SSID(4))
                End If

                If chkNen.Visible AndAlso chkNen.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(5)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(5)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkNen.Checked, SSID(5))
                End If

                If chkHcs.Visible AndAlso chkHcs.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(6)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(6)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkHcs.Checked, SSID(6))
                End If

                If chkKyu.Visible AndAlso chkKyu.Enabled Then
                    tempUC = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUC.SubSystemID = SSID(7)
                    tempUC.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(7)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUC, chkKyu.Checked, SSID(7))
                End If

            Catch ex As Exception
                Dim errPow As Logger = Logger.Instance
                ' The failure is logged and then rethrown, so the Closing handler decides whether
                ' to cancel the close; writes already made for earlier checkboxes are not undone
                ' here.
                errPow.WriteTrace(LogLevel.Error, "完了区分登録に失敗しました。", ex.ToString)
                Throw ex
            Finally
                tempUC = Nothing
            End Try
        End If

    End Sub
#End Region

#Region "起動前画面表示処理"

    ''' <summary>
    ''' 起動前画面処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowSplash()
        frmSplash = New frmKaiseiSplash()
        ' Both file paths are the help folder plus "spr", the subsystem ID and the version:
        ' subsystem "Nmb" with version 0 gives "sprNmb0.txt" and "sprNmb0.pdf".
        frmSplash.ShowDialog(UserContext.SubSystemVersion, PathInfo.GetHelpChmPath(False) & "spr" & UserContext.SubSystemID & UserContext.SubSystemVersion & ".txt", PathInfo.GetHelpChmPath(False) & "spr" & UserContext.SubSystemID & UserContext.SubSystemVersion & ".pdf", Me)
    End Sub

#End Region

#Region "排他チェック"
    Private Function ExclusionCheck() As Boolean
        ' The result is kept in the exResult field as well as returned. On failure the message
        ' text is fetched from the message gateway by key before it is shown, and False tells the
        ' caller not to proceed.
        exResult = CommonExclusionUtil.GyomuExclusionCheck(UserContext, exDetailesFuncID)

        If exResult = False Then

            Dim jigyo As New FwkMessageInfoLogicGW()
            Dim msgData As New MessageInfoData()
            msgData = jigyo.GetMessageInfo(UserContext, "Exclusion_Err_JimushoOrKomonsaki", "", "", "", "", "", "")
            UIUtil.ShowErrorMessage(msgData.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            Return False
        End If

        Return True

    End Function

#End Region

    ''' <summary>
    ''' 完了区分登録
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmKojinMenu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The wait cursor is reset after the Try block, so it is restored whether the save
        ' succeeds or fails.
        Me.Cursor = Cursors.WaitCursor

        Try
            KanryoKbnToroku()

        Catch ex As Exception

            ' Timeouts and deadlocks cancel the close so the user can press Exit again; any other
            ' error is logged and shown, and the form still closes with the flags unsaved.
            Select Case CommonUIUtil.GetExceptionBaseType(ex)

                Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock

                    UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「終了」ボタンを押してください。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

                    e.Cancel = True

                Case Else

                    Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                    UIUtil.ShowErrorMessage("完了チェック設定の登録処理に失敗しました。" & Chr(13) + Chr(10) & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            End Select
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' 個人メニュー画面閉じる時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmKojinMenu_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        Try
            '各インスタンスを解放する
            KKbnUpGW = Nothing
            KanryoHyojiResultData = Nothing
            KanryoHyojiGW = Nothing
            menuJimusyoInfoGW = Nothing
            menuJimusyoResult = Nothing
            kUtilGW = Nothing
            RegUtil = Nothing
            NaibuIDCollection = Nothing

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, "個人申告メニュー画面を閉じる際にエラーが発生しました。", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' 顧問先基本情報
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKomonsakiBasicInfo_Click(sender As System.Object, e As System.EventArgs) Handles btnKomonsakiBasicInfo.Click
        Try

            '顧問先選択チェック
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            ' Unlike the My Number handler, this one updates InitialUserContext from the header
            ' first and only then copies it into UserContext.
            CommonUIUtil.UpdateUserContext(InitialUserContext, uclBaseHeader, Nothing)

            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            '要件：ヘッダーの事業年度を操作した時に変更した事業年度を上書きする
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            '個人メニューヘッダー情報更新
            uclBaseHeader.RedrawByContextData()


            Const Komonsaki_asmname As String = "Common2.UI.dll"
            Const Komonsaki_formname As String = "frmCmmKomonsakiInfoKojin"
            Dim Komonsaki_KihonForm As FormBase
            Try
                ' The form is created by name from the named assembly. A Nothing result or any
                ' exception shows the same message and exits, which skips the context reload
                ' below.
                Komonsaki_KihonForm = CType(InstanceUtil.CreateInstance(Komonsaki_asmname, Komonsaki_formname, Nothing), FormBase)

                If Komonsaki_KihonForm Is Nothing Then
                    UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" + Komonsaki_asmname + "][" + Komonsaki_formname + "]", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub
                Else
                    ' The dialog is modal, so the code below runs only after the client
                    ' information form has closed.
                    FormController.Instance.ShowDialog(Komonsaki_KihonForm, Me, Nothing)
                End If

            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" + Komonsaki_asmname + "][" + Komonsaki_formname + "]", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End Try

            Dim userService As New CmmTransferControllLogicGW()
            ' The client record is read again after the dialog closes; the code reads only
            ' Rows(0), so an empty result throws and reaches the outer Exception handler.
            Dim splashDataSet As DataSet = userService.GetKomonsakiInfo(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)

            With splashDataSet.Tables(0).Rows(0)
                UserContext.Komonsaki.KomonsakiID = NullReplace.NStr(.Item("KomonsakiID"))
                UserContext.Komonsaki.Name = NullReplace.NStr(.Item("KomonsakiName"))
                ' The basic and working fiscal years both take the same columns, so any header
                ' override of the year is replaced by the stored values.
                UserContext.Komonsaki.FromBasicJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToBasicJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.FromJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.ShimebiMonth = NullReplace.NInt(.Item("ShimebiMonth"))
                UserContext.Komonsaki.ShimebiDay = NullReplace.NInt(.Item("ShimebiDay"))
            End With

            ' The reloaded values become the new baseline, so later button handlers that copy
            ' InitialUserContext start from the refreshed client data.
            InitialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            ' 個人選択を反映
            uclBaseHeader.RedrawByContextData()

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

End Class
