Partial Class CmmTransferShijiBase
    Inherits System.Windows.Forms.UserControl

#Region "Dispose"
    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "コンポーネント デザイナで必要です。"
    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    ' コンポーネント デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CmmTransferShijiBase
        '
        Me.Name = "CmmTransferShijiBase"
        Me.ResumeLayout(False)
    End Sub
#End Region

End Class
