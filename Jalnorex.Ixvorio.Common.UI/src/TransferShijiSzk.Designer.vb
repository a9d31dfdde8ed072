<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiSzk
    Inherits CmmTransferShijiBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnSzkSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.gpbSozokuZoyo = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.chkSzk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        CType(Me.gpbSozokuZoyo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSozokuZoyo.SuspendLayout()
        CType(Me.chkSzk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSzkSettei
        '
        Me.btnSzkSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSzkSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSzkSettei.Location = New System.Drawing.Point(175, 42)
        Me.btnSzkSettei.Name = "btnSzkSettei"
        Me.btnSzkSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnSzkSettei.TabIndex = 2
        Me.btnSzkSettei.TabStop = False
        Me.btnSzkSettei.Text = "設定"
        Me.btnSzkSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gpbSozokuZoyo
        '
        Me.gpbSozokuZoyo.Controls.Add(Me.chkSzk)
        Me.gpbSozokuZoyo.Enabled = False
        Appearance9.ForeColor = System.Drawing.Color.Blue
        Me.gpbSozokuZoyo.HeaderAppearance = Appearance9
        Me.gpbSozokuZoyo.Location = New System.Drawing.Point(16, 12)
        Me.gpbSozokuZoyo.Name = "gpbSozokuZoyo"
        Me.gpbSozokuZoyo.Size = New System.Drawing.Size(232, 80)
        Me.gpbSozokuZoyo.TabIndex = 0
        Me.gpbSozokuZoyo.Text = "相続税・贈与税申告"
        '
        'chkSzk
        '
        Me.chkSzk.Checked = True
        Me.chkSzk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSzk.Enabled = False
        Me.chkSzk.Location = New System.Drawing.Point(32, 28)
        Me.chkSzk.Name = "chkSzk"
        Me.chkSzk.Size = New System.Drawing.Size(164, 32)
        Me.chkSzk.TabIndex = 1
        Me.chkSzk.Text = "相続税・贈与税"
        '
        'TransferShijiSzk
        '
        Me.Controls.Add(Me.btnSzkSettei)
        Me.Controls.Add(Me.gpbSozokuZoyo)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiSzk"
        Me.Size = New System.Drawing.Size(476, 480)
        CType(Me.gpbSozokuZoyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSozokuZoyo.ResumeLayout(False)
        CType(Me.chkSzk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optShiji As Framework.UI.JalnorexOptionSet
    Friend WithEvents gpbSozokuZoyo As Framework.UI.JalnorexGroupBox
    Friend WithEvents chkSzk As Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnSzkSettei As Framework.UI.JalnorexButton

End Class
