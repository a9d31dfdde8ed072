Partial Class frmCmmProgramListHistory
    Inherits Ixvorio.Framework.UI.FormBase

    '閉じる X や [ファイル]-[終了]、タスク バーの [閉じる] などによるフォームの終了を 
    'オーバーライドして、後処理を実行します。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        Call Me.Finish()
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSystemSelect As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexHeaderControl1 As Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents lblNendoSelect As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexStatusBar1 As Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents cboNendoSelect As Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents lblDeviceSelect As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents cboSystemSelect As Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents cboDeviceSelect As Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents lblHistoryCount As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents dgdSystemList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents btnAllSelect As Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexPanel1 As Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents shtSystemList As Ixvorio.Framework.UI.JalnorexSheet

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmProgramListHistory))
        Dim appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblSystemSelect = New Ixvorio.Framework.UI.JalnorexLabel
        Me.dgdSystemList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtSystemList = New Ixvorio.Framework.UI.JalnorexSheet
        Me.JalnorexHeaderControl1 = New Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.lblNendoSelect = New Ixvorio.Framework.UI.JalnorexLabel
        Me.btnAllSelect = New Ixvorio.Framework.UI.JalnorexButton
        Me.JalnorexStatusBar1 = New Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.lblDeviceSelect = New Ixvorio.Framework.UI.JalnorexLabel
        Me.cboNendoSelect = New Ixvorio.Framework.UI.JalnorexComboEditor
        Me.cboSystemSelect = New Ixvorio.Framework.UI.JalnorexComboEditor
        Me.cboDeviceSelect = New Ixvorio.Framework.UI.JalnorexComboEditor
        Me.lblHistoryCount = New Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1 = New Ixvorio.Framework.UI.JalnorexPanel
        Me.JalnorexGroupBox1 = New Ixvorio.Framework.UI.JalnorexGroupBox
        Me.dgdSystemList.SuspendLayout()
        CType(Me.shtSystemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSystemSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSystemSelect
        '
        Me.lblSystemSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSystemSelect.Location = New System.Drawing.Point(360, 59)
        Me.lblSystemSelect.Name = "lblSystemSelect"
        Me.lblSystemSelect.Size = New System.Drawing.Size(67, 16)
        Me.lblSystemSelect.TabIndex = 6
        Me.lblSystemSelect.Text = "システム ："
        '
        'dgdSystemList
        '
        Me.dgdSystemList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdSystemList.Controls.Add(Me.shtSystemList)
        Me.dgdSystemList.KeepHighlighted = False
        Me.dgdSystemList.Location = New System.Drawing.Point(88, 112)
        Me.dgdSystemList.Name = "dgdSystemList"
        Me.dgdSystemList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdSystemList.ShowTabs = False
        Me.dgdSystemList.Size = New System.Drawing.Size(835, 377)
        Me.dgdSystemList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdSystemList.TabIndex = 124
        Me.dgdSystemList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.Flat
        '
        'shtSystemList
        '
        Me.shtSystemList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtSystemList.Data = CType(resources.GetObject("shtSystemList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtSystemList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtSystemList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtSystemList.Location = New System.Drawing.Point(2, 2)
        Me.shtSystemList.Name = "shtSystemList"
        Me.shtSystemList.Size = New System.Drawing.Size(814, 373)
        Me.shtSystemList.TabIndex = 0
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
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
        Me.JalnorexHeaderControl1.TabIndex = 129
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'lblNendoSelect
        '
        Me.lblNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNendoSelect.Location = New System.Drawing.Point(88, 59)
        Me.lblNendoSelect.Name = "lblNendoSelect"
        Me.lblNendoSelect.Size = New System.Drawing.Size(80, 16)
        Me.lblNendoSelect.TabIndex = 130
        Me.lblNendoSelect.Text = "処理年度 ："
        '
        'btnAllSelect
        '
        Me.btnAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAllSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllSelect.Location = New System.Drawing.Point(88, 497)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(96, 32)
        Me.btnAllSelect.TabIndex = 131
        Me.btnAllSelect.Text = "全て選択"
        Me.btnAllSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 667)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 132
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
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
        Me.JalnorexFunctionControl1.F8KeyText = "削除"
        Me.JalnorexFunctionControl1.F8ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F9ToolTipText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 133
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'lblDeviceSelect
        '
        Me.lblDeviceSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDeviceSelect.Location = New System.Drawing.Point(704, 60)
        Me.lblDeviceSelect.Name = "lblDeviceSelect"
        Me.lblDeviceSelect.Size = New System.Drawing.Size(49, 16)
        Me.lblDeviceSelect.TabIndex = 136
        Me.lblDeviceSelect.Text = "媒体 ："
        '
        'cboNendoSelect
        '
        Me.cboNendoSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboNendoSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.cboNendoSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNendoSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboNendoSelect.Location = New System.Drawing.Point(168, 56)
        Me.cboNendoSelect.Name = "cboNendoSelect"
        Me.cboNendoSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboNendoSelect.Size = New System.Drawing.Size(125, 23)
        Me.cboNendoSelect.TabIndex = 137
        Me.cboNendoSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboNendoSelect.Value = ""
        '
        'cboSystemSelect
        '
        Me.cboSystemSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboSystemSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.cboSystemSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSystemSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSystemSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboSystemSelect.Location = New System.Drawing.Point(424, 56)
        Me.cboSystemSelect.Name = "cboSystemSelect"
        Me.cboSystemSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboSystemSelect.Size = New System.Drawing.Size(224, 23)
        Me.cboSystemSelect.TabIndex = 138
        Me.cboSystemSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboSystemSelect.Value = ""
        '
        'cboDeviceSelect
        '
        Me.cboDeviceSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDeviceSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.cboDeviceSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDeviceSelect.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboDeviceSelect.Location = New System.Drawing.Point(752, 56)
        Me.cboDeviceSelect.Name = "cboDeviceSelect"
        Me.cboDeviceSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboDeviceSelect.Size = New System.Drawing.Size(168, 23)
        Me.cboDeviceSelect.TabIndex = 139
        Me.cboDeviceSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboDeviceSelect.Value = ""
        '
        'lblHistoryCount
        '
        Me.lblHistoryCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHistoryCount.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblHistoryCount.Location = New System.Drawing.Point(6, 6)
        Me.lblHistoryCount.Name = "lblHistoryCount"
        Me.lblHistoryCount.Size = New System.Drawing.Size(1004, 68)
        Me.lblHistoryCount.TabIndex = 147
        Me.lblHistoryCount.Text = "プログラムのバックアップ・復旧・削除の履歴は、合計５０，０００件まで管理できます。５" & _
            "０，０００件を超えると、古い履歴から順番に削除されます。"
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
        Me.JalnorexPanel1.TabIndex = 148
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.lblHistoryCount)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        appearance.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = appearance
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'frmCmmProgramListHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.cboDeviceSelect)
        Me.Controls.Add(Me.cboSystemSelect)
        Me.Controls.Add(Me.cboNendoSelect)
        Me.Controls.Add(Me.lblDeviceSelect)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.btnAllSelect)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.dgdSystemList)
        Me.Controls.Add(Me.lblSystemSelect)
        Me.Controls.Add(Me.lblNendoSelect)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.FormID = "frmCmmProgramListHistory"
        Me.Name = "frmCmmProgramListHistory"
        Me.Text = "プログラム一覧・履歴"
        Me.dgdSystemList.ResumeLayout(False)
        CType(Me.shtSystemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSystemSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
