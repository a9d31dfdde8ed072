' Lets the user switch the UseNoticeFlg setting of CloudDwldServiceData.Instance on or off with
' two option buttons. On load, SetData copies the flag into the buttons. OK writes it back through
' SaveData, which saves before the form closes. Cancel closes without writing, so the shared
' instance keeps its earlier value.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' frmCmmInfoSettei:e-PAPお知らせ情報設定画面
''' </summary>
''' <remarks></remarks>
<ClassVersion("11.0.0")> _
Public Class frmCmmInfoSettei

#Region "画面起動処理"

    ''' <summary>
    ''' On load the two buttons are set to opposite values, so exactly one is checked at the start.
    ''' For example, a flag of True checks optDoNotice and unchecks optNotNotice.
    ''' </summary>
    Private Sub frmCmmInfoSettei_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' 画面項目の初期化をおこないます。
            SetData()
        Catch ex As Exception
            ' If loading fails, this error message is shown and CloseMe is called, so the dialog
            ' does not continue with options that were never filled in.
            UIUtil.ShowErrorMessage("画面起動時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            CloseMe()
        End Try
    End Sub

#End Region

#Region "OKボタンクリック処理"

    ''' <summary>
    ''' SaveData reads only optDoNotice. Me.Close runs only after Save returns, so a failed save
    ''' shows the error and leaves the dialog open with the user's choice kept.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' 更新処理を行います。
            SaveData()
            ' 閉じる
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("OKボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

#Region "キャンセルボタンクリック処理"

    ''' <summary>
    ''' CloudDwldServiceData is never touched here, so any change made to the options is dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' 閉じる
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("キャンセルボタン押下時の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

#End Region

#Region "画面項目の初期化"

    ''' <summary>
    ''' 画面項目の初期化を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetData()

        ' お知らせ通知設定（通知する）を設定
        optDoNotice.Checked = CloudDwldServiceData.Instance.UseNoticeFlg
        ' お知らせ通知設定（通知しない）を設定
        optNotNotice.Checked = Not CloudDwldServiceData.Instance.UseNoticeFlg

    End Sub

#End Region

#Region "更新処理"

    ''' <summary>
    ''' 更新処理を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveData()
        ' お知らせ通知設定の更新
        CloudDwldServiceData.Instance.UseNoticeFlg = optDoNotice.Checked
        ' お知らせ通知設定の保存
        CloudDwldServiceData.Instance.Save()
    End Sub

#End Region

End Class
