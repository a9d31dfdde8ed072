Partial Class frmCmmAllShoriSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents gpbBackupSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblDeviceName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblBackupDevice As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optBackupSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents btnStart As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblBackup As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim _TextAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraOptionSet1_Appearance As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraOptionSet1_Appearance1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.gpbBackupSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblDeviceName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblBackupDevice = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optBackupSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.lblBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnStart = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbBackupSelect.SuspendLayout()
        CType(Me.optBackupSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbBackupSelect
        '
        Me.gpbBackupSelect.Controls.Add(Me.lblDeviceName)
        Me.gpbBackupSelect.Controls.Add(Me.lblBackupDevice)
        Me.gpbBackupSelect.Controls.Add(Me.optBackupSelect)
        _TextAppearance.ForeColor = System.Drawing.Color.Blue
        Me.gpbBackupSelect.HeaderAppearance = _TextAppearance
        Me.gpbBackupSelect.Location = New System.Drawing.Point(24, 46)
        Me.gpbBackupSelect.Name = "gpbBackupSelect"
        Me.gpbBackupSelect.Size = New System.Drawing.Size(560, 104)
        Me.gpbBackupSelect.TabIndex = 1
        Me.gpbBackupSelect.Text = "バックアップ先の指定"
        Me.gpbBackupSelect.UseMnemonic = False
        '
        'lblDeviceName
        '
        Me.lblDeviceName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDeviceName.Location = New System.Drawing.Point(312, 62)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(168, 16)
        Me.lblDeviceName.TabIndex = 8
        Me.lblDeviceName.UseMnemonic = False
        '
        'lblBackupDevice
        '
        Me.lblBackupDevice.Location = New System.Drawing.Point(152, 62)
        Me.lblBackupDevice.Name = "lblBackupDevice"
        Me.lblBackupDevice.Size = New System.Drawing.Size(160, 16)
        Me.lblBackupDevice.TabIndex = 7
        Me.lblBackupDevice.Text = "バックアップ先のドライブ ："
        Me.lblBackupDevice.UseMnemonic = False
        '
        'optBackupSelect
        '
        Me.optBackupSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        UltraOptionSet1_Appearance.DataValue = "Default Item"
        UltraOptionSet1_Appearance.DisplayText = "ゆりかごデータお預かり所"
        UltraOptionSet1_Appearance1.DataValue = "ValueListItem1"
        UltraOptionSet1_Appearance1.DisplayText = "ドライブ指定"
        Me.optBackupSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {UltraOptionSet1_Appearance, UltraOptionSet1_Appearance1})
        Me.optBackupSelect.ItemSpacingVertical = 20
        Me.optBackupSelect.Location = New System.Drawing.Point(32, 16)
        Me.optBackupSelect.Name = "optBackupSelect"
        Me.optBackupSelect.Size = New System.Drawing.Size(488, 64)
        Me.optBackupSelect.TabIndex = 1
        '
        'lblBackup
        '
        Me.lblBackup.Location = New System.Drawing.Point(40, 19)
        Me.lblBackup.Name = "lblBackup"
        Me.lblBackup.Size = New System.Drawing.Size(256, 16)
        Me.lblBackup.TabIndex = 136
        Me.lblBackup.Text = "データのバックアップ先を指定してください。"
        '
        'btnStart
        '
        Me.btnStart.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnStart.ExecuteEnterClick = False
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.Location = New System.Drawing.Point(379, 168)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(96, 28)
        Me.btnStart.TabIndex = 2
        Me.btnStart.Text = "開始"
        Me.btnStart.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(485, 168)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmAllShoriSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(608, 214)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblBackup)
        Me.Controls.Add(Me.gpbBackupSelect)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmAllShoriSelect"
        Me.MaximizeBox = False
        Me.Name = "frmCmmAllShoriSelect"
        Me.Text = "一括処理・選択"
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbBackupSelect.ResumeLayout(False)
        CType(Me.optBackupSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
