' Runs a client-level menu form that opens the financial accounting, payroll, e-filing, my-number,
' library, basic-info and year-transfer screens for the client held in UserContext. On load it
' copies UserContext into m_initialUserContext, loads the completion-check boxes and button
' permissions, and checks license deadlines. Each launch handler rebuilds UserContext from that
' copy, sets the subsystem ID and version, opens the next form, and copies the snapshot back
' afterwards. The completion-check states gathered in m_NaibuIDCollection are written by
' SaveKanryoKubun when the form closes and before the transfer wizard runs. The basic-info and
' transfer handlers also replace the snapshot after reloading the client's data.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.IO
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway


''' <summary>
''' Calls MyBase.NextFormOpen with a button's FormID to open the next screen, once with an extra
''' data holder for e-filing; the handlers below decide whether the call is reached.
''' </summary>
Public Class frmCmmCloudKigyoMenu
    Inherits MenuBase


#Region "メンバ"
    ''' <summary>
    ''' Gateway that reads per-subsystem ShoriKbn data (DataVersion, SubSystemUseFlg,
    ''' FromJigyoNendo) and data versions for the launch handlers and btnDssEtaxControl; it is
    ''' released in MyClosed.
    ''' </summary>
    Private m_kUtilGW As FwkKomonsakiUtilLogicGW
    ''' <summary>
    ''' Snapshot of UserContext taken in MyLoad after BusinessKbn is set to "CLK". Launch handlers
    ''' build their working context from a copy of it and copy it back in Finally, so settings made
    ''' for one subsystem do not carry over to the next button.
    ''' </summary>
    Private m_initialUserContext As UserContextData
    ''' <summary>
    ''' Starts empty. MyLoad fills it with the Zai and Nky entries only when completion display is
    ''' on and the prior-year ID check passes. SaveKanryoKubun does nothing while it is empty or
    ''' Nothing, and MyClosed sets it to Nothing.
    ''' </summary>
    Private m_NaibuIDCollection As KomonsakiValidNaibuIDCollection

    ''' <summary>
    ''' Created once with the form and passed to NextFormOpen by the e-filing handler, which sets
    ''' MenuKbn to "4" before each use.
    ''' </summary>
    Private m_dssMenuDataHolder As MenuDataHolder = New MenuDataHolder
    ''' <summary>
    ''' Subsystem limit date list stored by CheckLisence and handed to frmCmmLisenceLimit when the
    ''' warning link is clicked.
    ''' </summary>
    Private lisenceLimitData As DataTable
    ''' <summary>
    ''' Status from the subsystem license check. A value of 2 or 3 makes the warning label visible
    ''' and lets the link open the limit dialog.
    ''' </summary>
    Private lisenceStatus As Integer
    ''' <summary>
    ''' Status from the client license check. 2 selects the "deadline approaching" text and 3 the
    ''' "deadline passed" text in the link handler.
    ''' </summary>
    Private komonsakistatus As Integer
    ''' <summary>
    ''' Client license expiry date, shown in the link message in yyyy年MM月dd日 format.
    ''' </summary>
    Private komonsakiKigen As DateTime

    ''' <summary>システムID（財務会計）</summary>
    Const SubSystemIDZaimu As String = "Zai"

    ''' <summary>システムID（給与計算）</summary>
    Const SubSystemIDKyuyo As String = "Nky"

    ''' <summary>システムID（個人顧問管理）</summary>
    Const SubSystemIDKojin As String = "Koj"

    ''' <summary>電子申告</summary>
    Private Const SubSystemIDDenshiShinkoku As String = "Dss"

#End Region

    ''' <summary>
    ''' Creates the gateway and an empty collection here so MyLoad and the click handlers can use
    ''' them without null checks.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        m_kUtilGW = New FwkKomonsakiUtilLogicGW
        m_NaibuIDCollection = New KomonsakiValidNaibuIDCollection
    End Sub

    '業務処理メニュー表示
    Private Sub MyLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: BusinessKbn is set and the header redrawn before the snapshot is
        ' taken, so every context rebuilt from m_initialUserContext carries "CLK".
        Try
            Dim kanryoHyojiKbn As Boolean = False

            Dim kanryoHyojiBizDac As New CmmKanryoHyojiBusinessLogicGW
            '完了表示区分が事務所で保持するか顧問先で保持するか否かので処理分岐
            UserContext.Komonsaki.BusinessKbn = "CLK"
            ' Redraws the header so it shows the BusinessKbn just assigned.
            uclBaseHeader.RedrawByContextData()

            ' The completion-display flag is read with the "CLK" context. The snapshot is taken
            ' right after, before any subsystem fields change.
            Dim kanryoKbn As DataSet = kanryoHyojiBizDac.GetKanryoKbn(UserContext)
            m_initialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            Try
                ' Any failure reading the first row (no table, no row, or a value that will not
                ' convert) falls back to False, which hides both labels and both checkboxes.
                kanryoHyojiKbn = NullReplace.NBool(kanryoKbn.Tables(0).Rows(0)("KanryoHyojiKbn"))
            Catch ex As Exception
                kanryoHyojiKbn = False
            End Try
            lblKanryo1.Visible = kanryoHyojiKbn
            lblKanryo2.Visible = kanryoHyojiKbn
            chkZai.Visible = kanryoHyojiKbn
            chkKyu.Visible = kanryoHyojiKbn

            ' The checkbox states are loaded only when display is on and the prior-year NaibuID
            ' check passes. If the check fails, a warning is shown, the collection stays empty,
            ' and SaveKanryoKubun later writes nothing.
            If kanryoHyojiKbn Then
                Dim zensu As New CmmTransferControllLogicGW
                If Not zensu.CheckZennenNaibuID(UserContext, UserContext.Komonsaki.NaibuID) Then
                    CommonUIUtil.ShowTechnicalSupportMessage(UserContext, Me, _
                        "警告", System.Windows.Forms.MessageBoxIcon.Exclamation, _
                        "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & _
                        System.Environment.NewLine & _
                        "お手数ですが、テクニカルセンターに連絡してください。")
                Else
                    ' Both subsystem IDs are added first because GetValidNaibuIDCollection takes
                    ' the collection as input and returns the one used from then on.
                    m_NaibuIDCollection.Add(SubSystemIDZaimu)
                    m_NaibuIDCollection.Add(SubSystemIDKyuyo)

                    m_NaibuIDCollection = kanryoHyojiBizDac.GetValidNaibuIDCollection(UserContext, _
                                                                                   m_NaibuIDCollection)

                    ' The financial box is read with no Nothing guard, while the payroll entry
                    ' below is guarded because it may be missing.
                    chkZai.Checked = m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(SubSystemIDZaimu).ShorijokyoKbn

                    ' With no payroll entry the box is unchecked and disabled. SaveKanryoKubun
                    ' writes only boxes that are both Visible and Enabled, so this entry is never
                    ' written.
                    If Not m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(SubSystemIDKyuyo) Is Nothing Then
                        chkKyu.Checked = m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(SubSystemIDKyuyo).ShorijokyoKbn
                    Else
                        chkKyu.Checked = False
                        chkKyu.Enabled = False
                    End If


                End If


            End If

            ' Each button's Enabled comes from GetSubSytemPermission for that subsystem and
            ' current user. btnDssEtaxControl later reads btnKyu.Enabled, so this must run before
            ' it.
            btnZai.Enabled = GetSubSytemPermission(SubSystemIDZaimu)
            btnKyu.Enabled = GetSubSytemPermission(SubSystemIDKyuyo)
            ' This runs after the checkmark block, so these assignments decide the final Enabled
            ' state of both checkboxes. The payroll box also stays disabled if that block disabled it.
            chkZai.Enabled = btnZai.Enabled
            chkKyu.Enabled = btnKyu.Enabled AndAlso chkKyu.Enabled

            'マイナンバー管理権限を料金プランによって他の権限に優先して判断する。
            Dim permitMyNumber As FwkConst.LicenceFuncPermissionKbn = AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID)

            ' Only NoFunc disables the my-number button; any other result leaves it as it was.
            If permitMyNumber = FwkConst.LicenceFuncPermissionKbn.NoFunc Then
                '使用機能を持たないならば、メニューを無効にする。
                btnCmmMyNumberKanriJT.Enabled = False
            End If

            '電子申告ボタン
            btnDssEtaxControl()

            ' Sets the function-key bar; the handlers further down cover F2, F11, F12 and
            ' Shift+F12.
            SetFunctionEnabled()

            ' For an individual client, when ResetMyNumber returns True the basic-info button is
            ' clicked in code, so that dialog opens during load, before CheckLisence runs.
            If IsKojinKomonsaki(UserContext) AndAlso CommonUIUtil.ResetMyNumber(UserContext) Then
                btnKomonsakiBasicInfo.PerformClick()
            End If
            ' Runs last, so an exception anywhere above skips it and the warning label stays in
            ' its designer state.
            CheckLisence()

        Catch ex As Exception
            ' Any failure during load is logged and reported, but the form itself stays open.
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("法人メニュー画面の表示に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Shows up to two dialogs in sequence: the subsystem limit dialog first, then the client
    ''' message. Both appear when both statuses are 2 or 3.
    ''' </summary>
    Private Sub lblSubsystemLimit_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblSubsystemLimit.LinkClicked

        If lisenceStatus = 2 Or lisenceStatus = 3 Then
            Dim formlimit As New frmCmmLisenceLimit
            formlimit.LisenceLimit = lisenceLimitData
            formlimit.Status = lisenceStatus
            Try
                ' Finally disposes the limit form even if ShowDialog throws.
                FormController.Instance.ShowDialog(formlimit, Me)
            Finally
                formlimit.Dispose()
            End Try
        End If

        If komonsakistatus = 2 Or komonsakistatus = 3 Then
            Dim title As String = ""
            ' Only 2 and 3 reach this Select, so title is always set; the date line is labeled 期限
            ' for 2 and 期限切れ for 3.
            Select Case komonsakistatus
                Case 2
                    title = "顧問先ライセンスの契約期限が近づいています。" & vbCrLf &
                            "ご利用を継続される場合は、顧問先ライセンスの更新が必要です。" & vbCrLf &
                            "担当の当社営業所までご連絡ください。" & vbCrLf &
                            vbCrLf &
                            vbCrLf &
                            "【期限：" & Format(komonsakiKigen, "yyyy年MM月dd日") & "】"
                Case 3
                    title = "顧問先ライセンスの契約期限が過ぎました。" & vbCrLf &
                            "ご利用を継続される場合は、顧問先ライセンスの更新が必要です。" & vbCrLf &
                            "担当の当社営業所までご連絡ください。" & vbCrLf &
                            "※この通知は、期限後1ヶ月経過まで表示します。" & vbCrLf &
                            vbCrLf &
                            "【期限切れ：" & Format(komonsakiKigen, "yyyy年MM月dd日") & "】"
            End Select
            ' Using disposes the message form after the modal call returns.
            Using frm As frmFwkMessageInfo = New frmFwkMessageInfo("ライセンスの有効期限を確認してください", title, MessageBoxButtons.OK, MessageBoxIcon.Warning, False)

                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    '業務処理メニュー終了処理
    Private Sub MyClosing(ByVal sender As System.Object, _
                          ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Completion states are written when the form closes. On an SQL timeout or deadlock,
        ' e.Cancel keeps the form open so the user can press End again. Any other error is logged
        ' and shown, and the close goes ahead.
        Try
            SaveKanryoKubun()
        Catch ex As Exception
            Select Case CommonUIUtil.GetExceptionBaseType(ex)
                Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                    UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「終了」ボタンを押してください。")
                    ' Cancelling here also stops a close started by F11 or the top-menu button,
                    ' since both call Me.Close.
                    e.Cancel = True

                Case Else
                    Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
                    UIUtil.ShowErrorMessage("完了チェック設定の登録処理に失敗しました。" & vbCrLf & ex.Message)
                    Exit Sub
            End Select

        End Try
    End Sub

    '業務処理メニュー終了処理
    Private Sub MyClosed(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) Handles MyBase.Closed

        ' Drops the gateway, collection and snapshot after the form has closed. With the
        ' collection at Nothing, a later SaveKanryoKubun call does nothing.
        Try
            m_kUtilGW = Nothing
            m_NaibuIDCollection = Nothing
            m_initialUserContext = Nothing
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, "Closed イベントで例外が発生しました。", ex.ToString())
            Throw
        End Try
    End Sub

    Private Sub btnZai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZai.Click
        ' Deleted or invalid clients return before any context change. The Finally below still
        ' runs and copies the snapshot back.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If


            ' Backup of the current context, put back only when the subsystem has no NaibuID.
            Dim bakusersContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

            ' Builds the working context from the snapshot, then sets the subsystem ID and a first
            ' version taken from ShoriKbn DataVersion before UpdateContextBySubSystem is called.
            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            UserContext.SubSystemID = SubSystemIDZaimu
            UserContext.SubSystemVersion = m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDZaimu).DataVersion
            UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SubSystemIDZaimu)
            ' A NaibuID of 0 after the update means no financial record is set up for this client.
            ' The backup is restored and an error shown; the Finally then replaces the context
            ' with the snapshot anyway.
            If UserContext.Komonsaki.NaibuID = 0 Then
                UserContext = bakusersContext
                UIUtil.ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If


            ' Replaces the provisional DataVersion with the value GetSubSystemDataVersion returns
            ' for the updated context.
            UserContext.SubSystemVersion = m_kUtilGW.GetSubSystemDataVersion(UserContext, SubSystemIDZaimu)

            ' The use flag is read again with the updated context; a False flag stops the launch
            ' with the same message as the NaibuID check.
            If m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDZaimu).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("財務会計は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Individual clients must pass the my-number reset check. If the Koj subsystem is in
            ' use, its data is converted with ConvertTable3 before the financial screen opens.
            If IsKojinKomonsaki(UserContext) Then
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    Return
                End If

                If m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDKojin).SubSystemUseFlg Then
                    ' The conversion runs on a context returned by
                    ' GetSubSystemUserContextbyJigyoNendoisMatch, and Finally restores
                    ' wk_UserContext, so the launch continues with the financial context. A
                    ' conversion error is only logged and shown; it does not stop the launch.
                    Dim wk_UserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)
                    Try
                        ' When no matching context comes back, the conversion is skipped.
                        Me.UserContext = FwkKomonsakiUtil.GetSubSystemUserContextbyJigyoNendoisMatch(UserContext, SubSystemIDKojin)
                        If Not Me.UserContext Is Nothing Then
                            FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me, False)
                        End If
                    Catch ex As Exception
                        Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
                        UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        Me.UserContext = wk_UserContext
                    End Try
                End If
            End If

            ' ShowSplash builds its file name from SubSystemID and SubSystemVersion, so it must
            ' run after both are final. A failed exclusion check returns before the header or
            ' snapshot are updated.
            ShowSplash()
            '財務スタート共通のチェック等が含まれているので共通関数を使用する
            If Not ExclusionCheck() Then Return

            ' Pushes the working context to the header and updates the snapshot through the same
            ' helper just before the next form opens.
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(m_initialUserContext, Nothing, Nothing)

            ' A False result from NextFormOpen is reported. Exceptions from opening the form go to
            ' the Catch clauses below.
            If Me.NextFormOpen(btnZai.FormID) = False Then
                UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


        Catch ex As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", _
                                    "SystemName", "財務会計システム")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As System.ComponentModel.Win32Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("財務会計メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every exit, including the early returns: the context is rebuilt from the
            ' snapshot, the fiscal-year range is reset to the basic range, and the header is
            ' redrawn.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as btnZai_Click for the Nky subsystem, without the Koj data conversion step.
    ''' </summary>
    Private Sub btnKyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKyu.Click
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            ' Used only to put the context back when UpdateContextBySubSystem yields NaibuID 0.
            Dim bakusersContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)
            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            UserContext.SubSystemID = SubSystemIDKyuyo
            ' Provisional version for UpdateContextBySubSystem; replaced after the NaibuID check
            ' by GetSubSystemDataVersion.
            UserContext.SubSystemVersion = m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDKyuyo).DataVersion
            UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(UserContext, SubSystemIDKyuyo)
            ' NaibuID 0 means payroll is not set up for this client; the backup is restored and
            ' the launch stops.
            If UserContext.Komonsaki.NaibuID = 0 Then
                UserContext = bakusersContext
                UIUtil.ShowErrorMessage("給与計算は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            UserContext.SubSystemVersion = m_kUtilGW.GetSubSystemDataVersion(UserContext, SubSystemIDKyuyo)

            ' A cleared use flag also stops the launch, with the same message as the NaibuID
            ' check.
            If m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDKyuyo).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("給与計算は、使用可能な設定になっていないため、処理できません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Individual clients must pass the my-number reset check before the splash and
            ' exclusion check.
            If IsKojinKomonsaki(UserContext) Then
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    Return
                End If
            End If

            ' Splash and exclusion check run after the subsystem fields are set; a failed
            ' exclusion check returns before the header or snapshot are updated.
            ShowSplash()
            If Not ExclusionCheck() Then Return

            ' Updates the header and the snapshot through the same helper just before the payroll
            ' menu opens.
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(m_initialUserContext, Nothing, Nothing)

            ' A False result is reported; exceptions from opening are handled by the Catch clauses
            ' below.
            If MyBase.NextFormOpen(btnKyu.FormID) = False Then
                UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


        Catch ex As Pap05AssemblyV11Exception
            ' An old assembly environment shows the keyed message with the payroll system name;
            ' other exception types show the generic text.
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowMessage(UserContext, "Cmm_Err_OldEnvironmentDll", _
                                    "SystemName", "給与計算システム")
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As System.ComponentModel.Win32Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Always restores the snapshot, resets the fiscal-year range to the basic range and
            ' redraws the header, as btnZai_Click does.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    '顧問先ライブラリ
    Private Sub btnKomonsakiLibrary_Click(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles btnKomonsakiLibrary.Click

        ' Opens the client's file folder. SubSystemID is "Cmm" with version 0, and the fiscal-year
        ' range is reset to the basic range before the folder path is built.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            ' Individual clients must pass the my-number reset check before the context is
            ' changed.
            If IsKojinKomonsaki(UserContext) Then
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    Return
                End If
            End If

            ' Builds the working context from the snapshot and sets the fixed common subsystem
            ' values.
            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            UserContext.SubSystemID = "Cmm"
            UserContext.SubSystemVersion = 0

            ''事業年度移動は有効
            ''法人・個人切り替えは、有効
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            ' Updates the snapshot through the same helper after the header is updated.
            CommonUIUtil.UpdateUserContext(m_initialUserContext, Nothing, Nothing)

            '事業年度は最新のもの
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            ' Resets the end of the range together with its start so the header shows the basic
            ' fiscal year.
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            '顧問先ライブラリ
            Dim exportFolderPath As String
            Dim fwkFolderSettingGw As New FwkFolderSettingLogicGW
            ' The folder is the ExportFolderPath setting joined with KomonsakiID. It is created if
            ' it does not exist, and Directory.CreateDirectory also creates any missing parent
            ' folders.
            exportFolderPath = fwkFolderSettingGw.GetFolderPath(UserContext, "ExportFolderPath")
            Dim actPath As String = Path.Combine(exportFolderPath, UserContext.Komonsaki.KomonsakiID)
            If Not System.IO.Directory.Exists(actPath) Then
                System.IO.Directory.CreateDirectory(actPath)
            End If

            ' Errors while choosing or opening a file get their own message here; errors before
            ' this point, such as the folder lookup, go to the outer Catch.
            Try
                Dim kGW As New FwkHirobaLogicGW
                ' Box members get the library selection form with LoadMode "1" and the client
                ' folder. Other users get a standard open-file dialog, and the file they pick is
                ' opened with its associated program through Process.Start.
                Dim isKomonsakiBoxMember As Boolean = kGW.GetKomonsakiBoxMember(UserContext, UserContext.User.UserID)

                If isKomonsakiBoxMember Then
                    Dim selectKind As New frmFwkLibSelect
                    selectKind.LoadMode = "1"
                    selectKind.InLibTitle = "顧問先ライブラリ"
                    selectKind.InLibPath = actPath
                    selectKind.InLibFilter = "すべてのファイル (*.*)|*.*"

                    FormController.Instance.ShowDialog(selectKind, Me)
                Else
                    Dim ofd As New OpenFileDialog
                    ofd.InitialDirectory = actPath
                    ofd.Filter = "すべてのファイル (*.*)|*.*"
                    ofd.RestoreDirectory = True
                    ofd.Title = "顧問先ライブラリ"
                    If (ofd.ShowDialog() = DialogResult.OK) Then
                        System.Diagnostics.Process.Start(ofd.FileName)
                    End If
                End If
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
                UIUtil.ShowErrorMessage("顧問先ライブラリ選択でエラーが発生しました。")
            End Try

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先ライブラリを開けません")
        Finally
            ' Restores the snapshot on every exit. Unlike the subsystem launches it does not
            ' redraw the header here.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
        End Try
    End Sub

    'マイナンバー管理モード
    Private Sub btnCmmMyNumberKanriJT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCmmMyNumberKanriJT.Click

        ' Opens the my-number management menu with SubSystemID "Nmb" and version 0, after the same
        ' deleted, invalid and my-number reset checks as the other handlers.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            If IsKojinKomonsaki(UserContext) Then
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    Return
                End If
            End If

            ' Builds the working context from the snapshot, then updates the header and snapshot
            ' before resetting the fiscal-year range to the basic range.
            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            UserContext.SubSystemID = "Nmb"
            UserContext.SubSystemVersion = 0

            ''事業年度移動は有効
            ''法人・個人切り替えは、有効
            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            CommonUIUtil.UpdateUserContext(m_initialUserContext, Nothing, Nothing)

            '事業年度は最新のもの
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' A False result is reported; exceptions are caught below.
            If MyBase.NextFormOpen(btnCmmMyNumberKanriJT.FormID) = False Then
                UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


        Catch ex As Pap05InvalidOperationException
            ' No splash or exclusion check is run for this menu, so only open failures are handled
            ' here.
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Restores the snapshot on every exit without redrawing the header.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
        End Try
    End Sub

    '顧問先基本情報
    Private Sub btnKomonsakiBasicInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKomonsakiBasicInfo.Click
        ' Opens the basic-info dialog, then reloads the client's row and makes it the new
        ' snapshot, so later launches use the edited data. Unlike the other handlers it has no
        ' my-number reset check.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            ''事業年度移動は無効
            ''法人・個人切り替えは、無効
            ''詳細操作パネル機能なし
            CommonUIUtil.UpdateUserContext(m_initialUserContext, uclBaseHeader, Nothing)

            '事業年度は最新のもの
            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            ' Resets the fiscal-year range to the basic range on a fresh copy of the snapshot
            ' before the dialog opens.
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
            ' Redraws the header so it shows the reset range before the dialog opens.
            uclBaseHeader.RedrawByContextData()

            '法人個人の区別があるため、文字列にて生成
            Dim className As String = "frmCmmKomonsakiInfo"
            ' Kubun 0 opens frmCmmKomonsakiInfo; any other Kubun, including values other than 1,
            ' opens frmCmmKomonsakiInfoKojin.
            If Not Me.IsHojinKomonsaki(Me.UserContext) Then
                className = "frmCmmKomonsakiInfoKojin"
            End If

            Dim form As FormBase = Nothing
            Try
                ' The form is created by class name from Common2.UI.dll. A Nothing result and an
                ' exception both show the same message and exit, which skips the reload below.
                form = DirectCast(InstanceUtil.CreateInstance("Common2.UI.dll", className), FormBase)
                If form Is Nothing Then
                    UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[Common2.UI.dll][" & className & "]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                FormController.Instance.ShowDialog(form, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
                UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[Common2.UI.dll][" & className & "]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Finally
                ' Only clears the local reference; the dialog itself is not disposed here.
                form = Nothing
            End Try


            '最新の顧問先選択メニューから情報を取得する必要があるため
            Dim zensu As New CmmTransferControllLogicGW
            ' The reload looks up the row by JimushoID and the current NaibuID and expects at
            ' least one row. An empty table throws and is reported by the outer Catch, leaving the
            ' snapshot unchanged.
            Dim ds As DataSet = zensu.GetKomonsakiInfo(Me.UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)
            ' Overwrites IDs, name, basic and current fiscal-year range and closing month and day
            ' from the first row. Both ranges get the same dates, so the current range starts
            ' equal to the basic one.
            With ds.Tables(0).Rows(0)
                UserContext.Komonsaki.KomonsakiID = NullReplace.NStr(.Item("KomonsakiID"))
                UserContext.Komonsaki.Name = NullReplace.NStr(.Item("KomonsakiName"))
                UserContext.Komonsaki.FromBasicJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToBasicJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.FromJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.ShimebiMonth = NullReplace.NInt(.Item("ShimebiMonth"))
                UserContext.Komonsaki.ShimebiDay = NullReplace.NInt(.Item("ShimebiDay"))
            End With

            ' Replacing the snapshot is what makes later button handlers see the reloaded client
            ' data.
            m_initialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            uclBaseHeader.RedrawByContextData()

            ' The e-filing rule reads ShoriKbn data through the refreshed context, so it is
            ' evaluated again.
            btnDssEtaxControl()

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '処理年度更新
    Private Sub btnTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        ' Moves the client to its next fiscal year. The states are saved and the wizard shown,
        ' then the context is switched to the first row that starts after the current basic year,
        ' and the checkboxes are reloaded for it.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            If IsKojinKomonsaki(UserContext) Then
                If Not CommonUIUtil.CheckMyNumberResetFlg(UserContext) Then
                    Return
                End If
            End If

            ' A context flagged IsKanendo is refused with message Cmm_Err_Menu001 before anything
            ' is saved.
            If (UserContext.IsKanendo) Then
                UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu001")
                Return
            End If


            Dim zensu As New CmmTransferControllLogicGW
            ' The client must have ParentKbn True; otherwise Cmm_Err_Menu002 is shown. An empty
            ' result throws and reaches the outer Catch.
            Dim ds As DataSet = zensu.GetKomonsakiInfo(Me.UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)
            Dim parentKbn As Boolean = NullReplace.NBool(ds.Tables(0).Rows(0).Item("ParentKbn"))
            If parentKbn = False Then
                UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu002")
                Return
            End If

            ' Completion states are saved before the wizard. A timeout or deadlock stops the
            ' transfer with a retry message, and any other error is rethrown to the outer handler.
            Try
                SaveKanryoKubun()
            Catch ex As Exception
                Select Case CommonUIUtil.GetExceptionBaseType(ex)
                    Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                        UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「処理年度更新」ボタンを押してください。")
                        Return
                    Case Else
                        Throw
                End Select
            End Try


            ' Backup taken after the header update; it is restored when the wizard is cancelled
            ' and again before the new fiscal year is looked up.
            CommonUIUtil.UpdateUserContext(UserContext, Me.uclBaseHeader, Nothing)
            Dim backupUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            ' Assigned only after the wizard closes; the Finally below checks it for Nothing
            ' before closing.
            Dim progress As JalnorexProgressDialog
            ''事業年度移動は有効
            ''法人・個人切り替えは、有効
            ''詳細操作パネル機能なし
            CommonUIUtil.UpdateUserContext(m_initialUserContext, uclBaseHeader, Nothing)

            ' The Using block disposes the wizard. On Cancel UserContext is restored from
            ' backupUserContext and the method returns.
            Using getkanryo As New frmCmmTransferWizard()

                ' The wizard sees a copy of the snapshot with BusinessKbn "H" for a corporate
                ' client and "K" otherwise, an empty SubSystemID, version 0 and the basic
                ' fiscal-year range.
                UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
                UserContext.Komonsaki.BusinessKbn = If(Me.IsHojinKomonsaki(Me.UserContext), "H", "K")

                UserContext.SubSystemID = String.Empty
                UserContext.SubSystemVersion = 0
                '事業年度は最新のもの
                UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
                UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo
                uclBaseHeader.RedrawByContextData()

                ' 1 for a corporate client, 2 for any other Kubun.
                getkanryo.CallGyomuShoriMenu = If(Me.IsHojinKomonsaki(Me.UserContext), 1, 2)
                ' Only Cancel stops here; any other dialog result goes on to the reload.
                If FormController.Instance.ShowDialog(getkanryo, Me) = Windows.Forms.DialogResult.Cancel Then
                    UserContext = FormController.Instance.Copy2NewUserContext(backupUserContext)
                    uclBaseHeader.RedrawByContextData()
                    Exit Sub
                End If
            End Using

            Try
                ' A timer-driven progress dialog with no text stays open while the new fiscal year
                ' is loaded, and Finally closes it.
                progress = New JalnorexProgressDialog
                progress.Title = "ロード"
                progress.UseTimer = True
                progress.TextVisible = False
                progress.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
                progress.Message = "起動中です･･･"
                progress.Show(Me)

                Me.Cursor = Cursors.WaitCursor
                ' The lookup starts from the backup, so the comparison below uses the basic range
                ' that was current before the wizard.
                UserContext = FormController.Instance.Copy2NewUserContext(backupUserContext)
                Dim getnew As DataSet = (New CmmTransferControllLogicGW).GetKomonsakiInfoByKomonsakiID(Me.UserContext, UserContext.JimushoID, UserContext.Komonsaki.KomonsakiID)

                Dim findRowIndex As Integer
                ' Takes the first row, in returned order, whose FromJigyoNendo is later than the
                ' current basic start; rows with a null start are skipped. If the basic start is
                ' in year Y and rows start in Y and Y+1, the Y+1 row is taken. If no row is later,
                ' the context and snapshot stay as before.
                For findRowIndex = 0 To getnew.Tables(0).Rows.Count - 1
                    If getnew.Tables(0).Rows(findRowIndex).Item("FromJigyoNendo") Is DBNull.Value Then
                        Continue For
                    End If

                    If UserContext.Komonsaki.FromBasicJigyoNendo < CType(getnew.Tables(0).Rows(findRowIndex).Item("FromJigyoNendo"), Date) Then
                        UserContext.Komonsaki.NaibuID = CType(getnew.Tables(0).Rows(findRowIndex).Item("NaibuID"), Integer)
                        UserContext.Komonsaki.FromBasicJigyoNendo = CType(getnew.Tables(0).Rows(findRowIndex).Item("FromJigyoNendo"), Date)
                        UserContext.Komonsaki.ToBasicJigyoNendo = CType(getnew.Tables(0).Rows(findRowIndex).Item("ToJigyoNendo"), Date)

                        UserContext.Komonsaki.FromJigyoNendo = CType(getnew.Tables(0).Rows(findRowIndex).Item("FromJigyoNendo"), Date)
                        UserContext.Komonsaki.ToJigyoNendo = CType(getnew.Tables(0).Rows(findRowIndex).Item("ToJigyoNendo"), Date)
                        UserContext.Komonsaki.ShimebiMonth = NullReplace.NInt(getnew.Tables(0).Rows(findRowIndex).Item("ShimebiMonth"))
                        UserContext.Komonsaki.ShimebiDay = NullReplace.NInt(getnew.Tables(0).Rows(findRowIndex).Item("ShimebiDay"))
                        ' The chosen row becomes the new snapshot, so later launches open the new
                        ' fiscal year.
                        m_initialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
                        uclBaseHeader.RedrawByContextData()
                        Exit For
                    End If
                Next

                ' The prior-year NaibuID is checked for the context now in use; on failure the
                ' checkboxes keep their old states.
                If Not (New CmmTransferControllLogicGW).CheckZennenNaibuID(UserContext, UserContext.Komonsaki.NaibuID) Then
                    CommonUIUtil.ShowTechnicalSupportMessage(UserContext, Me, _
                       "警告", System.Windows.Forms.MessageBoxIcon.Exclamation, _
                       "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & _
                       System.Environment.NewLine & _
                       "お手数ですが、テクニカルセンターに連絡してください。")
                Else

                    Dim kanryoHyojiBizDac As New CmmKanryoHyojiBusinessLogicGW
                    ' Refreshes the collection for the new context, passing the existing
                    ' collection as input.
                    Me.m_NaibuIDCollection = kanryoHyojiBizDac.GetValidNaibuIDCollection(UserContext, Me.m_NaibuIDCollection)

                    Dim kanryoKbn As DataSet = kanryoHyojiBizDac.GetKanryoKbn(UserContext)
                    Dim kanryoHyojiKbn As Boolean = False
                    Try
                        ' Here the flag is converted with CType instead of NullReplace.NBool; any
                        ' failure still yields False and leaves the boxes unchanged.
                        kanryoHyojiKbn = CType(kanryoKbn.Tables(0).Rows(0)("KanryoHyojiKbn"), Boolean)
                    Catch ex As Exception
                        kanryoHyojiKbn = False
                    End Try

                    If kanryoHyojiKbn Then
                        ' The two arrays are matched by index, so chkZai goes with Zai and chkKyu
                        ' with Nky. A missing entry unchecks and disables its box; a box with an
                        ' entry keeps whatever Enabled state it already had.
                        Dim subSystemBox() As JalnorexCheckEditor _
                           = {chkZai, chkKyu}
                        Dim subSystemIDBox() As String _
                            = {SubSystemIDZaimu, SubSystemIDKyuyo}


                        For loopFlg As Integer = 0 To subSystemBox.Length - 1
                            If Not m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(subSystemIDBox(loopFlg)) Is Nothing Then
                                subSystemBox(loopFlg).Checked _
                                    = m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(subSystemIDBox(loopFlg)).ShorijokyoKbn
                            Else
                                subSystemBox(loopFlg).Checked = False
                                subSystemBox(loopFlg).Enabled = False
                            End If
                        Next

                        ' Repaints at once, while the progress dialog is still shown.
                        Me.Refresh()
                    End If

                End If

            Catch ex As Exception
                ' A timeout or deadlock during the reload asks the user to close the system menu;
                ' other errors are logged and shown with their message.
                Select Case CommonUIUtil.GetExceptionBaseType(ex)
                    Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                        UIUtil.ShowErrorMessage("他で使用中のため、システムメニューを一度、終了してください。")
                    Case Else
                        Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
                        UIUtil.ShowErrorMessage("処理年度更新画面処理でエラーが発生しました。" & vbCrLf & ex.Message)
                End Select
            Finally
                ' Always closes the progress dialog and restores the cursor, whether or not the
                ' reload succeeded.
                If Not progress Is Nothing Then
                    progress.Close()
                    progress = Nothing
                End If
                Me.Cursor = Cursors.Default
            End Try
            '電子申告ボタン
            btnDssEtaxControl()


        Catch ex As Pap05InvalidOperationException
            ' Open failures from the wizard or the initial lookups end here; the e-filing button
            ' is then not re-evaluated.
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    '業務処理へ
    Private Sub btnTopMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTopMenu.Click
        ' Same as F11: closes the form, which runs MyClosing and saves the completion states.
        uclBaseFunction_F11KeyDown()
    End Sub

    Private Sub btnDssEtax_Click(sender As Object, e As EventArgs) Handles btnDssEtax.Click
        ' Opens the e-filing screen with SubSystemID "Dss", version 0 and the data holder set to
        ' MenuKbn "4". No my-number reset or exclusion check is run for this screen.
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) Then
                Return
            ElseIf CommonUIUtil.isKomonsakiInvalid(UserContext) Then
                Return
            End If

            UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
            UserContext.SubSystemID = SubSystemIDDenshiShinkoku
            UserContext.SubSystemVersion = 0

            m_dssMenuDataHolder.MenuKbn = "4"

            ' The splash file name uses "Dss" and version 0, so it must run after both are set.
            ShowSplash()

            CommonUIUtil.UpdateUserContext(UserContext, uclBaseHeader, Nothing)
            ' Updates the snapshot through the same helper after the header is updated, then
            ' resets the fiscal-year range to the basic range.
            CommonUIUtil.UpdateUserContext(m_initialUserContext, Nothing, Nothing)


            '事業年度は最新のもの
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            uclBaseHeader.RedrawByContextData()

            ' The holder goes to NextFormOpen as its second argument; a False result is reported.
            If Not MyBase.NextFormOpen(btnDssEtax.FormID, m_dssMenuDataHolder) Then
                UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Scream, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the snapshot on every exit without redrawing the header.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(m_initialUserContext)
        End Try

    End Sub

#Region " 機能キーの制御 "

    ''' <summary>
    ''' オンラインマニュアルを表示します。
    ''' </summary>
    Private Sub uclBaseFunction_F2KeyDown() Handles uclBaseFunction.F2KeyDown
        ' Opens the online manual for the "CmmTopCloud" page; errors are shown with the exception.
        Try
            Dim dorveraUtil As Framework.UI.DorveraUtil = New Framework.UI.DorveraUtil
            dorveraUtil.onLineManual2(Me.UserContext, "CmmTopCloud")
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("F2キー押下時に例外が発生しました。", ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 処理を閉じます。
    ''' </summary>
    Private Sub uclBaseFunction_F11KeyDown() Handles uclBaseFunction.F11KeyDown
        ' Me.Close raises Closing, where MyClosing may cancel the close after a timeout or
        ' deadlock.
        Try
            'メニューを閉じる
            Me.Close()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("F11キー押下時に例外が発生しました。", ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' ログオフ処理します。
    ''' </summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Saves the side-menu open state before anything else, so it is kept even if logoff stops
        ' at the confirmation.
        Try
            LocalSettings.Instance.IsOpenSideMenu = SideMenuController.IsShowSideMenu
            LocalSettings.Instance.Save()
            ' Unless IsCloudClose is True, a confirmation is shown; an OK result returns without
            ' logging off, and any other result goes on to logoff.
            If Not FormController.Instance.IsCloudClose = True Then
                Dim result As System.Windows.Forms.DialogResult _
                    = CommonUIUtil.ShowMessageByKillButton(Me.UserContext, "Cmm_Wrn_KigyoMenu_EndCheck", Nothing)
                If result = System.Windows.Forms.DialogResult.OK Then
                    Return
                End If
            End If

            ' Logoff info is recorded before AllLogOff is called.
            AccessController.Instance.SetLogOffInfo(Me.UserContext)
            FormController.Instance.AllLogOff()

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("F12キー押下時に例外が発生しました。", ex)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 強制終了を行います。
    ''' </summary>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' Calls AllClose at once, with no confirmation and no save of the side-menu state.
        Try
            FormController.Instance.AllClose()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("SF12キー押下時に例外が発生しました。", ex)
            Exit Sub
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 完了区分を登録します。
    ''' </summary>
    Private Sub SaveKanryoKubun()
        ' Nothing happens for a Nothing or empty collection, which covers the case where MyLoad
        ' skipped the load. Each box is written only when Visible and Enabled, using a copy of
        ' UserContext set to that subsystem's ID and NaibuID.
        If Not m_NaibuIDCollection Is Nothing Then
            If m_NaibuIDCollection.Count < 1 Then
                Return
            End If
            Dim wkUserContext As UserContextData
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Each write works on a separate copy of UserContext, so the form's context keeps
                ' its own SubSystemID and NaibuID.
                Dim kanryoUpdateGW As New CmmKanryoKbnUpdateLogicGW
                If chkZai.Visible AndAlso chkZai.Enabled Then
                    wkUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
                    wkUserContext.SubSystemID = SubSystemIDZaimu
                    wkUserContext.Komonsaki.NaibuID = m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(SubSystemIDZaimu).NaibuID
                    kanryoUpdateGW.UpdateKomonsakiShoriKbn(wkUserContext, chkZai.Checked, SubSystemIDZaimu)
                End If
                If chkKyu.Visible AndAlso chkKyu.Enabled Then
                    wkUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
                    wkUserContext.SubSystemID = SubSystemIDKyuyo
                    wkUserContext.Komonsaki.NaibuID = m_NaibuIDCollection.GetKomonsakiValidNaibuIDData(SubSystemIDKyuyo).NaibuID
                    kanryoUpdateGW.UpdateKomonsakiShoriKbn(wkUserContext, chkKyu.Checked, SubSystemIDKyuyo)
                End If
                kanryoUpdateGW = Nothing
            Catch ex As Exception
                ' The error is logged and rethrown, so MyClosing and btnTransfer_Click can check
                ' for timeout or deadlock and decide whether to retry or go on.
                Logger.Instance.WriteTrace(LogLevel.Scream, "完了区分登録に失敗しました。", ex.ToString())
                Throw
            Finally
                wkUserContext = Nothing
                ' The cursor is reset on both success and failure.
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' 改正情報のスプラッシュを表示します。
    ''' </summary>
    Private Sub ShowSplash()
        ' The path is the help folder plus "spr", SubSystemID and version. For "Zai" with version
        ' 5 the base ends in "sprZai5", and frmKaiseiSplash gets that base with ".txt" and ".pdf"
        ' appended.
        Dim splashPath As String = PathInfo.GetHelpChmPath(False) & "spr" & UserContext.SubSystemID & UserContext.SubSystemVersion.ToString()
        Using splash As New frmKaiseiSplash
            splash.ShowDialog(UserContext.SubSystemVersion, splashPath & ".txt", splashPath & ".pdf", Me)
        End Using
    End Sub

    ''' <summary>
    ''' 排他チェックを行います。
    ''' </summary>
    Private Function ExclusionCheck() As Boolean
        ' Runs the shared exclusion check with key "GmkHM". On failure it shows the text stored
        ' under Exclusion_Err_JimushoOrKomonsaki and returns False, and the callers then return
        ' before the next form opens.
        Dim result As Boolean = CommonExclusionUtil.GyomuExclusionCheck(UserContext, "GmkHM")
        If Not result Then
            Dim messageInfo As MessageInfoData = (New FwkMessageInfoLogicGW).GetMessageInfo(UserContext, "Exclusion_Err_JimushoOrKomonsaki", "", "", "", "", "", "")
            UIUtil.ShowErrorMessage(messageInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End If
        Return result
    End Function

    ''' <summary>
    ''' 機能キーの使用可否を設定します。
    ''' </summary>
    Private Sub SetFunctionEnabled()
        ' Enables F1, F2, F11, F12 and Shift+F12, disables every other key, and sets the labels of
        ' the keys that have handlers here.
        uclBaseFunction.F1Enabled = True
        uclBaseFunction.F2Enabled = True
        uclBaseFunction.F2KeyText = "ｵﾝﾗｲﾝ" & vbCrLf & "ﾏﾆｭｱﾙ"
        uclBaseFunction.F3Enabled = False
        uclBaseFunction.F4Enabled = False
        uclBaseFunction.F5Enabled = False
        uclBaseFunction.F6Enabled = False
        uclBaseFunction.F7Enabled = False
        uclBaseFunction.F8Enabled = False
        uclBaseFunction.F9Enabled = False
        uclBaseFunction.F10Enabled = False
        uclBaseFunction.F11Enabled = True
        uclBaseFunction.F11KeyText = "ﾄｯﾌﾟ" & System.Environment.NewLine & "ﾒﾆｭｰ"
        uclBaseFunction.F12Enabled = True
        uclBaseFunction.F12KeyText = "ﾛｸﾞｱｳﾄ"
        uclBaseFunction.SF1Enabled = False
        uclBaseFunction.SF2Enabled = False
        uclBaseFunction.SF3Enabled = False
        uclBaseFunction.SF4Enabled = False
        uclBaseFunction.SF5Enabled = False
        uclBaseFunction.SF6Enabled = False
        uclBaseFunction.SF7Enabled = False
        uclBaseFunction.SF8Enabled = False
        uclBaseFunction.SF9Enabled = False
        uclBaseFunction.SF10Enabled = False
        uclBaseFunction.SF11Enabled = False
        uclBaseFunction.SF12Enabled = True
        uclBaseFunction.SF12KeyText = "全終了"
    End Sub

    ''' <summary>
    ''' サブシステムの使用権限を取得します。
    ''' </summary>
    Private Function GetSubSytemPermission(ByVal targetSubSystemID As String) As Boolean
        ' Builds the access request from the subsystem ID and current user ID and returns its
        ' Valid flag; MyLoad uses this for the financial and payroll buttons.
        Dim accessInfo As New AccessControllerInfoData
        accessInfo.SubSystemID = targetSubSystemID
        accessInfo.UserID = UserContext.User.UserID
        Return AccessController.Instance.HasPermission(UserContext, accessInfo).Valid
    End Function

    ''' <summary>
    ''' 法人の顧問先かどうかを判定します。
    ''' </summary>
    Public Function IsHojinKomonsaki(ByVal komonsakiUserContext As UserContextData) As Boolean
        ' True only when Kubun is 0. A Nothing context or Komonsaki gives False, and so does any
        ' value other than 0.
        Dim result As Boolean = False
        If Not komonsakiUserContext Is Nothing AndAlso Not komonsakiUserContext.Komonsaki Is Nothing Then
            result = (komonsakiUserContext.Komonsaki.Kubun = 0)
        End If
        Return result
    End Function

    ''' <summary>
    ''' 個人の顧問先かどうかを判定します。
    ''' </summary>
    Public Function IsKojinKomonsaki(ByVal komonsakiUserContext As UserContextData) As Boolean
        ' True only when Kubun is 1. A Kubun that is neither 0 nor 1 makes both checks False; such
        ' a client gets the individual basic-info form and "K" in the transfer wizard.
        Dim result As Boolean = False
        If Not komonsakiUserContext Is Nothing AndAlso Not komonsakiUserContext.Komonsaki Is Nothing Then
            result = (komonsakiUserContext.Komonsaki.Kubun = 1)
        End If
        Return result
    End Function

    ''' <summary>
    ''' ライセンスの契約期限を確認します。
    ''' </summary>
    Private Sub CheckLisence()
        ' Stores both results in the fields read by the link handler, then hides the label and
        ' shows it only for status 2 or 3 from either source.
        Dim komonsakiLimit As KomonsakiLicenseLimitData
        Dim subsystemLimit As New SubSystemLisenceLimitData
        komonsakiLimit = New KomonsakiLicenseLimitData
        subsystemLimit = AccessController.Instance.CheckSubsystemLisenceLimit(Me.UserContext)
        komonsakiLimit = AccessController.Instance.CheckKomonsakiLisenceLimit(Me.UserContext)
        lisenceLimitData = subsystemLimit.LimitDateList
        lisenceStatus = subsystemLimit.Status
        komonsakistatus = komonsakiLimit.Status
        komonsakiKigen = komonsakiLimit.ToKigen
        lblSubsystemLimit.Visible = False
        ' Status 2 from either source is tested first, so subsystem 3 with client 2 shows the
        ' "approaching" text. Each text has its own fixed label width.
        If subsystemLimit.Status = 2 Or komonsakiLimit.Status = 2 Then
            lblSubsystemLimit.Width = 555
            lblSubsystemLimit.Height = 20
            lblSubsystemLimit.Text = "重要：システムの契約期限が近づいています。　クリックすると詳しい情報を確認できます。"
            lblSubsystemLimit.Visible = True
        ElseIf subsystemLimit.Status = 3 Or komonsakiLimit.Status = 3 Then
            lblSubsystemLimit.Width = 527
            lblSubsystemLimit.Height = 20
            lblSubsystemLimit.Text = "重要：システムの契約期限が過ぎました。　クリックすると詳しい情報を確認できます。"
            lblSubsystemLimit.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' 電子申告ボタンの使用可否を設定します。
    ''' </summary>
    Private Sub btnDssEtaxControl()
        ' A disabled payroll button also disables e-filing. Otherwise the "Nen" license enables
        ' it. Without that license, a payroll FromJigyoNendo year of 2019 or later disables it,
        ' and an earlier year enables it.
        If Not btnKyu.Enabled Then
            btnDssEtax.Enabled = btnKyu.Enabled
        ElseIf AccessController.Instance.HasLicence(Me.UserContext, "Nen") Then
            btnDssEtax.Enabled = True
        ElseIf 2019 <= m_kUtilGW.ShoriKbnInfo(UserContext).GetShoriKbnData(SubSystemIDKyuyo).FromJigyoNendo.Year Then
            btnDssEtax.Enabled = False
        Else
            btnDssEtax.Enabled = True
        End If
    End Sub

End Class
