' Runs five menu buttons, each of which opens a business subsystem for the selected client, chosen
' by SSID index 0 to 4. Each handler checks that the client is neither deleted nor invalid and
' rebuilds UserContext from a fresh copy of InitialUserContext bound to the subsystem. It stops if
' no internal ID or use flag comes back, then runs the splash and exclusion check and opens the
' form named by the button's FormID. btnZai can instead launch an external executable. Every
' handler's Finally restores the baseline context and redraws the header, so the menu ends in the
' same state on every path.
Imports System.ComponentModel
Imports System.IO
Imports Jalnorex.Ixvorio.Common.UI.CommonUIUtil
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway


Partial Public Class frmCmmHojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase


#Region " 変数"

    '法人メニュー操作変更

#End Region

#Region " 処理  "

    ''' <summary>
    ''' Opens subsystem SSID(0), either as an external process or as an in-program form depending on
    ''' ZaiFlg, and reports each failure as a message box rather than letting it escape the click
    ''' event.
    ''' </summary>
    Private Sub btnZai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZai.Click
        Try
            ' When ZaiFlg is 1, financial accounting runs as the separate ENZMNH10.EXE instead of
            ' as a form in this program. Jalnorex.ini must exist under regPATH1 before the program
            ' is started.
            If ZaiFlg = 1 Then
                ' If the file is missing, the handler goes straight to the error message and does
                ' not try to start the process.
                If System.IO.File.Exists(regPATH1 & "\Jalnorex.ini") = True Then
                    Dim False_chk As New CommonShoriProcess
                    ' The process is started only when this call returns False. Any other result
                    ' shows the "already running" message, so a second click never starts a second
                    ' instance.
                    If False_chk.IsPrecessFolder(STRPAPWIN("ESMDIR") & "\PROG\ZAI", ".EXE") = False Then
                        ' Context更新
                        If Not isKomonsakiDelete(Me.UserContext, True, Nothing) Then
                            UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
                            uclBaseHeader.RedrawByContextData()
                        End If

                        ' Process.Start throws Win32Exception when the file cannot be run. That
                        ' exception has its own Catch below, which only this handler has.
                        System.Diagnostics.Process.Start(STRPAPWIN("ESMDIR") & "\PROG\ZAI\ENZMNH10.EXE")
                    Else
                        UIUtil.ShowErrorMessage("財務会計(PAPWin)は、既に起動しています。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    End If
                Else
                    UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If
            Else

                ' The deleted and invalid checks come before any context change, so an early
                ' Return here leaves UserContext exactly as the user last saw it.
                If isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                    Return
                End If
                If isKomonsakiInvalid(Me.UserContext, Nothing) Then
                    Return
                End If


                ' pastContext is a separate copy taken before the rebuild below. It lets the
                ' NaibuID failure branch put back the client the user had selected.
                Dim pastContext As UserContextData
                ' 法人選択前用のContextデータをコピー
                pastContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

                ' The subsystem context always starts from the baseline InitialUserContext, not
                ' from the current one, so settings left by an earlier button click do not carry
                ' into this subsystem.
                Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
                Me.UserContext.SubSystemID = SSID(0)
                Dim CSC As FwkKomonsakiUtilLogicGW
                CSC = New FwkKomonsakiUtilLogicGW
                ' This first SubSystemVersion comes from the processing-category data. It is
                ' passed into UpdateContextBySubSystem and is later replaced by the value from
                ' GetSubSystemDataVersion.
                Me.UserContext.SubSystemVersion = CSC.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(0)).DataVersion
                Me.UserContext = (Jalnorex.Ixvorio.Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(0)))

                ' A NaibuID of 0 after UpdateContextBySubSystem is treated as the client having no
                ' setup for this subsystem, so the handler refuses before any exclusion check or
                ' form opening.
                If Me.UserContext.Komonsaki.NaibuID = 0 Then

                    Me.UserContext = pastContext

                    UIUtil.ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Return
                End If

                Dim kUtilFieldGW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilFieldLogicGW
                ' The version is read again from the field gateway after the context is bound, and
                ' it overwrites the value set earlier.
                Me.UserContext.SubSystemVersion = kUtilFieldGW.GetSubSystemDataVersion(Me.UserContext, SSID(0))
                ' This uses the form's kUtilGW, not the CSC instance created above. The use flag
                ' is read against the context that now carries the refreshed version.
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(0)).SubSystemUseFlg = False Then
                    UIUtil.ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Return
                End If

                ' The splash is shown before the exclusion check, so a long check is covered by
                ' it.
                ShowSplash()

                ' 排他チェック
                Dim bRet As Boolean = ExclusionCheck()

                ' A failed exclusion check returns without a message of its own here. The Finally
                ' block still restores the baseline context.
                If Not bRet Then
                    ' 失敗
                    Return
                End If

                ' context更新
                UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)

                ' InitialUserContext is also passed through UpdateUserContext before the form
                ' opens, so it is this object that the Finally block later copies from.
                UpdateUserContext(InitialUserContext, Nothing, Nothing)

                '業務画面Open
                Dim success As Boolean = NextFormOpen(btnZai.FormID, Nothing)

                ' NextFormOpen reports failure through its return value rather than an exception,
                ' so a False result needs its own message.
                If Not success Then
                    UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If
            End If

        Catch ex As Framework.Library.Pap05AssemblyV11Exception
            ' Every failure is logged at Info level with the full exception text before the user
            ' sees a message. The Catch order runs from the most specific types to Exception, so
            ' the generic handler only gets what the others miss.
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            ' This exception uses a keyed message, with the subsystem name filled into the
            ' SystemName placeholder, instead of the generic could-not-open text.
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "財務会計システム", "", "", "", "")

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Info, fex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch wex As Win32Exception
            Logger.Instance.WriteTrace(LogLevel.Info, wex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' Finally runs on every exit, including each Return above. The form always ends with a
            ' new copy of InitialUserContext whose fiscal-year range is reset to the basic From/To
            ' values, and the header is redrawn to match.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the in-program branch of btnZai_Click, applied to SSID(1). It has no
    ''' external-process option and no Win32Exception catch.
    ''' </summary>
    Private Sub btnGsk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGsk.Click
        Try


            If isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If
            ' Copy kept so the NaibuID failure branch can restore the previously selected client.
            Dim pastContext As UserContextData
            ' 法人選択前用のContextデータをコピー
            pastContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(1)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(1)).DataVersion
            ' The result of UpdateContextBySubSystem replaces UserContext entirely. Any later
            ' property changes apply to the returned object.
            Me.UserContext = (Jalnorex.Ixvorio.Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(1)))

            ' NaibuID 0 means the subsystem is not set up for this client. The saved context is
            ' restored and the handler stops before the splash.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then

                Me.UserContext = pastContext
                UIUtil.ShowErrorMessage("減価償却は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            Dim kUtilFieldGW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilFieldLogicGW
            Me.UserContext.SubSystemVersion = kUtilFieldGW.GetSubSystemDataVersion(Me.UserContext, SSID(1))
            ' A False use flag stops the handler after the version refresh, with the same message
            ' as the NaibuID case.
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(1)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("減価償却は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            ShowSplash()
            ' 排他チェック
            Dim bRet As Boolean = ExclusionCheck()

            ' An exclusion-check failure exits silently here; Finally still resets the context and
            ' header.
            If Not bRet Then
                ' 失敗
                Return
            End If

            ' context更新
            UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)

            ' Updating InitialUserContext here affects what the Finally block copies back.
            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '業務画面Open
            Dim success As Boolean = NextFormOpen(btnGsk.FormID, Nothing)

            If Not success Then
                UIUtil.ShowErrorMessage("減価償却メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Framework.Library.Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            ' The subsystem name shown is passed in as the SystemName replacement value.
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "減価償却システム", "", "", "", "")

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("減価償却メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Info, fex.ToString)
            UIUtil.ShowErrorMessage("減価償却メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("減価償却メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' Every path ends with the baseline context, basic fiscal-year range and a redrawn
            ' header.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' Opens subsystem SSID(2) through the same guarded sequence: deleted and invalid checks,
    ''' context rebuild, NaibuID and use-flag checks, exclusion check, then NextFormOpen.
    ''' </summary>
    Private Sub btnKus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKus.Click
        Try

            If isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If
            Dim pastContext As UserContextData
            ' 法人選択前用のContextデータをコピー
            pastContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' Rebuilding from InitialUserContext keeps earlier subsystem selections from leaking
            ' into this one.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(2)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(2)).DataVersion
            Me.UserContext = (FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(2)))

            ' A zero internal ID after binding means no setup exists for this subsystem, so the
            ' earlier context is put back.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then

                Me.UserContext = pastContext
                UIUtil.ShowErrorMessage("勘定科目内訳書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If
            Dim kUtilFieldGW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilFieldLogicGW
            Me.UserContext.SubSystemVersion = kUtilFieldGW.GetSubSystemDataVersion(Me.UserContext, SSID(2))
            ' The use flag is checked only after the version has been refreshed from the field
            ' gateway.
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(2)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("勘定科目内訳書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If
            ShowSplash()
            ' 排他チェック
            Dim bRet As Boolean = ExclusionCheck()

            ' No message is shown here on exclusion failure.
            If Not bRet Then
                ' 失敗
                Return
            End If

            ' context更新
            UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)

            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '業務画面Open
            Dim success As Boolean = NextFormOpen(btnKus.FormID, Nothing)

            ' A False result from NextFormOpen is reported with this subsystem's could-not-open
            ' message.
            If Not success Then
                UIUtil.ShowErrorMessage("勘定科目内訳書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Framework.Library.Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "勘定科目内訳書システム", "", "", "", "")

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("勘定科目内訳書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Info, fex.ToString)
            UIUtil.ShowErrorMessage("勘定科目内訳書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("勘定科目内訳書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' Runs on all exits and leaves the menu on the baseline context with the basic
            ' fiscal-year range.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' Opens subsystem SSID(3) with the same checks and context handling as the other in-program
    ''' buttons.
    ''' </summary>
    Private Sub btnJgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJgs.Click
        Try


            If isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If
            Dim pastContext As UserContextData
            ' 法人選択前用のContextデータをコピー
            pastContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' A fresh copy of the baseline context is taken before the subsystem ID is assigned.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(3)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(3)).DataVersion
            Me.UserContext = (FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(3)))

            ' On a zero NaibuID, the context saved before the rebuild is restored before the
            ' message.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then

                Me.UserContext = pastContext
                UIUtil.ShowErrorMessage("事業概況書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If
            Dim kUtilFieldGW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilFieldLogicGW
            Me.UserContext.SubSystemVersion = kUtilFieldGW.GetSubSystemDataVersion(Me.UserContext, SSID(3))
            ' The use flag is read against the refreshed context; False blocks the subsystem.
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(3)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("事業概況書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If
            ShowSplash()
            ' 排他チェック
            Dim bRet As Boolean = ExclusionCheck()

            ' A failed exclusion check just returns, relying on Finally for cleanup.
            If Not bRet Then
                ' 失敗
                Return
            End If

            ' context更新
            UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)

            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '業務画面Open
            Dim success As Boolean = NextFormOpen(btnJgs.FormID, Nothing)

            If Not success Then
                UIUtil.ShowErrorMessage("事業概況書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Framework.Library.Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "事業概況書システム", "", "", "", "")

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("事業概況書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Info, fex.ToString)
            UIUtil.ShowErrorMessage("事業概況書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("事業概況書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' Resets the context, fiscal-year range and header whether the form opened or not.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' Opens subsystem SSID(4) with the same guarded sequence. It also calls
    ''' AccessController.UseSubSystem for the bound internal ID before the use-flag check.
    ''' </summary>
    Private Sub btnHtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHtt.Click
        Try


            If isKomonsakiDelete(Me.UserContext, False, Nothing) Then
                Return
            End If
            If isKomonsakiInvalid(Me.UserContext, Nothing) Then
                Return
            End If
            Dim pastContext As UserContextData
            ' 法人選択前用のContextデータをコピー
            pastContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' The baseline copy is taken before SSID(4) is set, so nothing from a previous
            ' subsystem remains.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.SubSystemID = SSID(4)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(4)).DataVersion
            Me.UserContext = (FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(4)))

            ' NaibuID 0 means no setup for this subsystem, so the earlier context is restored.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then

                Me.UserContext = pastContext
                UIUtil.ShowErrorMessage("配当等支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If

            Dim kUtilFieldGW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilFieldLogicGW
            Me.UserContext.SubSystemVersion = kUtilFieldGW.GetSubSystemDataVersion(Me.UserContext, SSID(4))

            Dim AccessUseCheck As Boolean = AccessController.Instance.UseSubSystem(Me.UserContext, Me.UserContext.Komonsaki.NaibuID, SSID(4))

            ' Only the processing-category use flag decides whether the handler continues past
            ' this point.
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(4)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("配当等支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End If
            ShowSplash()
            ' 排他チェック
            Dim bRet As Boolean = ExclusionCheck()

            ' An exclusion failure exits with no message from this handler.
            If Not bRet Then
                ' 失敗
                Return
            End If

            ' context更新
            UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)

            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '業務画面Open
            Dim success As Boolean = NextFormOpen(btnHtt.FormID, Nothing)

            If Not success Then
                UIUtil.ShowErrorMessage("配当等支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Framework.Library.Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "配当等支払調書システム", "", "", "", "")

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("配当等支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Info, fex.ToString)
            UIUtil.ShowErrorMessage("配当等支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
            UIUtil.ShowErrorMessage("配当等支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' The Finally always restores the baseline context, the basic fiscal-year range and
            ' the header display.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub


#End Region

End Class
