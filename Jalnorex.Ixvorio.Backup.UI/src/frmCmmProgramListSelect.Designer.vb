Partial Class frmCmmProgramListSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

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

    Friend WithEvents lblNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents dgdSystemList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents cboNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents btnAllSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblDeviceName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblBackupDevice As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtSystemList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents JalnorexPanel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    '注: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmProgramListSelect))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.shtSystemList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
        Me.dgdSystemList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.btnAllSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.cboNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
        Me.lblBackupDevice = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblDeviceName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.shtSystemList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dgdSystemList.SuspendLayout()
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNendoSelect
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.lblNendoSelect.Appearance = Appearance1
        Me.lblNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNendoSelect.Location = New System.Drawing.Point(216, 88)
        Me.lblNendoSelect.Name = "lblNendoSelect"
        Me.lblNendoSelect.Size = New System.Drawing.Size(80, 16)
        Me.lblNendoSelect.TabIndex = 142
        Me.lblNendoSelect.Text = "処理年度 ："
        '
        'shtSystemList
        '
        Me.shtSystemList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtSystemList.Data = CType(resources.GetObject("shtSystemList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtSystemList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtSystemList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtSystemList.Location = New System.Drawing.Point(2, 2)
        Me.shtSystemList.Name = "shtSystemList"
        Me.shtSystemList.Size = New System.Drawing.Size(559, 365)
        Me.shtSystemList.TabIndex = 3
        Me.shtSystemList.TabStop = False
        '
        'dgdSystemList
        '
        Me.dgdSystemList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdSystemList.Controls.Add(Me.shtSystemList)
        Me.dgdSystemList.KeepHighlighted = False
        Me.dgdSystemList.Location = New System.Drawing.Point(220, 120)
        Me.dgdSystemList.Name = "dgdSystemList"
        Me.dgdSystemList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdSystemList.ShowTabs = False
        Me.dgdSystemList.Size = New System.Drawing.Size(580, 369)
        Me.dgdSystemList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdSystemList.TabIndex = 14
        Me.dgdSystemList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.HotTrack
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.JalnorexHeaderControl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JalnorexHeaderControl1.IsDisplayKomonInfo = False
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
        Me.JalnorexHeaderControl1.TabIndex = 1
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 667)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 15
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexFunctionControl1.F10KeyText = "開始"
        Me.JalnorexFunctionControl1.F10ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F11ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "閉じる"
        Me.JalnorexFunctionControl1.F12ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F1ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F2ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F3ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F4ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F5ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F6ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F7ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F8ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F9ToolTipText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 5
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'btnAllSelect
        '
        Me.btnAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAllSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllSelect.Location = New System.Drawing.Point(219, 497)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(96, 32)
        Me.btnAllSelect.TabIndex = 5
        Me.btnAllSelect.Text = "全て選択"
        Me.btnAllSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cboNendoSelect
        '
        Me.cboNendoSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboNendoSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Hot
        Me.cboNendoSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNendoSelect.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.cboNendoSelect.Location = New System.Drawing.Point(295, 85)
        Me.cboNendoSelect.Name = "cboNendoSelect"
        Me.cboNendoSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.TabForward, GrapeCity.Win.Input.KeyActions.TabBackward})
        Me.cboNendoSelect.Size = New System.Drawing.Size(112, 23)
        Me.cboNendoSelect.TabIndex = 2
        Me.cboNendoSelect.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.cboNendoSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboNendoSelect.Value = ""
        '
        'lblBackupDevice
        '
        Me.lblBackupDevice.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBackupDevice.Location = New System.Drawing.Point(464, 88)
        Me.lblBackupDevice.Name = "lblBackupDevice"
        Me.lblBackupDevice.Size = New System.Drawing.Size(160, 16)
        Me.lblBackupDevice.TabIndex = 135
        Me.lblBackupDevice.Text = "バックアップ先のドライブ ："
        '
        'lblDeviceName
        '
        Me.lblDeviceName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDeviceName.Location = New System.Drawing.Point(624, 88)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(176, 16)
        Me.lblDeviceName.TabIndex = 136
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexGroupBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 549)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexPanel1.TabIndex = 143
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.JalnorexLabel1)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance2
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(8, 8)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(1004, 69)
        Me.JalnorexLabel1.TabIndex = 0
        Me.JalnorexLabel1.Text = "バックアップするプログラムを選択してください。複数のプログラムをまとめてバックアップするこ" & _
            "ともできます。"
        '
        'frmCmmProgramListSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.lblDeviceName)
        Me.Controls.Add(Me.lblBackupDevice)
        Me.Controls.Add(Me.cboNendoSelect)
        Me.Controls.Add(Me.btnAllSelect)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.dgdSystemList)
        Me.Controls.Add(Me.lblNendoSelect)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormID = "frmCmmProgramListSelect"
        Me.Name = "frmCmmProgramListSelect"
        Me.Text = "プログラムの一覧・選択"
        CType(Me.shtSystemList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dgdSystemList.ResumeLayout(False)
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
