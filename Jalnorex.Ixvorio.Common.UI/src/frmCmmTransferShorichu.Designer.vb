Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmTransferShorichu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblShorichu As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblShorichu = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.SuspendLayout()
        '
        'lblShorichu
        '
        Appearance1.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblShorichu.Appearance = Appearance1
        Me.lblShorichu.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShorichu.Location = New System.Drawing.Point(64, 32)
        Me.lblShorichu.Name = "lblShorichu"
        Me.lblShorichu.Size = New System.Drawing.Size(216, 60)
        Me.lblShorichu.TabIndex = 17
        Me.lblShorichu.Text = "処理中..."
        Me.lblShorichu.Visible = False
        '
        'frmCmmTransferShorichu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(344, 125)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblShorichu)
        Me.Name = "frmCmmTransferShorichu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "処理年度更新"
        Me.ResumeLayout(False)

    End Sub

End Class
