' Wires this menu form's toolbar buttons and function keys to their actions, and saves completion
' flags when the form closes. The library, special-processing and number-management handlers
' follow one pattern. Each returns early when the selected client is deleted or invalid, rebuilds
' UserContext from InitialUserContext with a subsystem ID, copies the basic fiscal-year range into
' the working range, redraws the header, then acts. Each handler's Finally copies
' InitialUserContext back into UserContext, so the next handler starts from the same base. Closing
' calls KanryoKbnToroku and can cancel the close on SQL timeout or deadlock, and Closed then drops
' the form's gateway and data references.
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports System.IO

Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

    'システムID格納用配列

    '2017/10/05 顧問先ライブラリ、特別処理　Add for 保守 START
    ''' <summary>
    ''' 顧問先ライブラリボタンをクリック時に行う内容を記載します。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks>顧問先が選択されていない場合は処理を実施しない。</remarks>
    Private Sub btnKomonsakiLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiLibrary.Click
        ' One filter string is shared by both file dialogs below, so any file type can be picked.
        Const Filter As String = "すべてのファイル (*.*)|*.*"
        Const windowTitle As String = "顧問先ライブラリ"
        Try
            ' Exit Sub here still passes through Finally, so UserContext is reset even when
            ' nothing was opened.
            If CommonUIUtil.isKomonsakiDelete(UserContext) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Exit Sub
            End If

            Dim gw As New FwkFolderSettingLogicGW
            'ファンクションコントローラに渡すユーザーコンテキストを作成
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The working copy is tagged with the "Cmm" subsystem before the header values are
            ' applied.
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0 'VERSION0(非表示)
            ' Both contexts go to UpdateUserContext after the copy is taken. Finally copies
            ' InitialUserContext again, so changes made to it here outlive the reset, while
            ' changes made only to UserContext do not.
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader)
            CommonUIUtil.UpdateUserContext(InitialUserContext)

            '返還元事業年度を事業年度に格納
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            ' The displayed From/To range is overwritten by the basic range, whatever the header
            ' showed before.
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            ' The header is redrawn after the range overwrite so it shows the values just stored.
            Me.uclBaseHeader.RedrawByContextData()

            ' The folder is the export folder plus the client ID; for ID 123 it becomes the export
            ' path followed by \123. It is created when missing so the dialog can open inside it.
            Dim dir As String = gw.GetFolderPath(UserContext, "ExportFolderPath") & "\" & UserContext.Komonsaki.KomonsakiID
            If Not System.IO.Directory.Exists(dir) Then
                System.IO.Directory.CreateDirectory(dir)
            End If
            ' Remote logins by client users get the framework's dialog; all other users go through
            ' the membership check in the Else branch.
            If AccessController.Instance.isRemote AndAlso UserContext.User.IsKomonsakiUser Then
                'リモート多段ログインの場合
                Dim dialog As New JalnorexOpenFileDialog()
                dialog.InitialDirectory = dir
                dialog.Filter = Filter
                dialog.Title = windowTitle
                If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Process.Start opens the chosen file with the application associated with its
                    ' type.
                    System.Diagnostics.Process.Start(dialog.FileName)
                End If
            Else
                '以下は通常（リモート多段ログインでない場合）の処理
                Try
                    Dim hirobaLogicGw As New FwkHirobaLogicGW
                    ' The membership result picks the UI: False shows the standard file dialog,
                    ' True shows the library selection form.
                    Dim hantei As Boolean = NullReplace.NBool(hirobaLogicGw.GetKomonsakiBoxMember(UserContext, UserContext.User.UserID))
                    If hantei = False Then
                        Dim dialog As New System.Windows.Forms.OpenFileDialog()
                        dialog.InitialDirectory = dir
                        dialog.Filter = Filter
                        ' RestoreDirectory is set only in this branch, so the process's current
                        ' directory returns to its previous value after browsing.
                        dialog.RestoreDirectory = True
                        dialog.Title = windowTitle
                        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            System.Diagnostics.Process.Start(dialog.FileName)
                        End If
                    ElseIf hantei = True Then
                        '2017/10/13 　汎用機ライブラリ選択画面を表示する Add for 保守 START
                        Dim fLibSelect As New frmFwkLibSelect
                        ' The selection form receives the same title, folder and filter as the
                        ' file dialogs, and is shown modally with this form as owner.
                        fLibSelect.LoadMode = "1"
                        fLibSelect.InLibTitle = "顧問先ライブラリ"
                        fLibSelect.InLibPath = dir
                        fLibSelect.InLibFilter = "すべてのファイル (*.*)|*.*"
                        FormController.Instance.ShowDialog(fLibSelect, Me)
                        '2017/10/13 　汎用機ライブラリ選択画面を表示する Add for 保守 END
                    End If
                Catch ex As Exception
                    ' Failures in the dialog branch get their own message; folder lookup or
                    ' creation failures fall to the outer Catch.
                    Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
                    UIUtil.ShowErrorMessage("顧問先ライブラリ選択でエラーが発生しました。")
                End Try
            End If
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先ライブラリを開けません")
        Finally
            'ユーザーコンテキストを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

    ''' <summary>
    ''' 特別処理ボタン(F3)クリック時に「特別処理画面メニュー画面」を表示します
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks>顧問先が選択されていない場合、処理を抜ける</remarks>
    Private Sub btnSpecialSyori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialSyori.Click
        Try
            ' Same guard as the library button; leaving here still runs the Finally reset.
            If CommonUIUtil.isKomonsakiDelete(UserContext) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Exit Sub
            End If

            'ファンクションコントローラに渡すユーザーコンテキストを作成
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0 'VERSION0(非表示)
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader)
            CommonUIUtil.UpdateUserContext(InitialUserContext)

            '返還元事業年度を事業年度に格納
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            Me.uclBaseHeader.RedrawByContextData()

            ' A False result and each of the three exception types below lead to the same user
            ' message; only the exceptions are logged.
            Dim ret As Boolean = NextFormOpen(btnSpecialSyori.FormID)
            If Not ret Then
                UIUtil.ShowErrorMessage("特別処理画面を開けません。")
            End If

        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Finally
            'ユーザーコンテキストを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

    ''' <summary>
    ''' F12キー押下時に画面を閉じます。
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Try
            ' Close raises Closing, where completion flags are saved and the close can be
            ' cancelled.
            Me.Close()
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 顧問先別マイナンバー管理ボタンをクリック時に行う内容を記載します。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks>顧問先が選択されていない場合は処理を実施しない。</remarks>
    Private Sub btnCmmMyNumberKanriJT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmMyNumberKanriJT.Click

        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Exit Sub
            End If

            'ファンクションコントローラに渡すユーザーコンテキストを作成
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Only the "Nmb" subsystem ID sets this context apart from the other two button
            ' handlers.
            UserContext.SubSystemID = "Nmb"
            UserContext.SubSystemVersion = 0 'VERSION0(非表示)
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader)
            CommonUIUtil.UpdateUserContext(InitialUserContext)

            '返還元事業年度を事業年度に格納
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            Me.uclBaseHeader.RedrawByContextData()
            Dim ret As Boolean = NextFormOpen(btnCmmMyNumberKanriJT.FormID)
            If Not ret Then
                UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
            End If
        Catch ex As Framework.Library.Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Finally
            'ユーザーコンテキストを初期化
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

    ''' <summary>
    ''' 一覧に戻るボタンクリック時の処理
    ''' </summary>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        'ファンクションコントローラのAllCloseメソッドを呼び出し一覧に戻る
        FormController.Instance.AllClose()
    End Sub

#Region "INIファイルから指定キーの値を取得する処理"
    ''' <summary>
    ''' INIファイルから指定キーの値を取得する処理(VB6変換)
    ''' </summary>
    ''' <param name="ESR">検索するキー</param>
    ''' <returns>キーに対応する値</returns>
    ''' <remarks></remarks>
    Private Function STRPAPWIN(ByVal ESR As String) As String

        ' FreeFile returns a file number not in use, so this read does not collide with other open
        ' files.
        Dim FILENUMBER As Integer      'ファイルのオープン用
        Dim ESS As String              'INIファイルから読み込むデータ
        Dim I As Integer

        FILENUMBER = FreeFile()

        ' Reads JALNOREX.INI from the folder held in regPATH1 one line at a time, stopping at the
        ' first match.
        FileOpen(FILENUMBER, regPATH1 & "\JALNOREX.INI", OpenMode.Input)
        ' Lines are read in order, and the first matching line wins.
        While Not EOF(FILENUMBER)
            ESS = LineInput(FILENUMBER)
            ' LSet pads or cuts the line to the key's length, so this is a prefix match: key "ABC"
            ' also matches a line "ABCD=1".
            If ESR = LSet(ESS, ESR.Length) Then
                I = InStr(ESS, "=", CompareMethod.Text)
                ' Assigning the function name sets the return value. When no line matches, the
                ' function returns Nothing.
                STRPAPWIN = Trim(ESS.Substring(I))
                Exit While
            End If
        End While
        ' The file is closed whether or not a key matched, once the loop ends without an
        ' exception.
        FileClose(FILENUMBER)

    End Function
#End Region

    ''' <summary>
    ''' 完了区分を登録する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KanryoKbnToroku()
        ' Nothing is written when the collection is missing or empty, so closing proceeds with no
        ' database calls.
        If NaibuIDCollection Is Nothing Then
            Exit Sub
        ElseIf (NaibuIDCollection.Count < 1) Then
            Exit Sub
        End If
        Dim ContextData As UserContextData

        Try
            ' Each block pairs one checkbox with a fixed SSID index from 0 to 9 and writes only
            ' visible, enabled boxes, passing Checked as the value. A fresh copy of UserContext
            ' per block keeps one subsystem's ID and NaibuID from leaking into the next.
            If chkZai.Visible = True AndAlso chkZai.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(0)
                ' NaibuID comes from the collection's valid entry for this same subsystem,
                ' matching the SSID passed to the update.
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(0)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkZai.Checked, SSID(0))
            End If

            If chkGsk.Visible = True AndAlso chkGsk.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(1)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(1)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkGsk.Checked, SSID(1))
            End If

            If chkKus.Visible = True AndAlso chkKus.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(2)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(2)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkKus.Checked, SSID(2))
            End If

            If chkJgs.Visible = True AndAlso chkJgs.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(3)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(3)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkJgs.Checked, SSID(3))
            End If

            If chkHtt.Visible = True AndAlso chkHtt.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(4)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(4)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkHtt.Checked, SSID(4))
            End If

            If chkHts.Visible = True AndAlso chkHts.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(5)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(5)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkHts.Checked, SSID(5))
            End If

            If chkShz.Visible = True AndAlso chkShz.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(6)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(6)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkShz.Checked, SSID(6))
            End If

            If chkNen.Visible = True AndAlso chkNen.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(7)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(7)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkNen.Checked, SSID(7))
            End If

            If chkHcs.Visible = True AndAlso chkHcs.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(8)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(8)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkHcs.Checked, SSID(8))
            End If

            If chkKyu.Visible = True AndAlso chkKyu.Enabled = True Then
                ContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                ContextData.SubSystemID = SSID(9)
                ContextData.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(9)).NaibuID
                KKbnUpGW.UpdateKomonsakiShoriKbn(ContextData, chkKyu.Checked, SSID(9))
            End If

        Catch ex As Exception
            ' The error is logged and rethrown so the Closing handler can inspect its type and
            ' decide whether to cancel.
            Logger.Instance.WriteTrace(LogLevel.ERROR, "完了区分登録に失敗しました。", ex.ToString)
            Throw ex
        Finally
            ' The copy is cleared on both the success and failure paths.
            ContextData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 通常起動時スプラッシュウインドウを表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowSplash()

        ' File names are the help folder plus "spr", the subsystem ID and the version; for "Cmm"
        ' at version 0 they are sprCmm0.txt and sprCmm0.pdf.
        frmSplash = New frmKaiseiSplash()
        frmSplash.ShowDialog(UserContext.SubSystemVersion, PathInfo.GetHelpChmPath() & "spr" & UserContext.SubSystemID & UserContext.SubSystemVersion & ".txt", PathInfo.GetHelpChmPath() & "spr" & UserContext.SubSystemID & UserContext.SubSystemVersion & ".pdf", Me)

    End Sub

    ''' <summary>
    ''' 行クリック時の排他処理
    ''' </summary>
    Private Function ExclusionCheck() As Boolean
        ' The result is stored in the exResult field. On False, a message is looked up by key and
        ' shown, and False tells the caller not to proceed.
        exResult = CommonExclusionUtil.GyomuExclusionCheck(UserContext, exDetailesFuncID)
        If exResult = False Then
            Dim fwkMsgGW As New FwkMessageInfoLogicGW
            Dim messageInfoResult As MessageInfoData
            messageInfoResult = New MessageInfoData()
            messageInfoResult = fwkMsgGW.GetMessageInfo(UserContext, "Exclusion_Err_JimushoOrKomonsaki", "", "", "", "", "", "")
            UIUtil.ShowErrorMessage(messageInfoResult.MessageContents)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 閉じる場合、処理を行う
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub frmCmmHojinMenu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The wait cursor covers the database writes in KanryoKbnToroku.
        Me.Cursor = Cursors.WaitCursor

        Try
            '「終了」ボタンクリック時に完了区分マスタへの登録処理を実行
            KanryoKbnToroku()
        Catch ex As Exception
            ' A timeout or deadlock cancels the close so the user can press 終了 again. Any other
            ' error is logged and shown, but the form still closes.
            Select Case CommonUIUtil.GetExceptionBaseType(ex)
                Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                    UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「終了」ボタンを押してください。")
                    e.Cancel = True
                Case Else
                    Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
                    UIUtil.ShowErrorMessage("完了チェック設定の登録処理に失敗しました。" & vbCrLf & ex.Message)
            End Select
        End Try

        ' The cursor is reset after both success and handled failure, including when the close was
        ' cancelled.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' フォームクローズ時
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub frmCmmHojinMenu_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            ' After the form is gone, its gateways, result data and collection are released; a
            ' failure here is only logged.
            KKbnUpGW = Nothing
            KanryoHyojiResultData = Nothing
            KanryoHyojiGW = Nothing
            menuJimusyoInfoGW = Nothing
            menuJimusyoResult = Nothing
            kUtilGW = Nothing
            RegUtil = Nothing
            NaibuIDCollection = Nothing
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, "法人申告メニュー画面を閉じる際にエラーが発生しました。", ex.ToString)
        End Try
    End Sub

    End Class
