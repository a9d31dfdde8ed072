' Four menu-button handlers open the accounting, depreciation, individual financial statement and
' income tax return sub-systems, each identified by its own SSID slot (0 to 3). Each handler
' checks the client, builds Me.UserContext afresh from InitialUserContext for its sub-system, and
' checks that the client and sub-system can be used. It then runs the exclusion check, writes the
' context back to the header and to InitialUserContext, and opens the form bound to its button.
' The Finally blocks share one rule: whatever the outcome, Me.UserContext is rebuilt from
' InitialUserContext with the basic fiscal year range, and the header is redrawn.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.Diagnostics
Imports System.IO
Imports System.Security.Cryptography
Imports GrapeCity.Win.BaseGrid.v40
Imports Jalnorex.Ixvorio.Framework.UI


Partial Public Class frmCmmKojinMenu
    Inherits Framework.UI.MenuBase

#Region "財務"
    ''' <summary>
    ''' Opens accounting (SSID(0)), either as the external program when ZaiFlg is 1 or as the in-app
    ''' menu form. Return and Exit Sub still run the Finally block, so the context reset happens on
    ''' every path.
    ''' </summary>
    Private Sub btnZai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZai.Click
        Try
            ' With ZaiFlg = 1 the in-app path is skipped entirely: the method starts the
            ' executable and returns, after checking the ini file under regPATH1 and whether the
            ' program folder is already in use.
            If ZaiFlg = 1 Then
                '旧システムが起動している時、旧システムのファイルの存在を確認し起動する
                If System.IO.File.Exists(regPATH1 + "\Jalnorex.ini") = True Then
                    Dim commonsyori As New CommonShoriProcess
                    'メモリーチェック
                    If commonsyori.IsPrecessFolder(STRPAPWIN("ESMDIR") & "\PROG\ZAI", ".EXE") = True Then
                        ShowErrorMessage("財務会計(PAPWin)は、既に起動しています。")
                        Exit Sub
                    End If

                    '共門先クリア
                    If CommonUIUtil.isKomonsakiDelete(Me.UserContext, True, Nothing) = False Then
                        CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
                        '格納エリアの共門先の情報を更新
                        Me.uclBaseHeader.RedrawByContextData()
                    End If

                    ' Process.Start can raise Win32Exception, for example when the file cannot be
                    ' run. Only this handler catches that type separately; it is logged and the
                    ' generic open error is shown.
                    System.Diagnostics.Process.Start(STRPAPWIN("ESMDIR") & "\PROG\ZAI\ENZMNH10.EXE")
                    Return
                Else
                    '旧システムを起動できない時、メッセージを表示する
                    ShowErrorMessage("財務会計メニュー画面を開けません。")
                    Exit Sub
                End If
            End If

            '共門先存在チェック
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then Exit Sub
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then Exit Sub

            '↓小申告使用対応_2016/09/23★
            Dim previousUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)  ' 起動が失敗した場合に使用UserContexを元に戻す為
            ' The context is rebuilt from InitialUserContext rather than edited in place, so
            ' settings from a previously opened sub-system do not carry over into this one.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)  ' ベースヘッダの値をコピー
            Me.UserContext.SubSystemID = SSID(0)
            ' The data version is read before UpdateContextBySubSystem and read again afterwards,
            ' because the update can change which client or fiscal year the version applies to.
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(0)).DataVersion
            Me.UserContext = Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(0))
            ' A NaibuID of 0 after the update means no usable client exists for this sub-system.
            ' The saved context is put back before the message is shown.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = previousUserContext
                ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            Else
                '更新後のバージョン取得
                Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(0))
                '使用可能かチェック
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(0)).SubSystemUseFlg = False Then
                    Me.UserContext = previousUserContext
                    ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。")
                    Exit Sub
                End If
            End If
            '↑小申告使用対応_2016/09/23★

            '個人番号リセットフラグチェック
            If CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) = False Then
                Exit Sub
            End If

            '非表示登録者データ変換（財務だけ、決算とは切り離されている）
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(2)).SubSystemUseFlg = True Then    '決算書
                ' This snapshot is taken because the call below replaces Me.UserContext with a
                ' context for another sub-system. The Finally block at the end of this inner Try
                ' restores it.
                Dim userContextBack As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

                Try
                    '決算書で利用されている事業年度のUserContextを取得する
                    Me.UserContext = Framework.UI.FwkKomonsakiUtil.GetSubSystemUserContextbyJigyoNendoisMatch(Me.UserContext, SSID(2))
                    ' When no context matches the fiscal year, the lookup returns Nothing and the
                    ' conversion is skipped without a message.
                    If (Not Me.UserContext Is Nothing) Then
                        '非表示登録者データ変換
                        Framework.UI.FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me, False)
                    End If
                Catch ex As Exception
                    ' A failed conversion is logged at ERR level and reported, but the launch
                    ' continues. The inner Finally still restores the accounting context.
                    Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
                    ShowErrorMessage("データの変換処理に失敗しました。")
                Finally
                    Me.UserContext = userContextBack
                End Try
            End If

            ' The splash is shown before the exclusion check. A False result from ExclusionCheck
            ' ends the handler, and the Finally block then resets the context.
            ShowSplash()
            Dim ret As Boolean = Me.ExclusionCheck()
            If Not ret Then
                Exit Sub
            End If
            ' The order matters: the header is updated first from the working context, and then
            ' InitialUserContext itself is updated. Because of this, the copy made in the Finally
            ' block carries the new state after a successful launch.
            CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            '次画面起動処理
            Dim openRet As Boolean = Me.NextFormOpen(btnZai.FormID, Nothing)
            If openRet = False Then
                ShowErrorMessage("財務会計メニュー画面を開けません。")
            End If
        Catch v11Ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, v11Ex.ToString)
            '環境マスタ参照時の旧共通DLLによるエラー
            ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "財務会計システム")
        Catch cmmEx As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.INFO, cmmEx.ToString)
            ShowErrorMessage("財務会計メニュー画面を開けません。")
        Catch fnEx As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.INFO, fnEx.ToString)
            ShowErrorMessage("財務会計メニュー画面を開けません。")
        Catch w32Ex As System.ComponentModel.Win32Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, w32Ex.ToString)
            ShowErrorMessage("財務会計メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, ex.ToString)
            ShowErrorMessage("財務会計メニュー画面を開けません。")
        Finally
            ' Runs on every exit, including early Exit Sub paths. The context is rebuilt from
            ' InitialUserContext, and the fiscal year range is reset to its basic bounds; for
            ' example, a range narrowed to a single year returns to FromBasicJigyoNendo through
            ' ToBasicJigyoNendo.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            '格納エリアの共門先の情報を更新
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

#Region "減価償却"
    ''' <summary>
    ''' Opens depreciation (SSID(1)) by the same sequence as the in-app accounting path, but without
    ''' the external program branch or any data conversion.
    ''' </summary>
    Private Sub btnGsk_Click(sender As System.Object, e As System.EventArgs) Handles btnGsk.Click
        Try
            '共門先存在チェック
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then Exit Sub
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then Exit Sub

            '↓小申告使用対応_2016/09/23★
            Dim previousUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)  ' 起動が失敗した場合に使用UserContexを元に戻す為
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)  ' ベースヘッダの値をコピー
            Me.UserContext.SubSystemID = SSID(1)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(1)).DataVersion
            Me.UserContext = Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(1))
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = previousUserContext
                ShowErrorMessage("減価償却は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            Else
                '更新後のバージョン取得
                Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(1))
                '使用可能かチェック
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(1)).SubSystemUseFlg = False Then
                    ShowErrorMessage("減価償却は、使用可能な設定になっていないため、処理できません。")
                    Exit Sub
                End If
            End If
            '↑小申告使用対応_2016/09/23★

            '個人番号リセットフラグチェック
            If CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) = False Then
                Exit Sub
            End If

            ShowSplash()
            Dim ret As Boolean = Me.ExclusionCheck()
            If Not ret Then
                Exit Sub
            End If
            CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            '次画面起動処理
            Dim openRet As Boolean = Me.NextFormOpen(btnGsk.FormID, Nothing)
            If openRet = False Then
                ShowErrorMessage("減価償却メニュー画面を開けません。")
            End If
        Catch v11Ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, v11Ex.ToString)
            '環境マスタ参照時の旧共通DLLによるエラー
            ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "減価償却システム")
        Catch cmmEx As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.INFO, cmmEx.ToString)
            ShowErrorMessage("減価償却メニュー画面を開けません。")
        Catch fnEx As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.INFO, fnEx.ToString)
            ShowErrorMessage("減価償却メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, ex.ToString)
            ShowErrorMessage("減価償却メニュー画面を開けません。")
        Finally
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            '格納エリアの共門先の情報を更新
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

#Region "個人決算書"
    ''' <summary>
    ''' Opens the individual financial statement sub-system (SSID(2)) and always runs the hidden
    ''' registrant conversion on its own context before the launch.
    ''' </summary>
    Private Sub btnKoj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKoj.Click
        Try
            '共門先存在チェック
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then Exit Sub
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then Exit Sub

            '↓小申告使用対応_2016/09/23★
            Dim previousUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)  ' 起動が失敗した場合に使用UserContexを元に戻す為
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)  ' ベースヘッダの値をコピー
            Me.UserContext.SubSystemID = SSID(2)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(2)).DataVersion
            Me.UserContext = Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(2))
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = previousUserContext
                ShowErrorMessage("個人決算書は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            Else
                '更新後のバージョン取得
                Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(2))
                '使用可能かチェック
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(2)).SubSystemUseFlg = False Then
                    ShowErrorMessage("個人決算書は、使用可能な設定になっていないため、処理できません。")
                    Exit Sub
                End If
            End If
            '↑小申告使用対応_2016/09/23★

            '個人番号リセットフラグチェック
            If CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) = False Then
                Exit Sub
            End If

            ' The conversion has its own Try so that a failure is logged at ERR level and reported
            ' without stopping the launch that follows.
            Try
                '非表示登録者データ変換
                Framework.UI.FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
                ShowErrorMessage("データの変換処理に失敗しました。")
            End Try

            ShowSplash()
            Dim ret As Boolean = Me.ExclusionCheck()
            If Not ret Then
                Exit Sub
            End If
            ' As in the other handlers, the header and InitialUserContext are updated only after
            ' the exclusion check passes. An aborted launch therefore leaves InitialUserContext
            ' unchanged.
            CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            '次画面起動処理
            Dim openRet As Boolean = Me.NextFormOpen(btnKoj.FormID, Nothing)
            If openRet = False Then
                ShowErrorMessage("個人決算書メニュー画面を開けません。")
            End If
        Catch v11Ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, v11Ex.ToString)
            '環境マスタ参照時の旧共通DLLによるエラー
            ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "個人決算書システム")
        Catch cmmEx As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.INFO, cmmEx.ToString)
            ShowErrorMessage("個人決算書メニュー画面を開けません。")
        Catch fnEx As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.INFO, fnEx.ToString)
            ShowErrorMessage("個人決算書メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, ex.ToString)
            ShowErrorMessage("個人決算書メニュー画面を開けません。")
        Finally
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            '格納エリアの共門先の情報を更新
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

#Region "所得税確定申告"
    ''' <summary>
    ''' Opens the income tax return sub-system (SSID(3)). Beyond the shared sequence, a
    ''' parent-interrupt check runs before the data conversion.
    ''' </summary>
    Private Sub btnKkt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKkt.Click
        Try
            '共門先存在チェック
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext, False, Nothing) Then Exit Sub
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext, Nothing) Then Exit Sub

            Dim spl As New frmKaiseiSplash()
            '↓小申告使用対応_2016/09/23★
            Dim previousUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)  ' 成功した場合に、削除される
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)  ' ベースヘッダの値をコピー
            Me.UserContext.SubSystemID = SSID(3)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(3)).DataVersion
            Me.UserContext = Framework.UI.FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(3))
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = previousUserContext
                ShowErrorMessage("所得税確定申告は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            Else
                '更新後のバージョン取得
                Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(3))
                '使用可能かチェック
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(3)).SubSystemUseFlg = False Then
                    ShowErrorMessage("所得税確定申告は、使用可能な設定になっていないため、処理できません。")
                    Exit Sub
                End If
            End If
            '↑小申告使用対応_2016/09/23★

            '個人番号リセットフラグチェック
            If CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) = False Then
                Exit Sub
            End If

            ' The check uses the office ID and the NaibuID resolved for SSID(3), so it runs only
            ' after the use checks have passed. A True result ends the handler before any
            ' conversion or lock.
            If IsCheckParentInterrupt(Me.UserContext, Me.UserContext.JimushoID, Me.UserContext.Komonsaki.NaibuID) Then
                Exit Sub
            End If

            ' Conversion failures are reported but do not stop the launch, which matches the
            ' financial statement handler.
            Try
                '非表示登録者データ変換
                Framework.UI.FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
                ShowErrorMessage("データの変換処理に失敗しました。")
            End Try

            '' 普通の確定
            ShowSplash()
            Dim ret As Boolean = Me.ExclusionCheck()
            If Not ret Then
                Exit Sub
            End If
            CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)
            '次画面起動処理
            Dim openRet As Boolean = Me.NextFormOpen(btnKkt.FormID, Nothing)
            If openRet = False Then
                ShowErrorMessage("所得税確定申告メニュー画面を開けません。")
            End If
        Catch v11Ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, v11Ex.ToString)
            '環境マスタ参照時の旧共通DLLによるエラー
            ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "所得税確定申告システム")
        Catch cmmEx As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.INFO, cmmEx.ToString)
            ShowErrorMessage("所得税確定申告メニュー画面を開けません。")
        Catch fnEx As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.INFO, fnEx.ToString)
            ShowErrorMessage("所得税確定申告メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.INFO, ex.ToString)
            ShowErrorMessage("所得税確定申告メニュー画面を開けません。")
        Finally
            ' As in the other handlers, the reset happens even after a successful open. The menu
            ' therefore always returns to the base header context with the basic fiscal year
            ' range.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            '格納エリアの共門先の情報を更新
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

End Class
