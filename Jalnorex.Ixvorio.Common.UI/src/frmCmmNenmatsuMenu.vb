' Drives a menu screen for the year-end adjustment, payment-report and payroll subsystems, plus
' shared screens such as the client library, basic info, fiscal-year update, e-filing, the
' tax-agent certificate and My Number management. Load sets the button states and images from
' install, permission, license and cloud checks, fills NaibuIDCollection for the completion
' checkboxes, and stores a copy of the user context in InitialUserContext. Launch handlers start
' from a fresh copy of that snapshot, set a subsystem ID and version, run deletion, usability and
' exclusion checks, and then call NextFormOpen. Their Finally blocks copy the snapshot back, so
' the menu returns to it after each launch. The checkbox states are written back by
' KanryoKbnToroku when the form closes and before the fiscal-year update, and the basic-info and
' year-update handlers replace the snapshot itself with client data read again from the database.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data.FwkConst
Imports System.Runtime.InteropServices.Marshal
Imports GrapeCity.Win.Input
Imports System.Data.SqlClient
Imports System.IO
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics
Imports Infragistics.Win

<ClassVersionAttribute("14.0.0")>
Public Class frmCmmNenmatsuMenu
    Inherits MenuBase

    ''' <summary>
    ''' Gateway that writes one subsystem's completion flag per call; KanryoKbnToroku is the only
    ''' code that uses it.
    ''' </summary>
    Private KKbnUpGW As New CmmKanryoKbnUpdateLogicGW
    Private KanryoHyojiResultData As New KanryoHyojiResultData
    ''' <summary>
    ''' Reads the completion-display flag (GetKanryoKbn) and resolves a valid internal ID and
    ''' completion state for each SSID entry (GetValidNaibuIDCollection), both in Load and after a
    ''' fiscal-year update.
    ''' </summary>
    Private KanryoHyojiGW As New CmmKanryoHyojiBusinessLogicGW
    Private menuJimusyoInfoGW As New CmmMenuJimushoInfoLogicGW
    Private menuJimusyoResult As New MenuJimushoInfoResultData

    ''' <summary>
    ''' Supplies per-subsystem processing data (DataVersion, SubSystemUseFlg) and the data version
    ''' that the launch handlers place in the user context before opening a subsystem.
    ''' </summary>
    Dim kUtilGW As New FwkKomonsakiUtilLogicGW

    Dim RegUtil As New RegUtil
    ''' <summary>
    ''' regPATH1 holds the folder that contains Jalnorex.ini; regINST holds the install string
    ''' read in Load.
    ''' </summary>
    Dim regPATH1 As String
    Dim regINST As String
    Dim ZaiFlg As Integer = 0 '財務Win起動の為のフラグ
    ''' <summary>
    ''' Load sets this to 1 only when the payroll subsystem is not installed for the business but
    ''' position 10 of regINST is "1". In that case btnKyu starts the external executable instead of
    ''' opening a form, skips the payroll permission check, and keeps its completion checkbox
    ''' unchecked and disabled. Otherwise it is 0.
    ''' </summary>
    Dim KyuFlg As Integer = 0 '給与Win起動の為のフラグ
    ''' <summary>
    ''' Snapshot of the user context taken in Load, after the header is drawn. Handlers copy from it
    ''' rather than from Me.UserContext, so a fiscal year or subsystem left over from a previous
    ''' launch does not carry into the next one. Only the basic-info and year-update handlers
    ''' replace it.
    ''' </summary>
    Dim InitialUserContext As New UserContextData

    Private ZeirishihoDataHolder As New ZeirishihoDataHolder
    Private MenuDataHolder As New MenuDataHolder

    ''' <summary>
    ''' A new splash form is created on each ShowSplash call; this field only keeps the latest one.
    ''' </summary>
    Private frmSplash As frmKaiseiSplash

    Private exUtil As New ExclusionController
    Private exPara As ExclusionResultData.ExclusionParameters = Nothing
    ''' <summary>
    ''' Holds the result of the last ExclusionCheck call; btnKyu_Click declares a local of the same
    ''' name that shadows this field.
    ''' </summary>
    Private exResult As Boolean = False
    ''' <summary>
    ''' Function ID passed to the business exclusion check, so this menu's launches are checked
    ''' against other users under this one ID.
    ''' </summary>
    Private Const exDetailesFuncID As String = "GmkNM"

    ''' <summary>
    ''' The members are used as indexes into SSID (Nen = 0, Hcs = 1, Nky = 2), so this enum and SSID
    ''' must stay in the same order. The year-update handler also relies on this order, because it
    ''' pairs SSID(i) with the checkbox array {chkNen, chkHcs, chkKyu} by index.
    ''' </summary>
    Private Enum SubSys
        Nen
        Hcs
        Nky
    End Enum

    ''' <summary>
    ''' Subsystem IDs for year-end adjustment, payment reports and payroll, indexed through SubSys.
    ''' </summary>
    Private SSID() As String = {"Nen", "Hcs", "Nky"}

    ''' <summary>
    ''' Keyed by subsystem ID. Load adds the three SSID entries and replaces this field with the
    ''' resolved collection, but only when completion display is on and the previous-year ID check
    ''' passes. In every other case KanryoKbnToroku finds it empty or Nothing and writes nothing.
    ''' </summary>
    Private NaibuIDCollection As New KomonsakiValidNaibuIDCollection

    ''' <summary>
    ''' Base construction runs first, then the designer-generated controls are built. Nothing here
    ''' depends on the user context.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 完了区分登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub KanryoKbnToroku()

        ' Closed sets this field to Nothing, so a call after Closed is a no-op. An empty
        ' collection means Load never resolved the IDs, and the method then returns without
        ' touching the database.
        If Not NaibuIDCollection Is Nothing Then
            If NaibuIDCollection.Count < 1 Then
                Exit Sub
            End If

            Dim tempUser As UserContextData
            Try
                ' Only boxes that are both visible and enabled are written. Each write uses a
                ' fresh copy of the context with that subsystem's ID and resolved internal ID, so
                ' the form's own UserContext keeps its values.
                If chkNen.Visible AndAlso chkNen.Enabled Then
                    tempUser = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUser.SubSystemID = SSID(SubSys.Nen)
                    tempUser.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Nen)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUser, chkNen.Checked, SSID(SubSys.Nen))
                End If
                If chkHcs.Visible AndAlso chkHcs.Enabled Then
                    tempUser = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUser.SubSystemID = SSID(SubSys.Hcs)
                    tempUser.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Hcs)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUser, chkHcs.Checked, SSID(SubSys.Hcs))
                End If
                If chkKyu.Visible AndAlso chkKyu.Enabled Then
                    tempUser = FormController.Instance.Copy2NewUserContext(UserContext)
                    tempUser.SubSystemID = SSID(SubSys.Nky)
                    tempUser.Komonsaki.NaibuID = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Nky)).NaibuID
                    KKbnUpGW.UpdateKomonsakiShoriKbn(tempUser, chkKyu.Checked, SSID(SubSys.Nky))
                End If
            Catch ex As Exception
                ' The exception is logged and then rethrown, so the caller decides what happens
                ' next: Closing and the year-update handler treat an SQL timeout or deadlock as
                ' "busy, retry".
                Logger.Instance.WriteTrace(LogLevel.Exception, "完了区分登録に失敗しました。", ex.ToString)
                Throw ex
            Finally
                tempUser = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The help paths are built from the current context. For example, SubSystemID "Nen" with
    ''' SubSystemVersion 5 gives "sprNen5.txt" and "sprNen5.pdf" under the help folder, so callers
    ''' must set both values before calling this method.
    ''' </summary>
    Private Sub ShowSplash()
        frmSplash = New frmKaiseiSplash()
        frmSplash.ShowDialog(Me.UserContext.SubSystemVersion, PathInfo.GetHelpChmPath() & "spr" & Me.UserContext.SubSystemID & Me.UserContext.SubSystemVersion & ".txt", PathInfo.GetHelpChmPath() & "spr" & Me.UserContext.SubSystemID & Me.UserContext.SubSystemVersion & ".pdf", Me)
    End Sub

    ''' <summary>
    ''' Returns False and shows the "Exclusion_Err_JimushoOrKomonsaki" message when
    ''' GyomuExclusionCheck rejects the current context under exDetailesFuncID. Callers then stop
    ''' the launch before any context update or NextFormOpen.
    ''' </summary>
    Private Function ExclusionCheck() As Boolean
        exResult = CommonExclusionUtil.GyomuExclusionCheck(Me.UserContext, exDetailesFuncID)
        If exResult = False Then
            Dim gw As New FwkMessageInfoLogicGW
            Dim msg As New MessageInfoData
            msg = gw.GetMessageInfo(Me.UserContext, "Exclusion_Err_JimushoOrKomonsaki", "")
            UIUtil.ShowErrorMessage(msg.MessageContents)
            Return False
        End If
        Return True
    End Function

#Region "イベント処理"

    ''' <summary>
    ''' 画面が表示される前に発生するイベント
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub frmCmmNenmatsuMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every failure in Load is caught at the end and shown as one message. The form still
        ' opens, and the controls keep whatever states had been set before the failure.
        Try

            ' regPATH1 is used later by btnKyu_Click and STRPAPWIN to locate the INI file. regINST
            ' is read by character position in the payroll install check below.
            regPATH1 = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
            regINST = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\License", "Install")

            'ヘッダーの再描画
            Me.uclBaseHeader.RedrawByContextData()

            ' The completion-display flag is fetched before the snapshot, with the context as it
            ' stands after the header redraw.
            Dim KanryoDS As DataSet = KanryoHyojiGW.GetKanryoKbn(Me.UserContext)

            'メニュー起動時に、処理対象事業年度が変わっていた場合の対応の為
            'この時点でのUserContextを退避する。
            InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            '給与システム起動の可否
            If AccessController.Instance.IsSubSystemInstall(UserContext, SSID(SubSys.Nky)) Then
                '業務にインストールされているかどうか
                btnKyu.Enabled = True
                ChengeButtonImage(btnKyu, "shiharai_03")
                KyuFlg = 0
            Else
                ' Mid is 1-based, so this takes the tenth character of regINST. A string shorter
                ' than ten characters gives "", which leaves the button disabled with KyuFlg 0.
                Dim KyuInst As String = Trim(Mid(regINST, 10, 1))
                If KyuInst = "1" Then
                    btnKyu.Enabled = True
                    ChengeButtonImage(btnKyu, "shiharai_03_PAP")
                    KyuFlg = 1
                Else
                    btnKyu.Enabled = False
                    ChengeButtonImage(btnKyu, "shiharai_03")
                    KyuFlg = 0
                End If
            End If

            Dim chkFlg As Boolean
            Try
                ' Any failure reading the first row's KanryoHyojiKbn counts as "off": a missing
                ' table, a missing row, a missing column or a value CBool cannot convert. The
                ' checkboxes are then hidden.
                chkFlg = CBool(KanryoDS.Tables(0).Rows(0).Item("KanryoHyojiKbn"))
            Catch ex As Exception
                'ここにきたのは、ロジックが古いとき
                chkFlg = False
            End Try
            If chkFlg Then
                Dim gw As New CmmTransferControllLogicGW
                ' When the previous-year internal ID fails the check, a warning is shown and the
                ' boxes stay in their designer state. NaibuIDCollection also stays empty, so
                ' closing writes no completion flags.
                If Not gw.CheckZennenNaibuID(Me.UserContext, Me.UserContext.Komonsaki.NaibuID) Then
                    CommonUIUtil.ShowTechnicalSupportMessage(Me.UserContext, Me, "警告", MessageBoxIcon.Warning, "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & Environment.NewLine & _
                                                                                                                        "お手数ですが、テクニカルセンターに連絡してください。")
                Else
                    Dim cnt As Integer
                    ' Each SSID entry is added before the gateway call, because
                    ' GetValidNaibuIDCollection receives this collection and returns the one that
                    ' replaces the field.
                    For cnt = 0 To SSID.Length - 1
                        NaibuIDCollection.Add(SSID(cnt))
                    Next

                    NaibuIDCollection = KanryoHyojiGW.GetValidNaibuIDCollection(Me.UserContext, NaibuIDCollection)

                    lblKanryo1.Visible = True
                    chkNen.Visible = True
                    If btnNen.Enabled = False Then
                        chkNen.Enabled = False
                    Else
                        chkNen.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Nen)).ShorijokyoKbn
                    End If

                    chkHcs.Visible = True
                    If btnHcs.Enabled = False Then
                        chkHcs.Enabled = False
                    Else
                        chkHcs.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Hcs)).ShorijokyoKbn
                    End If

                    chkKyu.Visible = True
                    If btnKyu.Enabled = False Then
                        chkKyu.Enabled = False
                    Else
                        ' For the external payroll path the box is forced off and disabled,
                        ' because that path has no internal ID to record completion against.
                        If KyuFlg = 1 Then
                            'PAP給与なら、非表示
                            chkKyu.Checked = False
                            chkKyu.Enabled = False
                        Else
                            ' The payroll entry can be missing from the resolved collection, so it
                            ' is null-checked here; a missing entry leaves the box unchecked and
                            ' disabled. The Nen and Hcs lookups above use the result directly.
                            If Not NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Nky)) Is Nothing Then
                                chkKyu.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(SubSys.Nky)).ShorijokyoKbn
                            Else
                                chkKyu.Checked = False
                                chkKyu.Enabled = False
                            End If
                        End If
                    End If
                End If
            Else
                ' Hidden boxes are skipped by KanryoKbnToroku because of its Visible test, so no
                ' completion flag is written when display is off.
                lblKanryo1.Visible = False
                chkNen.Visible = False
                chkHcs.Visible = False
                chkKyu.Visible = False
            End If

            'システムボタン
            Dim lAccessControllerInfoData As New AccessControllerInfoData
            ' SSID(0) is the Nen entry. The same request object is reused for each subsystem, and
            ' only SubSystemID and UserID are changed between HasPermission calls.
            With lAccessControllerInfoData
                .SubSystemID = SSID(0)
                .UserID = UserContext.User.UserID
            End With
            Dim nenEnabled As Boolean = AccessController.Instance.HasPermission(Me.UserContext, lAccessControllerInfoData).Valid
            btnNen.Enabled = nenEnabled

            With lAccessControllerInfoData
                .SubSystemID = SSID(SubSys.Hcs)
                .UserID = UserContext.User.UserID
            End With
            Dim hcsEnabled As Boolean = AccessController.Instance.HasPermission(Me.UserContext, lAccessControllerInfoData).Valid
            btnHcs.Enabled = hcsEnabled

            ' When KyuFlg is 1, the payroll button keeps the Enabled value set by the install
            ' check above and is not tested against permissions.
            If KyuFlg = 0 Then
                lAccessControllerInfoData.SubSystemID = SSID(SubSys.Nky)
                lAccessControllerInfoData.UserID = UserContext.User.UserID
                btnKyu.Enabled = AccessController.Instance.HasPermission(Me.UserContext, lAccessControllerInfoData).Valid
            End If

            '特別処理ボタン
            btnSpecialSyori.Enabled = False

            '税務代理権限証書ボタン
            If hcsEnabled Or nenEnabled Then
                ' The button is enabled only for users who are not client users; for client users
                ' this branch leaves its Enabled state unchanged.
                If Not AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
                    btnZeimuDairi.Enabled = True
                End If
            Else
                btnZeimuDairi.Enabled = False
            End If

            '電子申告ボタン
            ''**自社サーバーの場合か、
            ''**クラウド環境にて、且つ【[税理士等向け]House】へログインし且つ局管理の場合（税務代理権限証書上のルール）
            If Not AccessController.Instance.isCloud OrElse _
                (AccessController.Instance.isCloud AndAlso _
                Not AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) AndAlso Me.UserContext.User.GroupKbn = "0") Then
                ' The payroll-set kind is read once here and used only in the last fallback branch
                ' below.
                Dim nkyuyoset As NkyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(Me.UserContext)
                If hcsEnabled Or nenEnabled Then
                    If Not AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
                        btnDssEtax.Enabled = True
                    End If
                Else
                    ' Without Nen or Hcs permission, e-filing is still enabled for non-client
                    ' users when the accounting edition is one of the three listed kinds.
                    If AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.Zaimu_PROFESSIONAL OrElse AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.Zaimu_BIGHOUSE OrElse AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.Zaimu_BIGHOUSEasp Then
                        If Not AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
                            btnDssEtax.Enabled = True
                        End If
                    Else
                        ' When neither permission nor edition applies, the button is disabled
                        ' unless the payroll set is Nkyuyo_Set1; in that case it keeps its
                        ' designer state.
                        If Not nkyuyoset = NkyuyoSetKbn.Nkyuyo_Set1 Then
                            btnDssEtax.Enabled = False
                        End If
                    End If
                End If
            Else
                ' Outside the allowed environment the button is disabled regardless of
                ' permissions.
                btnDssEtax.Enabled = False
            End If

            'ファンクションキーボタン制御
            With uclBaseFunction
                ' F2 to F11 and Shift+F1 to Shift+F11 are turned off. F1, F12 and Shift+F12 are
                ' not touched here, and F12 and Shift+F12 have handlers below.
                .F11Enabled = False
                .F2Enabled = False
                .F3Enabled = False
                .F4Enabled = False
                .F5Enabled = False
                .F6Enabled = False
                .F7Enabled = False
                .F8Enabled = False
                .F9Enabled = False
                .F10Enabled = False
                .F11Enabled = False
                .SF11Enabled = False
                .SF1Enabled = False
                .SF2Enabled = False
                .SF3Enabled = False
                .SF4Enabled = False
                .SF5Enabled = False
                .SF6Enabled = False
                .SF7Enabled = False
                .SF8Enabled = False
                .SF9Enabled = False
                .SF10Enabled = False
                .SF11Enabled = False
            End With

            '[制度二次開発対応]
            'マイナンバーのライセンスチェック
            Select Case AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID)
                ' Only these two license results disable My Number management; any other result
                ' leaves the button's designer state.
                Case CHECK_LICENCE.Illegal, CHECK_LICENCE.PAPProNoExpan
                    btnCmmMyNumberKanriJT.Enabled = False
                Case Else
                    '何もしない
            End Select

            ' The completion boxes follow the final button state, which replaces the Enabled
            ' values chosen in the completion block above, except that the payroll box also
            ' keeps a disabled state set there.
            chkNen.Enabled = btnNen.Enabled
            chkHcs.Enabled = btnHcs.Enabled
            chkKyu.Enabled = btnKyu.Enabled AndAlso chkKyu.Enabled

            ' For client users, each disabled subsystem button gets the single gray image in all
            ' of its states through ChengeButtonImage.
            If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
                If Not btnNen.Enabled Then
                    ChengeButtonImage(btnNen, "gray_258")
                End If
                If Not btnHcs.Enabled Then
                    ChengeButtonImage(btnHcs, "gray_258")
                End If
                If Not btnKyu.Enabled Then
                    ChengeButtonImage(btnKyu, "gray_258")
                End If
                ' A failed deadline check disables all three buttons after the images are
                ' assigned, so these buttons keep the images set earlier instead of the gray one.
                If Not AccessController.Instance.CheckKomonsakiKigen(Me.UserContext) Then
                    btnNen.Enabled = False
                    btnHcs.Enabled = False
                    btnKyu.Enabled = False
                End If
            End If

            'クラウド環境以外なら、
            'クラウドの場合、雇用主のみ
            If Not AccessController.Instance.isCloud OrElse Me.UserContext.User.GroupKbn <> "1" Then
                ' The cloud notice stays visible only in a cloud environment when GroupKbn is "1".
                lblCloudInfo.Visible = False
            End If

            ' When the My Number reset check asks for it, the basic-info screen opens straight
            ' away through its click handler. That handler can replace InitialUserContext before
            ' Load ends.
            If CommonUIUtil.ResetMyNumber(Me.UserContext) Then
                btnKomonsakiBasicInfo_Click(btnKomonsakiBasicInfo, New System.EventArgs)
            End If

        Catch ex As Exception
            ' The error is logged and shown, and loading continues with the controls as they
            ' stand.
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書・年末調整メニュー画面の表示に失敗しました。" + vbCrLf + ex.Message)
        End Try
    End Sub

    Private Sub frmCmmNenmatsuMenu_Activated(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
        ' Re-evaluated on each activation, but only while the button is enabled. Once
        ' UseDssForMobile returns False, later activations never turn the button back on.
        If btnDssEtax.Enabled Then
            'クラウドなら、電子申告解決版の確認をして、ボタンを受け専なら使用不能にする。
            btnDssEtax.Enabled = CommonUIUtil.UseDssForMobile
        End If
    End Sub

    ''' <summary>
    ''' 年末調整システムを起動し、メニュー画面を表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNen.Click
        Try

            '顧問先削除に関するチェック
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                ' The deletion and invalid-client checks run against the current context before
                ' anything is changed, so an early exit here still goes through the Finally reset.
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            ' The backup is restored if the subsystem turns out to have no internal ID. The
            ' Finally block still replaces it afterwards with a copy of InitialUserContext.
            Dim backupUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

            'システムボタンメニューを起動時のUserContextに変更する。
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            'サブシステムID、サブシステムデータバージョン設定
            Me.UserContext.SubSystemID = SSID(SubSys.Nen)
            ' This first version comes from the menu-start context and is needed by
            ' UpdateContextBySubSystem. It is read again below once the subsystem-specific context
            ' is in place.
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Nen)).DataVersion

            '業務設定情報設定
            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(SubSys.Nen))
            ' An internal ID of 0 after the subsystem update means the client has no record for
            ' year-end adjustment, so the launch stops.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = backupUserContext
                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            End If

            ' The data version is read again using the context returned by
            ' UpdateContextBySubSystem.
            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(SubSys.Nen))
            ' A subsystem switched off for this client stops the launch after the version is set;
            ' the Finally block still restores the snapshot.
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Nen)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("年末調整は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            End If

            'マイナンバーリセットチェック
            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'データ変換
            Try
                ' A failed conversion is logged and reported, but the launch continues to the
                ' splash and exclusion steps.
                FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me) '顧問先の状態区分により掲載値の変換
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Fatal, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。")
            End Try

            'ファイルサイズチェック
            '※UserContextにより問診対象のPAP.iniファイルを取得するため、UserContext設定後に行う。
            ShowSplash()

            ' The exclusion check runs after the splash and before the context is written out, so
            ' a rejected launch never reaches UpdateUserContext or NextFormOpen.
            Dim exclusionResult As Boolean = ExclusionCheck()
            If Not exclusionResult Then
                Exit Sub
            End If

            ' The subsystem context is written with the header first. Then the snapshot is written
            ' with no header, so the shared context matches the menu-start state again before the
            ' next form opens.
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            ' NextFormOpen is given the button's FormID and returns False when the form could not
            ' be opened; a False result only shows a message.
            Dim ret As Boolean = NextFormOpen(btnNen.FormID)

            If Not ret Then
                UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。")
            End If

        Catch exPap As Pap05AssemblyV11Exception
            ' This exception type gets the message keyed "Cmm_Err_OldEnvironmentDll" with the
            ' subsystem name filled in; other exceptions get the generic "cannot open" message.
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "年末調整システム", "", "", "", "")
        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("年末調整メニュー画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            ' The working fiscal years are reset to the basic ones on the copied snapshot, and the
            ' header is redrawn so it no longer shows the subsystem context. Because Finally runs
            ' after any Exit Sub in the Try, this happens on every exit path.
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' 支払調書システムを起動し、メニュー画面を表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHcs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHcs.Click
        ' Same sequence as btnNen_Click, using the Hcs subsystem ID and payment-report messages. A
        ' change to the launch order should be made in all three subsystem handlers.
        Try

            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            Dim backupUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

            'システムボタンメニューを起動時のUserContextに変更する。
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            'サブシステムID、サブシステムデータバージョン設定
            Me.UserContext.SubSystemID = SSID(SubSys.Hcs)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Hcs)).DataVersion

            '業務設定情報設定
            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(SubSys.Hcs))
            ' An internal ID of 0 means the client has no payment-report record; the backup
            ' context is restored and the launch stops.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = backupUserContext
                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            End If

            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(SubSys.Hcs))
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Hcs)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("支払調書は、使用可能な設定になっていないため、処理できません。")
                Exit Sub
            End If

            'マイナンバーリセットチェック
            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'データ変換
            Try
                ' As in the other handlers, a conversion failure is reported but does not stop the
                ' launch.
                FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me) '顧問先の状態区分により掲載値の変換
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Fatal, ex.ToString)
                UIUtil.ShowErrorMessage("データの変換処理に失敗しました。")
            End Try

            'ファイルサイズチェック

            '※UserContextにより問診対象のPAP.iniファイルを取得するため、UserContext設定後に行う。
            ShowSplash()

            Dim exclusionResult As Boolean = ExclusionCheck()
            If Not exclusionResult Then
                Exit Sub
            End If

            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)
            ' Opens the payment-report menu form, after the same context and exclusion steps as
            ' the other subsystem launches.
            Dim ret As Boolean = NextFormOpen(btnHcs.FormID)


            If Not ret Then
                UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。")
            End If

        Catch exPap As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "支払調書システム", "", "", "", "")
        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("支払調書メニュー画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
        End Try
    End Sub

    ''' <summary>
    ''' 給与システムを起動し、メニュー画面を表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKyu.Click
        ' This local exResult shadows the field, so the field is updated only inside
        ' ExclusionCheck.
        Dim ret As Boolean = False
        Dim exResult As Boolean = False
        Try

            '[制度二次開発対応]
            If KyuFlg = 1 Then
                ' The external payroll path needs Jalnorex.ini under regPATH1, because
                ' STRPAPWIN reads ESMDIR from it.
                If IO.File.Exists(regPATH1 & "\Jalnorex.ini") Then
                    '給与Winはシステムメニューで起動の為のデータはないので
                    If Not CommonUIUtil.isKomonsakiDelete(Me.UserContext, True) Then
                        ' When the client is not deleted, the shared context is written and the
                        ' snapshot's working years are reset, as the other handlers do. The
                        ' external program below is started in either case.
                        CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

                        'メニュー起動時のUserContextに戻す
                        CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

                        'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
                        Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
                        Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
                        Me.uclBaseHeader.RedrawByContextData()
                    End If
                    ' The executable path is built from the ESMDIR value that STRPAPWIN reads from
                    ' the INI file. A failure to start the program raises the Win32Exception
                    ' caught below.
                    System.Diagnostics.Process.Start(STRPAPWIN("ESMDIR") & "\KYUYO\PROG\Emain.exe")
                    Exit Sub
                Else
                    ' Without the INI file, the external payroll program cannot be located, so
                    ' only an error is shown.
                    UIUtil.ShowErrorMessage("給与Win画面を開けません。")
                    Exit Sub
                End If
            End If

            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            Dim backupUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

            'システムボタンメニューを起動時のUserContextに変更する。
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            'サブシステムID、サブシステムデータバージョン設定
            Me.UserContext.SubSystemID = SSID(SubSys.Nky)
            Me.UserContext.SubSystemVersion = kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Nky)).DataVersion

            '業務設定情報設定
            Me.UserContext = FwkKomonsakiUtil.UpdateContextBySubSystem(Me.UserContext, SSID(SubSys.Nky))
            ' An internal ID of 0 means the client has no payroll record; the backup context is
            ' restored and the launch stops.
            If Me.UserContext.Komonsaki.NaibuID = 0 Then
                Me.UserContext = backupUserContext
                UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。")
                Exit Sub
            End If

            Me.UserContext.SubSystemVersion = kUtilGW.GetSubSystemDataVersion(Me.UserContext, SSID(SubSys.Nky))
            If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Nky)).SubSystemUseFlg = False Then
                UIUtil.ShowErrorMessage("給与計算は、使用可能な状態になっていないため、処理できません。")
                Exit Sub
            End If

            'マイナンバーリセットチェック
            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            ' With payroll set Nkyuyo_Set1, and the year-end adjustment subsystem usable,
            ' conversion runs under the linked year-end adjustment context instead of the payroll
            ' context.
            Dim nkyuyoset As NkyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(Me.UserContext)
            If nkyuyoset = NkyuyoSetKbn.Nkyuyo_Set1 Then

                '給与システムの業務共通マスタが使用可能かチェック
                If kUtilGW.ShoriKbnInfo(Me.UserContext).GetShoriKbnData(SSID(SubSys.Nen)).SubSystemUseFlg = True Then

                    'データ変換 (年末調整用業務設定にて)
                    Dim tempUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
                    Try
                        'データ変換時のみ、連係する年末調整用のUserContextを使う
                        Me.UserContext = FwkKomonsakiUtil.GetSubSystemUserContextbyJigyoNendoisMatch(Me.UserContext, SSID(SubSys.Nen))
                        If Not Me.UserContext Is Nothing Then
                            FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me, False) '顧問先の状態区分により掲載値の変換
                        End If
                    Catch ex As Exception
                        Logger.Instance.WriteTrace(LogLevel.Fatal, ex.ToString)
                        UIUtil.ShowErrorMessage("データの変換処理に失敗しました。")
                    Finally
                        Me.UserContext = tempUserContext
                    End Try
                End If

            End If

            'ファイルサイズチェック

            '※UserContextにより問診対象のPAP.iniファイルを取得するため、UserContext設定後に行う。
            ShowSplash()

            ' The exclusion result is kept in the local variable; a rejected check stops the
            ' launch before the context is written.
            exResult = ExclusionCheck()
            If Not exResult Then
                Exit Sub
            End If
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            ret = NextFormOpen(btnKyu.FormID)

            If Not ret Then
                UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。")
            End If

        Catch exPap As Pap05AssemblyV11Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_OldEnvironmentDll", "SystemName", "給与計算システム", "", "", "", "")
        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。")
        Catch ex As ComponentModel.Win32Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("給与計算メニュー画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()
        End Try

    End Sub

    ''' <summary>
    ''' 顧問先ライブラリを表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKomonsakiLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiLibrary.Click

        ' The folder-setting gateway is created before the Try and is used only to resolve the
        ' export folder.
        Dim flw As New FwkFolderSettingLogicGW
        Try
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' The context is reset to the snapshot with the shared "Cmm" ID and version 0 before
            ' it is written out, so the library runs under no subsystem.
            Me.UserContext.SubSystemID = "Cmm"
            Me.UserContext.SubSystemVersion = 0
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()

            'ディレクトリの存在チェックでフォルダ作成順位がずれないよう、
            'パスを割り出してからディレクトリ存在チェックを行う。
            Dim impPath As String = flw.GetFolderPath(Me.UserContext, "ExportFolderPath") & "\" & Me.UserContext.Komonsaki.KomonsakiID


            '移出フォルダの場合
            If Not System.IO.Directory.Exists(impPath) Then
                ' The folder is the export folder plus the client ID, and it is created when
                ' missing so the dialogs below always start in an existing directory.
                System.IO.Directory.CreateDirectory(impPath)
            End If

            '[制度二次開発対応]
            If AccessController.Instance.isRemote AndAlso Me.UserContext.User.IsKomonsakiUser Then

                ' Remote client users get the custom dialog. A chosen file is opened with
                ' Process.Start, which hands it to the file's associated program.
                Dim OpenForm As New JalnorexOpenFileDialog
                OpenForm.InitialDirectory = impPath
                OpenForm.Filter = "すべてのファイル (*.*)|*.*"
                OpenForm.Title = "顧問先ライブラリ"

                If OpenForm.ShowDialog() = DialogResult.OK Then
                    Process.Start(OpenForm.FileName)
                    Exit Sub
                End If

            Else
                Try
                    Dim hrbgw As New FwkHirobaLogicGW
                    ' NBool converts the membership lookup to a Boolean. Members get the library
                    ' selection form, and non-members get the standard file dialog.
                    Dim lflg As Boolean = NBool(hrbgw.GetKomonsakiBoxMember(Me.UserContext, Me.UserContext.User.UserID))

                    If Not lflg Then
                        ' RestoreDirectory makes the dialog put back the process's current
                        ' directory after it closes.
                        Dim OpenForm As New OpenFileDialog
                        OpenForm.InitialDirectory = impPath
                        OpenForm.Filter = "すべてのファイル (*.*)|*.*"
                        OpenForm.RestoreDirectory = True
                        OpenForm.Title = "顧問先ライブラリ"

                        If OpenForm.ShowDialog() = DialogResult.OK Then
                            Process.Start(OpenForm.FileName)
                            Exit Sub
                        End If
                    Else
                        ' LoadMode "1" and the title, path and filter are passed to the selection
                        ' form, which is shown modally over this menu.
                        Dim frm As New frmFwkLibSelect
                        frm.LoadMode = "1"
                        frm.InLibTitle = "顧問先ライブラリ"
                        frm.InLibPath = impPath
                        frm.InLibFilter = "すべてのファイル (*.*)|*.*"
                        FormController.Instance.ShowDialog(frm, Me)
                    End If
                Catch ex As Exception
                    Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
                    UIUtil.ShowErrorMessage("顧問先ライブラリ選択でエラーが発生しました。")
                End Try
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先ライブラリを開けません")
        Finally
            ' Whatever happened above, the menu context goes back to a copy of the snapshot. This
            ' Finally does not reset the working years.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub


    ''' <summary>
    ''' 特別処理メニュー画面を表示し、特別処理を可能にする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSpecialSyori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialSyori.Click

        '顧問先が削除されているか調査する
        If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
            ' Load disables this button, so this handler runs only if other code enables it.
            Exit Sub
        End If
        If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
            Exit Sub
        End If

        'メニュー起動時のUserContextに戻す
        Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        ' These context writes run outside the Try below, so an exception here is not caught by
        ' this handler.
        Me.UserContext.SubSystemID = "Cmm"
        Me.UserContext.SubSystemVersion = 0
        CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

        'メニュー起動時のUserContextに戻す
        CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

        'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
        Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
        Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
        Me.uclBaseHeader.RedrawByContextData()

        ' The Try covers only opening the form and the message shown on failure.
        Try
            Dim ret As Boolean = NextFormOpen(btnSpecialSyori.FormID)

            If Not ret Then
                UIUtil.ShowErrorMessage("特別処理画面を開けません。")
            End If
        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("特別処理画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub

    ''' <summary>
    ''' 顧問先別マイナンバー管理メニュー画面を表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCmmMyNumberKanriJT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmmMyNumberKanriJT.Click

        ' Same reset pattern as the library handler, but under the "Nmb" subsystem ID with version
        ' 0.
        Try

            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' This subsystem ID is set only for the My Number management screen.
            Me.UserContext.SubSystemID = "Nmb"
            Me.UserContext.SubSystemVersion = 0
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()


            Dim ret As Boolean = NextFormOpen(btnCmmMyNumberKanriJT.FormID)

            If Not ret Then
                UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
            End If
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先別マイナンバー管理メニュー画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try

    End Sub

    ''' <summary>
    ''' システム終了処理。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Closing the form raises Closing, which saves the completion flags and can cancel the
        ' close when the database is busy.
        Try
            Me.Close()

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("終了処理に失敗しました。" + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 全ウィンドウを閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        ' Closes all windows through FormController rather than just this form.
        FormController.Instance.AllClose() '全ウィンドウを閉じる
    End Sub

    ''' <summary>
    ''' Returns the trimmed value from the first line of JALNOREX.INI under regPATH1 whose key
    ''' begins with ESR.
    ''' </summary>
    Private Function STRPAPWIN(ByVal ESR As String) As String
        ' Reads the INI file under regPATH1, which btnKyu_Click checks for before calling this
        ' function.
        Dim xx As Integer
        Dim WPATH As String
        Dim n As Integer
        Dim BB As String
        ' FreeFile returns an unused file number for the legacy file functions, and FileClose
        ' below releases it.
        xx = FreeFile()
        FileOpen(xx, regPATH1 & "\JALNOREX.INI", OpenMode.Input)
        Do Until EOF(xx)
            WPATH = LineInput(xx)
            ' LSet pads or truncates the line to the key length, so this is a prefix test. For ESR
            ' "ESMDIR" and the line "ESMDIR = C:\X", LSet gives "ESMDIR", which matches. If no
            ' line matches, BB is never assigned and the function returns Nothing.
            If ESR = LSet(WPATH, ESR.Length) Then
                ' InStr is 1-based and returns 8 for the line above. Substring is 0-based, so
                ' Substring(8) starts just past the "=" and gives " C:\X", which Trim turns into
                ' "C:\X".
                n = InStr(WPATH, "=", CompareMethod.Text)
                BB = Trim(WPATH.Substring(n))
                Exit Do
            End If
        Loop
        FileClose(xx)
        Return BB
    End Function

    'ボタン画像変更
    Private Sub ChengeButtonImage(ByVal target As JalnorexButton, ByVal fileName As String)
        ' The name is split on underscores. "gray_258" sets the same bitmap for the normal,
        ' disabled and hot states. "shiharai_03" adds "shiharai_gr_03" for disabled and
        ' "shiharai_on_03" for hot. "shiharai_03_PAP" uses "shiharai_gr_03_PAP" and
        ' "shiharai_on_03_PAP".
        Dim strAry() As String = fileName.Split("_"c)

        If CBool(strAry(0) = "gray") Then
            Dim bmp As System.Drawing.Bitmap = CType(Resources.ResourceManager.GetObject(fileName), System.Drawing.Bitmap)
            target.Appearance.ImageBackground = bmp
            target.Appearance.ImageBackgroundDisabled = bmp
            target.HotTrackAppearance.ImageBackground = bmp
        ElseIf CBool(strAry(0) = "shiharai") Then
            ' Only two-part and three-part "shiharai" names change the button; other lengths and
            ' other prefixes leave its images as they are.
            Select Case strAry.Length
                Case 2
                    With Resources.ResourceManager
                        target.Appearance.ImageBackground = CType(.GetObject(fileName), System.Drawing.Bitmap)
                        target.Appearance.ImageBackgroundDisabled = CType(.GetObject(String.Format("{0}_{1}_{2}", strAry(0), "gr", strAry(1))), System.Drawing.Bitmap)
                        target.HotTrackAppearance.ImageBackground = CType(.GetObject(String.Format("{0}_{1}_{2}", strAry(0), "on", strAry(1))), System.Drawing.Bitmap)
                    End With

                Case 3
                    With Resources.ResourceManager
                        target.Appearance.ImageBackground = CType(.GetObject(fileName), System.Drawing.Bitmap)
                        target.Appearance.ImageBackgroundDisabled = CType(.GetObject(String.Format("{0}_{1}_{2}_{3}", strAry(0), "gr", strAry(1), strAry(2))), System.Drawing.Bitmap)
                        target.HotTrackAppearance.ImageBackground = CType(.GetObject(String.Format("{0}_{1}_{2}_{3}", strAry(0), "on", strAry(1), strAry(2))), System.Drawing.Bitmap)
                    End With

            End Select
        End If


    End Sub


#End Region

#Region "フォームクローズ時に発生するイベント"

    ''' <summary>
    ''' フォームクローズ時に完了区分を登録する。
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub frmCmmNenmatsuMenu_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The wait cursor covers the database writes. Because the catch block handles every
        ' exception, the reset at the end always runs.
        Me.Cursor = Cursors.WaitCursor '♪
        Try

            ' Completion flags are saved when the user closes the form, for each checkbox that is
            ' still visible and enabled.
            KanryoKbnToroku()

        Catch ex As Exception
            Select Case CommonUIUtil.GetExceptionBaseType(ex)
                ' For an SQL timeout or deadlock the close is cancelled, so the user can press
                ' Exit again and retry the save.
                Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                    UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「終了」ボタンを押してください。")
                    e.Cancel = True

                ' Any other failure is logged and reported, but the close continues and the flags
                ' are not saved.
                Case Else
                    Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
                    UIUtil.ShowErrorMessage("完了チェック設定の登録処理に失敗しました。" + vbCrLf + ex.Message)
            End Select
        End Try
        Me.Cursor = Cursors.Default '♪
    End Sub

    Private Sub frmCmmNenmatsuMenu_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Try
            ' Fields are released after the form closes. A later KanryoKbnToroku call would then
            ' see NaibuIDCollection as Nothing and do nothing.
            KKbnUpGW = Nothing
            KanryoHyojiResultData = Nothing
            KanryoHyojiGW = Nothing
            menuJimusyoInfoGW = Nothing
            menuJimusyoResult = Nothing
            kUtilGW = Nothing
            RegUtil = Nothing
            NaibuIDCollection = Nothing
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, "年末調整支払調書メニュー画面を閉じる際にエラーが発生しました。", ex.ToString)
        End Try
    End Sub

#End Region

    Private Sub btnKomonsakiBasicInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiBasicInfo.Click
        ' Also called directly from Load when the My Number reset check asks for it.
        Try
            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If


            ' The snapshot, not the current context, is written to the shared context and the
            ' header before the basic-info screen opens.
            CommonUIUtil.UpdateUserContext(InitialUserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()

            Dim dll As String = "Common2.UI.dll"
            Dim frm As String = "frmCmmKomonsakiInfo"
            ' Corporate clients get frmCmmKomonsakiInfo; any other client kind gets the individual
            ' form. Both are loaded by name from the same assembly.
            If Me.UserContext.Komonsaki.Kubun <> KomonsakiKbn.Houjin Then
                frm = "frmCmmKomonsakiInfoKojin"
            End If
            Dim ofrm As FormBase
            Try
                ' When the form cannot be created, whether Nothing comes back or an exception is
                ' thrown, a message names the assembly and form, and the handler exits without
                ' reading the client data again.
                ofrm = CType(InstanceUtil.CreateInstance(dll, frm), FormBase)
                If ofrm Is Nothing Then
                    UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" + dll + "][" + frm + "]")
                    Exit Sub
                End If
                FormController.Instance.ShowDialog(ofrm, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
                UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" + dll + "][" + frm + "]")
                Exit Sub
            End Try

            '現在の会社の情報を取得
            Dim transfergw As New CmmTransferControllLogicGW
            Dim result As DataSet
            ' After the dialog closes, the client is read again by office ID and internal ID,
            ' because the screen may have changed the name, fiscal years or closing day.
            result = transfergw.GetKomonsakiInfo(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)

            Dim row As DataRow = result.Tables(0).Rows(0)
            ' The first row is copied into the context. Both the basic and working fiscal years
            ' take the database values, and the snapshot is then replaced, so later launches use
            ' the refreshed data.
            UserContext.Komonsaki.KomonsakiID = NStr(row.Item("KomonsakiID"))
            UserContext.Komonsaki.Name = NStr(row.Item("KomonsakiName"))
            UserContext.Komonsaki.FromBasicJigyoNendo = CDate(row.Item("FromJigyoNendo"))
            UserContext.Komonsaki.ToBasicJigyoNendo = CDate(row.Item("ToJigyoNendo"))
            UserContext.Komonsaki.FromJigyoNendo = CDate(row.Item("FromJigyoNendo"))
            UserContext.Komonsaki.ToJigyoNendo = CDate(row.Item("ToJigyoNendo"))
            UserContext.Komonsaki.ShimebiMonth = NInt(row.Item("ShimebiMonth"))
            UserContext.Komonsaki.ShimebiDay = NInt(row.Item("ShimebiDay"))
            row = Nothing

            'メニュー起動時のUserContextに戻す
            InitialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)

            'ヘッダーの再描画
            Me.uclBaseHeader.RedrawByContextData()
        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報を開けません。")
        End Try
    End Sub

    ''' <summary>
    ''' The progress dialog is declared outside the Try so that Finally can close it on any exit
    ''' path.
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click

        Dim pd As JalnorexProgressDialog
        Try
            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            Dim transfergw As New CmmTransferControllLogicGW
            Dim result As DataSet
            result = transfergw.GetKomonsakiInfo(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)

            ' A past-year context is refused with "Cmm_Err_Menu001". A row whose ParentKbn is not
            ' true is refused with "Cmm_Err_Menu002". Only the remaining case opens the wizard.
            If Me.UserContext.IsKanendo = True Then
                Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu001")
            Else
                If NBool(result.Tables(0).Rows(0).Item("ParentKbn")) = False Then
                    Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu002")
                Else
                    Try
                        Me.Cursor = Cursors.WaitCursor '♪
                        ' Completion flags are saved before the year changes. A busy database
                        ' stops the update with a retry message, and any other failure is rethrown
                        ' to the outer handlers.
                        KanryoKbnToroku()
                    Catch ex As Exception
                        Select Case CommonUIUtil.GetExceptionBaseType(ex)
                            Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                                UIUtil.ShowErrorMessage("他で使用中です。しばらくしてから再度「処理年度更新」ボタンを押してください。")
                                Me.Cursor = Cursors.Default '♪
                                Exit Sub
                            Case Else
                                Throw ex
                        End Select

                    End Try

                    ' tmpUserContext keeps the pre-wizard context, so a cancelled wizard can
                    ' restore it and a finished one can start the new-year lookup from it.
                    CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)
                    Dim tmpUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
                    CommonUIUtil.UpdateUserContext(Me.InitialUserContext, Me.uclBaseHeader)

                    '処理年度更新画面へ
                    Dim BaseForm As New frmCmmTransferWizard
                    '初期化
                    Me.UserContext = FormController.Instance.Copy2NewUserContext(Me.InitialUserContext)
                    ' The wizard gets a neutral context: business kind "N", no subsystem ID,
                    ' version 0 and the basic fiscal years.
                    Me.UserContext.Komonsaki.BusinessKbn = "N"
                    Me.UserContext.SubSystemID = ""
                    Me.UserContext.SubSystemVersion = 0
                    Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
                    Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
                    Me.uclBaseHeader.RedrawByContextData()

                    '元のUserContext を BaseForm が参照している
                    '業務メニュー（顧問メニュー）から呼び出されたと判断する
                    BaseForm.CallGyomuShoriMenu = 3
                    ' CallGyomuShoriMenu 3 is set before the modal wizard opens; the existing
                    ' comment treats it as a call from the business menu.
                    Dim rDia As DialogResult = FormController.Instance.ShowDialog(BaseForm, Me, Nothing)
                    ' Cancelling the wizard leaves the menu on the old year with its context
                    ' restored from tmpUserContext, and the Finally block still resets the cursor.
                    If rDia = Windows.Forms.DialogResult.Cancel Then
                        Me.UserContext = FormController.Instance.Copy2NewUserContext(tmpUserContext)
                        Me.uclBaseHeader.RedrawByContextData()
                        Exit Sub
                    End If

                    Try
                        ' The progress dialog stays up while the new fiscal year is looked up and
                        ' the checkboxes are refreshed; the outer Finally closes it.
                        pd = New JalnorexProgressDialog
                        pd.Title = "ロード"
                        pd.UseTimer = True
                        pd.TextVisible = False
                        pd.Style = 0
                        pd.Message = "起動中です･･･"
                        pd.Show(Me)

                        Me.Cursor = Cursors.WaitCursor '♪

                        Me.UserContext = FormController.Instance.Copy2NewUserContext(tmpUserContext)

                        ' All rows for the client ID are scanned in the order returned, and the
                        ' first row whose start date is later than the current basic start becomes
                        ' the new year. For example, with rows starting in years 1, 2 and 3 and a
                        ' current basic start in year 2, the year-3 row is chosen.
                        Dim komonsakiInfos As DataSet = transfergw.GetKomonsakiInfoByKomonsakiID(Me.UserContext, Me.UserContext.JimushoID, Me.UserContext.Komonsaki.KomonsakiID)
                        Dim row As DataRow
                        Dim cnt As Integer
                        Dim KanryoDS As DataSet = Nothing
                        Dim chkFlg As Boolean = False

                        Dim ctl() As JalnorexCheckEditor = New JalnorexCheckEditor() {chkNen, chkHcs, chkKyu}
                        Dim loopcnt As Integer

                        For cnt = 0 To komonsakiInfos.Tables(0).Rows.Count - 1
                            row = komonsakiInfos.Tables(0).Rows(cnt)
                            If row.Item("FromJigyoNendo") IsNot DBNull.Value Then
                                ' The chosen row's internal ID, fiscal years and closing day
                                ' replace the context, and the snapshot is replaced with a copy.
                                ' When no row is later, the context stays on the old year.
                                If CDate(row.Item("FromJigyoNendo")) > Me.UserContext.Komonsaki.FromBasicJigyoNendo Then
                                    Me.UserContext.Komonsaki.NaibuID = CInt(row.Item("NaibuID"))
                                    Me.UserContext.Komonsaki.FromBasicJigyoNendo = CDate(row.Item("FromJigyoNendo"))
                                    Me.UserContext.Komonsaki.ToBasicJigyoNendo = CDate(row.Item("ToJigyoNendo"))
                                    Me.UserContext.Komonsaki.FromJigyoNendo = CDate(row.Item("FromJigyoNendo"))
                                    Me.UserContext.Komonsaki.ToJigyoNendo = CDate(row.Item("ToJigyoNendo"))
                                    Me.UserContext.Komonsaki.ShimebiMonth = NInt(row.Item("ShimebiMonth"))
                                    Me.UserContext.Komonsaki.ShimebiDay = NInt(row.Item("ShimebiDay"))
                                    'メニュー起動時のUserContextに戻す
                                    InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
                                    'ヘッダーの再描画
                                    Me.uclBaseHeader.RedrawByContextData()
                                    Exit For
                                End If
                            End If
                            row = Nothing
                        Next
                        ' A failed previous-year ID check stops the refresh after a warning; the
                        ' checkboxes keep their old states.
                        If Not transfergw.CheckZennenNaibuID(Me.UserContext, Me.UserContext.Komonsaki.NaibuID) Then
                            CommonUIUtil.ShowTechnicalSupportMessage(Me.UserContext, Me, "警告", MessageBoxIcon.Warning, "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & Environment.NewLine & _
                                                                                                                                "お手数ですが、テクニカルセンターに連絡してください。")
                            Exit Sub
                        End If
                        ' The existing collection is passed in again and replaced with the result
                        ' for the new context, so KanryoKbnToroku works with the new year's IDs.
                        NaibuIDCollection = KanryoHyojiGW.GetValidNaibuIDCollection(Me.UserContext, NaibuIDCollection)
                        KanryoDS = KanryoHyojiGW.GetKanryoKbn(Me.UserContext)

                        Try
                            chkFlg = CBool(KanryoDS.Tables(0).Rows(0).Item("KanryoHyojiKbn"))
                        Catch ex As Exception
                            chkFlg = False
                        End Try
                        If chkFlg Then
                            ' SSID(i) matches the box at index i of {chkNen, chkHcs, chkKyu}. A
                            ' missing entry unchecks and disables its box, and a found entry sets
                            ' only Checked, leaving Enabled as it was.
                            For loopcnt = 0 To ctl.Length - 1
                                If Not NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(loopcnt)) Is Nothing Then
                                    ctl(loopcnt).Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(loopcnt)).ShorijokyoKbn
                                Else
                                    ctl(loopcnt).Checked = False
                                    ctl(loopcnt).Enabled = False
                                End If
                            Next
                            Me.Refresh()
                        End If
                    Catch ex As Exception
                        Select Case CommonUIUtil.GetExceptionBaseType(ex)
                            Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                                ' A busy database here asks the user to close the system menu
                                ' once; any other error is logged and shown. Both cases exit with
                                ' the default cursor.
                                UIUtil.ShowErrorMessage("他で使用中のため、システムメニューを一度、終了してください。")
                            Case Else
                                Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
                                UIUtil.ShowErrorMessage("処理年度更新画面処理でエラーが発生しました。" + vbCrLf + ex.Message)
                        End Select
                        Me.Cursor = Cursors.Default '♪
                        Exit Sub
                    End Try
                End If
            End If

        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。")
        Finally
            ' The dialog exists only if the wizard was not cancelled; this check covers the
            ' earlier exits.
            If Not pd Is Nothing Then
                pd.Close()
                pd = Nothing
            End If
            Me.Cursor = Cursors.Default '♪
        End Try
    End Sub

    ''' <summary>
    ''' 電子申告書の運用区分を選択し電子申告書作成システムを起動します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDssEtax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDssEtax.Click

        ' E-filing runs through no exclusion check and no subsystem version lookup, unlike the
        ' three subsystem launches.
        Try

            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' Subsystem ID "Dss" with version 0 names the help files that ShowSplash looks for,
            ' and MenuKbn "3" is passed to NextFormOpen through MenuDataHolder.
            Me.UserContext.SubSystemID = "Dss"
            Me.UserContext.SubSystemVersion = 0
            Me.MenuDataHolder.MenuKbn = "3"

            ' The splash runs after the "Dss" context is set, so its help paths use that ID.
            ShowSplash()

            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()

            ' MenuDataHolder is passed together with the form ID, so the opened screen receives
            ' MenuKbn "3".
            Dim ret As Boolean = NextFormOpen(btnDssEtax.FormID, Me.MenuDataHolder)

            If Not ret Then
                UIUtil.ShowErrorMessage("電子申告画面を開けません。")
            End If


        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try

    End Sub

    ''' <summary>
    ''' Same reset pattern as the e-filing handler, but with no splash and no subsystem ID.
    ''' </summary>
    Private Sub btnZeimuDairi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeimuDairi.Click
        Try

            '顧問先が削除されているか調査する
            If CommonUIUtil.isKomonsakiDelete(Me.UserContext) Then
                Exit Sub
            End If
            If CommonUIUtil.isKomonsakiInvalid(Me.UserContext) Then
                Exit Sub
            End If

            If Not CommonUIUtil.CheckMyNumberResetFlg(Me.UserContext) Then
                Exit Sub
            End If

            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            ' An empty subsystem ID and MenuKbn "3" are set before the context is written; the
            ' holder goes to NextFormOpen below.
            Me.UserContext.SubSystemID = ""
            Me.UserContext.SubSystemVersion = 0
            Me.MenuDataHolder.MenuKbn = "3"
            CommonUIUtil.UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            'メニュー起動時のUserContextに戻す
            CommonUIUtil.UpdateUserContext(InitialUserContext, Nothing)

            'メニューでの各システム対象年度を掲載年度にする（高額上陸検討要）
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            Me.uclBaseHeader.RedrawByContextData()

            ' A False result only shows a message, and Finally restores the snapshot copy either
            ' way.
            Dim ret As Boolean = NextFormOpen(btnZeimuDairi.FormID, Me.MenuDataHolder)

            If Not ret Then
                UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。")
            End If

        Catch exPap As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.Exception, exPap.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。")
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。")
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Exception, ex.ToString)
            UIUtil.ShowErrorMessage("税務代理権限証書画面を開けません。")
        Finally
            'メニュー起動時のUserContextに戻す
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
        End Try
    End Sub
End Class
