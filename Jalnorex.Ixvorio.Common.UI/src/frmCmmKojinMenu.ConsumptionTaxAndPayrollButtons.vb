' Four click handlers on the personal menu form open the menus for consumption tax, year-end
' adjustment, payment records and payroll. Each one rejects a deleted or invalid client and
' rebuilds UserContext from InitialUserContext. It then switches UserContext to the target
' sub-system through SSID(4) to SSID(7), checks the NaibuID, use flag, My Number reset and
' exclusive lock, and opens the next form by the button's FormID. Every handler ends in a Finally
' that rebuilds UserContext from InitialUserContext, resets the fiscal-year range to the basic
' years and redraws the header. Payroll can instead start an external program when KyuFlg is 1.
Imports System.IO
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class frmCmmKojinMenu
    Inherits MenuBase

#Region "private変数の宣言"

#End Region

#Region "消費税申告ボタンをクリック"
    ''' <summary>
    ''' 消費税申告ボタンをクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnShz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShz.Click
        ' Every Exit Sub inside this Try still runs the Finally block, so each early return also
        ' ends with UserContext rebuilt from InitialUserContext and the header redrawn.
        Try
            '2012/07/17 削除チェック及び無効チェック処理を追加
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                ' A deleted or invalid client stops the handler before any context is switched;
                ' the message, if any, comes from the check helpers.
                Exit Sub
            End If


            '処理年度の選択に戻った時に、UserContext.Komonsakiを反映させるため、
            '戻る用として、最新のUserContext.Komonsakiを退避
            Dim backupUserContext As UserContextData
            ' The copy is taken before UserContext is overwritten, so the client shown on screen
            ' can be put back if no client exists for this sub-system.
            backupUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            '初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            '20130205　現場対応　INDEX追加
            UserContext.SubSystemID = SSID(4)
            '20140410390121_bug99877の対応 その1
            UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(4)).DataVersion
            ' The returned context replaces UserContext. The SubSystemID and version set on the
            ' two lines before are already in the context passed in.
            UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SSID(4))

            ' A NaibuID of 0 after the switch means the client has no usable record for this
            ' sub-system. The saved copy is restored and the user is told the sub-system is not
            ' set up for use.
            If UserContext.Komonsaki.NaibuID = 0 Then
                UserContext = backupUserContext

                ' The message box uses the Hand icon with OK only. The final False argument is
                ' passed the same way in every error call in this form.
                UIUtil.ShowErrorMessage("消費税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

            ' The version is read again through GetSubSystemDataVersion using the switched
            ' context. This replaces the value taken from the ShoriKbn data before the switch.
            UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(UserContext, SSID(4))

            '2013/07/16 DataVersion判定追加
            If Not (kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(4)).SubSystemUseFlg) Then

                ' The use flag is checked after the switch. A sub-system that has a client record
                ' but is turned off still stops here with the same message as the NaibuID case.
                UIUtil.ShowErrorMessage("消費税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

            'マイナンバーリセット判定
            If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                ' A failed My Number reset check returns without a message from this handler.
                Exit Sub
            End If

            '親システム実行中のチェック処理
            If IsCheckParentInterrupt(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID) Then
                ' Only the consumption-tax handler runs the parent-system-running check, using the
                ' office ID and the switched client's NaibuID.
                Exit Sub
            End If

            ' The splash appears only after all configuration checks have passed, so the checks
            ' above that reject the request never show it.
            ShowSplash()

            '排他チェック
            If (Not ExclusionCheck()) Then
                ' A failed exclusive check returns here, after the splash was shown. The Finally
                ' block still restores the context.
                Exit Sub
            End If

            '20130205　現場対応　引数追加
            '次の画面を開いている間、一時的に小物判定用の小物情報を格納するためのサーフェイス変数へ切り換える
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            '初期画面を小物の情報で維持するため
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            ' The button's own FormID picks the menu to open. A False result means the form did
            ' not open and leads to the fixed error text below.
            Dim ret As Boolean = NextFormOpen(btnShz.FormID, Nothing)

            ' On success nothing else happens here; the Finally block restores the menu's own
            ' context once NextFormOpen returns.
            If Not ret Then
                UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If


        Catch asve As Pap05AssemblyV11Exception
            ' The assembly exception is logged at Error level like the others.
            Logger.Instance.WriteTrace(LogLevel.Error, asve.ToString)
            ' Only this case uses a keyed message with the system name filled in. The other
            ' catches show fixed text.
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "消費税申告システム", "", "", "", "")

        Catch iose As Pap05InvalidOperationException
            ' The invalid-operation, file-not-found and general catches differ only in the type
            ' they catch. Each logs the full exception and shows the same "cannot open" text.
            Logger.Instance.WriteTrace(LogLevel.Error, iose.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fnfe As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, fnfe.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("消費税申告メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            '５０６比較、初期表示小物を画面に合わせ復元するのはこのタイミング
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The fiscal-year range is reset to the basic From/To years, so a range changed by the
            ' sub-system does not stay in the menu's context.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            ' The header control is redrawn from the restored context so the screen matches it
            ' after every path.
            uclBaseHeader.RedrawByContextData()
        End Try

    End Sub
#End Region


#Region "年末調整ボタンをクリック"
    ''' <summary>
    ''' 年末調整ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNen.Click
        ' This follows the same sequence as the consumption-tax handler with SSID(5). It has no
        ' parent-running check and adds a data conversion step before the splash.
        Try
            '2012/07/17 削除チェック及び無効チェック処理を追加
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            '処理年度の選択に戻った時に、UserContext.Komonsakiを反映させるため、
            '戻る用として、最新のUserContext.Komonsakiを退避
            Dim backupUserContext As UserContextData
            ' The backup of the current context is used only when the switch below finds no client
            ' (NaibuID 0).
            backupUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            '初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            '20130205　現場対応　INDEX追加
            UserContext.SubSystemID = SSID(5)
            '20140410390121_bug99877の対応 その1
            UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(5)).DataVersion
            ' The context is switched to the SSID(5) sub-system. The next line decides from its
            ' NaibuID whether to go on.
            UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SSID(5))

            If UserContext.Komonsaki.NaibuID = 0 Then
                UserContext = backupUserContext

                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If
            ' The data version is re-read from the switched context before the use-flag check.
            UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(UserContext, SSID(5))

            '2013/07/16 DataVersion判定追加
            If Not (kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(5)).SubSystemUseFlg) Then

                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

            'マイナンバーリセット判定
            If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                ' The My Number check comes before conversion, so a failed check leaves the data
                ' untouched.
                Exit Sub
            End If
            '2014/02/25 400195_data変換処理を修正する start
            Try
                ' ConvertTable3 runs on the switched context with this form as its second
                ' argument.
                FwkKomonsakiUtil.ConvertTable3(UserContext, Me)
            Catch ex As Exception
                ' A conversion failure is logged as a warning and shown to the user. Execution
                ' then continues to the splash and the form opening rather than stopping.
                Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End Try
            '2014/02/25 400195_data変換処理を修正する end

            ShowSplash()

            '排他チェック
            If (Not ExclusionCheck()) Then
                ' The exclusive check comes after conversion, so conversion has already run even
                ' when the check fails.
                Exit Sub
            End If
            '20130205　現場対応　引数追加
            '次の画面を開いている間、一時的に小物判定用の小物情報を格納するためのサーフェイス変数へ切り換える
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            '初期画面を小物の情報で維持するため
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            ' The year-end adjustment menu opens by btnNen's FormID. A False result shows the
            ' fixed error text.
            Dim ret As Boolean = NextFormOpen(btnNen.FormID, Nothing)

            If Not ret Then
                UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If


        Catch asve As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Error, asve.ToString)
            ' The keyed message gets the year-end adjustment system name as its SystemName value.
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "年末調整システム", "", "", "", "")

        Catch iose As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, iose.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fnfe As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, fnfe.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            '５０６比較、初期表示小物を画面に合わせ復元するのはこのタイミング
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The restore in Finally is the same as in the other handlers: copy
            ' InitialUserContext, then set both ends of the year range to the basic years.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

#Region "支払調書ボタンをクリック"
    ''' <summary>
    ''' 支払調書ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHcs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHcs.Click
        ' This is the same sequence as the year-end adjustment handler, but with SSID(6) and
        ' btnHcs.
        Try
            '2012/07/17 削除チェック及び無効チェック処理を追加
            If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                Exit Sub
            End If

            '処理年度の選択に戻った時に、UserContext.Komonsakiを反映させるため、
            '戻る用として、最新のUserContext.Komonsakiを退避
            Dim backupUserContext As UserContextData
            ' The backup is kept for the NaibuID 0 case only.
            backupUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            '初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            '20130205　現場対応　INDEX追加
            UserContext.SubSystemID = SSID(6)
            '20140410390121_bug99877の対応 その1
            UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(6)).DataVersion
            ' The switched SSID(6) context replaces UserContext.
            UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SSID(6))

            ' No client for this sub-system: restore the backup and report that it is not set up.
            If UserContext.Komonsaki.NaibuID = 0 Then
                UserContext = backupUserContext

                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

            ' The version is re-read after the switch.
            UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(UserContext, SSID(6))

            '2013/07/16 DataVersion判定追加
            If Not (kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(6)).SubSystemUseFlg) Then

                ' The use flag turned off gives the same message as a missing client.
                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Exit Sub
            End If

            'マイナンバーリセット判定
            If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                Exit Sub
            End If
            '2014/02/25 400195_data変換処理を修正する start
            Try
                ' Conversion runs on the SSID(6) context. Failures are logged and shown, and do
                ' not stop the handler.
                FwkKomonsakiUtil.ConvertTable3(UserContext, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End Try
            '2014/02/25 400195_data変換処理を修正する end

            ShowSplash()

            '排他チェック
            If (Not ExclusionCheck()) Then
                ' A failed exclusive check exits after conversion and splash; Finally restores the
                ' context.
                Exit Sub
            End If

            '20130205　現場対応　引数追加
            '次の画面を開いている間、一時的に小物判定用の小物情報を格納するためのサーフェイス変数へ切り換える
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            '初期画面を小物の情報で維持するため
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

            ' The payment records menu opens by btnHcs's FormID.
            Dim ret As Boolean = NextFormOpen(btnHcs.FormID, Nothing)

            If Not ret Then
                UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            End If


        Catch asve As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Error, asve.ToString)
            ' The keyed old-environment message names the payment records system.
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "支払調書システム", "", "", "", "")

        Catch iose As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, iose.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fnfe As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, fnfe.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            '５０６比較、初期表示小物を画面に合わせ復元するのはこのタイミング
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The basic fiscal years are restored in Finally for every path through this handler.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try

    End Sub
#End Region

#Region "給与計算ボタンをクリック"
    ''' <summary>
    ''' 給与計算ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKyu.Click
        ' ret holds the NextFormOpen result and is only set in the KyuFlg branch that is not 1.
        Dim ret As Boolean = False
        Dim resetFlg As Boolean = False

        ' There are two branches. With KyuFlg set to 1, the handler starts an external executable
        ' if the .ini file under regPATH1 exists. Otherwise it follows the same sub-system menu
        ' sequence as the other buttons, using SSID(7).
        Try
            '給与計算ボタン
            If KyuFlg = 1 Then
                'appSet結果を引き継ぎ
                If File.Exists(regPATH1 & "\Jalnorex.ini") Then

                    '2012/07/17 削除チェック処理を追加
                    '2013/02/05 現場対応 第二引数追加
                    If Not CommonUIUtil.isKomonsakiDelete(UserContext, True, Nothing) = True Then
                        '次の画面を開いている間、一時的に小物判定用の小物情報を格納するためのサーフェイス変数へ切り換える
                        CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
                        '初期画面を小物の情報で維持するため
                        CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

                        '５０６比較、初期表示小物を画面に合わせ復元するのはこのタイミング
                        UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
                        ' When the deletion check passes, both contexts are updated and the year
                        ' range is reset here before launching. The Finally block does the same
                        ' reset again afterwards.
                        UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
                        ' The external program starts whether or not the deletion check passes.
                        ' Only the context update and redraw depend on that check.
                        uclBaseHeader.RedrawByContextData()

                    End If

                    '2011/09/29 予期せぬエラー発生の際のモジュール名称の修正

                    Process.Start(STRPAPWIN("ESMDIR") & "\KYUYO\PROG\Emain.exe")
                Else
                    ' Without the .ini file, only this error is shown and nothing is launched.
                    Ixvorio.Framework.UI.UIUtil.ShowErrorMessage("給与Win画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If
            Else
                '給与計算ボタン
                '2012/07/17 削除チェック及び無効チェック処理を追加
                If CommonUIUtil.isKomonsakiDelete(UserContext, False, Nothing) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext, Nothing) Then
                    ' In the menu branch, a deleted or invalid client stops the handler as in the
                    ' other buttons.
                    Exit Sub
                End If
                '処理年度の選択に戻った時に、UserContext.Komonsakiを反映させるため、
                '戻る用として、最新のUserContext.Komonsakiを退避
                Dim backupUserContext As UserContextData
                ' The copy is restored only when the SSID(7) switch yields NaibuID 0.
                backupUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

                '初期化
                UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

                '20130205　現場対応　INDEX追加
                UserContext.SubSystemID = SSID(7)
                '20140410390121_bug99877の対応 その1
                UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(7)).DataVersion
                ' The context is switched to the payroll sub-system before the NaibuID check.
                UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SSID(7))

                If UserContext.Komonsaki.NaibuID = 0 Then
                    UserContext = backupUserContext

                    ' The text here says "state" where the other handlers say "setting"; apart
                    ' from that, the wording matches the other handlers' NaibuID message.
                    UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub
                End If

                ' The version is re-read from the switched SSID(7) context.
                UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(UserContext, SSID(7))

                '2013/07/16 DataVersion判定追加
                If Not (kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(7)).SubSystemUseFlg) Then

                    ' The use flag off for SSID(7) stops with the same message as a missing
                    ' client.
                    UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                    Exit Sub
                End If

                'マイナンバーリセット判定
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    ' A failed My Number check returns before the SSID(5) conversion below.
                    Exit Sub
                End If

                '課税売上高集計利用設定をし、
                '消費税申告システムを使用する設定となっている場合、
                '年末調整システムの以前の年度の小物情報にUserContext.Komonsakiを一時退避する
                '（年末調整システムの業務共通画面では、変換処理前の小物情報で動作する
                '　ため、製品内部では退避する処理は行わないため）
                Dim kyuyoSetKbn As Ixvorio.Framework.Data.FwkConst.NkyuyoSetKbn
                ' CheckNkyuyoSet decides whether the SSID(5) conversion below is needed. Only the
                ' Nkyuyoset value goes on.
                kyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(UserContext)
                ' Two conditions must both hold: the Nkyuyoset setting and the SSID(5) use flag.
                ' Then the SSID(5) context for the matching fiscal year is converted before the
                ' payroll menu opens.
                If kyuyoSetKbn = Ixvorio.Framework.Data.FwkConst.NkyuyoSetKbn.Nkyuyoset Then
                    ' This reads the SSID(5) use flag with the payroll context, not the SSID(7)
                    ' flag checked above.
                    If kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SSID(5)).SubSystemUseFlg = True Then
                        Dim tmpUserContext As UserContextData
                        ' The payroll context is copied first because UserContext is borrowed for
                        ' the SSID(5) lookup and must come back unchanged.
                        tmpUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
                        Try
                            ' This returns the SSID(5) context whose fiscal year matches. A
                            ' Nothing result skips conversion.
                            UserContext = FwkKomonsakiUtil.GetSubSystemUserContextbyJigyoNendoisMatch(UserContext, SSID(5))
                            If UserContext IsNot Nothing Then
                                ' The third argument False is passed only on this call. The
                                ' single-argument-pair calls in the other handlers omit it.
                                FwkKomonsakiUtil.ConvertTable3(UserContext, Me, False)
                            End If
                        Catch ex As Exception
                            ' Conversion failure is a warning here as well. The payroll menu still
                            ' proceeds.
                            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
                            UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        Finally
                            ' Finally puts the payroll context back even when the lookup returned
                            ' Nothing or conversion threw.
                            UserContext = tmpUserContext
                        End Try
                    End If
                End If

                '2013/02/05 現場対応 AccessController.Instance.CheckSubSystemNendoDoreiを削除
                ShowSplash()

                '排他チェック
                If (Not ExclusionCheck()) Then
                    ' A failed exclusive check exits after any SSID(5) conversion has already run.
                    Exit Sub
                End If

                '20130205　現場対応　引数追加
                '次の画面を開いている間、一時的に小物判定用の小物情報を格納するためのサーフェイス変数へ切り換える
                CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
                '初期画面を小物の情報で維持するため
                CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing, Nothing)

                ' The payroll menu opens by btnKyu's FormID, and the result is kept in ret.
                ret = NextFormOpen(btnKyu.FormID, Nothing)

                If Not ret Then
                    UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                End If

            End If


        Catch asve As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Error, asve.ToString)
            ' The keyed message names the payroll system.
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "給与計算システム", "", "", "", "")

        Catch iose As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Error, iose.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch fnfe As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, fnfe.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch be As Win32Exception
            ' This catch is only in the payroll handler. Process.Start raises Win32Exception when
            ' the executable cannot be started, and it gets the same fixed text as the other
            ' failures.
            Logger.Instance.WriteTrace(LogLevel.Error, be.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The Exit Sub still runs the Finally block below before leaving.
            Exit Sub

        Finally
            '５０６比較、初期表示小物を画面に合わせ復元するのはこのタイミング
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Only the payroll Finally restores the context after an external launch as well as
            ' after a menu open.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            ' The header is redrawn from InitialUserContext on every path, including the
            ' .ini-missing case.
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub
#End Region

End Class
