<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiKojin
    Inherits Jalnorex.Ixvorio.Common.UI.CmmTransferShijiBase

    'UserControl は、コンポーネント一覧をクリーンアップするために、dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkGsk As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkZai As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents optShiji As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents chkKkt As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkKoj As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkSzk As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnSzkSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnKktSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents chkShz As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnSzkSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnKktSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.chkSzk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkKoj = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkKkt = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.chkSzk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKoj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.btnSzkSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnKktSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkSzk)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkKoj)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkGsk)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkKkt)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkZai)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkShz)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(16, 12)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(416, 140)
        Me.JalnorexGroupBox1.TabIndex = 16
        Me.JalnorexGroupBox1.Text = "個人申告"
        '
        'btnSzkSettei
        '
        Me.btnSzkSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSzkSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSzkSettei.Location = New System.Drawing.Point(339, 95)
        Me.btnSzkSettei.Name = "btnSzkSettei"
        Me.btnSzkSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnSzkSettei.TabIndex = 8
        Me.btnSzkSettei.TabStop = False
        Me.btnSzkSettei.Text = "設定"
        Me.btnSzkSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'btnKktSettei
        '
        Me.btnKktSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKktSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKktSettei.Location = New System.Drawing.Point(129, 64)
        Me.btnKktSettei.Name = "btnKktSettei"
        Me.btnKktSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnKktSettei.TabIndex = 3
        Me.btnKktSettei.TabStop = False
        Me.btnKktSettei.Text = "設定"
        Me.btnKktSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'chkSzk
        '
        Me.chkSzk.Location = New System.Drawing.Point(208, 92)
        Me.chkSzk.Name = "chkSzk"
        Me.chkSzk.Size = New System.Drawing.Size(164, 32)
        Me.chkSzk.TabIndex = 7
        Me.chkSzk.Text = "相続税・贈与税"
        '
        'chkKoj
        '
        Me.chkKoj.Location = New System.Drawing.Point(32, 92)
        Me.chkKoj.Name = "chkKoj"
        Me.chkKoj.Size = New System.Drawing.Size(160, 32)
        Me.chkKoj.TabIndex = 4
        Me.chkKoj.Text = "個人決算"
        '
        'chkGsk
        '
        Me.chkGsk.Location = New System.Drawing.Point(208, 28)
        Me.chkGsk.Name = "chkGsk"
        Me.chkGsk.Size = New System.Drawing.Size(164, 32)
        Me.chkGsk.TabIndex = 5
        Me.chkGsk.Text = "減価償却"
        '
        'chkKkt
        '
        Me.chkKkt.Location = New System.Drawing.Point(32, 60)
        Me.chkKkt.Name = "chkKkt"
        Me.chkKkt.Size = New System.Drawing.Size(160, 32)
        Me.chkKkt.TabIndex = 2
        Me.chkKkt.Text = "確定申告"
        '
        'chkZai
        '
        Me.chkZai.Location = New System.Drawing.Point(32, 28)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(160, 32)
        Me.chkZai.TabIndex = 1
        Me.chkZai.Text = "財務会計"
        '
        'chkShz
        '
        Me.chkShz.Location = New System.Drawing.Point(208, 60)
        Me.chkShz.Name = "chkShz"
        Me.chkShz.Size = New System.Drawing.Size(164, 32)
        Me.chkShz.TabIndex = 6
        Me.chkShz.Text = "消費税"
        '
        'TransferShijiKojin
        '
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiKojin"
        Me.Size = New System.Drawing.Size(476, 480)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.chkSzk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKoj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
