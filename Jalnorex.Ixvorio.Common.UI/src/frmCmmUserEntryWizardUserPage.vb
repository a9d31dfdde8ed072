Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("2.70.6")> _
Partial Public Class frmCmmUserEntryWizardUserPage
    Inherits TreePageBase2

#Region "Privateメンバ"

    '-- 共通項目 --
    Private m_userContext As UserContextData        'ユーザコンテキスト 
    Private m_parentForm As frmCmmUserEntryWizard   '自分の親フォーム
    '-- 個別項目 --
    Private m_systemKbn As FwkConst.ZaiSystemKbn    'システム区分
    Private m_FirstCreate As Boolean = True
    ''' <summary>
    ''' True while PageAfterSelect sets the radio buttons from code, so the CheckedChanged handler
    ''' changes only visibility and leaves the license counter alone.
    ''' </summary>
    Private m_IsLoading As Boolean = True
    ''' <summary>
    ''' Holds the classification last counted against KomonsakiRemainedLicense, so the handler can
    ''' tell a real switch to or from option 2 from a repeat, and moves the counter only once per
    ''' switch.
    ''' </summary>
    Private m_IsKomonsakiUser As Boolean = False

#End Region

#Region "Publicプロパティ"

    '-- 共通項目 --
    Friend Property UserContext() As UserContextData
        Get
            Return m_userContext
        End Get
        Set(ByVal Value As UserContextData)
            m_userContext = Value
        End Set
    End Property
    Friend Property MyParentForm() As frmCmmUserEntryWizard
        Get
            Return m_parentForm
        End Get
        Set(ByVal Value As frmCmmUserEntryWizard)
            m_parentForm = Value
        End Set
    End Property

    '-- 個別項目 --
    Friend Property ZaiSystemKbn() As FwkConst.ZaiSystemKbn
        Get
            Return m_systemKbn
        End Get
        Set(ByVal Value As FwkConst.ZaiSystemKbn)
            m_systemKbn = Value
        End Set
    End Property
    Friend Property IsFirstCreate() As Boolean
        Get
            Return m_FirstCreate
        End Get
        Set(ByVal Value As Boolean)
            m_FirstCreate = Value
        End Set
    End Property
    Friend Property IsLoading() As Boolean
        Get
            Return m_IsLoading
        End Get
        Set(ByVal Value As Boolean)
            m_IsLoading = Value
        End Set
    End Property
    Friend Property IsKomonsakiUser() As Boolean
        Get
            Return m_IsKomonsakiUser
        End Get
        Set(ByVal Value As Boolean)
            m_IsKomonsakiUser = Value
        End Set
    End Property
#End Region

#Region "イベント"

    '-------------------------------------------------------------------------------
    'ページロード時処理
    '-------------------------------------------------------------------------------
    Private Sub frmCmmUserEntryWizardUserPage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            ' DirectCast throws when the hosting form is not a frmCmmUserEntryWizard; the Catch
            ' below turns that into the error dialog, and the rest of the setup is skipped.
            MyParentForm = DirectCast(ParentForm, frmCmmUserEntryWizard)
            UserContext = MyParentForm.UserContext

            If MyParentForm.IsUpdate Then
                IsFirstCreate = False
            Else
                ' Only in add mode is the password label changed to read as an initial password
                ' and moved to a fixed position.
                lblPassword.Text = "初期パスワード："
                lblPassword.Location = New Point(33, 264)
            End If

            '税務の場合は経理の顧問先指示機能は使用しない、クラウドの場合も使用しない設定
            ZaiSystemKbn = AccessController.Instance.isZaimu(UserContext)
            ' The client accounting combo is hidden when isZaimu returns the Nothing kind or the
            ' wizard is not remote; otherwise its entries are filtered below.
            If FwkConst.ZaiSystemKbn.[Nothing] = ZaiSystemKbn OrElse Not MyParentForm.IsRemote Then
                lblKomonsakiKeiri.Visible = False
                cboKomonsakiKeiri.Visible = False
            Else
                For i As Integer = cboKomonsakiKeiri.Items.Count - 1 To 0 Step -1
                    ' Hides every entry whose numeric Value is lower than the current system kind.
                    ' For example, with ZaiSystemKbn at 3, entries valued 1 and 2 are hidden and 3
                    ' and above stay selectable.
                    If CInt(ZaiSystemKbn) > NInt(cboKomonsakiKeiri.Items(i).Value) Then
                        cboKomonsakiKeiri.Items(i).Visible = False
                    End If
                Next
            End If

            '編集中のユーザがログイン中の場合、ユーザiDとユーザ種別を編集不可に
            If MyParentForm.IsUpdate Then
                ' Single quotes in the ID are doubled before the ID goes into the DataTable.Select
                ' filter, so ab'c becomes UserID='ab''c'. A match means the user being edited is
                ' logged in, so the ID and classification are locked.
                If MyParentForm.LoginUserInfo.Tables("LoginUser").Select(String.Format("UserID='{0}'", NStr(MyParentForm.UserInfoData.UserID).Replace("'", "''"))).Length > 0 Then
                    pnlUserClassification.Enabled = False
                    txtUserID.Enabled = False
                End If
            End If
            '顧問先ライセンスの情報セット
            SetLicenseData()

        Catch ex As Exception
            ' Any failure in the load steps, including the cast and the logged-in lookup, ends up
            ' here; whatever steps came after the failing one are not run.
            UIUtil.ShowErrorMessage("ページロード時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    'ページ遷移後処理
    '-------------------------------------------------------------------------------
    Protected Overrides Sub PageAfterSelect()

        Try
            ' Set before any radio button is checked from code, so each CheckedChanged event
            ' raised during this setup skips the license adjustment.
            IsLoading = True
            Dim i As Integer
            If IsFirstCreate Then
                ' In a fresh add, the page always starts on option 0, and IsKomonsakiUser is reset
                ' to False to match, so the first real switch to option 2 takes one license.
                optUserClassification0.Checked = True
                IsKomonsakiUser = False
                txtUserID.Text = MyParentForm.UserInfoData.UserID
                txtUserName.Text = MyParentForm.UserInfoData.UserName
                txtUserRyakusyo.Text = MyParentForm.UserInfoData.UserNameRyakusyo
                ' A password is generated only when the parent holds none yet; when one is already
                ' held, the textbox is left with whatever text it had.
                If MyParentForm.UserInfoData.Password Is Nothing Then
                    txtPassword.Text = CommonUIUtil.GeneratePassword(6, String.Empty, String.Empty)
                End If

                ' The first visible combo entry is preselected. If the load handler hid every
                ' entry, nothing is selected.
                For i = 0 To cboKomonsakiKeiri.Items.Count - 1
                    If cboKomonsakiKeiri.Items.Item(i).Visible Then
                        cboKomonsakiKeiri.SelectedIndex = i
                        Exit For
                    End If
                Next

            Else
                '更新の場合
                '権限存在有に従いユーザ権限を設定
                If MyParentForm.UserInfoData.AdminiPermission Then
                    optUserClassification0.Checked = True
                    IsKomonsakiUser = False
                ElseIf MyParentForm.UserInfoData.KomonsakiUserKbn Then
                    optUserClassification2.Checked = True
                    IsKomonsakiUser = True
                Else
                    optUserClassification1.Checked = True
                    IsKomonsakiUser = False
                End If

                txtUserID.Text = MyParentForm.UserInfoData.UserID
                txtUserName.Text = MyParentForm.UserInfoData.UserName
                txtUserRyakusyo.Text = MyParentForm.UserInfoData.UserNameRyakusyo

                ' Selects the entry whose numeric Value equals the stored KeiriSystemKbn. When no
                ' entry matches, the previous selection is kept.
                For i = 0 To cboKomonsakiKeiri.Items.Count - 1
                    If NInt(cboKomonsakiKeiri.Items.Item(i).Value) = NInt(MyParentForm.UserInfoData.KeiriSystemKbn) Then
                        cboKomonsakiKeiri.SelectedIndex = i
                        Exit For
                    End If
                Next

                '操作者自身がリモートユーザ管理機能で顧問のチェックを制御しないようにするため
                If UserContext.User.UserID.Equals(MyParentForm.UserInfoData.UserID) Then
                    ' When the operator is editing their own account, the ID and classification
                    ' are locked, using the same controls as the logged-in check in the load
                    ' handler.
                    pnlUserClassification.Enabled = False
                    txtUserID.Enabled = False
                End If
            End If

            'リモートでない場合は顧問先ユーザは選択不可とする
            If MyParentForm.IsRemote Then
                ' In remote mode, option 2 is disabled once no licenses remain. An existing client
                ' user keeps option 2 checked even when it is disabled.
                If MyParentForm.KomonsakiRemainedLicense <= 0 Then
                    optUserClassification2.Enabled = False
                End If
            Else
                ' Outside remote mode, option 2 is hidden entirely, so client users can only be
                ' created remotely.
                optUserClassification2.Visible = False
            End If

            '顧問先ライセンスの情報セット
            '税務以外又はリモート以外の時は項目非表示
            If FwkConst.ZaiSystemKbn.[Nothing] <> ZaiSystemKbn AndAlso MyParentForm.IsRemote Then
                ' Repeats the visibility rule from the radio handler, because the radio buttons
                ' may have been set while IsLoading suppressed the rest of that handler.
                If optUserClassification2.Checked Then

                    lblKomonsakiKeiri.Visible = True
                    cboKomonsakiKeiri.Visible = True

                    If cboKomonsakiKeiri.SelectedItem Is Nothing Then
                        For i = 0 To cboKomonsakiKeiri.Items.Count - 1
                            If cboKomonsakiKeiri.Items.Item(i).Visible Then
                                cboKomonsakiKeiri.SelectedIndex = i
                                Exit For
                            End If
                        Next
                    End If

                Else
                    lblKomonsakiKeiri.Visible = False
                    cboKomonsakiKeiri.Visible = False
                End If
            End If

            ' Cleared only at the end of the Try, so from here on user clicks on the radio buttons
            ' adjust the license counter.
            IsLoading = False

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    'ページ移動前処理
    '-------------------------------------------------------------------------------
    Protected Overrides Function PageBeforeSelect() As Boolean
        Try
            ' When validation fails, the method returns True without saving. On success it calls
            ' PageSave, which validates again through Validate before saving, and then reaches End
            ' Function, returning False.
            If Not IsValid() Then Return True
            PageSave()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移前の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    'ユーザ種別ラジオボタン
    '-------------------------------------------------------------------------------
    Private Sub optUserClassification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUserClassification2.CheckedChanged, optUserClassification1.CheckedChanged, optUserClassification0.CheckedChanged

        ' CheckedChanged fires both for the button that is unchecked and for the one that is
        ' checked. Returning for the unchecked one makes the body run once per switch.
        If Not DirectCast(sender, JalnorexRadioButton).Checked Then Return

        '顧問先ライセンスの情報セット
        '税務以外又はリモート以外の時は項目非表示
        If FwkConst.ZaiSystemKbn.[Nothing] <> ZaiSystemKbn AndAlso MyParentForm.IsRemote Then
            ' The combo is shown only for client users. When nothing is selected, the first
            ' visible entry is picked, so SavePageData can read SelectedItem.
            If optUserClassification2.Checked Then

                lblKomonsakiKeiri.Visible = True
                cboKomonsakiKeiri.Visible = True

                If cboKomonsakiKeiri.SelectedItem Is Nothing Then
                    For i As Integer = 0 To cboKomonsakiKeiri.Items.Count - 1
                        If cboKomonsakiKeiri.Items.Item(i).Visible Then
                            cboKomonsakiKeiri.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If

            Else
                lblKomonsakiKeiri.Visible = False
                cboKomonsakiKeiri.Visible = False
            End If
        End If

        'ロード時は以下は処理しない
        If Not IsLoading Then
            '顧問先ユーザが選択された
            If optUserClassification2.Checked Then
                '前回の状態が顧問先ユーザでない時は＋１
                If Not IsKomonsakiUser Then
                    ' Switching to option 2 takes one license. For example, 2 remaining becomes 1;
                    ' checking option 2 again leaves the count alone because IsKomonsakiUser is
                    ' already True.
                    MyParentForm.KomonsakiRemainedLicense = MyParentForm.KomonsakiRemainedLicense - 1
                End If
                IsKomonsakiUser = True

                '顧問先ユーザでない
            Else
                '前回の状態が顧問先ユーザの場合-1
                If IsKomonsakiUser Then
                    ' Switching away from option 2 gives the license back, so remaining 1 becomes
                    ' 2 again.
                    MyParentForm.KomonsakiRemainedLicense = MyParentForm.KomonsakiRemainedLicense + 1
                End If
                IsKomonsakiUser = False
            End If

            '契約数終了時は顧問先が選択できなくなる
            If MyParentForm.KomonsakiRemainedLicense <= 0 Then
                ' The option is re-enabled whenever the count is above zero after the adjustment,
                ' and disabled at zero or below. A user who already holds option 2 can still
                ' switch away from it.
                optUserClassification2.Enabled = False
            Else
                optUserClassification2.Enabled = True
            End If

            '顧問先ライセンスの情報セット
            SetLicenseData()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '確定ボタン
    '-------------------------------------------------------------------------------
    Private Sub btnAffirmation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAffirmation.Click

        Try
            'ページ移動
            MoveNext()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("確認ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    'ページデータ保存
    '-------------------------------------------------------------------------------
    Protected Overrides Function PageSave() As Boolean

        'Validateエラーの場合は処理しない
        If Validate() Then
            ' Returns False after a successful save and True when Validate fails. Validate runs
            ' the base validation and then IsValid.
            SavePageData()
            Return False
        End If
        Return True

    End Function

    '-------------------------------------------------------------------------------
    'ページデータ保存
    '-------------------------------------------------------------------------------
    Friend Sub SavePageData()

        '新規の場合
        If IsFirstCreate Then
            ' A new office user takes one license from each subsystem that still has one and is
            ' not a trial. For example, LicenseCountNokori 3 becomes 2 and the user's column is
            ' set to True; a row at 0 or a trial row is set to False.
            If Not optUserClassification2.Checked Then

                'リモートの場合は契約ライセンス数の数以上はチェックしない
                For Each dr As DataRow In MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Rows
                    'DB情報を参照する為、一度テーブルを読み込む
                    Dim subSystemPermissionRemainedLicenseRows As Common.Data.CmmSubSystemPermissionData.C_SubSystemPermissionRow() = DirectCast(MyParentForm.SubSystemPermissionRemainedLicenseData.C_SubSystemPermission.Select("SubSystemID='" + NStr(dr("SubSystemID")) + "'"), Common.Data.CmmSubSystemPermissionData.C_SubSystemPermissionRow())
                    ' Expects SubSystemPermissionRemainedLicenseData to hold at least one row with
                    ' the same SubSystemID. With no match, indexing element 0 throws.
                    If NInt(dr("LicenseCountNokori")) > 0 AndAlso Not subSystemPermissionRemainedLicenseRows(0).TrialFlg Then
                        ' Columns are referenced by index (5, 3 and 2) because their names are
                        ' replaced with the user ID at the end of this method.
                        dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = True
                        dr("LicenseCountNokori") = NInt(dr("LicenseCountNokori")) - 1
                    Else
                        dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = False
                    End If
                Next

                '事務所ユーザの場合は顧問先ユーザのデフォルト値を保存
                For Each dr As DataRow In MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Rows
                    ' New office users start with every client permission and every function
                    ' permission granted.
                    dr(MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Columns(3).ColumnName) = True
                Next
                '事務所ユーザの場合は機能マスタのデフォルト値を保存
                For Each dr As DataRow In MyParentForm.FuncPermissionData.Tables("FuncPermission").Rows
                    dr(MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName) = True
                Next

                '機能権限フラグをON
                MyParentForm.UserInfoData.FuncPermissionFlg = True
                MyParentForm.UserInfoData.KomonsakiPermissionFlg = True
            Else
                For Each dr As DataRow In MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Rows
                    ' New client users get no subsystem permissions and no client permissions. The
                    ' only function granted is the one whose FuncID is KmnF; every other function
                    ' is denied.
                    dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = False
                Next
                For Each dr As DataRow In MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Rows
                    dr(MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Columns(3).ColumnName) = False
                Next
                For Each dr As DataRow In MyParentForm.FuncPermissionData.Tables("FuncPermission").Rows
                    If "KmnF".Equals(dr("FuncID")) Then
                        dr(MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName) = True
                    Else
                        dr(MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName) = False
                    End If
                Next
                '機能権限フラグをOFF
                MyParentForm.UserInfoData.FuncPermissionFlg = False
                MyParentForm.UserInfoData.KomonsakiPermissionFlg = False
            End If
            If MyParentForm.IsRemote Then
                ' In remote mode, the Windows account fields are copied from this page's ID, name
                ' and password.
                MyParentForm.WindowsAccount = txtUserID.Text
                MyParentForm.WindowsAccountFullName = txtUserName.Text
                MyParentForm.WindowsPassword = txtPassword.Text
            End If

            ' Windows account registration is requested only when remote, server and admin group
            ' are all True; in every other case the flag is cleared.
            If MyParentForm.IsRemote AndAlso MyParentForm.IsServer AndAlso MyParentForm.IsAdminGroup Then
                '追加　かつ　リモート環境　かつ　サーバ　かつ　admin権限なし　なら　OSユーザ追加・更新
                MyParentForm.IsNeedWindowsAccountRegist = True
            Else
                MyParentForm.IsNeedWindowsAccountRegist = False
            End If
            '更新の場合
        Else
            ' This branch also runs in add mode after the first save has set IsFirstCreate to
            ' False. In that case the Windows fields are refreshed only while the Windows user
            ' page has not been opened.
            If Not MyParentForm.IsUpdate AndAlso MyParentForm.IsRemote Then
                If Not MyParentForm.IsWinUserPageOpen Then
                    MyParentForm.WindowsAccount = txtUserID.Text
                    MyParentForm.WindowsAccountFullName = txtUserName.Text
                    MyParentForm.WindowsPassword = txtPassword.Text
                End If
            End If
            '元々顧問先ユーザ &　顧問先ユーザでなくチェック 
            If MyParentForm.UserInfoData.KomonsakiUserKbn AndAlso Not optUserClassification2.Checked Then
                'リモートの場合は契約ライセンス数の数以上はチェックしない
                For Each dr As DataRow In MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Rows
                    'DB情報を参照する為、一度テーブルを読み込む
                    Dim subSystemPermissionRemainedLicenseRows As Common.Data.CmmSubSystemPermissionData.C_SubSystemPermissionRow() = DirectCast(MyParentForm.SubSystemPermissionRemainedLicenseData.C_SubSystemPermission.Select("SubSystemID='" + NStr(dr("SubSystemID")) + "'"), Common.Data.CmmSubSystemPermissionData.C_SubSystemPermissionRow())
                    '画面に表示されていない値をtrueにさせる値として保証できないためfalseを与える。
                    dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = False
                    ' Each subsystem flag is first cleared and then granted again when a non-trial
                    ' license remains, taking one from the count, just as in the new office user
                    ' path.
                    If NInt(dr("LicenseCountNokori")) > 0 AndAlso Not subSystemPermissionRemainedLicenseRows(0).TrialFlg Then
                        dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = True
                        dr("LicenseCountNokori") = NInt(dr("LicenseCountNokori")) - 1
                    End If
                Next

                '更新の場合は顧問先ユーザ権限フラグをON
                For Each dr As DataRow In MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Rows
                    ' A former client user who becomes an office user gets every client permission
                    ' and every function permission.
                    dr(MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Columns(3).ColumnName) = True
                Next
                '事務所ユーザの場合は機能マスタのデフォルト値を保存
                For Each dr As DataRow In MyParentForm.FuncPermissionData.Tables("FuncPermission").Rows
                    dr(MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName) = True
                Next

                '機能権限フラグをON
                MyParentForm.UserInfoData.FuncPermissionFlg = True
                MyParentForm.UserInfoData.KomonsakiPermissionFlg = True

                '元々が一般ユーザ &　顧問先ユーザチェック 
            ElseIf Not MyParentForm.UserInfoData.KomonsakiUserKbn AndAlso optUserClassification2.Checked Then

                'IsKomonsakiUserで判断しないのは初期表示時にIsKomonsakiUserはまだ初期化されていないため。
                For Each dr As DataRow In MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Rows
                    ' Going from office user to client user releases each license the user held.
                    ' For example, a row flagged True with 0 remaining becomes False with 1
                    ' remaining.
                    Dim kanyuFlg As Boolean = NBool(dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName))
                    If kanyuFlg Then
                        dr(MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName) = False
                        dr("LicenseCountNokori") = NInt(dr("LicenseCountNokori")) + 1
                    End If
                Next

                '機能権限フラグをOFF
                For Each dr As DataRow In MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Rows
                    ' The same user loses every client permission and every function permission.
                    ' Unlike new client users, no exception is made for KmnF here.
                    dr(MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Columns(3).ColumnName) = False
                Next

                For Each dr As DataRow In MyParentForm.FuncPermissionData.Tables("FuncPermission").Rows
                    dr(MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName) = False
                Next
                '機能権限フラグをOFF
                MyParentForm.UserInfoData.FuncPermissionFlg = False
                MyParentForm.UserInfoData.KomonsakiPermissionFlg = False
            End If
        End If

        '権限存在有に従いユーザ権限を設定
        If optUserClassification0.Checked Then
            ' Option 0 maps to admin, option 1 to an ordinary user, and anything else (option 2)
            ' to a client user. The admin flag and the client flag are never both True.
            MyParentForm.UserInfoData.AdminiPermission = True
            MyParentForm.UserInfoData.KomonsakiUserKbn = False
        ElseIf optUserClassification1.Checked Then
            MyParentForm.UserInfoData.AdminiPermission = False
            MyParentForm.UserInfoData.KomonsakiUserKbn = False
        Else
            MyParentForm.UserInfoData.AdminiPermission = False
            MyParentForm.UserInfoData.KomonsakiUserKbn = True
        End If

        MyParentForm.UserInfoData.UserID = txtUserID.Text
        MyParentForm.UserInfoData.UserName = txtUserName.Text
        MyParentForm.UserInfoData.UserNameRyakusyo = txtUserRyakusyo.Text
        ' When editing, an empty password keeps the stored one.
        If Not (MyParentForm.IsUpdate AndAlso String.Empty.Equals(txtPassword.Text)) Then
            ' In add mode the password is always copied. IsValid has already rejected an empty one
            ' in add mode.
            MyParentForm.UserInfoData.Password = txtPassword.Text
        End If

        '顧問先経理が見えている時は選択されている値から取得
        If cboKomonsakiKeiri.Visible Then
            ' Relies on an item being selected while the combo is visible. Five known values map
            ' to their ZaiSystemKbn members, and any other value maps to the Nothing kind.
            Select Case NInt(cboKomonsakiKeiri.SelectedItem.Value)
                Case FwkConst.ZaiSystemKbn.Zaimu
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.Zaimu
                Case FwkConst.ZaiSystemKbn.Pro
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.Pro
                Case FwkConst.ZaiSystemKbn.Sp
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.Sp
                Case FwkConst.ZaiSystemKbn.Std
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.Std
                Case FwkConst.ZaiSystemKbn.Lt
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.Lt
                Case Else
                    MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.[Nothing]
            End Select
        End If

        If Not cboKomonsakiKeiri.Visible Then
            ' When the combo is hidden, the user gets no client accounting kind, whatever entry
            ' was selected before.
            MyParentForm.UserInfoData.KeiriSystemKbn = FwkConst.ZaiSystemKbn.[Nothing]
        End If

        '更新用キーをセット
        MyParentForm.SubSystemPermissionData.Tables("SubSystemPermission").Columns(5).ColumnName = MyParentForm.UserInfoData.UserID
        ' The three permission columns are renamed to the saved user ID, which later code uses as
        ' the update key. Access by index keeps working after the renaming.
        MyParentForm.KomonsakiPermissionData.Tables("KomonsakiPermission").Columns(3).ColumnName = MyParentForm.UserInfoData.UserID
        MyParentForm.FuncPermissionData.Tables("FuncPermission").Columns(2).ColumnName = MyParentForm.UserInfoData.UserID

        '確定ボタンがクリックされた場合に新規から更新処理に移る
        If Not MyParentForm.IsUpdate AndAlso IsFirstCreate Then
            ' After the first save in add mode, later visits to this page reload from
            ' UserInfoData, and later saves take the update branch, so licenses are not taken
            ' again by the new-user path.
            IsFirstCreate = False
        End If

    End Sub

    '--------------------------------------------------------------------------
    'ライセンスデータセット
    '--------------------------------------------------------------------------
    Private Sub SetLicenseData()

        ' Shows the total and remaining client licenses. The remaining count turns red only when
        ' it is negative; zero stays black.
        lblLicenseCount2.Text = MyParentForm.KomonsakiLicense.ToString
        lblLicenseRestCount2.Text = MyParentForm.KomonsakiRemainedLicense.ToString
        If 0 > MyParentForm.KomonsakiRemainedLicense Then
            lblLicenseRestCount2.ForeColor = Color.Red
        Else
            lblLicenseRestCount2.ForeColor = Color.Black
        End If
        ' The contract date is shown in year, month and day format with Japanese unit characters.
        lblKeiyakukikan2.Text = MyParentForm.KomonsakiKeiyakuKikan.ToString("yyyy年MM月dd日")

        '事務所はライセンスが無しのメッセージを表示
        '事務所はライセンス数等の項目を非表示にする
        If "1".Equals(AccessController.Instance.GetRemoteKbn(UserContext)) Then
            ' The license group box is shown only when GetRemoteKbn returns "1"; otherwise the
            ' whole box is hidden.
            gpbLicenseInfo.Visible = True
            ' With no licenses at all, the count and period labels are hidden and only the
            ' no-license message is shown.
            If MyParentForm.KomonsakiLicense = 0 Then
                lblLicenseCount1.Visible = False
                lblLicenseCount2.Visible = False
                lblLicenseRestCount1.Visible = False
                lblLicenseRestCount2.Visible = False
                lblKeiyakukikan1.Visible = False
                lblKeiyakukikan2.Visible = False

                lblNoLicense.Visible = True
            Else
                lblLicenseCount1.Visible = True
                lblLicenseCount2.Visible = True
                lblLicenseRestCount1.Visible = True
                lblLicenseRestCount2.Visible = True
                lblKeiyakukikan1.Visible = True
                lblKeiyakukikan2.Visible = True

                lblNoLicense.Visible = False
            End If
        Else
            gpbLicenseInfo.Visible = False
        End If

    End Sub

#End Region

#Region "Publicメソッド"

    '-------------------------------------------------------------------------------
    '決定時チェック
    '-------------------------------------------------------------------------------
    Private Function IsValid() As Boolean
        ' Starts as True and is set to False by the first failing check. The checks form a single
        ' ElseIf chain, so only one message and one error mark appear per call.
        IsValid = True
        Dim businessLogicGW As New Common.UI.ServiceGateway.CmmUserEntryWizardBusinessLogicGW()

        ' Clears the error marks from the previous call before the checks run. The registration
        ' lookup just below runs every time, even when the ID is empty.
        txtUserID.ClearError()
        txtPassword.ClearError()

        'ユーザー検索
        Dim userRegistered As Boolean = businessLogicGW.GetUserRegistrationStatus(UserContext, txtUserID.Text)
        'ユーザーIDが必須
        If String.Empty.Equals(txtUserID.Text) Then

            UIUtil.ShowMessage(UserContext, "Cmm_User_InputUserID", "", "", "", "", "", "")
            txtUserID.SetError()
            txtUserID.Focus()
            IsValid = False

            'パスワードが必須
        ElseIf String.Empty.Equals(txtPassword.Text) AndAlso Not MyParentForm.IsUpdate Then

            ' A password is required only when adding. When updating, an empty password passes and
            ' keeps the stored value, as described in SavePageData.
            UIUtil.ShowMessage(UserContext, "Cmm_User_InputPassword", "", "", "", "", "", "")
            txtPassword.SetError()
            txtPassword.Focus()
            IsValid = False
        ElseIf Not String.Empty.Equals(txtPassword.Text) AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(txtPassword.Text, "^[a-zA-Z0-9]+$") Then
            '半角英数字以外の時

            UIUtil.ShowMessage(UserContext, "Cmm_User_NotEisuuPassword", "", "", "", "", "", "")
            ' A non-empty password must consist only of ASCII letters and digits, so abc123 passes
            ' and abc-123 fails.
            txtPassword.SetError()
            txtPassword.Focus()
            IsValid = False

            '新規時にIDが既に存在
        ElseIf Not MyParentForm.IsUpdate Then

            If (userRegistered) Then
                ' In add mode, an ID that is already registered is rejected.
                UIUtil.ShowMessage(UserContext, "Cmm_User_RegisteredUserID", "UserID", txtUserID.Text, "", "", "", "")
                txtUserID.SetError()
                txtUserID.Focus()
                IsValid = False
            End If
        ElseIf MyParentForm.UserInfoData.MotoUserID.Equals(txtUserID.Text) Then
            ' When updating without changing the ID, the ID must still be registered.
            If Not userRegistered Then
                UIUtil.ShowMessage(UserContext, "Cmm_User_NotRegisteredUserID", "UserID", txtUserID.Text, "", "", "", "")
                txtUserID.SetError()
                txtUserID.Focus()
                IsValid = False
            End If

        ElseIf Not MyParentForm.UserInfoData.MotoUserID.Equals(txtUserID.Text) Then

            ' When updating with a changed ID, the new ID must not belong to another registered
            ' user.
            If (userRegistered) Then
                UIUtil.ShowMessage(UserContext, "Cmm_User_RegisteredUserID", "UserID", txtUserID.Text, "", "", "", "")
                txtUserID.SetError()
                txtUserID.Focus()
                IsValid = False
            End If
        End If

    End Function


    ''' <summary>
    ''' Runs the base validation first and then IsValid. The value returned is the result of
    ''' IsValid.
    ''' </summary>
    Public Overloads Function Validate() As Boolean
        Validate = False

        Validate = MyBase.Validate

        Validate = IsValid()

    End Function

#End Region

End Class
