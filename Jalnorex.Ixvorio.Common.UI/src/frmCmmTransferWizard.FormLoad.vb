' Load handler that opens the processing-year update wizard at its first step. It sets the header
' and, when the NkyuyoSet check passes, swaps in the KyuyoDenSet subsystem names and IDs. If
' m_CallGyomuShoriMenu is zero, it simply shows the business-category selection panel. Otherwise
' it shows a progress dialog and runs client selection for the category that maps from the menu
' value. It then works out which categories are usable from the selected clients' processing list
' and the user's permissions, and either jumps straight to the one usable category or shows the
' selection panel with radio buttons set to match. Errors are logged, shown to the user and close
' the form, and the Finally block closes the progress dialog on every exit.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class frmCmmTransferWizard
    Inherits FormBase

    Private Sub frmCmmTransferWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created before Try so that the Finally block can reach it on every path, including the
        ' zero-menu branch where it is never shown.
        Dim pd As JalnorexProgressDialog = New JalnorexProgressDialog()

        Try
            Call Me.SetWizardTopHeader()

            ' The swap must happen before the kyuyo loop further down, because that loop iterates
            ' KyuyoSubSystemID and treats the "Nen" ID specially in this mode.
            If AccessController.Instance().CheckNkyuyoSet(UserContext) = FwkConst.NkyuyoSetKbn.NkyuyoSet Then
                m_IsKyuyoDenSet = True
                KyuyoSubSystemNames = KyuyoDenSetSubSystemNames
                KyuyoSubSystemID = KyuyoDenSetSubSystemID
            End If

            ' Index of the first wizard panel. Later code passes it to addPanelInstance and
            ' pnlWizard.Controls, and it matches the hard-coded Controls(0) because it is zero
            ' here.
            m_current = 0

            ' A nonzero value means the form was opened from a business-processing menu with a
            ' category already chosen.
            If m_CallGyomuShoriMenu <> 0 Then

                pd.Title = "処理中"
                pd.TextVisible = True

                pd.UseWaitMessage = True
                pd.NotClosedSleep = True
                pd.Message = "画面を起動中です。" & vbCrLf & "しばらくお待ちください．．．"
                pd.Show(Me)

                ' Maps 1 to H, 2 to K, 3 to N and 5 to S. Any other value, such as 4, leaves m_Kbn
                ' holding whatever it held before.
                Select Case m_CallGyomuShoriMenu
                    Case 1
                        m_Kbn = "H"
                    Case 2
                        m_Kbn = "K"
                    Case 3
                        m_Kbn = "N"
                    Case 5
                        m_Kbn = "S"
                End Select

                ' When client selection returns False, the form reports Cancel and closes. Exit
                ' Sub still runs Finally, so the progress dialog is closed too.
                If Not CallKomonsakiSelect(m_Kbn, False) Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    CloseMe()
                    Exit Sub
                End If

                GyomuShoriMenuKomonsakiSelected = True

                ' Each flag becomes True only when at least one subsystem in its group is used by
                ' the selected clients and, where checked, permitted for the user.
                Dim isUseHojin As Boolean = False
                Dim isUseKojin As Boolean = False
                Dim isUseSzk As Boolean = False
                Dim isUseKyuyo As Boolean = False
                Dim isUseNen As Boolean = False

                ' One instance is reused by every loop below. Only SubSystemID changes between
                ' checks, while UserID and FormID (the form's Name) stay fixed.
                Dim accessData As New AccessControllerInfoData
                accessData.UserID = UserContext.User.UserID
                accessData.FormID = Me.Name
                accessData.SubSystemID = ""
                accessData.ControlID = ""

                ' The groups probed depend on the menu value. Menu 1 checks Hojin and Nencho, 2
                ' checks Kojin and Nencho, 3 checks only Nencho, and 5 or anything else checks
                ' none here. Nencho is skipped entirely when IsKyuyoDenSet.
                Select Case m_CallGyomuShoriMenu
                    Case 1
                        For i As Int32 = 0 To HojinSubSystemID.Length - 1
                            accessData.SubSystemID = HojinSubSystemID(i)
                            ' Because And evaluates both operands, HasPermission is called for
                            ' each ID until the first one passes both tests. Exit For then stops
                            ' the scan.
                            If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, HojinSubSystemID(i))) And _
                                (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                                isUseHojin = True
                                Exit For
                            End If
                        Next

                        If Not IsKyuyoDenSet Then
                            For j As Int32 = 0 To NenchoSubSystemID.Length - 1
                                accessData.SubSystemID = NenchoSubSystemID(j)
                                If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, NenchoSubSystemID(j))) And _
                                    (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                                    isUseNen = True
                                    Exit For
                                End If
                            Next
                        End If
                    Case 2
                        For i As Int32 = 0 To KojinSubSystemID.Length - 1
                            accessData.SubSystemID = KojinSubSystemID(i)
                            If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, KojinSubSystemID(i))) And _
                               (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                                isUseKojin = True
                                Exit For
                            End If
                        Next

                        If Not IsKyuyoDenSet Then
                            For j As Int32 = 0 To NenchoSubSystemID.Length - 1
                                accessData.SubSystemID = NenchoSubSystemID(j)
                                If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, NenchoSubSystemID(j))) And _
                                    (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                                    isUseNen = True
                                    Exit For
                                End If
                            Next
                        End If

                    Case 3
                        If Not IsKyuyoDenSet Then
                            For j As Int32 = 0 To NenchoSubSystemID.Length - 1
                                accessData.SubSystemID = NenchoSubSystemID(j)
                                If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, NenchoSubSystemID(j))) And _
                                     (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                                    isUseNen = True
                                    Exit For
                                End If
                            Next
                        End If
                    Case Else
                End Select

                ' The Szk category is probed only for menus 2 and 5, through IsValidUseSubSystem
                ' rather than the per-ID loops.
                If New Int32() {2, 5}.Contains(m_CallGyomuShoriMenu) Then
                    isUseSzk = IsValidUseSubSystem("Szk", "")
                End If

                ' Runs for every nonzero menu value. In DenSet mode the "Nen" ID needs only client
                ' usage, with no permission check, while every other ID needs both.
                For k As Int32 = 0 To KyuyoSubSystemID.Length - 1
                    If IsKyuyoDenSet AndAlso KyuyoSubSystemID(k) = "Nen" Then
                        '給与伝票によるモード遷移である場合年調単票を使えればよい
                        If IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, KyuyoSubSystemID(k)) Then
                            isUseKyuyo = True
                            Exit For
                        End If
                    Else
                        accessData.SubSystemID = KyuyoSubSystemID(k)
                        If (IsUseSubSystemKomons(CType(DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, KyuyoSubSystemID(k))) And _
                            (AccessController.Instance.HasPermission(UserContext, accessData).Valid) Then
                            isUseKyuyo = True
                            Exit For
                        End If
                    End If
                Next

                ' Decides whether a single category can be opened directly. An S selection wins
                ' outright; otherwise exactly one usable category is required. For example, menu 2
                ' with only isUseKojin True gives menu 2 and "K", but Kojin plus Szk matches no
                ' branch and falls through to the selection panel.
                Dim bHojinSelect As Boolean
                bHojinSelect = False

                If "S".Equals(m_Kbn) Then
                    bHojinSelect = True
                    m_CallGyomuShoriMenu = 5
                    m_Kbn = "S"
                ElseIf isUseHojin And Not isUseKojin And Not isUseNen And Not isUseKyuyo Then
                    bHojinSelect = True
                    m_CallGyomuShoriMenu = 1
                    m_Kbn = "H"
                ElseIf Not isUseHojin And isUseKojin And Not isUseNen And Not isUseKyuyo And Not isUseSzk Then
                    bHojinSelect = True
                    m_CallGyomuShoriMenu = 2
                    m_Kbn = "K"
                ElseIf Not isUseHojin And Not isUseKojin And isUseNen And Not isUseKyuyo And Not isUseSzk Then
                    bHojinSelect = True
                    m_CallGyomuShoriMenu = 3
                    m_Kbn = "N"
                ElseIf Not isUseHojin And Not isUseKojin And Not isUseNen And isUseKyuyo And Not isUseSzk Then
                    bHojinSelect = True
                    m_CallGyomuShoriMenu = 4
                    m_Kbn = "Nky"
                ElseIf Not isUseKojin AndAlso Not isUseNen AndAlso Not isUseKyuyo Then
                    If isUseSzk Then
                        bHojinSelect = True
                        m_CallGyomuShoriMenu = 5
                        m_Kbn = "S"
                    End If
                End If

                ' Direct path: it adds the chosen category's panel, clears F2 and F3, labels F10
                ' as next and shows the setting guide. Return skips the selection-panel setup, but
                ' Finally still closes the dialog.
                If bHojinSelect Then
                    Call addPanelInstance(m_CallGyomuShoriMenu)
                    Me.pnlWizard.Controls(0).Visible = True
                    Call SetKomonInfoData(m_Kbn)
                    Me.JalnorexFunctionControl1.F2KeyText = String.Empty
                    Me.JalnorexFunctionControl1.F2Enabled = False
                    Me.JalnorexFunctionControl1.F3KeyText = String.Empty
                    Me.JalnorexFunctionControl1.F3Enabled = False
                    Call SetTransferSettingFunction(m_Kbn)
                    Me.JalnorexFunctionControl1.F10KeyText = WizardButtonNext01
                    Me.JalnorexFunctionControl1.F10Enabled = True
                    Me.lblKoteiGuide.Text = "［設定］でサブシステムの金額・文字をクリアするかしないか選択できます。" & vbCrLf & _
                        "処理年度更新をおこなうシステムを選択し、［Ｆ１０：開始］で処理年度更新をおこなってください。" & vbCrLf & _
                        """財務会計""と""消費税""を利用している場合は、一緒に処理年度更新をおこなってください。" & vbCrLf & _
                        """財務会計""と""個人決算""を利用している場合は、一緒に処理年度更新をおこなってください。"
                    Return
                End If

                ' Fallback when no single category was chosen: it shows the business-category
                ' selection panel with client list controls hidden.
                Call addPanelInstance(m_current)
                Me.pnlWizard.Controls(m_current).Visible = True
                Me.JalnorexFunctionControl1.F2KeyText = String.Empty
                Me.JalnorexFunctionControl1.F2Enabled = False
                Me.JalnorexFunctionControl1.F10KeyText = String.Empty
                Me.JalnorexFunctionControl1.F10Enabled = False
                Me.lblKoteiGuide.Text = "業務処理の区分に応じたシステムの処理年度更新をおこないます。" & vbCrLf & _
                    "処理年度更新する業務処理区分を選択後、「次へ」を選択してください。処理年度更新をおこなう顧問先の選択をおこないます。"
                Me.lblKomonList.Visible = False
                Me.dgdKomonInfo.Visible = False
                'クラウドの時の処理
                If Not isUseHojin Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Enabled = False
                Else
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Enabled = True
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Checked = True
                End If
                If Not isUseKojin Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoKojin.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoKojin.Enabled = False
                Else
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoKojin.Enabled = True
                    'クラウドサービスの時法人がなければ個人を選択状態にする
                    If Not CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Enabled Then
                        CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoKojin.Checked = True
                    End If
                End If
                If Not isUseNen Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Enabled = False
                Else
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Enabled = True
                    'クラウドサービスの時法人、個人がなければ年末調整を選択状態にする
                    If Not CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoHojin.Enabled And _
                        Not CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoKojin.Enabled Then
                        CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Checked = True
                    End If

                End If
                ' Nky, and Szk below, are checked by default only when no category radio button is
                ' checked yet.
                If Not isUseKyuyo Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNky.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNky.Enabled = False
                Else
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNky.Enabled = True
                    If Not IsExistCheckedBusinessKubunRadioButton(Me.pnlWizard.Controls(0)) Then
                        CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNky.Checked = True
                    End If
                End If
                'ASP消費税
                If Not isUseSzk Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoSzk.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoSzk.Enabled = False
                Else
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoSzk.Enabled = True
                    If Not IsExistCheckedBusinessKubunRadioButton(Me.pnlWizard.Controls(0)) Then
                        CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoSzk.Checked = True
                    End If
                End If
                'Asp用ここから
                If AccessController.Instance().isCloud AndAlso UserContext.User.GroupKbn = "1" Then
                    Dim obj As TransferShijiBusinessKbn = CType(Me.pnlWizard.Controls(m_current), TransferShijiBusinessKbn)
                    obj.pnlKigyoInfo.Visible = True
                End If
                ' Shows the payroll info panel only when both the Nky and Nen licences are held.
                If AccessController.Instance().HasLicence(UserContext, "Nky") AndAlso _
                    AccessController.Instance().HasLicence(UserContext, "Nen") Then
                    Dim obj As TransferShijiBusinessKbn = CType(Me.pnlWizard.Controls(m_current), TransferShijiBusinessKbn)
                    obj.pnlKyuyoInfo.Visible = True
                End If
                ' When no category ended up checked, because none is usable, F3 is disabled and
                ' its label cleared.
                If Not IsExistCheckedBusinessKubunRadioButton(Me.pnlWizard.Controls(0)) Then
                    Me.JalnorexFunctionControl1.F3Enabled = False
                    Me.JalnorexFunctionControl1.F3KeyText = String.Empty
                End If
            Else
                ' Zero-menu path: same selection panel, but the radio buttons keep their defaults.
                ' The only exception is that Nen is unchecked and disabled in DenSet mode.
                Call addPanelInstance(m_current)
                Me.pnlWizard.Controls(m_current).Visible = True
                Me.JalnorexFunctionControl1.F2KeyText = String.Empty
                Me.JalnorexFunctionControl1.F2Enabled = False
                Me.JalnorexFunctionControl1.F10KeyText = String.Empty
                Me.JalnorexFunctionControl1.F10Enabled = False
                Me.lblKoteiGuide.Text = "業務処理の区分に応じたシステムの処理年度更新をおこないます。" & vbCrLf & _
                    "処理年度更新する業務処理区分を選択後、「次へ」を選択してください。処理年度更新をおこなう顧問先の選択をおこないます。"
                Me.lblKomonList.Visible = False
                Me.dgdKomonInfo.Visible = False
                'クラウドの時直給与年調ははじめから表示　市販の場合は入力式に準ずる
                If IsKyuyoDenSet Then
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Checked = False
                    CType(Me.pnlWizard.Controls(0), TransferShijiBusinessKbn).rdoNen.Enabled = False
                End If

                If AccessController.Instance.isCloud AndAlso UserContext.User.GroupKbn = "1" Then
                    Dim obj As TransferShijiBusinessKbn = CType(Me.pnlWizard.Controls(m_current), TransferShijiBusinessKbn)
                    obj.pnlKigyoInfo.Visible = True
                End If
                If AccessController.Instance().HasLicence(UserContext, "Nky") AndAlso _
                    AccessController.Instance().HasLicence(UserContext, "Nen") Then
                    Dim obj As TransferShijiBusinessKbn = CType(Me.pnlWizard.Controls(m_current), TransferShijiBusinessKbn)
                    obj.pnlKyuyoInfo.Visible = True
                End If
            End If
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Err, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面ロードでエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

            CloseMe()
        Finally
            ' Runs after normal completion, the early Exit Sub, the Return and the Catch alike.
            pd.Close()
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ヘッダ情報設定
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub SetWizardTopHeader()
        ' The header shows the business name instead of client info, because no single client
        ' applies at this stage of the wizard.
        uclBaseHeader.IsDisplayKomonInfo = False
        uclBaseHeader.IsDisplayGyomuName = True
        uclBaseHeader.GyomuName = "処理年度更新"
    End Sub
End Class
