Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data.ExclusionResultData
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace

<Framework.Library.Attribute.ClassVersionAttribute("2.50.1")> _
Public Class frmCmmUserEntry
    Inherits FormBase

#Region "メンバー変数"

    ''' <summary>
    ''' Holds the outcome of the latest InputCheck run, exposed through Check; the OK handler reads
    ''' it right after calling InputCheck to decide whether to continue.
    ''' </summary>
    Private m_Check As Boolean
    ''' <summary>
    ''' True means the form registers a new user; False means it edits the user named by UserID.
    ''' Load and the OK handler both branch on it, so set it before the form is shown.
    ''' </summary>
    Private m_EntryFlg As Boolean
    ''' <summary>
    ''' The stored password of the user being edited, kept so an update with a blank password field
    ''' sends the existing password unchanged.
    ''' </summary>
    Private m_MotoPassword As String

    ''' <summary>
    ''' Payload sent to the insert or update call; its MotoUserID is filled only in edit mode and is
    ''' compared with the entered ID on save.
    ''' </summary>
    Private UserSet As New UserSetteiData

    Private exclusionDataParam As ExclusionParameters

    Private exclCtrl As New ExclusionController

#End Region
#Region "変数"
    Public Property Check() As Boolean
        Get
            Return m_Check
        End Get
        Set(ByVal Value As Boolean)
            m_Check = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts the password only if every character is an ASCII digit or letter, showing an error
    ''' on the first other character. An empty password passes, because the loop never runs.
    ''' </summary>
    Private Sub InputCheck()

        Dim i As Integer
        Dim kc As Integer
        Dim str As String

        str = txtPassword.Text

        ' Reset first so an early Exit Sub leaves Check False.
        Check = False

        i = 1 'インデックス初期化

        With str

            'パスワードのチェック
            Do Until i > Len(str)

                kc = Asc(Mid(str, i, 1))
                '数字("0-9")
                '大文字("ABC")
                '小文字("abc")
                If kc < 58 And kc > 47 Or kc < 91 And kc > 64 Or kc < 123 And kc > 96 Then
                    i = i + 1
                Else
                    UIUtil.ShowErrorMessage("半角英数のみで設定して下さい。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Exit Sub
                End If

            Loop

        End With

        Check = True

    End Sub

#End Region
    Public Property EntryFlg() As Boolean
        Get
            Return Me.m_EntryFlg
        End Get
        Set(ByVal value As Boolean)
            Me.m_EntryFlg = value
        End Set
    End Property

    Private m_UserID As String
    Public Property UserID() As String
        Get
            Return m_UserID
        End Get
        Set(ByVal value As String)
            m_UserID = value
        End Set
    End Property

    ''' <summary>
    ''' フォーム初期処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmUserEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'リモートアクセス区分の取得
        Dim logic As New FwkAccessControllerLogicGW
        ' The value "1" selects the client branch; any other value, including an empty one, hides
        ' the client option.
        Dim reuslt15 As String = logic.GetRemoteKbn(UserContext)

        If reuslt15 = "1" Then
            '顧問先の場合
            '顧問先ユーザ区分の表示
            optClient.Visible = True
            ' Shown but disabled, so client users see their category but cannot change it.
            optClient.Enabled = False

        Else
            '社員の場合
            '顧問先ユーザ区分非表示
            optClient.Visible = False

        End If

        '新規モード
        If EntryFlg = True Then
            ' New mode stops here, leaving the fields empty and MotoUserID unset.
            Exit Sub
        End If

        UserSet.MotoUserID = UserID

        Dim MotoUserSet As UserSetteiData
        Dim svc1 As New CmmUserSetteiBusinessLogicGW
        ' Loads the existing record; its password is not shown but kept in m_MotoPassword.
        MotoUserSet = svc1.GetUserEntry(UserContext, UserID)

        txtUserID.Text = MotoUserSet.UserID
        txtUserName.Text = MotoUserSet.UserName
        txtUserRyakusyo.Text = MotoUserSet.UserNameRyakusyo
        m_MotoPassword = MotoUserSet.Password


        ' Index 0 of the permission option means administrator, index 1 means not; the OK handler
        ' maps it back the same way.
        If MotoUserSet.AdminiPermission = True Then
            optPermissionSelect.CheckedIndex = 0
        Else
            optPermissionSelect.CheckedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' OKボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub JalnorexButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JalnorexButton1.Click

        Dim result2 As UserSetteiResultData
        Dim svc1 As New CmmUserSetteiBusinessLogicGW
        Dim dtSubSystem As DataTable
        Dim warnMassage As String

        Try
    
            ' UserSet is filled before validation, so a failed check still leaves these values in
            ' it; each press of OK overwrites them.
            UserSet.UserID = txtUserID.Text
            UserSet.UserName = txtUserName.Text
            UserSet.UserNameRyakusyo = txtUserRyakusyo.Text
            ' In edit mode a blank password field means "keep the current password". New mode
            ' instead rejects a blank password below.
            If EntryFlg = False AndAlso txtPassword.Text = "" Then
                UserSet.Password = m_MotoPassword
            Else
                UserSet.Password = txtPassword.Text
            End If

            If optPermissionSelect.CheckedIndex = 0 Then
                UserSet.AdminiPermission = True

            Else
                UserSet.AdminiPermission = False

            End If

            If txtUserID.Text = "" Then
                UIUtil.ShowErrorMessage("ユーザIDを入力してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End If


            If EntryFlg = True AndAlso txtPassword.Text = "" Then
                UIUtil.ShowErrorMessage("パスワードを入力してください。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Exit Sub
            End If

            ' This also runs on the blank password of an edit, which passes because it is empty.
            InputCheck()

            If Check = False Then
                Exit Sub
            End If

            Dim DaRdr As UserSetteiData


            'ユーザ　新規

            If EntryFlg = True Then

                '既存のユーザーIDかどうか

                DaRdr = svc1.GetUserEntry(UserContext, UserSet.UserID)

                ' The lookup result is treated as "not found" when its UserID is Nothing, so a
                ' non-Nothing ID means the new ID is already taken.
                If DaRdr.UserID IsNot Nothing Then
                    UIUtil.ShowErrorMessage("ユーザID：" & UserSet.UserID & "は、すでに登録済みです。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    Exit Sub
                End If

                result2 = svc1.InsertUserSettei(UserContext, UserSet)
                ' A Nothing result ends the handler with the form still open and no message shown
                ' here.
                If result2 Is Nothing Then
                    Exit Sub
                End If

                ' Rows in the first table name subsystems the new user cannot use because of the
                ' license count. They are listed one per line in a warning, but the insert still
                ' stands and the form closes with OK.
                dtSubSystem = result2.NotUsableSubSystemData.Tables(0)
                If dtSubSystem.Rows IsNot Nothing AndAlso dtSubSystem.Rows.Count > 0 Then
                    warnMassage = "追加したユーザは、ライセンス数がオーバーするため、以下のサブシステムが使用できない設定になっています。" & vbCrLf &
                        "使用できるように変更したい場合は、『サブシステム使用権限設定』で、他のユーザとライセンスの設定を調整してください。"
                    For i As Integer = 0 To dtSubSystem.Rows.Count - 1
                        warnMassage = warnMassage & vbCrLf & "　" & NStr(dtSubSystem.Rows(i)("SubSystemName"))
                    Next
                    UIUtil.ShowWarningMessage(warnMassage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                End If
            Else
                '更新
                ' ユーザIDを変更する場合のみチェック
                If UserSet.UserID = UserSet.MotoUserID Then
                    DaRdr = svc1.GetUserEntry(UserContext, UserSet.UserID)

                    If DaRdr.UserID Is Nothing Then
                        UIUtil.ShowErrorMessage("ユーザID：" & UserSet.UserID & "は、存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Exit Sub
                    End If
                Else
                    DaRdr = svc1.GetUserEntry(UserContext, UserSet.UserID)

                    If DaRdr.UserID IsNot Nothing Then
                        UIUtil.ShowErrorMessage("ユーザID：" & UserSet.UserID & "は、すでに登録済みです。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Exit Sub
                    End If
                End If

                result2 = svc1.SetUserSettei(UserContext, UserSet)
                If result2 Is Nothing Then
                    Exit Sub
                End If

            End If

            ' OK is reported only after the insert or update returns a result.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()


        Catch ex As Exception

            ' Any exception during saving is shown with its message, and the form closes with
            ' Cancel, so the caller sees the same result as a cancel.
            UIUtil.ShowErrorMessage("登録・訂正処理に失敗しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)


            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub JalnorexButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JalnorexButton2.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' パスワード入力補助ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInputHojyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputHojyo.Click

        ' Prompts repeatedly until the user enters a password of at most 15 characters
        ' (String.Length) or gives a blank or whitespace-only entry, which leaves the text box
        ' untouched. A 16-character entry shows the error and prompts again. Character checks
        ' happen later in InputCheck.
        Dim strPassword As String = ""
        Do While True
            strPassword = InputBox("パスワードを入力してください。", "入力補助", "")
            If Trim(strPassword) = "" Then
                Exit Sub
            End If
            If Not strPassword.Length <= 15 Then
                UIUtil.ShowErrorMessage("パスワードの設定する文字数は、最大15バイトです。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Else
                Exit Do
            End If
        Loop
        ' Reached only through Exit Do, that is, with a non-blank entry within the length limit.
        txtPassword.Text = strPassword
    End Sub
End Class
