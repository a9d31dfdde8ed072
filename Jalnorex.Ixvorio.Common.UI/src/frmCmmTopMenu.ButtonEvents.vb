' Handles clicks on the top menu's buttons by stamping a business-division code onto
' UserContext.Komonsaki and opening the child screen whose ID is held on the clicked button
' through NextFormOpen. InitUserContext is called first in most handlers, and the new-client
' handler calls it only after its licence checks. Most handlers share one error pattern: a False
' return from NextFormOpen, a Pap05InvalidOperationException or a FileNotFoundException shows a
' message box, and any other exception is rethrown wrapped in Pap05CommonUIException. The
' btnSozokuZoyo handler adds client selection, option, conversion and exclusion checks, and
' rebuilds UserContext from a saved context in a Finally block. The new-client handler chains
' dialogs that share one KomonsakiNewDataHolder, and the mobile handler checks the local SQL
' Server before opening its screen.
#Region "参照"

Imports System.Windows.Forms
Imports System.Resources
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway

#End Region

Partial Public Class frmCmmTopMenu

    Inherits Framework.UI.MenuBase

#Region "イベント"

    ''' <summary>
    ''' Picks one client, runs option, conversion and exclusion checks against a UserContext changed
    ''' for this subsystem, then opens the screen set on btnSozokuZoyo. newContext is taken right
    ''' after the selection, and every exit past that point rebuilds UserContext from it in the
    ''' Finally block. The outer catches log and report an old-environment assembly error by message
    ''' ID, show a message for open failures, and wrap anything else.
    ''' </summary>
    Private Sub btnSozokuZoyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSozokuZoyo.Click


        Try

            'uclBaseHeaderの再描画
            InitUserContext()

            Dim fwkKomonsakiSelect As frmCmmKomonsakiSelect
            Dim msg As String

            Dim newContext As UserContextData

            ' The selection dialog is set to business division S, single selection and fiscal-year
            ' input enabled before it is shown.
            fwkKomonsakiSelect = New frmCmmKomonsakiSelect(Me)
            fwkKomonsakiSelect.BusinessKbn = "S"
            fwkKomonsakiSelect.MultiSelect = False
            fwkKomonsakiSelect.NendoEnabled = True
            ' Cancel returns before newContext exists, so the Finally block below is skipped and
            ' UserContext stays as InitUserContext left it.
            If FormController.Instance.ShowDialog(fwkKomonsakiSelect, Me) = DialogResult.Cancel Then
                Return
            End If

            'コンテキストのコピー
            newContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' Every step in this block works on Me.UserContext, while newContext stays aside so
            ' the Finally block can rebuild the context however the block ends.
            Try

                ' SubSystemID is set first because the version lookup, the context update and the
                ' use-flag check below all key on it.
                Me.UserContext.SubSystemID = "Szk"

                'オプションの確認
                Dim logic As New FwkKomonsakiUtilLogicGW
                ' For a client with nonzero NaibuID this version is read again below through
                ' GetSubSystemDataVersion, so this value only stands when NaibuID is 0.
                Me.UserContext.SubSystemVersion = logic.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(Me.UserContext.SubSystemID()).DataVersion
                ' UpdateContextBySubSystem returns a context that replaces UserContext, so the
                ' NaibuID test below reads its result.
                Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, Me.UserContext.SubSystemID)
                Dim optionCheck As Boolean
                optionCheck = False
                '内部IDが0は、移行未処理でFalse
                If Me.UserContext.Komonsaki.NaibuID = 0 Then
                    optionCheck = True
                    '内部IDが0以外の時
                Else
                    Me.UserContext.SubSystemVersion = logic.GetSubSystemDataVersion(Me.UserContext, Me.UserContext.SubSystemID)

                    ' For a client with a nonzero internal ID, the screen is blocked only when the
                    ' subsystem's use flag is False.
                    If logic.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(Me.UserContext.SubSystemID).SubSystemUseFlg = False Then
                        optionCheck = True
                    End If

                End If
                logic = Nothing

                ' Exit Sub here still runs the Finally block, so the context is rebuilt even when
                ' the option check blocks the screen.
                If optionCheck Then
                    UIUtil.ShowErrorMessage("相続税・贈与税申告は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' A False result from ExecuteConvert stops the handler without a message from this
                ' code.
                If ExecuteConvert() = False Then
                    Exit Sub
                End If

                ' The splash starts only after the option check and the conversion have passed.
                Me.ShowSplash()

                '業務排他チェック
                If CommonExclusionUtil.GyomuExclusionCheck(Me.UserContext, "SzkM") = False Then

                    ' Unlike the other messages in this handler, the exclusion error text is
                    ' looked up by message ID.
                    Dim messageInfo As MessageInfoData
                    Dim messageLogic As New FwkMessageInfoLogicGW
                    messageInfo = messageLogic.GetMessageInfo(Me.UserContext, "Exclusion_Err_JimushoOrKomonsaki")

                    '子画面でエラーが発生しました。
                    UIUtil.ShowErrorMessage(messageInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub

                End If

                'コンテキストの更新
                CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)
                ' The saved context gets the same update as the working one, so the context
                ' rebuilt in the Finally block carries it too.
                CommonUIUtil.UpdateUserContext(newContext)

                ' The button's FormID chooses which screen NextFormOpen opens.
                If NextFormOpen(btnSozokuZoyo.FormID()) = False Then
                    '子画面でエラーが発生しました。
                    UIUtil.ShowErrorMessage("相続税・贈与税システムメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If


            Finally
                ' UserContext is rebuilt from newContext on every path out of the inner block,
                ' whether it opened the screen, hit a check or threw.
                Me.UserContext = FormController.Instance.Copy2NewUserContext(newContext)
                ' After the rebuild the working fiscal-year range is reset to the client's basic
                ' from and to years.
                Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
                Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
                ' The header is redrawn last so that it shows the rebuilt context.
                Me.uclBaseHeader.RedrawByContextData()
            End Try

        Catch ex As Pap05AssemblyV11Exception
            ' The exception is written to the trace log because the message shown next does not
            ' carry its details.
            Framework.Library.Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString())
            ' The message is found by ID and given a SystemName parameter.
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "相続税・贈与税申告システム")

        Catch ex As Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("相続税・贈与税システムメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("相続税・贈与税システムメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' Any other failure keeps the same text, wraps the original exception and propagates
            ' to the caller.
            Throw New Pap05CommonUIException("相続税・贈与税システムメニュー画面を開けません。", ex)
        End Try

    End Sub

    '事務所情報
    Private Sub btnJimushoInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJimushoInfo.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        ' BusinessKbn is set before the Try, so it stays C1 even when opening the screen fails.
        Me.UserContext.Komonsaki.BusinessKbn = "C1"

        Try
            '子画面を開く
            Dim fwkKomonsakiInfo As Boolean
            ' A False return is treated like the two caught exception types below and shows the
            ' same message.
            fwkKomonsakiInfo = NextFormOpen(btnJimushoInfo.FormID)
            If fwkKomonsakiInfo = False Then
                UIUtil.ShowErrorMessage("事務所情報の画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("事務所情報の画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("事務所情報の画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("事務所情報の画面を開けません。", ex)
        End Try

    End Sub


    '顧問先情報
    Private Sub btnKomonsakiInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiInfo.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        ' Same pattern as the office-information handler, using this button's FormID and its own
        ' message.
        Me.UserContext.Komonsaki.BusinessKbn = "C1"

        Try
            '子画面を開く
            Dim fwkKomonsakiInfo As Boolean
            fwkKomonsakiInfo = NextFormOpen(btnKomonsakiInfo.FormID)
            If fwkKomonsakiInfo = False Then
                UIUtil.ShowErrorMessage("顧問先情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("顧問先情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("顧問先情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("顧問先情報画面を開けません。", ex)
        End Try

    End Sub

    '顧問先新規　
    ''' <summary>
    ''' 顧問先新規メニューボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>顧問先新規画面を開く</remarks>
    Private Sub btnKomonsakiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiNew.Click

        '会社数制限チェック
        Dim compRestResult As RestrictionResultData = Framework.UI.AccessController.Instance.CheckRestrictionByOptionLisence(Me.UserContext)
        ' The option-licence limit is checked first; at its maximum the handler returns before
        ' InitUserContext or any dialog runs.
        If compRestResult.isMax Then
            UIUtil.ShowWarningMessage("顧問先(企業)10社限定版のため、12社以上は作成できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        '会社数制限チェック
        Dim ImportRestResult As RestrictionResultData = Framework.UI.AccessController.Instance.CheckRestriction(Me.UserContext)
        ' The low-cost count limit from CheckRestriction applies only when the option result's
        ' LowCostFlg is False; with LowCostKomonsakiCount of 5 and isMax set, the warning names 5
        ' as the limit.
        If compRestResult.LowCostFlg = False Then
            If ImportRestResult.isMax Then
                UIUtil.ShowWarningMessage("低価格モデルのため、" & ImportRestResult.LowCostKomonsakiCount & "社以上は作成できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
        End If

        'uclBaseHeaderの再描画
        InitUserContext()

        ' The selection form is created before the Try so the Finally block can dispose it, though
        ' it is shown only on the copy path.
        Dim fwkKomonsakiSelect As New frmCmmKomonsakiSelect(Me)

        ' openForm is the new-or-copy choice dialog, and holder carries results from it into the
        ' creation screen.
        Dim openForm As New frmCmmKomonsakiNewDialogue
        Dim openedForm As FormBase
        Dim holder As New KomonsakiNewDataHolder
        Dim holderData As New GeneralDataHolder
        ' This single "1" entry in holderData is passed to every NextFormOpen call in this
        ' handler.
        holderData.GeneralData.Add("1")

        '呼び出す画面のdllの名前
        Dim dllNm As String = "Common2.UI.dll"
        '呼び出す画面のクラス名
        Dim classNm As String = "frmCmmKomonsakiNew"

        Me.UserContext.Komonsaki.BusinessKbn = "C1"

        ' The selection dialog is set to single selection, no fiscal-year input and transfer mode
        ' for the copy path.
        fwkKomonsakiSelect.MultiSelect = False
        fwkKomonsakiSelect.NendoEnabled = False

        fwkKomonsakiSelect.IsTransfer = True

        'dllからインスタンスを作成
        openedForm = CType(Framework.Library.InstanceUtil.CreateInstance2(dllNm, classNm), FormBase)
        ' The creation screen is loaded at runtime from a DLL and class name; a Nothing result
        ' throws before the Try, so the catches below do not turn it into a message box.
        If openedForm Is Nothing Then
            Throw New Pap05InvalidOperationException("クラス名 : " & classNm & " が見つかりませんでした。")
        End If

        Try
            '顧問先新規ダイアログ画面の呼び出しと制御
            Select Case FormController.Instance.ShowDialog(openForm, Me, holder)
                ' OK from the choice dialog branches on holder.KomonsakiNewFlg: True goes straight
                ' to the creation screen, and False first requires a client from the selection
                ' dialog.
                Case DialogResult.OK
                    If holder.KomonsakiNewFlg Then
                        '顧問先新規ダイアログ画面で顧問先新規作成を選択していた場合の処理

                        '顧問先情報作成処理の呼び出しと制御
                        Select Case FormController.Instance.ShowDialog(openedForm, Me, holder)
                            ' On OK the new client's fields, including its fiscal years, are
                            ' copied from holder into the context; Kubun 0 opens
                            ' frmCmmKomonsakiInfo and any other value opens
                            ' frmCmmKomonsakiInfoKojin.
                            Case DialogResult.OK
                                '顧問先情報を作成できた場合
                                Me.UserContext.Komonsaki.NaibuID = holder.KomonsakiNewNaibuID
                                Me.UserContext.Komonsaki.Name = holder.KomonsakiName
                                Me.UserContext.Komonsaki.KomonsakiID = holder.KomonsakiID
                                Me.UserContext.Komonsaki.Kubun = holder.KomonsakiHojinKojinKubun
                                Me.UserContext.Komonsaki.FromJigyoNendo = holder.KomonsakiFromJigyoNendo
                                Me.UserContext.Komonsaki.ToJigyoNendo = holder.KomonsakiToJigyoNendo
                                ' The chosen screen ID is written onto btnKomonsakiNew.FormID, so
                                ' the button keeps that value after this handler ends.
                                If Me.UserContext.Komonsaki.Kubun = 0 Then
                                    '法人を選択した場合
                                    btnKomonsakiNew.FormID = "frmCmmKomonsakiInfo"
                                    NextFormOpen(btnKomonsakiNew.FormID, holderData)
                                Else
                                    btnKomonsakiNew.FormID = "frmCmmKomonsakiInfoKojin"
                                    NextFormOpen(btnKomonsakiNew.FormID, holderData)
                                End If
                            Case DialogResult.Cancel
                                '顧問先情報作成処理で処理を中止して戻ってきた場合の処理
                            Case Else
                                '顧問先情報作成処理で何も処理せずに戻ってきた時の処理
                                '何もしない
                        End Select
                        '顧問先新規作成フラグでの処理はここまで
                    Else
                        '顧問先新規ダイアログ画面で顧問先コピーを選択していた場合の処理

                        '顧問先選択画面の呼び出しと制御
                        Select Case FormController.Instance.ShowDialog(fwkKomonsakiSelect, Me)
                            ' Only OK from the selection dialog goes on, and it reuses the same
                            ' creation screen and holder as the new path.
                            Case DialogResult.OK
                                '顧問先選択画面で顧問先を選択し、事業年度のコピーができた場合
                                '顧問先情報作成処理の呼び出しと制御
                                Select Case FormController.Instance.ShowDialog(openedForm, Me, holder)
                                    ' Unlike the new path, this path copies no fiscal years from
                                    ' holder into the context.
                                    Case DialogResult.OK
                                        '顧問先情報を作成できた場合
                                        Me.UserContext.Komonsaki.NaibuID = holder.KomonsakiNewNaibuID
                                        Me.UserContext.Komonsaki.Name = holder.KomonsakiName
                                        Me.UserContext.Komonsaki.KomonsakiID = holder.KomonsakiID
                                        Me.UserContext.Komonsaki.Kubun = holder.KomonsakiHojinKojinKubun
                                        If Me.UserContext.Komonsaki.Kubun = 0 Then
                                            '法人を選択した場合
                                            btnKomonsakiNew.FormID = "frmCmmKomonsakiInfo"
                                        Else
                                            '個人を選択した場合
                                            btnKomonsakiNew.FormID = "frmCmmKomonsakiInfoKojin"
                                        End If
                                        ' The result of NextFormOpen is not checked here, so a
                                        ' False return shows no message.
                                        NextFormOpen(btnKomonsakiNew.FormID, holderData)
                                    Case DialogResult.Cancel
                                        '顧問先基本情報作成処理で処理を中止して戻ってきた場合の処理
                                    Case Else
                                        '顧問先基本情報作成処理で何も処理せずに戻ってきた時の処理
                                        '何もしない
                                End Select
                                '顧問先選択画面で顧問先選択をキャンセルして処理を中止した場合の処理
                        End Select
                        '顧問先新規作成フラグでの処理はここまで
                    End If

                ' Returning from inside the Try still runs the Finally block, which disposes the
                ' selection form.
                Case DialogResult.Cancel
                    '顧問先新規ダイアログ画面から処理を中止して戻ってきた時の処理
                    Return
                Case Else
                    '顧問先新規ダイアログ画面から何も処理せずに戻ってきた時の処理
                    Return
            End Select
        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("顧問先情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("顧問先情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("顧問先情報画面を開けません。", ex)
        Finally
            ' The form is disposed on every path through the Try, including the rethrow in the
            ' last catch.
            fwkKomonsakiSelect.Dispose()
            fwkKomonsakiSelect = Nothing
        End Try

    End Sub

    'バックアップメニュー選択
    Private Sub btnBackupMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        ' Same pattern as the other C1 handlers, opening the screen set on btnBackup.
        Me.UserContext.Komonsaki.BusinessKbn = "C1"

        Try
            '子画面を開く
            Dim fwkKomonsakiInfo As Boolean
            fwkKomonsakiInfo = NextFormOpen(btnBackup.FormID)
            If fwkKomonsakiInfo = False Then
                UIUtil.ShowErrorMessage("バックアップメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("バックアップメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("バックアップメニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("バックアップメニュー画面を開けません。", ex)
        End Try

    End Sub

    '処理年度更新
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        ' Same pattern as the other C1 handlers, opening the screen set on btnTransfer.
        Me.UserContext.Komonsaki.BusinessKbn = "C1"

        Try
            '子画面を開く
            Dim fwkKomonsakiInfo As Boolean
            fwkKomonsakiInfo = NextFormOpen(btnTransfer.FormID)
            If fwkKomonsakiInfo = False Then
                UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("処理年度更新画面を開けません。", ex)
        End Try

    End Sub

    '共通お知らせ入力のボタン(frmCmmInfo　お知らせ情報入力)のイベントです。
    Private Sub btnCmmInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmInfo.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        'btnCmmInfoにフォームidを設定しないで。デザイン画面のプロパティにあらかじめ設定してください。
        '業務区分を設定（共通はC2で設定）
        Me.UserContext.Komonsaki.BusinessKbn = "C2"

        Try
            'お知らせ情報起動
            Dim intExec As Boolean
            ' The screen ID is read from the button's FormID, which this handler never sets.
            intExec = NextFormOpen(btnCmmInfo.FormID)
            If intExec = False Then
                UIUtil.ShowErrorMessage("お知らせ情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("お知らせ情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("お知らせ情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("お知らせ情報画面を開けません。", ex)
        End Try

    End Sub

    '共通モバイル連携
    Private Sub btnCmmMobile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmMobile.Click
        'uclBaseHeaderの再描画
        InitUserContext()

        '業務区分を設定（共通はC2で設定）
        Me.UserContext.Komonsaki.BusinessKbn = "C2"

        ' This outer Try catches every exception, including the wrapped one the inner catch
        ' throws, and shows it in a message box, so nothing from this handler reaches the caller.
        Try

            ' The instance check runs before the service check, and each failure shows its own
            ' message and exits.
            If PAP05InstanceCheck() = False Then
                UIUtil.ShowErrorMessage("クライアントにSQLServerがセットアップされていません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If ServiceCheck() = False Then
                UIUtil.ShowErrorMessage("クライアントのSQLServerのサービスが開始されていません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' LocalType is read from the SystemInfo settings and converted with CInt; a value that
            ' is not a number throws and lands in the outer catch.
            Dim setupType As FwkConst.LocalType = CInt(Framework.Library.RegUtil.GetSettingString("LocalType", "SystemInfo"))

            ' The server and client version comparison runs only for Server or Standard setups;
            ' any other setup type goes straight to opening the screen.
            If setupType = FwkConst.LocalType.Server Or setupType = FwkConst.LocalType.Standard Then
                Dim logic As New CmmSQLServerCheckLogicGW
                Dim MobileCheck As Boolean

                ' isUseMobile returning False blocks the screen because the SQL Server versions
                ' differ.
                MobileCheck = logic.isUseMobile(Me.UserContext)

                If MobileCheck = False Then
                    UIUtil.ShowErrorMessage("サーバ機とクライアント機のSQLServerのバージョンが異なるため、モバイルは利用できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Try
                Dim intExec As Boolean
                intExec = NextFormOpen(btnCmmMobile.FormID)
                If intExec = False Then
                    UIUtil.ShowErrorMessage("モバイル画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Framework.Library.Pap05InvalidOperationException
                UIUtil.ShowErrorMessage("モバイル画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As System.IO.FileNotFoundException
                UIUtil.ShowErrorMessage("モバイル画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                Throw New Pap05CommonUIException("モバイル画面を開けません。", ex)
            End Try
        Catch ex As Exception
            ' This overload also passes the exception to the message box.
            UIUtil.ShowErrorMessage("モバイル画面を開けません。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '共通システム設定
    Private Sub btnCmmSystemSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmSystemSettei.Click

        'uclBaseHeaderの再描画
        InitUserContext()

        'システム設定のボタン
        '業務区分を設定（共通はC2で設定）
        Me.UserContext.Komonsaki.BusinessKbn = "C2"

        Try
            'システム設定を開く
            Dim CmmSystemSettei As Boolean
            ' Same pattern as the other C2 handlers, opening the screen set on btnCmmSystemSettei.
            CmmSystemSettei = NextFormOpen(btnCmmSystemSettei.FormID)
            If CmmSystemSettei = False Then
                UIUtil.ShowErrorMessage("システム設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("システム設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("システム設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("システム設定画面を開けません。", ex)
        End Try

    End Sub

    '共通マスター設定インターフェース(設定系)
    Private Sub btnCmmMasterSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmMasterSettei.Click
        'uclBaseHeaderの再描画
        InitUserContext()

        'マスター設定のボタン
        '業務区分を設定（共通はC2で設定）
        Me.UserContext.Komonsaki.BusinessKbn = "C2"

        Try
            'マスター設定を開く
            Dim CmmMasterSettei As Boolean
            ' Same pattern as the other C2 handlers, opening the screen set on btnCmmMasterSettei.
            CmmMasterSettei = NextFormOpen(btnCmmMasterSettei.FormID)
            If CmmMasterSettei = False Then
                UIUtil.ShowErrorMessage("共通マスタ画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("共通マスタ画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("共通マスタ画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException("共通マスタ画面を開けません。", ex)
        End Try

    End Sub

#End Region


End Class
