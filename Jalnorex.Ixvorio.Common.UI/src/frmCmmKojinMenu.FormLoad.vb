' Sets up the personal tax return menu when it loads, and rechecks the DSS e-Tax button each time
' the form is activated. Each sub-system button is set from an install check, then from an install
' flag held in a registry string, then from a per-user permission check. ZaiFlg and KyuFlg carry
' the install result forward so the permission step can be skipped for registry-only installs. The
' combined buttons (tax agent, Zeirishiho, batch print, DSS e-Tax) and the completion checkboxes
' are then derived from the individual buttons' final Enabled values, so the order of the blocks
' matters. Any exception during load is logged and shown as an error, and the remaining setup is
' skipped.
Option Explicit On

Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class frmCmmKojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

#Region "コントロール"
#End Region

#Region "メンバ変数"

    ' レジストリ（レジストリ"_PATH1"）
    ' レジストリ（レジストリ"INST"）

    '内部IDのコレクション
#End Region

#Region "フォームロードイベント"

    ''' <summary>
    ''' Runs every load step inside one Try, so a failure at any point leaves the controls in
    ''' whatever state they had reached when it was thrown.
    ''' </summary>
    Private Sub frmCmmKojinMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fwkmsGW As New FwkMessageInfoLogicGW

        ' regPATH1 and regINST are read first because regINST is parsed character by character in
        ' the install checks below.
        Try
            'レジストリ"Path"を取得
            regPATH1 = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\Startup", "Path")
            'レジストリ"INST"を取得
            regINST = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\JalnorexSoft\License", "Install")

            Me.uclBaseHeader.RedrawByContextData()

            ' The completion setting is fetched here but only read in the guarded block below,
            ' where a missing or unreadable value counts as False.
            Dim kanryoKbnInfo As DataSet = Me.KanryoHyojiGW.GetKanryoKbn(Me.UserContext)

            ' Stores the result of Copy2NewUserContext for the context as it stands after the
            ' header redraw, before any menu action can change it.
            InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)


            '財務システムのインストールが確認ができた場合、ボタンを活性化
            If AccessController.Instance.IsSubSystemInstall(Me.UserContext, SSID(0)) = True Then
                ' ZaiFlg 0 means the finance system is installed, so the permission block below
                ' decides btnZai.Enabled. In this branch btnZai's Enabled and image are left as
                ' they are.
                ZaiFlg = 0
            ElseIf Trim(Mid(regINST, 1, 1)) = "1" Then
                ' Used only when the install check fails but the first character of regINST is
                ' "1". The button gets the PAP image, and ZaiFlg 1 makes the permission block skip
                ' it.
                ChengeButtonImage(Me.btnZai, "kojin_01_PAP")
                ZaiFlg = 1
            Else
                ' ZaiFlg is not assigned in this branch.
                Me.btnZai.Enabled = False
            End If

            '給与システムのインストールが確認ができた場合、ボタンを使用可にし、使用不能にする場合は値を共通化画像に変更する
            If AccessController.Instance.IsSubSystemInstall(Me.UserContext, SSID(7)) = True Then
                ' Same three-way pattern as finance, but it uses the tenth character of regINST.
                ' Each branch sets both Enabled and the image, so every path leaves btnKyu in a
                ' known state.
                Me.btnKyu.Enabled = True
                ChengeButtonImage(Me.btnKyu, "kojin_15")
                KyuFlg = 0
            ElseIf Trim(Mid(regINST, 10, 1)) = "1" Then
                Me.btnKyu.Enabled = True
                ChengeButtonImage(Me.btnKyu, "kojin_15_PAP")
                KyuFlg = 1
            Else
                Me.btnKyu.Enabled = False
                ChengeButtonImage(Me.btnKyu, "kojin_15")
                KyuFlg = 0
            End If

            Dim kanryoHyojiKbn As Boolean
            ' Any failure here (no table, no row, DBNull or a non-boolean value) falls back to
            ' False, which hides the completion labels and all eight checkboxes.
            Try
                kanryoHyojiKbn = CBool(kanryoKbnInfo.Tables(0).Rows(0).Item("KanryoHyojiKbn"))
            Catch ex As Exception
                kanryoHyojiKbn = False
            End Try

            If kanryoHyojiKbn Then
                Me.lblKanryo1.Visible = True
                Me.lblKanryo2.Visible = True

                '前年内部IDの正当性チェック。エラーなら画面メッセージを出して、完了チェックの設定をスキップ
                Dim cmmTransferControllLogicGW As New CmmTransferControllLogicGW
                ' If the previous-year internal ID check fails, the labels are already visible,
                ' but no checkbox's Visible, Checked or Enabled value is set in this block.
                If cmmTransferControllLogicGW.CheckZennenNaibuID(Me.UserContext, Me.UserContext.Komonsaki.NaibuID) = False Then

                    Dim errMessage As String = "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" _
                                               + Environment.NewLine _
                                               + "お手数ですが、テクニカルセンターに連絡してください。"
                    CommonUIUtil.ShowTechnicalSupportMessage(Me.UserContext, Me, "警告", MessageBoxIcon.Warning, errMessage)
                Else

                    ' Every SSID entry is added, then the collection is replaced by the filtered
                    ' result from GetValidNaibuIDCollection. Lookups below read ShorijokyoKbn from
                    ' that filtered set.
                    For i As Integer = 0 To SSID.Length - 1
                        NaibuIDCollection.Add(SSID(i))
                    Next

                    NaibuIDCollection = Me.KanryoHyojiGW.GetValidNaibuIDCollection(Me.UserContext, NaibuIDCollection)
                    Me.chkZai.Visible = True
                    ' Reads btnZai.Enabled as the install check left it, since permissions are
                    ' applied later. A registry-only install (ZaiFlg 1) also disables the box,
                    ' leaving Checked untouched.
                    If Me.btnZai.Enabled = False Then
                        Me.chkZai.Enabled = False
                    ElseIf ZaiFlg = 1 Then
                        Me.chkZai.Enabled = False
                    Else
                        ' Unlike the payroll lookup below, the result is used without a Nothing
                        ' check, so a missing entry raises NullReferenceException and reaches the
                        ' outer Catch.
                        Me.chkZai.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(0)).ShorijokyoKbn
                    End If

                    Me.chkGsk.Visible = True
                    If Me.btnGsk.Enabled = False Then
                        Me.chkGsk.Enabled = False
                    Else
                        Me.chkGsk.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(1)).ShorijokyoKbn
                    End If

                    Me.chkKoj.Visible = True
                    If Me.btnKoj.Enabled = False Then
                        Me.chkKoj.Enabled = False
                    Else
                        Me.chkKoj.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(2)).ShorijokyoKbn
                    End If

                    Me.chkKkt.Visible = True
                    If Me.btnKkt.Enabled = False Then
                        Me.chkKkt.Enabled = False
                    Else
                        Me.chkKkt.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(3)).ShorijokyoKbn
                    End If

                    Me.chkShz.Visible = True
                    If Me.btnShz.Enabled = False Then
                        Me.chkShz.Enabled = False
                    Else
                        Me.chkShz.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(4)).ShorijokyoKbn
                    End If

                    Me.chkNen.Visible = True
                    If Me.btnNen.Enabled = False Then
                        Me.chkNen.Enabled = False
                    Else
                        Me.chkNen.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(5)).ShorijokyoKbn
                    End If

                    Me.chkHcs.Visible = True
                    If Me.btnHcs.Enabled = False Then
                        Me.chkHcs.Enabled = False
                    Else
                        Me.chkHcs.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(6)).ShorijokyoKbn
                    End If

                    Me.chkKyu.Visible = True
                    If Me.btnKyu.Enabled = False Then
                        Me.chkKyu.Enabled = False
                    ElseIf KyuFlg = 1 Then
                        Me.chkKyu.Checked = False
                        Me.chkKyu.Enabled = False
                    Else
                        ' A missing payroll entry gives an unchecked, disabled box instead of an
                        ' exception.
                        If NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(7)) Is Nothing Then
                            Me.chkKyu.Checked = False
                            Me.chkKyu.Enabled = False
                        Else
                            Me.chkKyu.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(7)).ShorijokyoKbn
                        End If
                    End If
                End If
            Else
                ' When completion display is off, only visibility is changed; the checkboxes'
                ' Checked state is not touched.
                Me.lblKanryo1.Visible = False
                Me.lblKanryo2.Visible = False
                Me.chkZai.Visible = False
                Me.chkGsk.Visible = False
                Me.chkKoj.Visible = False
                Me.chkKkt.Visible = False
                Me.chkShz.Visible = False
                Me.chkNen.Visible = False
                Me.chkHcs.Visible = False
                Me.chkKyu.Visible = False
            End If

            'F11 - F1を使用不能
            Me.uclBaseFunction.F1Enabled = False
            Me.uclBaseFunction.F2Enabled = False
            Me.uclBaseFunction.F3Enabled = False
            Me.uclBaseFunction.F4Enabled = False
            Me.uclBaseFunction.F5Enabled = False
            Me.uclBaseFunction.F6Enabled = False
            Me.uclBaseFunction.F7Enabled = False
            Me.uclBaseFunction.F8Enabled = False
            Me.uclBaseFunction.F9Enabled = False
            Me.uclBaseFunction.F10Enabled = False
            Me.uclBaseFunction.F11Enabled = False
            'Shift + F11 - Shift + F1を使用不能
            Me.uclBaseFunction.SF11Enabled = False
            Me.uclBaseFunction.SF1Enabled = False
            Me.uclBaseFunction.SF2Enabled = False
            Me.uclBaseFunction.SF3Enabled = False
            Me.uclBaseFunction.SF4Enabled = False
            Me.uclBaseFunction.SF5Enabled = False
            Me.uclBaseFunction.SF6Enabled = False
            Me.uclBaseFunction.SF7Enabled = False
            Me.uclBaseFunction.SF8Enabled = False
            Me.uclBaseFunction.SF9Enabled = False
            Me.uclBaseFunction.SF10Enabled = False
            Me.uclBaseFunction.SF11Enabled = False

            'アクセス制御呼出
            Dim accessControllerInfo As New AccessControllerInfoData

            '財務システムが有効の時のみ、このルーチンを実行する
            If ZaiFlg = 0 Then
                'サブシステムIDの指定
                accessControllerInfo.SubSystemID = SSID(0)       'Zai
                'ユーザＩＤの取得
                accessControllerInfo.UserID = Me.UserContext.User.UserID
                ' accessControllerInfo is a single object reused for every permission call.
                ' SubSystemID and UserID are overwritten before each HasPermission.
                Me.btnZai.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid

                ' The Keiri image is applied when isZaimu returns anything other than 0 or 1. For
                ' example, a 2 switches the image, while a 1 keeps the current one.
                If Not AccessController.Instance.isZaimu(Me.UserContext) = 1 And Not AccessController.Instance.isZaimu(Me.UserContext) = 0 Then
                    ChengeButtonImage(Me.btnZai, "kojin_01_Keiri")
                End If

            End If

            'サブシステムIDの指定
            accessControllerInfo.SubSystemID = SSID(3)       'Kkt
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            ' These six buttons take their Enabled value from the permission result alone,
            ' replacing whatever was set earlier or in the designer.
            Me.btnKkt.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            'サブシステムIDの指定 
            accessControllerInfo.SubSystemID = SSID(2)       'Koj
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            Me.btnKoj.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            'サブシステムIDの指定 
            accessControllerInfo.SubSystemID = SSID(4)       'Shz
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            Me.btnShz.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            'サブシステムIDの指定 
            accessControllerInfo.SubSystemID = SSID(6)         'Hcs
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            Me.btnHcs.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            'サブシステムIDの指定 
            accessControllerInfo.SubSystemID = SSID(5)         'Nen
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            Me.btnNen.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            'サブシステムIDの指定 
            accessControllerInfo.SubSystemID = SSID(1)          'Gsk
            'ユーザＩＤの取得
            accessControllerInfo.UserID = Me.UserContext.User.UserID
            Me.btnGsk.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid

            '給与システムが有効の時のみ、このルーチンを実行する
            If KyuFlg = 0 Then
                'サブシステムIDの指定
                accessControllerInfo.SubSystemID = SSID(7)       'Kyu
                'ユーザＩＤの取得
                accessControllerInfo.UserID = Me.UserContext.User.UserID
                ' When KyuFlg is 1, btnKyu keeps the Enabled = True from the registry branch and
                ' no permission check is made.
                Me.btnKyu.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accessControllerInfo).Valid
            End If

            '税理士システムが有効の時のみ、このルーチンを実行する
            If Me.btnKkt.Enabled = True Or Me.btnShz.Enabled = True Or Me.btnHcs.Enabled = True Or Me.btnNen.Enabled = True Or Me.btnGsk.Enabled = True Then
                '顧問先ユーザの場合は、ボタンを活性化にしない
                If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                    ' For client users, btnZeimuDairi is not assigned on this path and keeps its
                    ' existing Enabled value.
                    Me.btnZeimuDairi.Enabled = True
                End If
            Else
                Me.btnZeimuDairi.Enabled = False
            End If

            '税理士法書面システムが有効の時のみ、このルーチンを実行する
            If Me.btnKkt.Enabled = True Or Me.btnShz.Enabled = True Or Me.btnGsk.Enabled = True Then
                '顧問先ユーザの場合は、ボタンを活性化にしない
                If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                    ' Requires any one of Kkt, Shz or Gsk. Unlike btnZeimuDairi, Hcs and Nen do
                    ' not count here.
                    Me.btnZeirishiho.Enabled = True
                End If
            Else
                Me.btnZeirishiho.Enabled = False
            End If

            '一括印刷ボタン
            If Me.btnKkt.Enabled = True And Me.btnKoj.Enabled = True And Me.btnShz.Enabled = True Then
                ' All three must be enabled. For example, Kkt and Shz enabled with Koj disabled
                ' gives a disabled batch print button.
                Me.btnIkkatsuPrint.Enabled = True
            Else
                Me.btnIkkatsuPrint.Enabled = False
            End If

            '個人納税者の場合は、税法DSS ETAX連携ボタンchecknotes（148）
            If (AccessController.Instance.isCloud() = False) OrElse (AccessController.Instance.isCloud() AndAlso
                                                                    AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False AndAlso
                                                                    Me.UserContext.User.GroupKbn = "0") Then

                ' Read once and used only in the disabling branches. When the result is Encrypted,
                ' those branches leave btnDssEtax as it was instead of disabling it.
                Dim aNkyuyoSetKbn As FwkConst.NkyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(Me.UserContext)

                ' The first route to enabling is any one of Kkt, Hcs, Nen or Shz. Gsk is handled
                ' separately at the end of this block.
                If Me.btnKkt.Enabled = True Or Me.btnHcs.Enabled = True Or Me.btnNen.Enabled = True Or Me.btnShz.Enabled = True Then
                    '顧問先ユーザの場合は、ボタンを活性化にしない
                    If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                        Me.btnDssEtax.Enabled = True
                    End If
                Else
                    If Me.btnZai.Enabled = True Then
                        ' Without those sub-systems, finance can still enable the button, but only
                        ' for the three listed ZaiSystemKbn values and only for non-client users.
                        If AccessController.Instance.isZaimu(Me.UserContext) = FwkConst.ZaiSystemKbn.KobetsuTokurei OrElse
                            AccessController.Instance.isZaimu(Me.UserContext) = FwkConst.ZaiSystemKbn.Kcs OrElse
                            AccessController.Instance.isZaimu(Me.UserContext) = FwkConst.ZaiSystemKbn.CsCom Then
                            If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = True Then
                            Else
                                Me.btnDssEtax.Enabled = True
                            End If
                        Else
                            If aNkyuyoSetKbn <> FwkConst.NkyuyoSetKbn.Encrypted Then Me.btnDssEtax.Enabled = False
                        End If
                    Else
                        If aNkyuyoSetKbn <> FwkConst.NkyuyoSetKbn.Encrypted Then Me.btnDssEtax.Enabled = False
                    End If
                End If

                '【UCD-1617 End DSSでETAX変更】
                'ＤＳＳ電子申告ソリューション版釣りDW：個人「国税連動付加税電算申告Ｚα」インストール時、申告DW起動時にETAXボタンは利用できないと表示しない。
                If AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Gsk") = True Then
                    ' Runs after the branches above, so an installed Gsk re-enables the button for
                    ' non-client users even if it was just disabled.
                    If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then Me.btnDssEtax.Enabled = True
                End If

            Else
                ' Reached only on cloud, when the user is a client user or GroupKbn is not "0".
                Me.btnDssEtax.Enabled = False
            End If

            '専門メニュー
            Me.btnSpecialSyori.Enabled = False

            Dim myNumberLicence As Integer
            myNumberLicence = AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID)
            ' Only 0 and 1 disable the My Number management button; any other value leaves its
            ' existing state.
            If myNumberLicence = 0 OrElse myNumberLicence = 1 Then
                Me.btnCmmMyNumberKanriJT.Enabled = False
            End If

            ' Checkboxes mirror the final permission result. This replaces any Enabled value set
            ' in the completion block, except that the finance and payroll boxes keep a disabled
            ' state set there. It runs before the client deadline check, so that check
            ' leaves the checkboxes as they are.
            Me.chkZai.Enabled = Me.btnZai.Enabled AndAlso Me.chkZai.Enabled
            Me.chkGsk.Enabled = Me.btnGsk.Enabled
            Me.chkKoj.Enabled = Me.btnKoj.Enabled
            Me.chkKkt.Enabled = Me.btnKkt.Enabled
            Me.chkShz.Enabled = Me.btnShz.Enabled
            Me.chkNen.Enabled = Me.btnNen.Enabled
            Me.chkHcs.Enabled = Me.btnHcs.Enabled
            ' For example, with a registry-only payroll install, btnKyu stays enabled from the
            ' registry branch, but chkKyu was disabled there. True AndAlso False keeps the box
            ' disabled.
            Me.chkKyu.Enabled = Me.btnKyu.Enabled AndAlso Me.chkKyu.Enabled

            '顧問先ユーザの場合は、押下できないボタンを活性化にしない
            If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = True Then
                ' Only buttons already disabled at this point get the gray image.
                If Me.btnZai.Enabled = False Then
                    ChengeButtonImage(Me.btnZai, "gray_258")
                End If
                If Me.btnGsk.Enabled = False Then
                    ChengeButtonImage(Me.btnGsk, "gray_258")
                End If
                If Me.btnKoj.Enabled = False Then
                    ChengeButtonImage(Me.btnKoj, "gray_258")
                End If
                If Me.btnKkt.Enabled = False Then
                    ChengeButtonImage(Me.btnKkt, "gray_258")
                End If
                If Me.btnShz.Enabled = False Then
                    ChengeButtonImage(Me.btnShz, "gray_258")
                End If
                If Me.btnNen.Enabled = False Then
                    ChengeButtonImage(Me.btnNen, "gray_258")
                End If
                If Me.btnHcs.Enabled = False Then
                    ChengeButtonImage(Me.btnHcs, "gray_258")
                End If
                If Me.btnKyu.Enabled = False Then
                    ChengeButtonImage(Me.btnKyu, "gray_258")
                End If
                ' This deadline lock runs after the image swap, so buttons disabled here keep
                ' their normal image.
                If AccessController.Instance.CheckKomonsakiKigen(Me.UserContext) = False Then
                    Me.btnZai.Enabled = False
                    Me.btnGsk.Enabled = False
                    Me.btnKoj.Enabled = False
                    Me.btnKkt.Enabled = False
                    Me.btnShz.Enabled = False
                    Me.btnNen.Enabled = False
                    Me.btnHcs.Enabled = False
                    Me.btnKyu.Enabled = False
                End If
            End If


            ' The cloud information label stays in its designer state only on cloud with GroupKbn
            ' "1".
            If AccessController.Instance.isCloud() = False OrElse Me.UserContext.User.GroupKbn <> "1" Then
                'クラウドではない、もしくは、アドバイザーの場合 → クラウド用のインフォメーションを非表示
                Me.lblCloudInfo.Visible = False
            End If

            'マイナンバー設定の確認
            Dim isEncrypted As Boolean = GetNumberSetKbn()

            ' Calls the click handler directly, passing the button as sender, so the same code
            ' runs as when the user presses it.
            If CommonUIUtil.ResetMyNumber(Me.UserContext) Then
                'マイナンバーのリセット
                Call Me.btnKomonsakiBasicInfo_Click(Me.btnKomonsakiBasicInfo, New EventArgs)
            End If

            '再計算対象とする
            If isEncrypted = True Then
                ' isEncrypted was read before the reset handler ran, so a change made by that
                ' handler does not affect this flag.
                Me.SetKktMyNumberRecalcFlg(True)
            End If

        Catch ex As Exception
            ' The full exception text goes to the trace log, while the user sees only ex.Message
            ' under a fixed heading.
            Logger.Instance.WriteTrace(LogLevel.Errors, ex.ToString)
            Call UIUtil.ShowErrorMessage("個人申告メニュー画面の表示に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try


    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus, not just once after load.
    ''' </summary>
    Private Sub frmCmmKojinMenu_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The Enabled guard means this can only switch the button off. Once UseDssForMobile
        ' returns False, later activations leave it disabled.
        If Me.btnDssEtax.Enabled Then
            Me.btnDssEtax.Enabled = CommonUIUtil.UseDssForMobile()
        End If
    End Sub

#End Region



End Class
