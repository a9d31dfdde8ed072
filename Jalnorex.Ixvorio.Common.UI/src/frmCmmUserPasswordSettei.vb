Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI


Imports System.ComponentModel
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree
Imports Jalnorex.Ixvorio.Framework.Library



''' <summary>
''' パスワード設定画面
''' </summary>
''' <remarks>パスワード設定の画面</remarks>
<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.0")> _
Public Class frmCmmUserPasswordSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase


    ''' <summary>値を保持するフィールド</summary>
    Private m_Check As Boolean

    ''' <summary>値を保持するプロパティ</summary>
    Public Property Check() As Boolean
        Get
            Return m_Check
        End Get
        Set(ByVal value As Boolean)
            m_Check = value
        End Set
    End Property

    ''' <summary>画面間の情報を保持します</summary>
    Private UserSet As New UserSetteiData
    '排他用変数

    ''' <summary>排他制御クラスのデータクラス</summary>
    Private exclusionDataParam As ExclusionResultData.ExclusionParameters
    ''' <summary>
    ''' Starts True and becomes False only if Load fails to register the exclusion lock for this
    ''' user.
    ''' </summary>
    Private exclusionresult As Boolean = True
    ''' <summary>
    ''' Stays True unless Load could not take the lock. The Closing handler reads it so that a form
    ''' closed because of a lock failure never runs DoEntry.
    ''' </summary>
    Private exclusionFlg As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "入力チェック"
    ''' <summary>
    ''' 入力文字チェック関数
    ''' </summary>
    ''' <param name="ckString">半角英数であることを確認したい文字列</param>
    Private Sub InputCheck(ByVal ckString As String)
        Dim i As Integer
        Dim j As Integer
        ' Check is cleared first so that leaving early on the first rejected character leaves it
        ' False. Callers read Check right after the call, so it only reflects the most recently
        ' checked string.
        Check = False
        ' Len and Mid are 1-based, so this walks characters 1 to Len. For an empty string the body
        ' never runs and Check ends True, so an empty box passes this check.
        For i = 1 To Len(ckString)
            j = Asc(Mid(ckString, i, 1))
            ' And binds tighter than Or, so the test accepts the code ranges 48–57 ('0'–'9'),
            ' 65–90 ('A'–'Z') and 97–122 ('a'–'z'). For example, "ab1" passes, but "ab-1" stops at
            ' '-' (45) and leaves Check False.
            If Not (j < 58 And j > 47 Or j < 91 And j > 64 Or j < 123 And j > 96) Then
                Exit Sub
            End If
        Next i
        Check = True
    End Sub

#End Region
#Region "読込処理"

    ''' <summary>
    ''' 読込処理
    ''' </summary>
    Private Sub frmCmmUserPasswordSettei_Load(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CmmLogic As New ServiceGateway.CmmUserSetteiBusinessLogicGW
        Dim msgLogic As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
        ' In a remote session the login-setting label text is replaced; locally the designer text
        ' stays.
        If AccessController.Instance.isRemote Then
            lblLoginSet.Text = "ログイン設定（Windowsユーザ単位）："
        End If


        ' Any exception raised by the steps below is shown as a display-failure message. The form
        ' stays open with whatever was set before the failure.
        Try
            '排他用コンテンツ設定
            exclusionDataParam.JimushoID = UserContext.JimushoID
            exclusionDataParam.UserID = UserContext.User.UserID
            ' A new GUID per form instance identifies this lock entry. The same exclusionDataParam
            ' is passed to ExclusionDelOptTrue in the Closed handler, so it must stay unchanged
            ' between Load and close.
            exclusionDataParam.ExclusionGuid = System.Guid.NewGuid.ToString
            'ParentNaibuIDは使わない
            exclusionDataParam.NaibuID = 0
            'サブシステムIDは設定が少し異なる
            exclusionDataParam.SubSystemID = "Cmm"
            'その他項目は初期値とする
            exclusionDataParam.FromNendo = Nothing
            exclusionDataParam.ToNendo = Nothing
            exclusionDataParam.SystemFromNendo = Nothing
            exclusionDataParam.SystemToNendo = Nothing
            exclusionDataParam.DetailesFuncID = "UstF"

            '排他データの登録
            exclusionresult = CommonExclusionUtil.UserIDExclusionAdd(UserContext, exclusionDataParam, "UstF")
            '排他失敗なら中断
            If Not exclusionresult Then
                ' On lock failure, the message keyed "Exclusion_Err_UserID" is fetched and shown.
                ' exclusionFlg is then cleared so Closing skips DoEntry, and the form is closed.
                Dim MsgData As Framework.Data.MessageInfoData = New Framework.Data.MessageInfoData
                Dim msgLogicExc As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
                MsgData = msgLogicExc.GetMessageInfo(UserContext, "Exclusion_Err_UserID")
                Call UIUtil.ShowErrorMessage(MsgData.MessageContents)
                exclusionFlg = False
                Me.Close()

                ' Exit Sub after Close keeps the rest of loading from running on a form that is
                ' already closing.
                Exit Sub
            End If

            'パスワード情報の取得
            Dim UserInfo As UserSetteiData
            ' The same call is repeated in DoEntry; here only UserName is used. A Nothing result
            ' ends loading silently, before the labels, function keys and registration options are
            ' set.
            UserInfo = CmmLogic.GetUserPasswordChange(UserContext)
            If UserInfo Is Nothing Then Exit Sub

            lblUserIDHyoji.Text = UserContext.User.UserID     'ユーザID
            lblUserNameHyoji.Text = UserInfo.UserName         'ユーザ名

            ' Turns off every function key in this list. F1, F12 and SF12 are not touched; F12 and
            ' SF12 have handlers below that close this form or all forms.
            With JalnorexFunctionControl1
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
                .SF10Enabled = False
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


            Dim FwkLogic As New Framework.UI.ServiceGateway.FwkJomonLogicGW
            Dim ds As DataSet

            ' The first table of the returned dataset decides the initial option. One or more rows
            ' selects "register" and enables btnRegist. No rows selects "don't register" and
            ' disables btnRegist.
            ds = FwkLogic.GetJomonInfo(UserContext, UserContext.JimushoID, UserContext.User.UserID)
            If ds.Tables(0).Rows.Count > 0 Then
                optNoRegist.Checked = False
                optRegist.Checked = True
                btnRegist.Enabled = True
            Else
                optNoRegist.Checked = True
                optRegist.Checked = False
                btnRegist.Enabled = False
            End If

        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("パスワード設定画面の表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub
#End Region
#Region "入力補助処理"
    ''' <summary>
    ''' 入力補助処理
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnInputHojyo_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnInputHojyo.Click
        Dim str As String
        ' Repeats the prompt until the entry is non-blank and at most 15 characters by str.Length;
        ' 16 characters shows the error and asks again. A blank or whitespace-only entry, which
        ' includes cancelling the InputBox, leaves without touching the text boxes.
        Do
            str = ""
            str = InputBox("変更後パスワードを入力してください。", "入力補助")
            If Trim(str) = "" Then Exit Sub '入力前に返す処理
            If str.Length <= 15 Then
                Exit Do
            Else
                Call UIUtil.ShowErrorMessage("パスワードの設定する文字数は、最大15バイトです。")
            End If
        Loop

        ' The same value goes into both the new and confirmation boxes, so the match check in
        ' DoEntry passes for helper input.
        txtChangePassword.Text = str
        txtPassword.Text = str
    End Sub
#End Region
#Region "F12:Keyイベント"
    ''' <summary>
    ''' F12:Keyイベント
    ''' </summary>
    ''' <remarks>
    ''' F12:Keyを押下した場合の処理を記述します
    ''' </remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        ' Closing the form raises Closing, which runs DoEntry, so F12 saves the password when the
        ' inputs are valid.
        Me.Close()
    End Sub
#End Region
#Region "SF12:Keyイベント"
    ''' <summary>
    ''' SF12:Keyイベント
    ''' </summary>
    ''' <remarks>
    ''' SF12:Keyを押下した場合の処理を記述します
    ''' </remarks>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub
#End Region
#Region "更新処理"
    ''' <summary>
    ''' 更新処理
    ''' </summary>
    Private Function DoEntry() As Boolean
        ' Returns True to let the form close and False to cancel the close so the user can keep
        ' editing. Each failed check asks whether to discard the change: Yes closes, No refocuses
        ' the offending box.
        Dim CmmLogic As New ServiceGateway.CmmUserSetteiBusinessLogicGW
        '変更後パスワード保持変数
        Dim str As String
        str = txtChangePassword.Text
        Try

            'パスワード情報の取得（変更時の入力チェック用）
            Dim UserInfo As UserSetteiData
            ' The stored password is fetched again at save time for the comparison below. A
            ' Nothing result aborts the update but still returns True, so the form closes.
            UserInfo = CmmLogic.GetUserPasswordChange(UserContext)
            If UserInfo Is Nothing Then
                Call UIUtil.ShowErrorMessage("パスワードの取得に失敗した。パスワードの更新を中断しました。")
                Return True
            End If

            '半角英数チェック
            Call InputCheck(txtPreviousPassword.Text)
            ' The previous-password box is checked first; an empty box passes because InputCheck
            ' accepts empty strings.
            If Check = False Then
                If UIUtil.ShowErrorMessage("半角英数で入力してください。" & vbCrLf & "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then 'これで落ちないようにしている。
                    Return True
                Else
                    txtPreviousPassword.Focus()
                    Return False
                End If
            End If

            '何も入力しないで終了処理を行うと、ここでとまってしまう
            If txtPreviousPassword.Text = "" And txtChangePassword.Text = "" And txtPassword.Text = "" Then
                ' All three boxes empty means no change was attempted, so the form closes without
                ' calling the update service.
                Return True
            End If

            ' The entered previous password must equal the Password from GetUserPasswordChange. On
            ' No, the box is cleared before refocusing.
            If txtPreviousPassword.Text <> UserInfo.Password Then
                If UIUtil.ShowErrorMessage("変更前パスワードが違います。" & vbCrLf & "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then 'これで落ちないようにしている。
                    Return True
                Else
                    txtPreviousPassword.Text = ""
                    txtPreviousPassword.Focus()
                    Return False
                End If
            End If

            ' An empty new password is rejected here, since the character check below would let it
            ' through.
            If txtChangePassword.Text = "" Then
                If UIUtil.ShowErrorMessage("変更後パスワードを入力して下さい。" & vbCrLf & "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then 'これで落ちないようにしている。
                    Return True
                Else
                    txtChangePassword.Focus()
                    Return False
                End If
            End If

            '半角英数チェック
            Call InputCheck(txtChangePassword.Text)
            ' Same character rule applied to the new password; it cannot be empty at this point.
            If Check = False Then
                If UIUtil.ShowErrorMessage("半角英数で入力してください。" & vbCrLf & "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then 'これで落ちないようにしている。
                    Return True
                Else
                    txtChangePassword.Focus()
                    Return False
                End If
            End If

            '半角英数チェック
            Call InputCheck(txtPassword.Text)
            ' Confirmation box checked with the same rule; an empty confirmation passes here and
            ' is caught by the match test below.
            If Check = False Then
                If UIUtil.ShowErrorMessage("半角英数で入力してください。" & vbCrLf & "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then 'これで落ちないようにしている。
                    Return True
                Else
                    txtPassword.Focus()
                    Return False
                End If
            End If

            ' The empty Then branch means a match simply falls through to the update. A mismatch
            ' clears both the new and confirmation boxes on No.
            If txtChangePassword.Text = txtPassword.Text Then
            Else
                If UIUtil.ShowErrorMessage("変更後パスワードと確認用パスワードが異なります再度入力して下さい。" & vbCrLf & _
                                           "変更を取り消して終了しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                    Return True
                Else
                    txtChangePassword.Text = ""
                    txtPassword.Text = ""
                    txtChangePassword.Focus()
                    Return False
                End If
            End If


            '上記全ての条件を満たしていれば、パスワードの更新
            UserSet.Password = txtChangePassword.Text


            'パスワード更新処理
            If (CmmLogic.SetUserPasswordChange(UserContext, UserSet)) = False Then
                ' A False return from the update shows the failure but still returns True, so the
                ' form closes without retrying.
                Call UIUtil.ShowErrorMessage("パスワードの更新に失敗しました。")
                Return True
            End If

        Catch ex As Exception
            ' Exceptions from any step above end up here and also let the form close.
            Call UIUtil.ShowErrorMessage("パスワードの更新に失敗しました。" & vbCrLf & ex.Message)
            Return True
        End Try

        ' Reached only after a successful update, which closes the form.
        Return True
    End Function
#End Region
#Region "Closing:フォームを閉じようとするイベント"
    ''' <summary>
    ''' Closing:フォームを閉じようとするイベント
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">CancelEventArgs</param>
    ''' <remarks>
    ''' フォームを閉じようとするときに発生するイベントです
    ''' </remarks>
    Private Sub frmCmmUserPasswordSettei_Closing(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'フォームを閉じようとしたときに可否を決定する処理を記述します
        'キャンセルする場合は、e.Cancelにtrueを設定してください
        Dim FwkLogic As New Framework.UI.ServiceGateway.FwkJomonLogicGW
        Dim ds As DataSet

        ' The dataset is fetched again at close, so deletion is offered only while registered rows
        ' still exist and "don't register" is selected.
        ds = FwkLogic.GetJomonInfo(UserContext, UserContext.JimushoID, UserContext.User.UserID)

        If optNoRegist.Checked = True And ds.Tables(0).Rows.Count > 0 Then
            If UIUtil.ShowConfirmMessage("指情報がすべて削除されます。よろしいですか？") = DialogResult.Yes Then
                ' Yes passes an empty string for every remaining field of this user's entry. No
                ' leaves the data as it is and closing continues.
                FwkLogic.SetJomonInfo(UserContext, UserContext.JimushoID, UserContext.User.UserID, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            End If
        End If

        ' This runs after the deletion above, so a deletion already confirmed stays in effect even
        ' when DoEntry then cancels the close. When the lock failed in Load, no save is attempted.
        If exclusionFlg Then
            If DoEntry() Then
            Else
                e.Cancel = True
            End If


        End If

    End Sub
#End Region
#Region "btnPassInputHojyo_Click:入力補助処理"
    ''' <summary>
    ''' btnPassInputHojyo_Click:入力補助処理
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub btnPassInputHojyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassInputHojyo.Click
        ' Same loop and limits as btnInputHojyo_Click, but the result fills only the
        ' previous-password box.
        Dim str As String = ""
        Do
            str = InputBox("変更前パスワードを入力してください。", "入力補助")
            If Trim(str) = "" Then
                Exit Sub '入力前に返す処理
            End If
            If str.Length <= 15 Then
                Exit Do
            Else
                Call UIUtil.ShowErrorMessage("パスワードの設定する文字数は、最大15バイトです。")
            End If
        Loop
        txtPreviousPassword.Text = str
    End Sub
#End Region
#Region "frmCmmUserPasswordSettei_Closed:フォームを閉じた後・破棄する前のイベント"
    ''' <summary>
    ''' frmCmmUserPasswordSettei_Closed:フォームを閉じた後・破棄する前のイベント
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub frmCmmUserPasswordSettei_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Runs after every close, including the lock-failure path, using the parameters registered
        ' in Load. Failures are shown and not rethrown.
        Try
            '排他処理(排他テーブル解除)
            CommonExclusionUtil.ExclusionDelOptTrue(UserContext, exclusionDataParam)
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage("排他処理に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub
#End Region
#Region "設定ボタン押下時処理"
    Private Sub btnRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegist.Click

        Try
            ' The XML file at outPath is the channel with the external tool. Mode "0" is written
            ' to it, the tool is run and awaited, and the same file is then read back for its
            ' ReturnCD.
            Dim johmonOutpuFile As System.IO.FileInfo
            '静紋ユニットログイン起動アプリケーションの指定
            Dim JohmonPass As String = System.IO.Path.Combine(RegUtil.GetSettingString("InstallPosition", "InstallInfo"), "ePAP\Tools\Johmon\ePAPJohmon.exe")
            '出力ファイルパスの設定 
            Dim outPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\JalnorexSoftware\ePAP\Temp\JohmonParams.xml"
            '出力用モデルクラスの生成
            Dim gambenParam As New JohmonParams
            'e-PAP静紋登録画面遷移の"0"をセットする
            gambenParam.Mode = "0"
            '既にパラメータファイルがあればアクティブにする
            johmonOutpuFile = New System.IO.FileInfo(outPath)
            ' The folder under the roaming application-data path is created if missing, so
            ' StreamWriter can create the file.
            If Not System.IO.Directory.Exists(johmonOutpuFile.DirectoryName) Then
                System.IO.Directory.CreateDirectory(johmonOutpuFile.DirectoryName)
            End If
            If System.IO.File.Exists(outPath) Then
                ' Resets a leftover file's attributes to Normal so a read-only attribute does not
                ' stop StreamWriter from overwriting it.
                System.IO.File.SetAttributes(outPath, System.IO.FileAttributes.Normal)
            End If
            ' 入力用ファイルストリームオープン
            Using stSWWrite = New System.IO.StreamWriter(outPath)
                ' XmlSerializerオブジェクトの生成
                Dim serializerW = New System.Xml.Serialization.XmlSerializer(GetType(JohmonParams))
                ' シリアル化し、XMLファイルに保存する
                serializerW.Serialize(stSWWrite, gambenParam)
            End Using

            'プロセスオブジェクトの生成
            Dim proc As System.Diagnostics.Process = New System.Diagnostics.Process()
            'ファイル名に実行するファイル（exe）を指定
            proc.StartInfo.FileName = JohmonPass
            'ファイル位置の指定
            proc.StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(JohmonPass)
            '実行
            proc.Start()
            'プロセス終了まで待機
            proc.WaitForExit()

            ' Read only after WaitForExit returns, so it sees the file as the tool left it. "00"
            ' opens the maintenance dialog modally with this form as owner; any other code shows
            ' the "Cmm_Johmon_UnitsNoConnect" message.
            Dim gambenReg As JohmonParams
            ' 入力用ファイルストリームオープン
            Using stSRRead = New System.IO.StreamReader(outPath)
                ' XmlSerializerオブジェクトの生成
                Dim serializerR = New System.Xml.Serialization.XmlSerializer(GetType(JohmonParams))
                ' XMLファイルを読み込み、デシリアル化する
                gambenReg = CType(serializerR.Deserialize(stSRRead), JohmonParams)
            End Using
            'modelクラスのReturnCDが"00"なら正常終了
            If gambenReg.ReturnCD = "00" Then
                Dim frmReg As New frmCmmePAPJohmonMaintenance
                FormController.Instance.ShowDialog(frmReg, Me)
            Else
                Dim ret As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Johmon_UnitsNoConnect")
            End If

        Catch ex As Exception
            ' Any failure here, such as a missing executable or an unreadable parameter file, is
            ' reported with the full exception text.
            Call UIUtil.ShowErrorMessage("認証装置を識別できません。" & vbCrLf & ex.ToString)
        End Try
    End Sub
#End Region
#Region "登録する、しないクリック時処理"
    ''' <summary>
    ''' Both options are set explicitly on each click, keeping exactly one checked and tying
    ''' btnRegist's Enabled state to "register".
    ''' </summary>
    Private Sub optRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRegist.Click
        btnRegist.Enabled = True
        optRegist.Checked = True
        optNoRegist.Checked = False
    End Sub

    ''' <summary>
    ''' Choosing "don't register" only disables the button. Registered data is deleted later, in
    ''' Closing, after confirmation.
    ''' </summary>
    Private Sub optNoRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoRegist.Click
        btnRegist.Enabled = False
        optRegist.Checked = False
        optNoRegist.Checked = True

    End Sub
#End Region
#Region "静紋ログイン設定ユーティリティ起動"
    Private Sub btnJohmonLoginSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                       Handles btnJohmonLoginSet.Click
        Try
            '静紋ログイン設定ユーティリティの起動
            Dim JohmonPass As String = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
            ' Remote sessions start the same utility with an extra command-line argument; local
            ' sessions start it with none.
            If AccessController.Instance.isRemote Then
                Process.Start(JohmonPass & "ePAP\Tools\LoginSetteiUtil\LoginSetteiUtil.exe", "/ePAPR")
            Else
                Process.Start(JohmonPass & "ePAP\Tools\LoginSetteiUtil\LoginSetteiUtil.exe")
            End If
        Catch ex As Exception
            ' The exception detail is discarded; only a fixed message is shown.
            Call UIUtil.ShowErrorMessage("静紋ログイン設定を開くことができません。")
        End Try

    End Sub
#End Region
End Class
