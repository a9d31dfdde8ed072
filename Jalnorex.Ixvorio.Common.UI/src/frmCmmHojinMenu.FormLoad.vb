' Builds the corporate menu when the form loads, deciding which subsystem buttons, completion
' checkboxes and function keys the current user may use. The load handler runs in a fixed order:
' it reads two registry values, fetches the completion-display setting, and checks subsystem
' installs to set ZaiFlg and KyuFlg. It then builds the completion checkboxes, applies
' per-subsystem permissions, and derives the composite buttons from the buttons already enabled.
' Finally it re-syncs the checkboxes to their buttons and applies client-user restrictions. The
' Activated handler can only narrow btnDssEtax further, each time the form is activated.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Data.FwkConst
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>法人メニュー</summary>
Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

#Region " クラス変数宣言 "
    '****************************************************
    '* クラス変数
    '****************************************************
    '完了チェック表示区分

#End Region

    '完了チェック有効内部ID

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub frmCmmHojinMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception below is caught at the end, so controls set before the failing step keep
        ' their new state and later steps are skipped.
        Try

            ' Both registry values go into class fields. regINST is read below one character at a
            ' time, and a "1" at a given position marks an install.
            regPATH1 = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\MimeBex\Startup", "Path")                ''環境設定ファイル情報
            regINST = RegUtil.GetGeneralSettingString("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\MimeBex\License", "Install")            ''環境設定ファイル情報


            '' ヘッダー部の再表示
            uclBaseHeader.RedrawByContextData()

            ''完了チェック表示区分を取得する
            Dim dsKanryoKubun As DataSet
            ' Defaults to False. It stays False when the data set cannot supply a usable value.
            Dim KanryoHyojiKbn As Boolean

            ' The completion-display data set is fetched here but only parsed further down.
            dsKanryoKubun = KanryoHyojiGW.GetKanryoKbn(Me.UserContext)

            ''ユーザーコンテキストをコピー
            InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' When SSID(0) is installed as a subsystem, ZaiFlg 0 lets the permission check below
            ' decide btnZai. Otherwise the first character of regINST decides.
            If AccessController.Instance.IsSubSystemInstall(Me.UserContext, SSID(0)) = True Then ''サブシステム導入チェック
                ZaiFlg = 0
            Else
                ' Mid returns an empty string when regINST is shorter than the position asked for,
                ' so the button is disabled rather than an error being raised.
                If Trim(Mid(regINST, 1, 1)) = "1" Then
                    ''財務導入されている
                    ChengeButtonImage(btnZai, "houjin_01_PAP")
                    ' ZaiFlg 1 skips the permission check for btnZai further down. It also keeps
                    ' chkZai disabled.
                    ZaiFlg = 1
                Else
                    btnZai.Enabled = False
                End If
            End If

            ' Follows the same pattern as btnZai, but for SSID(9) and the tenth character of
            ' regINST. Unlike the btnZai branch, every path here sets both the image and KyuFlg.
            If AccessController.Instance.IsSubSystemInstall(Me.UserContext, SSID(9)) = True Then '★給与PAPが導入されているかチェック
                btnKyu.Enabled = True
                ChengeButtonImage(btnKyu, "houjin_15")
                KyuFlg = 0
            Else
                If Trim(Mid(regINST, 10, 1)) = "1" Then
                    btnKyu.Enabled = True
                    ChengeButtonImage(btnKyu, "houjin_15_PAP")
                    ' KyuFlg 1 skips the later permission check for btnKyu and forces chkKyu off.
                    KyuFlg = 1
                Else
                    btnKyu.Enabled = False
                    ChengeButtonImage(btnKyu, "houjin_15")
                    KyuFlg = 0
                End If
            End If


            Try
                ' A missing table or row, a DBNull or a failed Boolean conversion all throw here.
                ' The catch maps each of them to False, which hides the completion checkboxes.
                KanryoHyojiKbn = dsKanryoKubun.Tables(0).Rows(0).Item("KanryoHyojiKbn")
            Catch ex As Exception
                KanryoHyojiKbn = False
            End Try

            If KanryoHyojiKbn = True Then

                ''表示区分がON
                lblKanryo1.Visible = True
                ' The labels are shown before the previous-year ID check. If that check fails, the
                ' labels stay visible but the checkboxes keep their designer state.
                lblKanryo2.Visible = True

                Dim bFlg As Boolean

                Dim cmmoGW As CmmTransferControllLogicGW

                cmmoGW = New CmmTransferControllLogicGW

                ' The previous-year ID check runs against the current client's internal ID.
                bFlg = cmmoGW.CheckZennenNaibuID(Me.UserContext, Me.UserContext.Komonsaki.NaibuID)

                If bFlg = False Then
                    '前年内部ＩＤが不正
                    CommonUIUtil.ShowTechnicalSupportMessage(Me.UserContext, Me, "警告", MessageBoxIcon.Exclamation, _
                                                            "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & System.Environment.NewLine & _
                                                            "お手数ですが、テクニカルセンターに連絡してください。")

                Else

                    ' Every SSID element is added so that a single gateway call can filter them.
                    For n As Integer = 0 To SSID.Length - 1
                        NaibuIDCollection.Add(SSID(n))
                    Next

                    ' The collection is replaced by the gateway's filtered result. Each lookup
                    ' below reads its ShorijokyoKbn as the checked state.
                    NaibuIDCollection = KanryoHyojiGW.GetValidNaibuIDCollection(Me.UserContext, NaibuIDCollection)

                    chkZai.Visible = True
                    ' The enabled state of each button at this point comes from the install checks
                    ' or the designer, not from permissions. The checkbox Enabled values are
                    ' recomputed after the permission checks.
                    If btnZai.Enabled = False Then
                        chkZai.Enabled = False
                    Else
                        If ZaiFlg = 1 Then
                            chkZai.Enabled = False
                        Else
                            ' A checkbox is only checked when its button is usable and it is not
                            ' the registry-detected variant.
                            chkZai.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(0)).ShorijokyoKbn
                        End If
                    End If

                    chkGsk.Visible = True
                    If btnGsk.Enabled = False Then
                        chkGsk.Enabled = False
                    Else
                        chkGsk.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(1)).ShorijokyoKbn
                    End If

                    chkKus.Visible = True
                    If btnKus.Enabled = False Then
                        chkKus.Enabled = False
                    Else
                        chkKus.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(2)).ShorijokyoKbn
                    End If

                    chkJgs.Visible = True
                    If btnJgs.Enabled = False Then
                        chkJgs.Enabled = False
                    Else
                        chkJgs.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(3)).ShorijokyoKbn
                    End If

                    chkHtt.Visible = True
                    If btnHtt.Enabled = False Then
                        chkHtt.Enabled = False
                    Else
                        chkHtt.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(4)).ShorijokyoKbn
                    End If

                    chkHts.Visible = True
                    If btnHts.Enabled = False Then
                        chkHts.Enabled = False
                    Else
                        chkHts.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(5)).ShorijokyoKbn
                    End If

                    chkShz.Visible = True
                    If btnShz.Enabled = False Then
                        chkShz.Enabled = False
                    Else
                        chkShz.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(6)).ShorijokyoKbn
                    End If

                    chkNen.Visible = True
                    If btnNen.Enabled = False Then
                        chkNen.Enabled = False
                    Else
                        chkNen.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(7)).ShorijokyoKbn
                    End If

                    chkHcs.Visible = True
                    If btnHcs.Enabled = False Then
                        chkHcs.Enabled = False
                    Else
                        chkHcs.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(8)).ShorijokyoKbn
                    End If


                    chkKyu.Visible = True
                    If btnKyu.Enabled = False Then
                        chkKyu.Enabled = False
                    Else
                        If KyuFlg = 1 Then
                            chkKyu.Checked = False
                            chkKyu.Enabled = False
                        Else
                            ' An SSID(9) entry may be absent from the filtered collection. In that
                            ' case chkKyu is unchecked and disabled instead of being read.
                            If NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(9)) Is Nothing Then
                                chkKyu.Checked = False
                                chkKyu.Enabled = False
                            Else
                                chkKyu.Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(9)).ShorijokyoKbn
                            End If
                        End If
                    End If
                End If
            Else
                ''完了チェック非表示
                lblKanryo1.Visible = False
                lblKanryo2.Visible = False
                ' With the display setting off, all ten completion checkboxes are hidden. Their
                ' Enabled values are still recomputed later, but they have no visible effect.
                chkZai.Visible = False
                chkGsk.Visible = False
                chkKus.Visible = False
                chkJgs.Visible = False
                chkHtt.Visible = False
                chkHts.Visible = False
                chkShz.Visible = False
                chkNen.Visible = False
                chkHcs.Visible = False
                chkKyu.Visible = False
            End If

            ''メニューバーの表示制御
            uclBaseFunction.F11Enabled = False              '再表示
            ' All function keys on the menu bar are switched off for this menu screen.
            uclBaseFunction.F2Enabled = False               '行削除
            uclBaseFunction.F3Enabled = False               '行挿入
            uclBaseFunction.F4Enabled = False               'デバッグ情報貼り付け
            uclBaseFunction.F5Enabled = False               '証憑自動採番
            uclBaseFunction.F6Enabled = False
            uclBaseFunction.F7Enabled = False               '逆仕訳起票
            uclBaseFunction.F8Enabled = False
            uclBaseFunction.F9Enabled = False
            uclBaseFunction.F10Enabled = False              '登録
            uclBaseFunction.F11Enabled = False              '再表示
            uclBaseFunction.SF11Enabled = False             'J-Mirror転記
            uclBaseFunction.SF1Enabled = False              'J-Mirror貸借科目名貼り付け
            uclBaseFunction.SF2Enabled = False              '科目一括置換
            uclBaseFunction.SF3Enabled = False              '証憑区分一括貼り付け
            uclBaseFunction.SF4Enabled = False              '証憑区分一括置換
            uclBaseFunction.SF5Enabled = False              '摘要一括置換
            uclBaseFunction.SF6Enabled = False
            uclBaseFunction.SF7Enabled = False
            uclBaseFunction.SF8Enabled = False
            uclBaseFunction.SF9Enabled = False
            uclBaseFunction.SF10Enabled = False
            uclBaseFunction.SF11Enabled = False             '本年度再表示

            ' A single info object is reused for every permission query. SubSystemID and UserID
            ' are overwritten before each HasPermission call.
            Dim accController As AccessControllerInfoData = New AccessControllerInfoData

            'ボタン表示制御
            If ZaiFlg = 0 Then
                accController.SubSystemID = SSID(0)
                accController.UserID = Me.UserContext.User.UserID
                ' The Valid flag from the permission result becomes the button state directly.
                btnZai.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

                ' The image is swapped only when the financial system kind is neither SherpaIII
                ' nor System.
                If (AccessController.Instance.isZaimu(Me.UserContext) <> ZaiSystemKbn.SherpaIII) And _
                 (AccessController.Instance.isZaimu(Me.UserContext) <> ZaiSystemKbn.System) Then
                    ChengeButtonImage(btnZai, "houjin_01_Keiri")
                End If
            End If

            accController.SubSystemID = SSID(1)
            accController.UserID = Me.UserContext.User.UserID
            btnGsk.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(2)
            accController.UserID = Me.UserContext.User.UserID
            btnKus.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(3)
            accController.UserID = Me.UserContext.User.UserID
            btnJgs.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(4)
            accController.UserID = Me.UserContext.User.UserID
            btnHtt.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(5)
            accController.UserID = Me.UserContext.User.UserID
            btnHts.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(6)
            accController.UserID = Me.UserContext.User.UserID
            btnShz.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            ' SSID(8) is queried before SSID(7). Each result goes to its own button, so the order
            ' has no effect.
            accController.SubSystemID = SSID(8)
            accController.UserID = Me.UserContext.User.UserID
            btnHcs.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid

            accController.SubSystemID = SSID(7)
            accController.UserID = Me.UserContext.User.UserID
            btnNen.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid
            '────もし給与PAPが導入されている場合、給与PAPを起動させる
            If KyuFlg = 0 Then
                accController.SubSystemID = SSID(9)
                accController.UserID = Me.UserContext.User.UserID
                btnKyu.Enabled = AccessController.Instance.HasPermission(Me.UserContext, accController).Valid
            End If

            ' btnZeimuDairi is enabled when any of these five is enabled and the user is not a
            ' client user. For example, only btnNen enabled and a non-client user gives enabled.
            ' For a client user the button keeps its prior state.
            If btnHts.Enabled = True Or _
               btnShz.Enabled = True Or _
               btnHcs.Enabled = True Or _
               btnNen.Enabled = True Or _
               btnGsk.Enabled = True Then

                ''顧問先ユーザーではない
                If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                    btnZeimuDairi.Enabled = True
                End If
            Else
                btnZeimuDairi.Enabled = False
            End If

            ' The same rule applies to btnZeirishiho, but over three buttons.
            If btnHts.Enabled = True Or _
               btnShz.Enabled = True Or _
               btnGsk.Enabled = True Then

                ''顧問先ユーザーではない
                If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                    btnZeirishiho.Enabled = True
                End If
            Else
                btnZeirishiho.Enabled = False
            End If

            ' Bulk printing needs all six of these buttons enabled. If one permission is missing,
            ' bulk printing is disabled.
            If btnGsk.Enabled = True And btnKus.Enabled = True And _
                btnJgs.Enabled = True And btnHtt.Enabled = True And _
                btnHts.Enabled = True And btnShz.Enabled = True Then
                btnIkkatsuPrint.Enabled = True
            Else
                btnIkkatsuPrint.Enabled = False
            End If

            ' AndAlso binds tighter than OrElse. The block therefore runs for any non-cloud
            ' install, or for a cloud install whose user is not a client user and whose GroupKbn
            ' is "0".
            If AccessController.Instance.isCloud = False OrElse _
                AccessController.Instance.isCloud = True AndAlso (Not AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID)) AndAlso Me.UserContext.User.GroupKbn = "0" Then
                '顧問先データへの給与システム連携設定済チェック
                Dim KomonsakiCode As NkyuyoSetKbn = AccessController.Instance.CheckNkyuyoSet(Me.UserContext)

                ''電子申告連携
                If btnHts.Enabled = True Or _
                    btnHcs.Enabled = True Or _
                    btnNen.Enabled = True Or _
                    btnShz.Enabled = True Then
                    '顧問先ユーザではない
                    If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                        ' Any enabled e-filing-related button enables btnDssEtax for a non-client
                        ' user.
                        btnDssEtax.Enabled = True
                    End If
                Else
                    '⑥①必要な年末調整システムが連携していない   かつ②現年度データ利用年度＝平成１５年度～２３年度   
                    '顧問先設定　給与システム連携設定で↑の設定ができないため、n月次総合システム、保守契約から判定する
                    If btnZai.Enabled = True AndAlso (AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.SherpaIII OrElse _
                                                      AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.SherpaIV OrElse _
                                                      AccessController.Instance.isZaimu(Me.UserContext) = ZaiSystemKbn.Shain) Then
                        ' An empty Then branch means client users leave btnDssEtax unchanged.
                        If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then
                        Else
                            btnDssEtax.Enabled = True
                        End If
                    Else
                        ' When the link setting is KyuyoPAP8, btnDssEtax keeps whatever state it
                        ' already had.
                        If KomonsakiCode <> NkyuyoSetKbn.KyuyoPAP8 Then
                            btnDssEtax.Enabled = False
                        End If
                    End If
                End If

                ''給与系
                ''(３)給与システムが内部データベースで連携している（NkyuyoKbn=2）場合、給与明細書総合が導入されていること、かつ顧問先ユーザでないことを追加する。
                If AccessController.Instance.IsSubSystemInstall(Me.UserContext, "Gsk") Then
                    If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) = False Then
                        btnDssEtax.Enabled = True
                    End If
                End If

            Else

                ' Cloud users who fail the group or client condition never get btnDssEtax from
                ' this handler.
                btnDssEtax.Enabled = False

            End If

            ' The special-processing button is always disabled on this menu.
            btnSpecialSyori.Enabled = False

            Dim result As MyNumberAccessEnum = AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID)
            ' Only these two results disable the My Number button. Any other result leaves its
            ' designer state.
            If result = MyNumberAccessEnum.NoLicence OrElse result = MyNumberAccessEnum.NoPermission Then
                btnCmmMyNumberKanriJT.Enabled = False
            End If

            '完了チェック
            chkZai.Enabled = btnZai.Enabled AndAlso chkZai.Enabled
            ' The remaining checkboxes simply follow their buttons, which overwrites what the
            ' completion section set.
            chkGsk.Enabled = btnGsk.Enabled
            chkKus.Enabled = btnKus.Enabled
            chkJgs.Enabled = btnJgs.Enabled
            chkHtt.Enabled = btnHtt.Enabled
            chkHts.Enabled = btnHts.Enabled
            chkShz.Enabled = btnShz.Enabled
            chkNen.Enabled = btnNen.Enabled
            chkHcs.Enabled = btnHcs.Enabled
            chkKyu.Enabled = btnKyu.Enabled AndAlso chkKyu.Enabled


            ' For client users, each disabled button gets the gray image. This happens before the
            ' deadline check, so buttons disabled by that check keep their normal image.
            If AccessController.Instance.IsKomonsakiUser(Me.UserContext, Me.UserContext.User.UserID) Then

                If btnZai.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnZai, "gray_258")
                End If

                If btnGsk.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnGsk, "gray_258")
                End If

                If btnKus.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnKus, "gray_258")
                End If

                If btnJgs.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnJgs, "gray_258")
                End If

                If btnHtt.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnHtt, "gray_258")
                End If

                If btnHts.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnHts, "gray_258")
                End If

                If btnShz.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnShz, "gray_258")
                End If

                If btnNen.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnNen, "gray_258")
                End If

                If btnHcs.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnHcs, "gray_258")
                End If

                If btnKyu.Enabled = False Then
                    ''薄い色に設定
                    ChengeButtonImage(btnKyu, "gray_258")
                End If

                ' When the client deadline check fails, all ten subsystem buttons are disabled.
                ' The checkboxes were already synced above and are not touched again.
                If AccessController.Instance.CheckKomonsakiKigen(Me.UserContext) = False Then
                    '薄い色に設定
                    btnZai.Enabled = False
                    btnGsk.Enabled = False
                    btnKus.Enabled = False
                    btnJgs.Enabled = False
                    btnHtt.Enabled = False
                    btnHts.Enabled = False
                    btnShz.Enabled = False
                    btnNen.Enabled = False
                    btnHcs.Enabled = False
                    btnKyu.Enabled = False

                End If
            End If

            ''クラウド以外の場合、Cloud関連の情報は表示しない
            ''クラウドの現在の利用区分＝1の時以外は　Cloud関連の情報は表示しない
            If AccessController.Instance.isCloud = False OrElse Me.UserContext.User.GroupKbn <> "1" Then
                lblCloudInfo.Visible = False
            End If

        Catch ex As Exception
            ' The full exception goes to the trace log, while the user sees only its message with
            ' the screen-load failure text.
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("法人メニュー画面の表示に失敗しました。" & vbCrLf & _
                                    ex.Message, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                    False)
        End Try
    End Sub

    ''' <summary>
    ''' フォームActivated
    ''' </summary>
    Private Sub frmCmmHojinMenu_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The button is re-evaluated on every activation but only while it is enabled. Once
        ' UseDssForMobile returns False, later activations leave it disabled.
        If btnDssEtax.Enabled Then
            btnDssEtax.Enabled = CommonUIUtil.UseDssForMobile()
        End If
    End Sub


End Class
