' Click handlers on the corporate menu form that send the user to payroll, bulk print, e-filing,
' tax-agent authority and attachment-selection screens. Each handler first stops if
' isKomonsakiDelete or isKomonsakiInvalid reports a problem with the current Komonsaki. It then
' rebuilds UserContext from a copy of InitialUserContext, sets a subsystem ID and version, and
' commits the context through UpdateUserContext. It resets the fiscal-year range to the basic
' range, redraws uclBaseHeader and opens the target through NextFormOpen. Every handler's Finally
' rebuilds UserContext from InitialUserContext, so settings made for one destination do not carry
' into the next click. Exceptions are logged and reported with a fixed per-screen message.
Imports System.IO
Imports Jalnorex.Ixvorio.Common.UI.CommonUIUtil
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.CSV
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

#Region "   メンバー変数"
    ' 工満先ユーティリティ系Logic参照

    'サブシステムID

#End Region


#Region "   基本情報登録の給与計算エラー情報返し"

    ''' <summary>
    ''' 給与ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKyu.Click

        Dim exclusionResult As Boolean = False
        Dim openFlg As Boolean = False

        Try

            ' When KyuFlg is 1, an external executable is launched instead of opening a form
            ' inside this application. The ini file under regPATH1 guards that launch, and if it
            ' is missing an error is shown and the handler exits, with Finally still resetting the
            ' context.
            If (KyuFlg = 1) Then
                '給与Winが導入されている場合
                If File.Exists(regPATH1 & "\Jalnorex.ini") = True Then
                    ' 法人メニュー画面で処理されていた工満先を復元
                    If Not isKomonsakiDelete(UserContext, True, Nothing) = True Then
                        '確定時コンテキストを保持する
                        UpdateUserContext(UserContext, uclBaseHeader, Nothing)
                        ' The working context is committed together with the header control, then
                        ' the initial context is updated with no header; each handler below uses
                        ' this same pairing before leaving the menu.
                        UpdateUserContext(InitialUserContext, Nothing, Nothing)

                        '新しい事業年度を設定
                        UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
                        ' The range is reset to the basic fiscal years before the redraw, so the
                        ' header shows that range rather than whatever range was selected on the
                        ' menu.
                        UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
                        uclBaseHeader.RedrawByContextData()
                    End If
                    ' This launch runs whether or not the restore branch above ran. If the
                    ' executable under the ESMDIR directory cannot be started, the resulting
                    ' Win32Exception reaches the dedicated catch further down.
                    Process.Start(STRPAPWIN("ESMDIR") & "\KYUYO\PROG\Emain.exe")
                Else
                    UIUtil.ShowErrorMessage("給与Win画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub
                End If
            Else
                '工満先が途中導入の場合、エラーを返す。
                If isKomonsakiDelete(UserContext, False, Nothing) OrElse isKomonsakiInvalid(UserContext, Nothing) Then
                    ' Both checks run on the current UserContext before it is replaced. Because of
                    ' OrElse, isKomonsakiInvalid is skipped once the delete check returns True.
                    Exit Sub '画面遷移を行わない
                End If

                ' This snapshot of the pre-reset context lets the NaibuID check below put the
                ' context back before exiting.
                Dim newUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

                ' 共通のコンテキスト情報を初期値に戻します
                UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

                '給与の事業年度のデータバージョンとサブシステム使用区分をセット
                UserContext.SubSystemID = SSID(9)
                ' The version is read from ShoriKbnInfo before UpdateContextBySubSystem swaps in a
                ' subsystem-specific context. After the NaibuID check, the version is assigned
                ' again from GetSubSystemDataVersion.
                UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(9)).DataVersion
                UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SSID(9))

                ' A NaibuID of 0 after the subsystem switch is treated as not ready: the snapshot
                ' is restored and the handler exits without opening anything.
                If UserContext.Komonsaki.NaibuID = 0 Then
                    '給与計算は使用可能な状態になっていないため、処理できません。
                    UserContext = newUserContext
                    UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub '画面遷移を行わない
                End If
                '給与の事業年度のサブシステム使用区分をセット
                UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(UserContext, SSID(9))

                ' This is a second gate. Even with a nonzero NaibuID, a False SubSystemUseFlg for
                ' SSID(9) stops the transition.
                If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(9)).SubSystemUseFlg = False Then
                    UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub
                End If

                ' The conversion block runs only when CheckNkyuyoSet returns IsJikuMenu and the
                ' SSID(7) subsystem is in use. Otherwise control goes straight to the splash and
                ' exclusion check.
                Dim flg As FwkConst.NkyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(UserContext)
                If flg = FwkConst.NkyuyoSetKbn.IsJikuMenu AndAlso kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(7)).SubSystemUseFlg Then
                    '備考欄にある軸期間をメニュー側で合わせる
                    Dim keepKyuyoUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

                    Try
                        ' The returned context may be Nothing, in which case ConvertTable3 is
                        ' skipped.
                        UserContext = FwkKomonsakiUtil.GetSubSystemUserContextbyJigyoNendoisMatch(UserContext, SSID(7))

                        If UserContext IsNot Nothing Then
                            '工満先を流し込む(給与メニューからの給与)（データ作成で作成したテーブルを扱う）
                            FwkKomonsakiUtil.ConvertTable3(UserContext, Me, False)
                        End If
                    Catch ex As Exception
                        ' A conversion failure is logged at Info level and reported to the user,
                        ' but it does not stop the handler. Execution continues to the exclusion
                        ' check.
                        Logger.Instance.WriteTrace(LogLevel.Info, ex.ToString)
                        '工満先の変換に失敗しました。
                        UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Finally
                        ' UserContext was replaced with the SSID(7) context, or Nothing, at the
                        ' start of this Try. Putting the payroll copy back ensures ExclusionCheck
                        ' and NextFormOpen run against the payroll context.
                        UserContext = keepKyuyoUserContext
                    End Try

                End If

                ' ExclusionCheck is evaluated against the payroll context built above. A False
                ' result exits before any commit or form open.
                ShowSplash()
                '排他情報設定（コンテキストが変わるのでIf文にて）
                exclusionResult = ExclusionCheck()
                If exclusionResult = False Then
                    Exit Sub
                End If

                '確定時コンテキストを保持する
                UpdateUserContext(UserContext, uclBaseHeader, Nothing)
                '共通のコンテキスト情報を初期値に戻します
                UpdateUserContext(InitialUserContext, Nothing, Nothing)
                '遷移先画面の呼び出し
                openFlg = NextFormOpen(btnKyu.FormID, Nothing)
                ' NextFormOpen reports failure through its return value, so a False result gets
                ' the same message as the exception paths.
                If Not openFlg Then
                    UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If
            End If
        Catch ex As Pap05AssemblyV11Exception
            ' Only this exception type gets a resource-key message (Cmm_Err_OldEnvironmentDll with
            ' SystemName filled in); the others get fixed text. The specific catches must stay
            ' ahead of the general Exception catch.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "給与計算システム", "", "", "", "")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex2 As System.ComponentModel.Win32Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex2.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' 共通のコンテキスト情報を初期値に戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Unlike the other handlers, this Finally also resets the fiscal years and redraws the
            ' header. The header therefore matches the restored context even after an early Exit
            ' Sub.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try

    End Sub

#End Region

#Region "   一括印刷ボタン"

    ''' <summary>
    ''' 一括印刷ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIkkatsuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIkkatsuPrint.Click

        Try
            ' 工満先が削除または途中導入の場合、エラーを返す。
            If isKomonsakiDelete(UserContext, False, Nothing) OrElse isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub '画面遷移を行わない
            End If
            ' CheckUpdate is called only in this handler. A False result exits before the context
            ' is touched.
            If CheckUpdate() = False Then
                Exit Sub
            End If

            ' 共通のコンテキスト情報を初期値に戻します
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            '一括印刷画面では印刷依頼ヘッダーは、全サブシステム共通であるため、Cmm(0)で呼出す（会計は、工満先設定ボタンも左矢印にする必要があるため）
            UserContext.SubSystemID = "Cmm"
            ' The ID and version are set after the reset, so they override whatever
            ' InitialUserContext carried.
            UserContext.SubSystemVersion = 0
            '確定時コンテキストを保持する
            UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '新しい事業年度を設定
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            uclBaseHeader.RedrawByContextData()
            ' No handover data is passed here, whereas the e-filing and tax-agent handlers pass
            ' MenuDataHolder.
            Dim openFlg As Boolean = NextFormOpen(btnIkkatsuPrint.FormID, Nothing)

            If Not openFlg Then
                UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("一括印刷画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' 共通のコンテキスト情報を初期値に戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

        End Try

    End Sub

#End Region

#Region "   電子申告ボタン"

    ''' <summary>
    ''' 電子申告ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDssEtax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDssEtax.Click

        Try
            ' 工満先が削除または途中導入の場合、エラーを返す。
            If isKomonsakiDelete(UserContext, False, Nothing) OrElse isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub '画面遷移を行わない
            End If

            ' 共通のコンテキスト情報を初期値に戻します
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            '電子申告メニュー画面では全サブシステムの申告書編集対象を扱うため、Dss(0)で呼出す
            UserContext.SubSystemID = "Dss"
            ' MenuKbn set on the next line travels to the target screen through the MenuDataHolder
            ' passed to NextFormOpen below.
            UserContext.SubSystemVersion = 0
            '経費の文字列を受渡し情報としてセットする
            MenuDataHolder.MenuKbn = "1"

            ' The splash is shown before the context is committed; the bulk-print handler shows
            ' none.
            ShowSplash()

            '確定時コンテキストを保持する
            UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '新しい事業年度を設定
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
            Dim openFlg As Boolean = NextFormOpen(btnDssEtax.FormID, Me.MenuDataHolder)

            If Not openFlg Then
                UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' 共通のコンテキスト情報を初期値に戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

        End Try
    End Sub

#End Region

#Region "   税務代理権限証書 イベント"
    Private Sub btnZeimuDairi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeimuDairi.Click

        Try
            ' 工満先が削除または途中導入の場合、エラーを返す。
            If isKomonsakiDelete(UserContext, False, Nothing) OrElse isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub '画面遷移を行わない
            End If

            ' 共通のコンテキスト情報を初期値に戻します
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            UserContext.SubSystemID = ""
            UserContext.SubSystemVersion = 0
            '経費の文字列を受渡し情報としてセットする
            MenuDataHolder.MenuKbn = "1"

            '確定時コンテキストを保持する
            UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '新しい事業年度を設定
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
            ' MenuDataHolder, with MenuKbn set to "1" above, is the handover data for this screen.
            Dim openFlg As Boolean = NextFormOpen(btnZeimuDairi.FormID, Me.MenuDataHolder)

            If Not openFlg Then
                UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' 共通のコンテキスト情報を初期値に戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

        End Try
    End Sub
#End Region

#Region "   税理士法第33条の2添付書面選択 イベント"

    Private Sub btnZeirishiho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeirishiho.Click

        Try
            ' 工満先が削除または途中導入の場合、エラーを返す。
            If isKomonsakiDelete(UserContext, False, Nothing) OrElse isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub '画面遷移を行わない
            End If

            ' The dialog is created before the context reset and shown modally below.
            ' FormController.ShowDialog fills ZeirishihoDataHolder with the user's choice.
            Dim frmSelect As New frmCmmZeirishihoDialogue

            ' 共通のコンテキスト情報を初期値に戻します
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            '法人税個別表一覧では全サブシステムの申告書編集対象を扱うため、Cmm(0)で呼出す
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0
            '経費の文字列を受渡し情報としてセットする
            MenuDataHolder.MenuKbn = "1"

            '確定時コンテキストを保持する
            UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            UpdateUserContext(InitialUserContext, Nothing, Nothing)

            '新しい事業年度を設定
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' Only an OK result goes on to open a screen. Any other result leaves without opening
            ' anything, and Finally restores the context.
            If FormController.Instance.ShowDialog(frmSelect, Me, ZeirishihoDataHolder) = DialogResult.OK Then

                Dim openFlg As Boolean

                ' Four codes map to named forms. The two "New" codes pass MenuDataHolder and the
                ' other two pass Nothing. The selection dialog is closed after each open attempt,
                ' whether or not it succeeded.
                If ZeirishihoDataHolder.Zeirishiho = "Zrh3321" Then

                    openFlg = Me.NextFormOpen("frmCmmZeirishiho3321", Nothing)
                    frmSelect.Close()
                    If Not openFlg Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    End If

                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3321New" Then
                    'H20改正対応(2009.01.14)
                    openFlg = Me.NextFormOpen("frmCmmZeirishiho3321H200901", Me.MenuDataHolder)
                    frmSelect.Close()
                    If Not openFlg Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    End If

                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3322" Then
                    openFlg = Me.NextFormOpen("frmCmmZeirishiho3322", Nothing)
                    frmSelect.Close()
                    If Not openFlg Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    End If

                ElseIf ZeirishihoDataHolder.Zeirishiho = "Zrh3322New" Then
                    'H20改正対応(2009.01.21)
                    openFlg = Me.NextFormOpen("frmCmmZeirishiho3322H200901", Me.MenuDataHolder)
                    frmSelect.Close()
                    If Not openFlg Then
                        UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    End If

                Else
                    ' Any value other than the four codes is handed to ProcessUtil.RunFile. This
                    ' branch has no openFlg check, so a failure here surfaces only as an exception
                    ' caught below.
                    ProcessUtil.RunFile(ZeirishihoDataHolder.Zeirishiho, Me, False)
                    frmSelect.Close()
                End If
            End If

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("税理士法第33条の2添付書面選択画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            ' 共通のコンテキスト情報を初期値に戻す
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

        End Try

    End Sub

#End Region

End Class
