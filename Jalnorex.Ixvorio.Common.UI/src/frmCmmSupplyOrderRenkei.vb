' Lets the user view and edit the supply-order link settings: whether the supply order App button
' is shown, plus a user ID and password. On load, the flag and the stored ID and password are
' fetched through FwkUserInfoLogicGW, and the password is decrypted for display. On closing, the
' inputs are validated and saved back through the same gateway, with the password encrypted. The
' DispSupplyOrderFlg field carries the flag between these steps, and changes are saved only when
' the form closes.
Option Strict Off
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil

''' <summary>
''' サプライ注文連携設定画面
''' </summary>
Public Class frmCmmSupplyOrderRenkei

#Region "画面項目、画面内変数定義"
    ''' <summary>サプライ注文App表示フラグ(True:表示する)</summary>
    Private DispSupplyOrderFlg As Boolean

#End Region

#Region "イベントプロシージャ"
    ''' <summary>
    ''' 画面ロード時イベント
    ''' </summary>
    Private Sub frmCmmSupplyOrderRenkei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'データセット
            Dim ds As DataSet

            '各種コントロール初期化
            'ユーザー情報ロジック
            Dim userInfoLogic As New Framework.UI.ServiceGateway.FwkUserInfoLogicGW
            'サプライ注文Appボタン表示フラグ取得(True:表示する、False:表示しない)

            DispSupplyOrderFlg = userInfoLogic.GetDisplaySupplyOrderButton(Me.UserContext)
            ' One of the two option buttons is checked from the fetched flag, so the closing
            ' handler only needs to read optDisplay.
            If DispSupplyOrderFlg = True Then
                optDisplay.Checked = True
            Else
                optNotDisplay.Checked = True
            End If

            'サプライ注文ID、パスワード取得
            ds = userInfoLogic.GetSupplyOrderInfo(Me.UserContext)

            'サプライ注文ID、パスワードセット
            Dim suplyOrderRow As DataRow
            ' Only the first row of the first table is used; a missing table or row throws and
            ' lands in the catch below.
            suplyOrderRow = ds.Tables(0).Rows(0)

            txtUserID.Text = NStr(suplyOrderRow("SupplyOrderID"))

            ' An empty stored password stays empty instead of going through DecryptString,
            ' matching the save side, which stores an empty password unencrypted.
            If NStr(suplyOrderRow("SupplyOrderPassword")) = "" Then
                txtPassword.Text = NStr(suplyOrderRow("SupplyOrderPassword"))
            Else
                txtPassword.Text = (Framework.Library.Strings.DecryptString(NStr(suplyOrderRow("SupplyOrderPassword")), "PLACEHOLDER_KEY"))
            End If


        Catch ex As Exception
            ' Load failures are shown and logged, but the form still opens with whatever fields
            ' were already set.
            ShowMessage(Me.UserContext, "Cmm_Err_SupplyOrderRenkei_LoadError", "", "", "", "", "", "")
            Logger.Instance.WriteTrace(LogLevel.Err, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' F12キーダウンイベント
    ''' </summary>
    ''' <remarks>終了</remarks>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        '画面を閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shift+F12キーダウンイベント。全終了処理を実行する
    ''' </summary>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        FormController.Instance.AllClose()
    End Sub

    ''' <summary>
    ''' 画面クロージングイベント
    ''' </summary>
    Private Sub frmCmmShopingPlazaRenkei_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            Dim userInfoLogic As Framework.UI.ServiceGateway.FwkUserInfoLogicGW
            'IDの桁数エラー発生
            If txtUserID.Text > "" Then
                ' A non-empty ID must be exactly 6 or 8 characters; for example, a 7-character ID
                ' shows the ID error and cancels the close.
                If Not (txtUserID.Text.Length = 6 Or txtUserID.Text.Length = 8) Then
                    ShowMessage(Me.UserContext, "Cmm_Err_SupplyOrderRenkei_ID", "", "", "", "", "", "")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'パスワード未設定エラー
            If txtUserID.Text > "" And txtPassword.Text = "" Then
                ShowMessage(Me.UserContext, "Cmm_Err_SupplyOrderRenkei_Password", "", "", "", "", "", "")
                e.Cancel = True
                Exit Sub
            ElseIf txtUserID.Text = "" And txtPassword.Text > "" Then
                ShowMessage(Me.UserContext, "Cmm_Err_SupplyOrderRenkei_ID", "", "", "", "", "", "")
                e.Cancel = True
                Exit Sub
            End If

            'ラジオボタンチェック-> サプライ注文Appボタン表示フラグ設定
            If optDisplay.Checked = True Then
                DispSupplyOrderFlg = True
            Else
                DispSupplyOrderFlg = False
            End If

            userInfoLogic = New Framework.UI.ServiceGateway.FwkUserInfoLogicGW
            ' Only a non-empty password is encrypted before saving.
            If txtPassword.Text = "" Then
                userInfoLogic.SetSupplyOrderInfo(Me.UserContext,
                                            DispSupplyOrderFlg,
                                            txtUserID.Text,
                                            txtPassword.Text
                                            )
            Else
                userInfoLogic.SetSupplyOrderInfo(Me.UserContext,
                                            DispSupplyOrderFlg,
                                            txtUserID.Text,
                                            Framework.Library.Strings.EncryptString(txtPassword.Text, "PLACEHOLDER_KEY")
                                            )
            End If


        Catch ex As Exception

            ' Unlike the validation errors, a save failure does not set e.Cancel, so the form
            ' still closes after the message.
            ShowMessage(Me.UserContext, "Cmm_Err_SupplyOrderRenkei_ClosingError", "", "", "", "", "", "")
            Logger.Instance.WriteTrace(LogLevel.Err, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' パスワードテキスト変更イベント
    ''' </summary>
    Private Sub txtPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPassword.TextChanged
        If txtPassword.Text.IndexOf("'") >= 0 Then
            Dim prevSelectionStart As Integer
            ' The caret moves back one place to make up for the removed quote: typing ' with the
            ' caret at 3 leaves it at 4, and it is restored to 3.
            prevSelectionStart = txtPassword.SelectionStart - 1
            ' Setting Text raises TextChanged again, but the new text has no quote, so the second
            ' pass does nothing.
            txtPassword.Text = txtPassword.Text.Replace("'", "")
            txtPassword.SelectionStart = prevSelectionStart
        End If
    End Sub


#End Region

End Class
