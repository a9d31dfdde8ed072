<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiKyuyo
    Inherits CmmTransferShijiBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents optShiji As Framework.UI.JalnorexOptionSet

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents chkNky As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkNen As Framework.UI.JalnorexCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.chkNky = New Framework.UI.JalnorexCheckEditor
        Me.JalnorexGroupBox1 = New Framework.UI.JalnorexGroupBox
        Me.chkNen = New Framework.UI.JalnorexCheckEditor
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkNky
        '
        Me.chkNky.Location = New System.Drawing.Point(32, 28)
        Me.chkNky.Name = "chkNky"
        Me.chkNky.Size = New System.Drawing.Size(172, 32)
        Me.chkNky.TabIndex = 5
        Me.chkNky.Text = "給与計算"
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.chkNen)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkNky)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(16, 12)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(420, 132)
        Me.JalnorexGroupBox1.SupportThemes = False
        Me.JalnorexGroupBox1.TabIndex = 16
        Me.JalnorexGroupBox1.Text = "給与計算"
        '
        'chkNen
        '
        Me.chkNen.Location = New System.Drawing.Point(32, 60)
        Me.chkNen.Name = "chkNen"
        Me.chkNen.Size = New System.Drawing.Size(172, 32)
        Me.chkNen.TabIndex = 6
        Me.chkNen.Text = "年末調整"
        '
        'TransferShijiKyuyo
        '
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiKyuyo"
        Me.Size = New System.Drawing.Size(476, 480)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
