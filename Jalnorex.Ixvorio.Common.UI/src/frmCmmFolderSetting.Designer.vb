<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmFolderSetting
    Inherits Framework.UI.FormBase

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.JalnorexHeaderControl1 = New Framework.UI.JalnorexHeaderControl()
        Me.JalnorexStatusBar1 = New Framework.UI.JalnorexStatusBar()
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl()
        Me.JalnorexGroupBox1 = New Framework.UI.JalnorexGroupBox()
        Me.lblFolderPath = New Framework.UI.JalnorexLabel()
        Me.lblDatalib = New Framework.UI.JalnorexLabel()
        Me.btnDefine = New Framework.UI.JalnorexButton()
        Me.txtFolderPath = New Framework.UI.JalnorexTextEditor()
        Me.JalnorexGroupBox2 = New Framework.UI.JalnorexGroupBox()
        Me.lblKoteiHelp = New Framework.UI.JalnorexLabel()
        Me.gpbSmartStorageSetting = New Framework.UI.JalnorexGroupBox()
        Me.txtWaitTime = New Framework.UI.JalnorexNumericEditor()
        Me.lblWaitTimeTanni = New Framework.UI.JalnorexLabel()
        Me.lblWaitTime = New Framework.UI.JalnorexLabel()
        Me.lblSmartStorageDescription = New Framework.UI.JalnorexLabel()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.txtFolderPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        CType(Me.gpbSmartStorageSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSmartStorageSetting.SuspendLayout()
        CType(Me.txtWaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.IsKanendo = False
        Me.JalnorexHeaderControl1.KanendoImage = Nothing
        Me.JalnorexHeaderControl1.KomonKubun = 1
        Me.JalnorexHeaderControl1.KomonName = ""
        Me.JalnorexHeaderControl1.KomonNumber = ""
        Me.JalnorexHeaderControl1.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexHeaderControl1.Name = "JalnorexHeaderControl1"
        Me.JalnorexHeaderControl1.NendoFrom = ""
        Me.JalnorexHeaderControl1.NendoTo = ""
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(1016, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.TabIndex = 0
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 674)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 1
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 636)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 2
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.lblFolderPath)
        Me.JalnorexGroupBox1.Controls.Add(Me.lblDatalib)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnDefine)
        Me.JalnorexGroupBox1.Controls.Add(Me.txtFolderPath)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(56, 88)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(520, 120)
        Me.JalnorexGroupBox1.TabIndex = 3
        Me.JalnorexGroupBox1.Text = "エクスポートフォルダ"
        '
        'lblFolderPath
        '
        Me.lblFolderPath.Location = New System.Drawing.Point(24, 88)
        Me.lblFolderPath.Name = "lblFolderPath"
        Me.lblFolderPath.Size = New System.Drawing.Size(408, 24)
        Me.lblFolderPath.TabIndex = 3
        Me.lblFolderPath.Text = "\Datalib"
        '
        'lblDatalib
        '
        Me.lblDatalib.Location = New System.Drawing.Point(360, 61)
        Me.lblDatalib.Name = "lblDatalib"
        Me.lblDatalib.Size = New System.Drawing.Size(72, 24)
        Me.lblDatalib.TabIndex = 2
        Me.lblDatalib.Text = "\Datalib"
        '
        'btnDefine
        '
        Me.btnDefine.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDefine.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDefine.Location = New System.Drawing.Point(440, 56)
        Me.btnDefine.Name = "btnDefine"
        Me.btnDefine.Size = New System.Drawing.Size(75, 24)
        Me.btnDefine.TabIndex = 1
        Me.btnDefine.Text = "参照"
        Me.btnDefine.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtFolderPath
        '
        Me.txtFolderPath.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFolderPath.Location = New System.Drawing.Point(24, 56)
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtFolderPath.Size = New System.Drawing.Size(328, 24)
        Me.txtFolderPath.TabIndex = 0
        '
        'JalnorexGroupBox2
        '
        Me.JalnorexGroupBox2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox2.Controls.Add(Me.lblKoteiHelp)
        Me.JalnorexGroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = Appearance2
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(0, 562)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox2.TabIndex = 6
        '
        'lblKoteiHelp
        '
        Me.lblKoteiHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiHelp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiHelp.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiHelp.Name = "lblKoteiHelp"
        Me.lblKoteiHelp.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiHelp.TabIndex = 3
        Me.lblKoteiHelp.Text = "システムメニュー内の「顧問先ライブラリ」を選択すると、ここで設定したフォルダが表示されます。" & vbCrLf & "LAN形態の場合は、サーバの共有フォルダを設定してください。"
        '
        'gpbSmartStorageSetting
        '
        Me.gpbSmartStorageSetting.Controls.Add(Me.txtWaitTime)
        Me.gpbSmartStorageSetting.Controls.Add(Me.lblWaitTimeTanni)
        Me.gpbSmartStorageSetting.Controls.Add(Me.lblWaitTime)
        Me.gpbSmartStorageSetting.Controls.Add(Me.lblSmartStorageDescription)
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbSmartStorageSetting.HeaderAppearance = Appearance3
        Me.gpbSmartStorageSetting.Location = New System.Drawing.Point(56, 239)
        Me.gpbSmartStorageSetting.Name = "gpbSmartStorageSetting"
        Me.gpbSmartStorageSetting.Size = New System.Drawing.Size(853, 102)
        Me.gpbSmartStorageSetting.TabIndex = 7
        Me.gpbSmartStorageSetting.Text = "スマート・ストレージ（HTTPS接続）設定 （Windowsユーザ単位）"
        '
        'txtWaitTime
        '
        Me.txtWaitTime.CalculateValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWaitTime.ClearAction = GrapeCity.Win.Input.ClearAction.Zero
        Me.txtWaitTime.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("#0", "", "", "-", "", "0", "")
        Me.txtWaitTime.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtWaitTime.Format = New GrapeCity.Win.Input.NumberFormat("#0", "", "", "-", "", "0", "")
        Me.txtWaitTime.Location = New System.Drawing.Point(129, 66)
        Me.txtWaitTime.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtWaitTime.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWaitTime.Name = "txtWaitTime"
        Me.txtWaitTime.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Ctrl+Add", "Ctrl+Subtract", "Ctrl+Multiply", "Ctrl+Divide", "Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Calculator, GrapeCity.Win.Input.KeyActions.Calculator, GrapeCity.Win.Input.KeyActions.Calculator, GrapeCity.Win.Input.KeyActions.Calculator, GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtWaitTime.Size = New System.Drawing.Size(44, 20)
        Me.txtWaitTime.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtWaitTime.TabIndex = 1
        Me.txtWaitTime.Value = Nothing
        '
        'lblWaitTimeTanni
        '
        Me.lblWaitTimeTanni.AutoSize = True
        Me.lblWaitTimeTanni.Location = New System.Drawing.Point(179, 68)
        Me.lblWaitTimeTanni.Name = "lblWaitTimeTanni"
        Me.lblWaitTimeTanni.Size = New System.Drawing.Size(21, 17)
        Me.lblWaitTimeTanni.TabIndex = 0
        Me.lblWaitTimeTanni.Text = "秒"
        '
        'lblWaitTime
        '
        Me.lblWaitTime.AutoSize = True
        Me.lblWaitTime.Location = New System.Drawing.Point(44, 68)
        Me.lblWaitTime.Name = "lblWaitTime"
        Me.lblWaitTime.Size = New System.Drawing.Size(83, 17)
        Me.lblWaitTime.TabIndex = 0
        Me.lblWaitTime.Text = "待ち時間："
        '
        'lblSmartStorageDescription
        '
        Me.lblSmartStorageDescription.Location = New System.Drawing.Point(19, 23)
        Me.lblSmartStorageDescription.Name = "lblSmartStorageDescription"
        Me.lblSmartStorageDescription.Size = New System.Drawing.Size(812, 38)
        Me.lblSmartStorageDescription.TabIndex = 0
        Me.lblSmartStorageDescription.Text = "スマート・ストレージ（HTTPS接続）の場合は、e-PAPで出力したデータが更新されるまで数秒の時間がかかります。" & vbCrLf & "正しくファイルが開けない場合に時間を調整してください。"
        '
        'frmCmmFolderSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 15)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbSmartStorageSetting)
        Me.Controls.Add(Me.JalnorexGroupBox2)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmFolderSetting"
        Me.Text = "エクスポート・フォルダ設定"
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.txtFolderPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        CType(Me.gpbSmartStorageSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSmartStorageSetting.ResumeLayout(False)
        Me.gpbSmartStorageSetting.PerformLayout()
        CType(Me.txtWaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents btnDefine As Framework.UI.JalnorexButton
    Friend WithEvents txtFolderPath As Framework.UI.JalnorexTextEditor
    Protected WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Protected WithEvents JalnorexGroupBox2 As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiHelp As Framework.UI.JalnorexLabel
    Friend WithEvents lblDatalib As Framework.UI.JalnorexLabel
    Friend WithEvents gpbSmartStorageSetting As Framework.UI.JalnorexGroupBox
    Friend WithEvents txtWaitTime As Framework.UI.JalnorexNumericEditor
    Friend WithEvents lblWaitTimeTanni As Framework.UI.JalnorexLabel
    Friend WithEvents lblWaitTime As Framework.UI.JalnorexLabel
    Friend WithEvents lblSmartStorageDescription As Framework.UI.JalnorexLabel
    Friend WithEvents lblFolderPath As Framework.UI.JalnorexLabel
End Class
