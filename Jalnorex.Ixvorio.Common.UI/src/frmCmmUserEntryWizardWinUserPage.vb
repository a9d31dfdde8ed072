' Runs the Windows-account page of the user entry wizard, where the operator chooses whether to
' register a Windows account and, if so, enters its ID, full name and password. Load takes the
' parent wizard and its user context. The parent's remote, server, admin-group and update flags
' then decide which option is preselected and which fields are enabled, disabled or hidden.
' IsValid checks the entries for PageBeforeSelect, Validate and the confirm button, and
' SavePageData copies them back to the parent form.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersion("11.0.0")> _
Public Class frmCmmUserEntryWizardWinUserPage

    Inherits Jalnorex.Ixvorio.Framework.UI.TreePageBase2

    '============================================
    '= 複合要素設定
    '============================================

    '*** frmCmmUserEntryWizardWinUserPage用 ***
    Private m_userContext As Framework.Data.UserContextData
    ''' <summary>
    ''' Set at the start of Load and read by the option handler, the ID lookup, PageAfterSelect,
    ''' SavePageData and IsValid, so all of these need Load to have run first.
    ''' </summary>
    Private m_parentForm As frmCmmUserEntryWizard

    '============================================
    '= アクション定義
    '============================================

    Public Sub New()

        InitializeComponent()

        ' Both options share one handler, attached only after InitializeComponent so that a
        ' Checked value set by the designer does not reach it while m_parentForm is still Nothing.
        ' A switch raises CheckedChanged on both buttons; the handler reads only the current
        ' state, so both runs give the same result.
        AddHandler Me.optTouroku.CheckedChanged, AddressOf optTouroku_CheckedChanged
        AddHandler Me.optNotTouroku.CheckedChanged, AddressOf optTouroku_CheckedChanged

    End Sub

    '複合要素
    'UserContextData
    Friend Property UserContext() As Framework.Data.UserContextData
        Get
            Return m_userContext
        End Get
        Set(ByVal value As Framework.Data.UserContextData)
            m_userContext = value
        End Set
    End Property

    'ParentForm
    Friend Property MyParentForm() As frmCmmUserEntryWizard
        Get
            Return m_parentForm
        End Get
        Set(ByVal value As frmCmmUserEntryWizard)
            m_parentForm = value
        End Set
    End Property

    '--------------------------------------------
    'フォームロード処理
    '--------------------------------------------
    Private Sub frmCmmUserEntryWizardWinUserPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MyParentForm must be assigned before any option's Checked is set below, because that
        ' raises optTouroku_CheckedChanged, which writes to the parent form.
        Try
            '親フォーム取得
            Me.MyParentForm = CType(Me.ParentForm, frmCmmUserEntryWizard)
            '親フォームからユーザコンテキスト取得
            Me.UserContext = Me.MyParentForm.UserContext

            Me.MyParentForm.IsWinUserPageOpen = True

            ' Three cases follow: a remote server in the admin group gets an editable page for a
            ' new entry or a read-only one for an update; any other remote case is locked to
            ' not-register with its fields hidden; a non-remote wizard changes no option or field
            ' here.
            If Me.MyParentForm.IsRemote _
                    AndAlso Me.MyParentForm.IsServer _
                    AndAlso Me.MyParentForm.IsAdminGroup Then
                'リモート局で、サーバ機／管理者Windowsアカウントの場合

                If Not Me.MyParentForm.IsUpdate Then
                    '新規登録の場合

                    '登録する 初期表示
                    Me.optTouroku.Checked = True
                    '入力されている場合は、登録されているユーザ情報を設定する
                    Me.txtWinUserID.Text = Me.MyParentForm.UserInfoData.UserID
                    ' The ID and password above and below come from UserInfoData's UserID and
                    ' Password, while the full name comes from the parent's
                    ' WindowsAccountFullName.
                    Me.txtWinUserName.Text = Me.MyParentForm.WindowsAccountFullName
                    Me.txtWinPassword.Text = Me.MyParentForm.UserInfoData.Password

                Else
                    '更新の場合

                    '登録しない
                    Me.optNotTouroku.Checked = True
                    '登録されているユーザ情報を設定する
                    Me.txtWinUserID.Text = Me.MyParentForm.UserInfoData.WindowsAccount
                    'Windowsユーザに関する入力項目はすべて使用不可(変更できない)
                    Me.lblWinUserID.Enabled = False
                    ' An update instead shows the stored WindowsAccount and WindowsPassword.
                    ' Checking optNotTouroku has already run the option handler, which disabled
                    ' these fields; the assignments repeat that, and also disable lblMessage,
                    ' which the handler never touches.
                    Me.txtWinUserID.Enabled = False
                    Me.btnSansyou.Enabled = False

                    Me.txtWinUserName.Text = Me.MyParentForm.WindowsAccountFullName
                    Me.lblWinUserName.Enabled = False
                    Me.txtWinUserName.Enabled = False

                    Me.txtWinPassword.Text = Me.MyParentForm.UserInfoData.WindowsPassword
                    Me.lblWinPassword.Enabled = False
                    Me.txtWinPassword.Enabled = False
                    Me.btnPassword.Enabled = False
                    '注意事項は使用不可
                    Me.lblMessage.Enabled = False

                End If
            ElseIf Me.MyParentForm.IsRemote Then
                'リモート局で、サーバ機／管理者Windowsアカウントではない場合

                If Not Me.MyParentForm.IsServer OrElse _
                   Not Me.MyParentForm.IsAdminGroup Then
                    'Windowsユーザタブはすべてロック

                    '登録しない 表示
                    Me.optNotTouroku.Checked = True
                    '登録する／登録しない 使用不可
                    Me.optTouroku.Enabled = False
                    ' Reaching this branch means IsRemote is True but IsServer AndAlso
                    ' IsAdminGroup is not, so the inner test holds whenever these properties
                    ' return the same value on each read. With both options disabled, the operator
                    ' cannot switch to register.
                    Me.optNotTouroku.Enabled = False

                    'Windowsユーザに関する入力項目はすべて非表示
                    Me.lblWinUserID.Visible = False
                    ' Because optTouroku stays unchecked, IsValid skips all its checks here,
                    ' though SavePageData still copies the hidden fields' text.
                    Me.txtWinUserID.Visible = False
                    Me.btnSansyou.Visible = False

                    Me.lblWinUserName.Visible = False
                    Me.txtWinUserName.Visible = False

                    Me.lblWinPassword.Visible = False
                    Me.txtWinPassword.Visible = False
                    Me.btnPassword.Visible = False

                    '注意事項は表示
                    Me.lblMessage.Visible = True

                End If
            End If
        Catch ex As Exception
            ' A failure, such as a ParentForm that is not a frmCmmUserEntryWizard, is reported and
            ' swallowed, leaving the page in whatever state it reached.
            UIUtil.ShowErrorMessage("ページロード時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '--------------------------------------------
    '画面項目遷移後処理
    '--------------------------------------------
    Protected Overrides Sub PageAfterSelect()
        ' Read on every selection rather than once at load, so the labels show what UserInfoData
        ' holds at that moment.
        Try
            'UserID
            lblUserID.Text = Me.MyParentForm.UserInfoData.UserID
            'ユーザ名
            lblUserName.Text = Me.MyParentForm.UserInfoData.UserName
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '--------------------------------------------
    '画面項目遷移前処理
    '--------------------------------------------
    Protected Overrides Function PageBeforeSelect() As Boolean
        ' True cancels leaving the page, either when IsValid fails or when PageSave reports a
        ' cancel. Otherwise the function ends with the Boolean default False and the move goes
        ' ahead, which is also the result after an exception is reported. PageSave goes through
        ' Validate, which calls IsValid again.
        Try
            '入力チェック
            If Not IsValid() Then
                'キャンセル
                Return True
            End If

            '保存
            If PageSave() Then
                'キャンセル
                Return True
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページ遷移前の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Function

    '--------------------------------------------
    '登録する／登録しないチェック時イベント
    '--------------------------------------------
    Private Sub optTouroku_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Not-register disables the ID, name and password fields with their labels and buttons,
        ' and register enables them. Afterwards the parent's IsNeedWindowsAccountRegist is set to
        ' optTouroku.Checked.
        If Me.optNotTouroku.Checked = True Then
            '登録しないの場合

            'Windowsユーザに関する入力項目はすべて使用不可
            Me.lblWinUserID.Enabled = False
            Me.txtWinUserID.Enabled = False
            Me.btnSansyou.Enabled = False

            Me.lblWinUserName.Enabled = False
            Me.txtWinUserName.Enabled = False

            Me.lblWinPassword.Enabled = False
            Me.txtWinPassword.Enabled = False
            Me.btnPassword.Enabled = False

        Else
            '登録するの場合

            'Windowsユーザに関する入力項目はすべて使用可
            Me.lblWinUserID.Enabled = True
            Me.txtWinUserID.Enabled = True
            Me.btnSansyou.Enabled = True

            Me.lblWinUserName.Enabled = True
            Me.txtWinUserName.Enabled = True

            Me.lblWinPassword.Enabled = True
            Me.txtWinPassword.Enabled = True
            Me.btnPassword.Enabled = True

        End If

        'フラグ更新
        Me.MyParentForm.IsNeedWindowsAccountRegist = Me.optTouroku.Checked

    End Sub

    '--------------------------------------------
    'WindowsユーザID変更時処理
    '--------------------------------------------
    Private Sub txtWinUserID_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtWinUserID.Validated
        Try
            ' The lookup runs only if the ID was edited since the last reset, and clearing
            ' Modified stops a later exit without edits from repeating it. If the lookup throws,
            ' the reset is skipped and the next Validated tries again.
            If txtWinUserID.Modified Then

                ' An empty full name leaves the name and password fields as they are; a found one
                ' replaces the name and empties the password.
                Dim fullName As String = Me.MyParentForm.GetWindowsUserFullName(Me.txtWinUserID.Text)
                If Not String.Empty.Equals(fullName) Then
                    '取得した場合はWindowsユーザ名にセット
                    Me.txtWinUserName.Text = fullName
                    Me.txtWinPassword.Text = String.Empty
                    ' Focus moves to the name field only when no mouse button is down and Shift is
                    ' not held, as when leaving by Tab; a click or Shift+Tab keeps the focus the
                    ' user chose.
                    If System.Windows.Forms.Control.MouseButtons = System.Windows.Forms.MouseButtons.None AndAlso (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) <> Keys.Shift Then
                        ActiveControl = txtWinUserName
                    End If
                End If

                '最後に変更フラグをFalseに戻す
                txtWinUserID.Modified = False
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("WindowsユーザID変更時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub


    '--------------------------------------------
    '参照ボタン押下処理
    '--------------------------------------------
    Private Sub btnSansyou_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSansyou.Click
        Try
            ' The holder goes to the list dialog through FormController and brings back the chosen
            ' WindowsUserID and UserName. A result other than OK changes nothing, while OK also
            ' empties the password and focuses it.
            Dim dataHolder As New CmmRegisteredWinUserListHolder()
            Dim frm As New frmCmmRegisteredWinUserList()

            If FormController.Instance.ShowDialog(frm, Me.TreeBase, dataHolder) = System.Windows.Forms.DialogResult.OK Then
                '登録済Windowsユーザ一覧で選択あり

                '選択されたユーザ情報を設定
                With dataHolder
                    Me.txtWinUserID.Text = .WindowsUserID
                    Me.txtWinUserName.Text = .UserName
                End With

                Me.txtWinPassword.Text = String.Empty

                'パスワードにフォーカス
                Me.txtWinPassword.Focus()

            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("参照ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub
    '--------------------------------------------
    'パスワード作成ボタン押下処理
    '--------------------------------------------
    Private Sub btnPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPassword.Click
        ' Overwrites any typed password with CommonUIUtil.GeneratePassword's result, passing 6 and
        ' the current ID and name text.
        Try
            '乱数でパスワードを生成
            Me.txtWinPassword.Text = CommonUIUtil.GeneratePassword(6, Me.txtWinUserID.Text, Me.txtWinUserName.Text)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("パスワード作成ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '--------------------------------------------
    '確認ボタン押下処理
    '--------------------------------------------
    Private Sub btnAffirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAffirmation.Click
        ' A failed IsValid has already shown its message and focused the field, so the handler
        ' just stops. Otherwise the last page closes the parent wizard and any other page calls
        ' MoveNext.
        Try
            '入力チェック
            If Not Me.IsValid() Then Exit Sub

            If Me.IsLastPage Then
                '最終ページの場合

                '保存＋終了
                CType(Me.ParentForm, frmCmmUserEntryWizard).Close()
            Else
                '最終ページでない場合

                '次のページへ移動
                MoveNext()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("確認ボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' Moving focus off the ID field raises its Validating and Validated events, so the full-name
    ''' lookup runs on the typed ID; the F3, F12, Previous and Next handlers below do the same.
    ''' </summary>
    Private Sub frmCmmUserEntryWizardWinUserPage_F2KeyDown() Handles Me.F2KeyDown
        Try
            If Me.ActiveControl Is txtWinUserID Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub frmCmmUserEntryWizardWinUserPage_F3KeyDown() Handles Me.F3KeyDown
        Try
            If Me.ActiveControl Is txtWinUserID Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub frmCmmUserEntryWizardWinUserPage_F12KeyDown() Handles Me.F12KeyDown
        Try
            If Me.ActiveControl Is txtWinUserID Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F2キー押下時でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '--------------------------------------------
    '戻るボタン押下処理
    '--------------------------------------------
    Private Sub My_btnBaseMovePrevious() Handles Me.Click_btnBaseMovePrevious
        Try
            If Me.ActiveControl Is txtWinUserID Then
                'フォーカスの移動を手動で行う
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("「前へ」ボタン押下時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
    '--------------------------------------------
    '進むボタン押下処理
    '--------------------------------------------
    Private Sub My_btnBaseMoveNext() Handles Me.Click_btnBaseMoveNext
        Try
            If Me.ActiveControl Is txtWinUserID Then
                'フォーカスの移動を手動で行う
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("「次へ」ボタン押下時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    '--------------------------------------------
    'ページ保存
    '--------------------------------------------
    Protected Overrides Function PageSave() As Boolean
        ' Returns True when the page must stay. Only a passing Validate copies the fields to the
        ' parent.
        Dim isCanceled As Boolean
        isCanceled = Not Me.Validate()

        If Not isCanceled Then
            SavePageData()
        End If

        Return isCanceled
    End Function

    ''' <summary>
    ''' Copies all three fields whatever option is chosen, hidden fields included, and checks
    ''' nothing itself, so any caller in the assembly can push unvalidated values.
    ''' </summary>
    Friend Sub SavePageData()
        '画面項目をインスタンスに設定

        'WindowsユーザID
        Me.MyParentForm.WindowsAccount = Me.txtWinUserID.Text
        'WindowsユーザID名
        Me.MyParentForm.WindowsAccountFullName = Me.txtWinUserName.Text
        'パスワード
        Me.MyParentForm.WindowsPassword = Me.txtWinPassword.Text

    End Sub

    '============================================
    '= Private処理群
    '============================================
    Private Function IsValid() As Boolean
        ' Error marks are cleared first, so a mark from an earlier run never outlives its cause.
        ' With register chosen the checks run in a fixed order and only the first failure is
        ' reported, with one message and one field marked and focused. For example, ID "con" with
        ' name and password filled and no banned characters fails the reserved-name check and
        ' shows Cmm_User_ReserveWinAccount on txtWinUserID.
        Dim ret As Boolean = True

        'エラー項目のクリア
        txtWinUserID.ClearError()
        txtWinUserName.ClearError()
        txtWinPassword.ClearError()

        '単項目チェックは、Validatingイベントで実施するため、ここでは相関のみをチェック

        If Me.optTouroku.Checked = True Then
            '登録するの場合

            If String.Empty.Equals(txtWinUserID.Text) Then
                'WindowsユーザIDが未入力の場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_NotInput", "", "", "", "", "", "")
                '未入力の場合
                Me.txtWinUserID.SetError()
                Me.txtWinUserID.Focus()
                ret = False
            ElseIf String.Empty.Equals(txtWinUserName.Text) Then
                'Windowsユーザ名が未入力の場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_NotInput", "", "", "", "", "", "")
                '未入力の場合
                Me.txtWinUserName.SetError()
                Me.txtWinUserName.Focus()
                ret = False
            ElseIf String.Empty.Equals(txtWinPassword.Text) Then
                'パスワードが未入力の場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_NotInput", "", "", "", "", "", "")
                '未入力の場合
                Me.txtWinPassword.SetError()
                Me.txtWinPassword.Focus()
                ret = False
            ElseIf Me.MyParentForm.HasInvalidWindowsUserNameCharacter(Me.txtWinUserID.Text) Then
                'Windowsユーザ名には禁止文字()が含まれている場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_ValidWinAccount", "", "", "", "", "", "")
                'Windowsユーザ名が相関エラーの場合
                Me.txtWinUserID.SetError()
                Me.txtWinUserID.Focus()
                ret = False
            ElseIf Not Me.IsValidWinUserIDBookLanguages(Me.txtWinUserID.Text) Then
                'Windowsユーザ名が予約語の場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_ReserveWinAccount", "", "", "", "", "", "")
                'Windowsユーザ名が相関エラーの場合
                Me.txtWinUserID.SetError()
                Me.txtWinUserID.Focus()
                ret = False
            ElseIf Not Me.MyParentForm.IsValidWindowsUserNameString(Me.txtWinUserID.Text) Then
                'Windowsユーザ名が禁止文字の場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_NotWinAccount", "", "", "", "", "", "")
                'Windowsユーザ名が相関エラーの場合
                Me.txtWinUserID.SetError()
                Me.txtWinUserID.Focus()
                ret = False
            ElseIf Not Me.MyParentForm.IsValidWindowsUserPassword(Me.txtWinUserID.Text, Me.txtWinUserName.Text, Me.txtWinPassword.Text) Then
                'パスワードに制約に反している場合
                UIUtil.ShowMessage(Me.UserContext, "Cmm_User_ValidPassword", "", "", "", "", "", "")
                'パスワードが相関エラーの場合
                Me.txtWinPassword.SetError()
                Me.txtWinPassword.Focus()
                ret = False
            End If
        End If

        ' True means not-register is chosen or every check passed. The character, reserved-name
        ' and name-string checks all test the ID text; only the password check receives ID, name
        ' and password together.
        Return ret
    End Function

    ''' <summary>
    ''' False for the reserved Windows device names AUX, CLOCK$, CON, NUL, PRN, COM1 to COM9 and
    ''' LPT1 to LPT9, ignoring case. The match covers the whole string, so "lpt3" fails while
    ''' "COM0", "COM10" and "con.txt" pass.
    ''' </summary>
    Private Function IsValidWinUserIDBookLanguages(ByVal winUserID As String) As Boolean
        Dim result As Boolean = True

        If "AUX".Equals(winUserID.ToUpper) _
            OrElse "CLOCK$".Equals(winUserID.ToUpper) _
            OrElse "CON".Equals(winUserID.ToUpper) _
            OrElse System.Text.RegularExpressions.Regex.Match(winUserID, "^COM([1-9])$", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Success _
            OrElse System.Text.RegularExpressions.Regex.Match(winUserID, "^LPT([1-9])$", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Success _
            OrElse "NUL".Equals(winUserID.ToUpper) _
            OrElse "PRN".Equals(winUserID.ToUpper) _
            Then
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Hides the base Validate with the same signature. The base call validates the focused
    ''' control, raising its events, but the value returned comes from IsValid alone.
    ''' </summary>
    Public Overloads Function Validate() As Boolean
        Dim ret As Boolean = False
        'デフォルトのValidate処理
        ret = MyBase.Validate()

        '個別のValidate処理
        ret = Me.IsValid()
        Return ret

    End Function

End Class
