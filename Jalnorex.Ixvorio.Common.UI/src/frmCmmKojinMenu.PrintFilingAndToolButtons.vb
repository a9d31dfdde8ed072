' Handlers for the client menu's batch print, electronic filing, tax-agent authority certificate,
' tax-accountant-law attachment, client library and special-processing buttons; each validates the
' selected client and then opens a further screen, dialog or file. Every handler follows the same
' path: guard checks that exit early, a new UserContext built from InitialUserContext, a
' SubSystemID stamped on it, header values written back into the contexts, the fiscal-year range
' reset to the basic range with a header redraw, and then the target is opened. UserContext is
' shared form state, so each handler's Finally block rebuilds it from InitialUserContext and
' returns the menu to its starting state whatever happened. Failures are logged at Error level and
' reported with a screen-specific message instead of escaping the click event.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class frmCmmKojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

#Region "印刷メニュー"

    ''' <summary>
    ''' Opens the batch print screen under the "Cmm" subsystem without passing MenuDataHolder. The
    ''' early Exit Sub and Return statements sit inside the Try, so the Finally block still runs on
    ''' them and restores UserContext.
    ''' </summary>
    Private Sub btnIkkatsuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIkkatsuPrint.Click
        Try
            ' A deleted or invalid client stops the action here. Both checks receive the current
            ' UserContext, before it is rebuilt below.
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            ' A False result from the reset-flag check ends the action silently, with no message
            ' from this handler.
            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            '会計区分変更チェック
            If GetKktMyNumberRecalcFlg() Then
                ' Shown when GetKktMyNumberRecalcFlg reports True. The message is looked up by key
                ' through UIUtil with empty substitution arguments, and the screen is not opened.
                UIUtil.ShowMessage(UserContext, "Kkt_Err_NumberHenkoCheck", "", "", "", "", "", "")
                Return
            End If

            'データホルダを生成
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' UserContext was just replaced from InitialUserContext, so the subsystem ID and
            ' version must be set after that replacement or they would be lost.
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0
            ' As the trailing note says, this puts back the region setting that the screen
            ' overwrites. The working context is updated from uclBaseHeader, and
            ' InitialUserContext is then updated without a header, so the base that Finally
            ' restores from is refreshed as well.
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            ' The working fiscal-year range is set to the client's basic range before the header
            ' is redrawn. The header and the opened screen therefore show the basic years rather
            ' than a range chosen earlier.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' NextFormOpen reports failure by returning False. That case and every caught
            ' exception end in the same error text.
            Dim bRet As Boolean = NextFormOpen(Me.btnIkkatsuPrint.FormID, Nothing)
            If bRet = False Then
                UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            ' The full exception text, including the stack trace, goes to the trace log at Error
            ' level; the user sees only the fixed message.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            'データホルダを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

#End Region
#Region "電子申告"

    ''' <summary>
    ''' Opens the electronic filing screen under the "Dss" subsystem. Unlike batch print, it sets
    ''' MenuKbn, shows the splash before the context update, and passes MenuDataHolder to the next
    ''' form.
    ''' </summary>
    Private Sub btnDssEtax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDssEtax.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            '会計区分変更チェック
            If GetKktMyNumberRecalcFlg() Then
                UIUtil.ShowMessage(UserContext, "Kkt_Err_NumberHenkoCheck", "", "", "", "", "", "")
                Return
            End If

            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'データホルダを生成
            UserContext.SubSystemID = "Dss"
            UserContext.SubSystemVersion = 0

            ' MenuKbn is set to "2" on the shared MenuDataHolder, which is then handed to
            ' NextFormOpen. The tax-agent and attachment handlers set the same value.
            MenuDataHolder.MenuKbn = "2"
            ' ShowSplash is called before the context update and the NextFormOpen call, so it
            ' appears while they run.
            ShowSplash()

            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            Dim bRet As Boolean = NextFormOpen(Me.btnDssEtax.FormID, MenuDataHolder)
            If bRet = False Then
                UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            'データホルダを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

#End Region

#Region "税務代理権限証書"

    ''' <summary>
    ''' Opens the tax-agent authority certificate screen. It skips the accounting-category check
    ''' used by print and e-filing, and it stamps an empty SubSystemID instead of "Cmm" or "Dss".
    ''' </summary>
    Private Sub btnZeimuDairi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeimuDairi.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'データホルダを生成
            UserContext.SubSystemID = ""
            UserContext.SubSystemVersion = 0

            MenuDataHolder.MenuKbn = "2"
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' MenuDataHolder, carrying MenuKbn "2", goes to the next form, as in the e-filing
            ' handler.
            Dim bRet As Boolean = NextFormOpen(Me.btnZeimuDairi.FormID, MenuDataHolder)
            If bRet = False Then
                UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' Restoring UserContext here undoes the empty SubSystemID and the fiscal-year change
            ' before the next menu action.
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try

    End Sub

#End Region

#Region "税理士法第33条の2添付書面"

    ''' <summary>
    ''' Lets the user pick an attachment form in frmCmmZeirishihoDialogue, then routes on the code
    ''' left in ZeirishihoDataHolder.Zeirishiho. Four fixed codes open forms, and any other value is
    ''' handled as a file to run.
    ''' </summary>
    Private Sub btnZeirishiho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            ' The dialog object is created before the context is rebuilt, but it is shown only
            ' after the header redraw below.
            Dim dlg As New frmCmmZeirishihoDialogue
            Dim bRet As Boolean

            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'データホルダを生成
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0

            MenuDataHolder.MenuKbn = "2"
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' Nothing further happens unless the dialog returns OK. On any other result, only the
            ' Finally block runs and restores the context.
            If FormController.Instance.ShowDialog(dlg, Me, ZeirishihoDataHolder) = DialogResult.OK Then
                ' For example, "Zrh3321" opens frmCmmZeirishiho3321 with no holder, while
                ' "Zrh3321New" opens frmCmmZeirishiho3321H200901 with MenuDataHolder. The 3322
                ' pair follows the same pattern.
                If ZeirishihoDataHolder.Zeirishiho = "Zrh3321" Then
                    bRet = NextFormOpen("frmCmmZeirishiho3321", Nothing)
                    ' In every branch, dlg.Close runs after the open attempt returns and before
                    ' its result is checked.
                    dlg.Close()
                    If bRet = False Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3321New" Then
                    bRet = NextFormOpen("frmCmmZeirishiho3321H200901", MenuDataHolder)
                    dlg.Close()
                    If bRet = False Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3322" Then
                    bRet = NextFormOpen("frmCmmZeirishiho3322", Nothing)
                    dlg.Close()
                    If bRet = False Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3322New" Then
                    bRet = NextFormOpen("frmCmmZeirishiho3322H200901", MenuDataHolder)
                    dlg.Close()
                    If bRet = False Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    End If
                Else
                    ' Any code other than the four above is passed to ProcessUtil.RunFile as the
                    ' file name to run. No success check follows in this branch.
                    ProcessUtil.RunFile(ZeirishihoDataHolder.Zeirishiho, Me, False)
                    dlg.Close()
                End If
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            'コンテキストをもとに戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

#End Region

#Region "顧問先ライブラリ"
    ''' <summary>
    ''' Opens the client's folder under the export folder, creating it when missing, and lets the
    ''' user pick a file there. Remote client users get JalnorexOpenFileDialog, and all other users
    ''' get either a standard file dialog or the shared library selector, depending on a
    ''' bulletin-board membership check.
    ''' </summary>
    Private Sub btnKomonsakiLibrary_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKomonsakiLibrary.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            If CommonUIUtil.CheckMyNumberResetFlg(UserContext) = False Then
                Exit Sub
            End If

            Dim gwFWK As New Framework.UI.ServiceGateway.FwkFolderSettingLogicGW
            Dim dirPath As String
            Dim dlgDirect As JalnorexOpenFileDialog
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'データホルダを生成
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0

            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' dirPath is the "ExportFolderPath" setting joined to the client ID with a backslash.
            ' For example, a setting of C:\Export and client ID 1001 give C:\Export\1001.
            dirPath = gwFWK.GetFolderPath(UserContext, "ExportFolderPath")
            dirPath = dirPath & "\" & UserContext.Komonsaki.KomonsakiID
            ' The folder is created only when it does not exist, so the dialogs below start in an
            ' existing folder. A failure here falls to the outer catch.
            If (Not IO.Directory.Exists(dirPath)) Then
                IO.Directory.CreateDirectory(dirPath)
            End If

            ' Both conditions must hold: a remote session and a client-side user.
            If AccessController.Instance.isRemote() AndAlso UserContext.User.IsKomonsakiUser = True Then
                dlgDirect = New JalnorexOpenFileDialog
                dlgDirect.InitialDirectory = dirPath
                dlgDirect.Filter = "すべてのファイル (*.*)|*.*"
                dlgDirect.Title = "顧問先ライブラリ"

                If dlgDirect.ShowDialog() = DialogResult.OK Then
                    ' Process.Start with a file name launches the file through the shell with its
                    ' associated program.
                    System.Diagnostics.Process.Start(dlgDirect.FileName)
                End If
            Else
                '広報掲示板に接続
                Try
                    ' The inner Try reports membership and dialog failures with their own message,
                    ' separate from the folder errors caught by the outer handler.
                    Dim gwHIROBA As New Framework.UI.ServiceGateway.FwkHirobaLogicGW
                    Dim rtnb As Boolean
                    ' NullReplace.NBool turns the gateway result into a Boolean. False sends the
                    ' user to the plain file dialog, and True sends the user to the library
                    ' selector.
                    rtnb = NullReplace.NBool(gwHIROBA.GetKomonsakiBoxMember(UserContext, UserContext.User.UserID))

                    If rtnb = False Then
                        Dim dlg As New OpenFileDialog
                        dlg.InitialDirectory = dirPath
                        dlg.Filter = "すべてのファイル (*.*)|*.*"
                        ' RestoreDirectory makes the dialog put the process's current directory
                        ' back after it closes.
                        dlg.RestoreDirectory = True
                        dlg.Title = "顧問先ライブラリ"
                        If dlg.ShowDialog() = DialogResult.OK Then
                            System.Diagnostics.Process.Start(dlg.FileName)
                        End If
                    Else
                        Dim dlg As New frmFwkLibSelect

                        ' LoadMode "1" and the In* properties set up frmFwkLibSelect. Unlike the
                        ' other branches, this handler starts no file after the dialog closes.
                        dlg.LoadMode = "1"
                        dlg.InLibTitle = "顧問先ライブラリ"
                        dlg.InLibPath = dirPath
                        dlg.InLibFilter = "すべてのファイル (*.*)|*.*"

                        'フォームコントローラーを通じて共有ファイル選択画面をダイアログ表示
                        FormController.Instance.ShowDialog(dlg, Me, Nothing)
                    End If
                Catch ex As Exception
                    Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                    UIUtil.ShowErrorMessage("顧問先ライブラリ選択でエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End Try
            End If

        Catch ex As Exception
            ' This handler has only a general catch, so errors in folder lookup or creation end
            ' here with the "cannot open" message.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先ライブラリを開けません", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub
#End Region

#Region "特別処理"

    ''' <summary>
    ''' Opens the special-processing screen. It runs only the deleted-or-invalid client check and
    ''' skips the reset-flag and accounting-category checks done by the other handlers.
    ''' </summary>
    Private Sub btnSpecialSyori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialSyori.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'データホルダを生成
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing) '行政区分が画面上書き換えなのでここで戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' No MenuDataHolder is passed, and MenuKbn is left as the previous handler set it.
            Dim bRet As Boolean = NextFormOpen(Me.btnSpecialSyori.FormID, Nothing)
            If bRet = False Then
                UIUtil.ShowErrorMessage("特別処理画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            'データホルダを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

#End Region
End Class
