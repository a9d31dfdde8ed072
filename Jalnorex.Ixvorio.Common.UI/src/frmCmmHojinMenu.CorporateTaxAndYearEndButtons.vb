' Launches four subsystem menus from the corporate client menu form, one per button, and each
' handler follows the same sequence. A handler first rejects a deleted or invalid client. It then
' rebuilds Me.UserContext from InitialUserContext, with the subsystem ID taken from SSID at a
' fixed index (5 to 8), refreshes the data version and confirms the subsystem is usable. Only
' after the splash screen and a passing ExclusionCheck are both contexts updated and the target
' form opened through NextFormOpen. Every exit passes through Finally, including early Returns and
' caught exceptions, and it replaces Me.UserContext with a fresh copy of InitialUserContext and
' redraws the header.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library


Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

#Region "メンバ変数"

#End Region

    ''' <summary>
    ''' Uses SSID(5) for every lookup and ConvertTable2 for the conversion step. The other three
    ''' handlers differ only in the index, the converter and the message text, so a change to the
    ''' sequence normally belongs in all four.
    ''' </summary>
    Private Sub btnHts_Click(sender As System.Object, e As System.EventArgs) Handles btnHts.Click
        Dim ret As Boolean
        Try
            ' Both checks read the context as it stands before the switch, so a client already
            ' flagged here stops the launch; Finally still runs and resets the context.
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If

            ' Snapshot taken as a separate copy, so later assignments to Me.UserContext leave it
            ' intact; it is used only when the updated context has a NaibuID of 0.
            Dim OldContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            ' Starts from a copy of InitialUserContext rather than the current context, so values
            ' set while another subsystem was active are not carried into this one.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(5)
            ' Provisional version read from the processing-division data of the new context, so
            ' the context carries one before UpdateContextBySubSystem; it is overwritten after the
            ' update.
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(5)).DataVersion

            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(5))
            ' A NaibuID of 0 is treated as the subsystem not being set up for this client,
            ' matching the error text. The snapshot is restored and the launch stops.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = OldContext
                UIUtil.ShowErrorMessage("法人税・地方税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            ' Re-reads the version through GetSubSystemDataVersion now that the context has been
            ' updated for SSID(5), replacing the provisional value.
            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(5))
            ' UserContext here is the updated context, so the usability flag is read for the
            ' client selected by the update.
            If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(5)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("法人税・地方税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            'UserContext更新
            Try
                ' A conversion failure is logged at Error level and reported, but it does not stop
                ' the launch; execution continues to the splash screen and the exclusion check.
                FwkKomonsakiUtil.ConvertTable2(Me.UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End Try
            'START
            ShowSplash()


            '排他制御に成功した場合のみ次に進む
            If Not Me.ExclusionCheck Then
                ' This Return still runs Finally, so the context reset and header redraw happen
                ' even when exclusive access is refused.
                Return
            End If
            '内部ユーザーコンテキストを更新
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader, Nothing)
            ' InitialUserContext is updated as well because Finally rebuilds Me.UserContext from
            ' it; otherwise the changes made here would be lost at the reset.
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            'END
            ret = Me.NextFormOpen(Me.btnHts.FormID, Nothing)

        Catch ex As Pap05AssemblyV11Exception
            ' Catch clauses are tried in order, so the two Pap05 exception types and
            ' FileNotFoundException must stay ahead of the general Exception clause. This one
            ' shows the Cmm_Err_OldEnvironmentDll message with the subsystem name passed as
            ' SystemName.
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "法人税・地方税申告システム", "", "", "", "")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("法人税・地方税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("法人税・地方税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("法人税・地方税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally

            '20150316 QP@30154 start
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The From/To JigyoNendo range is reset to its Basic counterparts before the redraw,
            ' so the header shows the basic range whether or not the launch succeeded.
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
            '20150316 QP@30154 end

        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as btnHts_Click but with SSID(6) and no table conversion step, so the flow
    ''' goes straight from the usability check to the splash screen.
    ''' </summary>
    Private Sub btnShz_Click(sender As System.Object, e As System.EventArgs) Handles btnShz.Click
        Dim ret As Boolean
        Try
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If

            Dim OldContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(6)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(6)).DataVersion

            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(6))
            ' For example, if UpdateContextBySubSystem returns a context whose Komonsaki.NaibuID
            ' is 0, OldContext is restored, the message is shown and Return runs. Finally then
            ' assigns a new copy of InitialUserContext over it.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = OldContext
                UIUtil.ShowErrorMessage("消費税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(6))
            ' When SubSystemUseFlg is False, there is no restore to OldContext as in the NaibuID
            ' case; the form's context is reset only by Finally.
            If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(6)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("消費税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            'START
            ShowSplash()

            '排他制御に成功した場合のみ次に進む
            If Not Me.ExclusionCheck Then
                Return
            End If

            '内部ユーザーコンテキストを更新
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader, Nothing)
            ' Passing Nothing for the header updates InitialUserContext without a redraw, keeping
            ' the copy made in Finally in step with the context handed to the opened form.
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            'END
            ret = Me.NextFormOpen(Me.btnShz.FormID, Nothing)

        Catch ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            ' The name passed here fills the SystemName placeholder of the
            ' Cmm_Err_OldEnvironmentDll message.
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "消費税申告システム", "", "", "", "")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally

            '20150316 QP@30154 start
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Runs after the copy from InitialUserContext, so the reset applies to the fresh
            ' context and not to the one used for the launch.
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
            '20150316 QP@30154 end

        End Try

    End Sub

    ''' <summary>
    ''' Uses SSID(7) and ConvertTable3, the same converter as btnHcs_Click; otherwise the flow
    ''' matches btnHts_Click.
    ''' </summary>
    Private Sub btnNen_Click(sender As System.Object, e As System.EventArgs) Handles btnNen.Click
        Dim ret As Boolean
        Try
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If

            Dim OldContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(7)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(7)).DataVersion

            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(7))
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = OldContext
                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(7))
            If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(7)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            'UserContext更新
            Try
                ' ConvertTable3 receives the form as its second argument, as ConvertTable2 does in
                ' btnHts_Click. Any exception it throws is contained by this inner Try.
                FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End Try
            'START
            ShowSplash()


            '排他制御に成功した場合のみ次に進む
            If Not Me.ExclusionCheck Then
                Return
            End If
            '内部ユーザーコンテキストを更新
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader, Nothing)
            ' Must come before NextFormOpen, so that both contexts hold the updated values when
            ' the next form is opened.
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            'END

            ret = Me.NextFormOpen(Me.btnNen.FormID, Nothing)

        Catch ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "年末調整システム", "", "", "", "")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            ' Pap05InvalidOperationException, FileNotFoundException and any other exception all
            ' show the same cannot-open message. Only the Warning-level log entry with the full
            ' exception text tells them apart.
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally

            '20150316 QP@30154 start
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The start and end of the range are both taken from the Basic fields of the same
            ' fresh copy, so they come from a single source.
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
            '20150316 QP@30154 end

        End Try
    End Sub

    ''' <summary>
    ''' Uses SSID(8) and ConvertTable3; the flow is otherwise identical to btnNen_Click.
    ''' </summary>
    Private Sub btnHcs_Click(sender As System.Object, e As System.EventArgs) Handles btnHcs.Click
        Dim ret As Boolean
        Try
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If

            Dim OldContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(8)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(8)).DataVersion

            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(8))
            ' The same NaibuID rule applies here as in the other handlers: a value of 0 restores
            ' OldContext and ends the launch before any version or flag lookup.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = OldContext
                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(8))
            If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(8)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            'UserContext更新
            Try
                ' The error here is reported but not returned on, so a failed conversion still
                ' reaches ExclusionCheck and NextFormOpen.
                FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End Try
            'START
            ShowSplash()

            '排他制御に成功した場合のみ次に進む
            If Not Me.ExclusionCheck Then
                Return
            End If

            '内部ユーザーコンテキストを更新
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader, Nothing)
            ' Updates InitialUserContext, which the Finally below copies from.
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            'END
            ret = Me.NextFormOpen(Me.btnHcs.FormID, Nothing)

        Catch ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            ' Only this catch uses UIUtil.ShowMessage with the current UserContext; the others
            ' call ShowErrorMessage with fixed text.
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "支払調書システム", "", "", "", "")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally

            '20150316 QP@30154 start
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Runs on every path out of the Try, including the early Returns above, because
            ' Finally executes after Return.
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
            '20150316 QP@30154 end

        End Try
    End Sub
End Class
