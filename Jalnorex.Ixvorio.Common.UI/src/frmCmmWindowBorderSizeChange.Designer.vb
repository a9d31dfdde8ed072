<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmWindowBorderSizeChange
    Inherits Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblCaution As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel1 As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optDefault As Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optThin As Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents btnStart As Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnExit As Ixvorio.Framework.UI.JalnorexButton


    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCaution = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.JalnorexLabel1 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.optDefault = New Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optThin = New Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.btnStart = New Ixvorio.Framework.UI.JalnorexButton()
        Me.btnExit = New Ixvorio.Framework.UI.JalnorexButton()
        Me.SuspendLayout()
        '
        'lblCaution
        '
        Me.lblCaution.AutoSize = True
        Me.lblCaution.Location = New System.Drawing.Point(16, 16)
        Me.lblCaution.Name = "lblCaution"
        Me.lblCaution.Size = New System.Drawing.Size(269, 14)
        Me.lblCaution.TabIndex = 0
        Me.lblCaution.Text = "本ツールはウィンドウの枠線の幅を変更するツールです。"
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.AutoSize = True
        Me.JalnorexLabel1.Location = New System.Drawing.Point(32, 61)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(114, 14)
        Me.JalnorexLabel1.TabIndex = 1
        Me.JalnorexLabel1.Text = "枠線の幅を変更します"
        '
        'optDefault
        '
        Me.optDefault.Checked = True
        Me.optDefault.Location = New System.Drawing.Point(160, 56)
        Me.optDefault.Name = "optDefault"
        Me.optDefault.Size = New System.Drawing.Size(56, 24)
        Me.optDefault.TabIndex = 2
        Me.optDefault.TabStop = True
        Me.optDefault.Text = "標準"
        '
        'optThin
        '
        Me.optThin.Location = New System.Drawing.Point(224, 56)
        Me.optThin.Name = "optThin"
        Me.optThin.Size = New System.Drawing.Size(56, 24)
        Me.optThin.TabIndex = 3
        Me.optThin.Text = "細い"
        '
        'btnStart
        '
        Me.btnStart.ExecuteEnterClick = False
        Me.btnStart.Location = New System.Drawing.Point(160, 88)
        Me.btnStart.MoveShiftEnter = True
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(80, 32)
        Me.btnStart.TabIndex = 4
        Me.btnStart.Text = "設定"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.ExecuteEnterClick = False
        Me.btnExit.Location = New System.Drawing.Point(248, 88)
        Me.btnExit.MoveShiftEnter = True
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 32)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "終了"
        '
        'frmCmmWindowBorderSizeChange
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(346, 136)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.optDefault)
        Me.Controls.Add(Me.lblCaution)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Controls.Add(Me.optThin)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmWindowBorderSizeChange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ウィンドウの境界　設定ツール"
        Me.ResumeLayout(False)

    End Sub

End Class
