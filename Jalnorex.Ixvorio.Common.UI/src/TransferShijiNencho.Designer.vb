<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiNencho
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
    Friend WithEvents chkNen As Framework.UI.JalnorexCheckEditor
    Friend WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnNenSettei As Framework.UI.JalnorexButton
    Friend WithEvents chkHcs As Framework.UI.JalnorexCheckEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.chkNen = New Framework.UI.JalnorexCheckEditor
        Me.chkHcs = New Framework.UI.JalnorexCheckEditor
        Me.JalnorexGroupBox1 = New Framework.UI.JalnorexGroupBox
        Me.btnNenSettei = New Framework.UI.JalnorexButton
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkNen
        '
        Me.chkNen.Location = New System.Drawing.Point(32, 28)
        Me.chkNen.Name = "chkNen"
        Me.chkNen.Size = New System.Drawing.Size(172, 32)
        Me.chkNen.TabIndex = 5
        Me.chkNen.Text = "年末調整"
        '
        'chkHcs
        '
        Me.chkHcs.Location = New System.Drawing.Point(32, 60)
        Me.chkHcs.Name = "chkHcs"
        Me.chkHcs.Size = New System.Drawing.Size(172, 32)
        Me.chkHcs.TabIndex = 6
        Me.chkHcs.Text = "支払調書"
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.btnNenSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkNen)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkHcs)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(16, 12)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(420, 132)
        Me.JalnorexGroupBox1.TabIndex = 16
        Me.JalnorexGroupBox1.Text = "年末調整"
        '
        'btnNenSettei
        '
        Me.btnNenSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNenSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNenSettei.Location = New System.Drawing.Point(144, 30)
        Me.btnNenSettei.Name = "btnNenSettei"
        Me.btnNenSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnNenSettei.TabIndex = 5
        Me.btnNenSettei.TabStop = False
        Me.btnNenSettei.Text = "設定"
        Me.btnNenSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'TransferShijiNencho
        '
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiNencho"
        Me.Size = New System.Drawing.Size(476, 480)
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
