Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.Text.RegularExpressions


''' <summary>
''' サブシステム利用パスワード設定Form
''' </summary>
''' <remarks></remarks>
<ClassVersion("11.0.0")> _
Public Class frmCmmSubsystemPasswordSetti : Inherits FormBase

#Region " 変数定義 "

    ''' <summary>
    ''' Holds the stored password rows fetched at Load and stays Nothing when no record exists;
    ''' ErrChk treats Nothing as "no password set yet" and compares against the Password column of
    ''' row 0.
    ''' </summary>
    Dim DtRows As DataRow()
    ''' <summary>
    ''' Set only by the SF12 handler so that Closing also calls AllClose after this form passes its
    ''' check; Finally resets it on every close attempt, so a cancelled SF12 close does not turn a
    ''' later F12 close into a close-all.
    ''' </summary>
    Private SF12Flag As Boolean = False

    '終了フラグ
    Const Const_EndUpdate As Integer = 0     '更新終了
    ''' <summary>
    ''' Returned when closing may go ahead without writing anything, for example when the password
    ''' is unchanged or the user answers No to the save prompt.
    ''' </summary>
    Const Const_EndNoUpdate As Integer = 1   '更新無終了
    ''' <summary>
    ''' Returned when the form must stay open; Closing then marks txtPassword, focuses it and
    ''' cancels the close.
    ''' </summary>
    Const Const_CancelNoUpdate As Integer = 2  'キャンセル

#End Region

#Region " ライフサイクル "

    ''' <summary>
    ''' デフォルトコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Loadメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmSubsystemPasswordSetti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim AccessLogic As New FwkAccessControllerLogicGW()

        Dim RetDB As DataSet

        ' A failure anywhere in loading, including a CDate on a non-date UpdateTime, is logged and
        ' shown, and then the form closes.
        Try

            ' Masking is driven by chkPassword_CheckedChanged, and the unchecked state is the one
            ' that masks with "*".
            Me.chkPassword.Checked = False


            'パスワード設定済み取得(顧問先ID・サブシステムIDで検索)
            RetDB = AccessLogic.GetSubSystemPassword(Me.UserContext, _
                                                     Me.UserContext.Komonsaki.KomonsakiID, _
                                                     Me.UserContext.SubSystemID() _
                                                    )

            ' A Nothing result or an empty first table leaves DtRows as Nothing and the labels
            ' unchanged.
            If RetDB IsNot Nothing Then

                'データ確認
                If RetDB.Tables(0).Rows.Count > 0 Then

                    '格納
                    DtRows = RetDB.Tables(0).Select()

                    ' Only the first row is displayed, even when the query returns more.
                    Me.txtPassword.Text = NullReplace.NStr(DtRows(0)("Password"))      'パスワード
                    Me.lblUserID.Text = NullReplace.NStr(DtRows(0)("UserID"))          'ユーザーID
                    Me.lblUserName.Text = NullReplace.NStr(DtRows(0)("UserName"))      'ユーザー名
                    ' CDate on a DBNull value throws, which sends control to the outer Catch and
                    ' closes the form.
                    Me.lblUpdate.Text = CDate(DtRows(0)("UpdateTime")).ToString("yyyy/MM/dd HH:mm:ss")     '設定日時

                End If
            End If

            '固定ガイドの設定
            Dim FixGuideLogic As New FwkFixGuideLogicGW()
            ' The inner Try turns a guide lookup failure into a log entry, so the form still
            ' opens.
            Try
                Me.lblKoteiGuide.Text = FixGuideLogic.GetGuideData(Me.UserContext, Me.FormID).GetGuideinfo(Me.FormID)
            Catch ex As Exception
                Logger.Instance.WriteLine(LogLevel.Error_, "固定ガイドの取得に失敗しました。" + ex.ToString())
            End Try

            Dim strMode As String = String.Empty

            ' "Nky" gives 給与計算 and "Nen" gives 年末調整; any other ID leaves strMode empty, so the
            ' caption is only the fixed suffix.
            Select Case Me.UserContext.SubSystemID
                Case "Nky"
                    strMode = "給与計算"
                Case "Nen"
                    strMode = "年末調整"
                Case Else
            End Select

            Me.lblMidashi.Text = strMode & "サブシステム利用パスワード設定"
            Me.Text = strMode & "サブシステム利用パスワード設定"


        Catch ex As Exception

            '例外が発生した時の処理
            Logger.Instance.WriteLine(LogLevel.Error_, ex.ToString())

            'システムエラーメッセージを表示
            UIUtil.ShowErrorMessage( _
                "起動時にシステムエラーが発生しました。" & ControlChars.NewLine & ex.Message, _
                MessageBoxButtons.OK, MessageBoxIcon.Hand, False _
                )

            '画面を閉じる
            CloseMe()
        Finally
            AccessLogic = Nothing
            RetDB = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' パスワード表示制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        ' When checked, the password is shown as plain text; when unchecked, every character is
        ' masked with "*".
        If Me.chkPassword.Checked = True Then
            'チェックON：パスワードを表示する
            txtPassword.PasswordChar = ""
        Else
            'チェックOFF：パスワードを表示しない
            txtPassword.PasswordChar = "*"
        End If
    End Sub

#End Region

#Region " ファンクションキー "

    ''' <summary>
    ''' 終了F12キーイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmSubsystemPasswordSetti_F10KeyDown() Handles JalnorexFunctionControl1.F12KeyDown

        ' Closes only this form; the Closing handler runs ErrChk and may save before the form
        ' goes.
        Me.CloseMe()

    End Sub

    ''' <summary>
    ''' 全終了SF12キーイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' The flag must be set before CloseMe so the Closing handler can see it.
        SF12Flag = True
        Me.CloseMe()

    End Sub

#End Region

#Region " 終了 "
    ''' <summary>
    ''' Closingメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmSubsystemPasswordSetti_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim AccessLogic As New FwkAccessControllerLogicGW()
        Dim UserInfoLogic As New FwkUserInfoLogicGW()

        Dim UserInfoResultData As UserInfoResultData

        Dim intResult As Integer

        ' Saving happens on close: ErrChk picks between update, close without saving, and staying
        ' open.
        Try

            '入力チェック
            intResult = ErrChk()


            Select Case intResult

                ' The current user's ID and name from GetUserInfo are stored with the password,
                ' keyed by client ID and subsystem ID; an empty password also reaches this case
                ' when the user confirms clearing a stored one.
                Case Const_EndUpdate
                    'パスワードテーブルに登録

                    'ユーザー情報取得
                    UserInfoResultData = UserInfoLogic.GetUserInfo(Me.UserContext, Me.UserContext.User.UserID)

                    AccessLogic.UpdSubSystemPassword(Me.UserContext, _
                                                     Me.UserContext.Komonsaki.KomonsakiID, _
                                                     Me.UserContext.SubSystemID, _
                                                     Me.txtPassword.Text, _
                                                     UserInfoResultData.UserID, _
                                                     UserInfoResultData.UserName _
                                                    )

                ' The form stays open so the user can correct the input.
                Case Const_CancelNoUpdate
                    'キャンセル
                    Me.txtPassword.SetError()
                    Me.txtPassword.Focus()
                    e.Cancel = True
                    ' Exit Sub skips the AllClose step, but Finally still clears SF12Flag, so the
                    ' user must press SF12 again.
                    Exit Sub

            End Select

            ' Reached for both the update outcome and the close-without-update outcome.
            If SF12Flag Then
                FormController.Instance.AllClose()
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Logger.Instance.WriteLine(LogLevel.Error_, ex.ToString())

            'システムエラーメッセージを表示
            UIUtil.ShowErrorMessage( _
                "終了時にシステムエラーが発生しました。" & ControlChars.NewLine & ex.Message, _
                MessageBoxButtons.OK, MessageBoxIcon.Hand, False _
                )
            ' If the update fails, the close is cancelled so the typed password is not lost.
            e.Cancel = True
        Finally
            SF12Flag = False

            AccessLogic = Nothing
            UserInfoLogic = Nothing
            UserInfoResultData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' エラーチェックメソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrChk() As Integer

        ' A non-empty entry must be alphanumeric and is saved only if it differs from the stored
        ' one and the user confirms. An empty entry clears a stored password only after
        ' confirmation.
        With Me

            'パスワード入力あり
            If .txtPassword.Text.Length > 0 Then


                '***  20170626 英数チェック追加  ***
                If Not Regex.IsMatch(.txtPassword.Text, "^[a-zA-Z0-9]+$") Then
                    ' For example, "abc-12" fails because of "-", so the message is shown and the
                    ' close is cancelled.
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_User_NotEisuuPassword", "", "", "", "", "", "")
                    Return Const_CancelNoUpdate
                End If

                '既存パスワードと比較し、同じならNO処理をする
                If Not DtRows Is Nothing AndAlso NullReplace.NStr(DtRows(0)("Password")).Equals(.txtPassword.Text) Then
                    ' Re-entering the stored value, for example "abc123" over "abc123", closes
                    ' without a prompt or a write.
                    Return Const_EndNoUpdate
                ElseIf UIUtil.ShowMessage(Me.UserContext, "Cmm_Con_PwdSet002", "", "", "", "", "", "") = Windows.Forms.DialogResult.No Then
                    ' Answering No closes without saving, and answering Yes falls through to the
                    ' update.
                    Return Const_EndNoUpdate
                End If
            Else
                'パスワード入力なし

                '既存パスワードがない場合、その時点での処理
                If DtRows Is Nothing Then
                    ' With nothing typed and nothing stored, there is nothing to clear.
                    Return Const_EndNoUpdate
                ElseIf UIUtil.ShowMessage(Me.UserContext, "Cmm_Con_PwdSet001", "", "", "", "", "", "") = Windows.Forms.DialogResult.No Then
                    ' With a stored password and an empty box, answering No keeps the form open,
                    ' and answering Yes falls through to save the empty value.
                    Return Const_CancelNoUpdate
                End If
            End If

            ' Reached only after the user answers Yes to one of the two confirmations.
            Return Const_EndUpdate

        End With

    End Function

#End Region

End Class
