''' <summary>
''' Shows a read-only flag for whether the Szk subsystem is enabled, and routes its settings button
''' to the F6 action of the host wizard form. The enabled state is read from the parent
''' frmCmmTransferWizard when the page loads, so the page must be hosted in that form or the cast
''' fails. UserSetteiDataHolder carries the values of one user for the user settings screen.
''' </summary>
Public Class TransferShijiSzk
    Inherits CmmTransferShijiBase

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    Private Sub MyLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '指示データの有効フラグを取得
        Dim yukokubn As Boolean = DirectCast(DirectCast(Me.ParentForm, _
            frmCmmTransferWizard), frmCmmTransferWizard). _
              IsValidUseSubSystem("Szk", Me.chkSzk.Name)


        '使用チェックボックスはロックしておく
        Me.chkSzk.Enabled = False
        ' The box is disabled so it only mirrors the wizard's validity flag and the user cannot
        ' change it.
        Me.chkSzk.Checked = yukokubn
    End Sub

    Private Sub btnSzkSettei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSzkSettei.Click
        'F6キー相当の処理を実行する
        Dim parent As frmCmmTransferWizard = DirectCast(Me.ParentForm, frmCmmTransferWizard)
        ' Delegating here makes the button and the F6 key run the same handler.
        parent.JalnorexFunctionControl1_F6KeyDown()
    End Sub
End Class

''' <summary>
''' ユーザー設定画面用データホルダ
''' </summary>
Public Class UserSetteiDataHolder
    Inherits Framework.UI.DataHolder

#Region "メンバー変数"
    ''' <summary>
    ''' These are backing fields with no validation; each property stores and returns its value
    ''' unchanged.
    ''' </summary>
    Private m_UserID As String
    Private m_UserName As String
    Private m_Password As String
    Private m_AdminiPermission As Boolean
    Private m_UserNameRyakusyo As String
#End Region

#Region "プロパティ"
    Public Property UserID() As String
        Get
            Return m_UserID
        End Get
        Set(ByVal value As String)
            m_UserID = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property

    Public Property AdminiPermission() As Boolean
        Get
            Return m_AdminiPermission
        End Get
        Set(ByVal value As Boolean)
            m_AdminiPermission = value
        End Set
    End Property

    Public Property UserNameRyakusyo() As String
        Get
            Return m_UserNameRyakusyo
        End Get
        Set(ByVal value As String)
            m_UserNameRyakusyo = value
        End Set
    End Property

#End Region

End Class
