<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDataListHistory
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

    Friend WithEvents cboKubunSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents lblNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents cboDeviceSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents cboNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents dgdKomonsakiList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents lblDeviceSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnAllSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents cboHojinKojinSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents lblHojinKojinSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHistoryCount As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexPanel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblPageCount As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblDataCountTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPageCountTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPageJumpTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtPageJump As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblPageCountMax As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPageCountSlash As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblDataCount As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtKomonsakiList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmDataListHistory))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.dgdKomonsakiList = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.shtKomonsakiList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.lblNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnAllSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblDeviceSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.cboDeviceSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.cboNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.cboHojinKojinSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.lblHojinKojinSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHistoryCount = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblPageCount = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblDataCountTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblDataCount = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.txtPageJump = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblPageCountTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblPageJumpTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblPageCountMax = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblPageCountSlash = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.dgdKomonsakiList.SuspendLayout()
        CType(Me.shtKomonsakiList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHojinKojinSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.txtPageJump, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgdKomonsakiList
        '
        Me.dgdKomonsakiList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdKomonsakiList.Controls.Add(Me.shtKomonsakiList)
        Me.dgdKomonsakiList.KeepHighlighted = False
        Me.dgdKomonsakiList.Location = New System.Drawing.Point(14, 112)
        Me.dgdKomonsakiList.Name = "dgdKomonsakiList"
        Me.dgdKomonsakiList.ShowTabs = False
        Me.dgdKomonsakiList.Size = New System.Drawing.Size(986, 377)
        Me.dgdKomonsakiList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdKomonsakiList.TabIndex = 6
        Me.dgdKomonsakiList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.Flat
        '
        'shtKomonsakiList
        '
        Me.shtKomonsakiList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtKomonsakiList.Data = CType(resources.GetObject("shtKomonsakiList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtKomonsakiList.EvenFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.shtKomonsakiList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtKomonsakiList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtKomonsakiList.LastEnter = Jalnorex.Ixvorio.Framework.UI.JalnorexSheet.LastCellEnter.None
        Me.shtKomonsakiList.Location = New System.Drawing.Point(2, 2)
        Me.shtKomonsakiList.Name = "shtKomonsakiList"
        Me.shtKomonsakiList.OddFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.shtKomonsakiList.OverWriteBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.shtKomonsakiList.Size = New System.Drawing.Size(965, 356)
        Me.shtKomonsakiList.TabIndex = 5
        Me.shtKomonsakiList.TabStop = False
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
        Me.JalnorexHeaderControl1.TabIndex = 1
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 666)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 128
        '
        'lblNendoSelect
        '
        Me.lblNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNendoSelect.Location = New System.Drawing.Point(64, 64)
        Me.lblNendoSelect.Name = "lblNendoSelect"
        Me.lblNendoSelect.Size = New System.Drawing.Size(80, 16)
        Me.lblNendoSelect.TabIndex = 131
        Me.lblNendoSelect.Text = "処理年度 ："
        '
        'btnAllSelect
        '
        Me.btnAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAllSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllSelect.Location = New System.Drawing.Point(16, 497)
        Me.btnAllSelect.Name = "btnAllSelect"
        Me.btnAllSelect.Size = New System.Drawing.Size(96, 32)
        Me.btnAllSelect.TabIndex = 7
        Me.btnAllSelect.Text = "全て選択"
        Me.btnAllSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblDeviceSelect
        '
        Me.lblDeviceSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDeviceSelect.Location = New System.Drawing.Point(686, 64)
        Me.lblDeviceSelect.Name = "lblDeviceSelect"
        Me.lblDeviceSelect.Size = New System.Drawing.Size(49, 16)
        Me.lblDeviceSelect.TabIndex = 135
        Me.lblDeviceSelect.Text = "媒体 ："
        '
        'cboDeviceSelect
        '
        Me.cboDeviceSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDeviceSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.cboDeviceSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDeviceSelect.Location = New System.Drawing.Point(736, 61)
        Me.cboDeviceSelect.Name = "cboDeviceSelect"
        Me.cboDeviceSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboDeviceSelect.Size = New System.Drawing.Size(168, 23)
        Me.cboDeviceSelect.TabIndex = 4
        Me.cboDeviceSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboDeviceSelect.Value = ""
        '
        'cboNendoSelect
        '
        Me.cboNendoSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboNendoSelect.ClipContent = GrapeCity.Win.Input.ClipContent.ExcludeLiterals
        Me.cboNendoSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.cboNendoSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNendoSelect.EditMode = GrapeCity.Win.Input.EditMode.FixedOverwrite
        Me.cboNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNendoSelect.IntegralHeight = False
        Me.cboNendoSelect.Location = New System.Drawing.Point(143, 61)
        Me.cboNendoSelect.Name = "cboNendoSelect"
        Me.cboNendoSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboNendoSelect.Size = New System.Drawing.Size(125, 23)
        Me.cboNendoSelect.TabIndex = 2
        Me.cboNendoSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboNendoSelect.Value = ""
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "閉じる"
        Me.JalnorexFunctionControl1.F8KeyText = "削除"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 628)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 9
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'cboHojinKojinSelect
        '
        Me.cboHojinKojinSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboHojinKojinSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.cboHojinKojinSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHojinKojinSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHojinKojinSelect.Items.AddRange(New GrapeCity.Win.Input.ComboItem() { _
            New GrapeCity.Win.Input.ComboItem(0, CType(Nothing, Object), CType("すべて", Object), CType(Nothing, Object), CType(Nothing, Object), System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, CType(Nothing, String), True), _
            New GrapeCity.Win.Input.ComboItem(0, CType(Nothing, Object), CType("個人", Object), CType(Nothing, Object), CType(Nothing, Object), System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, CType(Nothing, String), True), _
            New GrapeCity.Win.Input.ComboItem(0, CType(Nothing, Object), CType("法人", Object), CType(Nothing, Object), CType(Nothing, Object), System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, CType(Nothing, String), True)})
        Me.cboHojinKojinSelect.Location = New System.Drawing.Point(478, 61)
        Me.cboHojinKojinSelect.Name = "cboHojinKojinSelect"
        Me.cboHojinKojinSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboHojinKojinSelect.Size = New System.Drawing.Size(88, 23)
        Me.cboHojinKojinSelect.TabIndex = 3
        Me.cboHojinKojinSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboHojinKojinSelect.Value = ""
        '
        'lblHojinKojinSelect
        '
        Me.lblHojinKojinSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHojinKojinSelect.Location = New System.Drawing.Point(390, 64)
        Me.lblHojinKojinSelect.Name = "lblHojinKojinSelect"
        Me.lblHojinKojinSelect.Size = New System.Drawing.Size(87, 16)
        Me.lblHojinKojinSelect.TabIndex = 144
        Me.lblHojinKojinSelect.Text = "法人・個人 ："
        '
        'lblHistoryCount
        '
        Me.lblHistoryCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHistoryCount.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblHistoryCount.Location = New System.Drawing.Point(6, 6)
        Me.lblHistoryCount.Name = "lblHistoryCount"
        Me.lblHistoryCount.Size = New System.Drawing.Size(1004, 68)
        Me.lblHistoryCount.TabIndex = 146
        Me.lblHistoryCount.Text = resources.GetString("lblHistoryCount.Text")
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexGroupBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 548)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexPanel1.TabIndex = 147
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.lblHistoryCount)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 148
        '
        'lblPageCount
        '
        Me.lblPageCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance2.TextHAlignAsString = "Right"
        Me.lblPageCount.Appearance = Appearance2
        Me.lblPageCount.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageCount.Location = New System.Drawing.Point(473, 504)
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(32, 16)
        Me.lblPageCount.TabIndex = 149
        Me.lblPageCount.Text = "500"
        '
        'lblDataCountTitle
        '
        Me.lblDataCountTitle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblDataCountTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataCountTitle.Location = New System.Drawing.Point(592, 504)
        Me.lblDataCountTitle.Name = "lblDataCountTitle"
        Me.lblDataCountTitle.Size = New System.Drawing.Size(48, 16)
        Me.lblDataCountTitle.TabIndex = 149
        Me.lblDataCountTitle.Text = "件数："
        '
        'lblDataCount
        '
        Me.lblDataCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance3.TextHAlignAsString = "Left"
        Me.lblDataCount.Appearance = Appearance3
        Me.lblDataCount.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataCount.Location = New System.Drawing.Point(632, 504)
        Me.lblDataCount.Name = "lblDataCount"
        Me.lblDataCount.Size = New System.Drawing.Size(200, 16)
        Me.lblDataCount.TabIndex = 149
        Me.lblDataCount.Text = "499001 ～ 500000 / 500000"
        '
        'txtPageJump
        '
        Me.txtPageJump.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPageJump.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtPageJump.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtPageJump.Format = "9"
        Me.txtPageJump.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPageJump.Location = New System.Drawing.Point(928, 500)
        Me.txtPageJump.MaxLength = 3
        Me.txtPageJump.Name = "txtPageJump"
        Me.txtPageJump.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPageJump.Size = New System.Drawing.Size(48, 24)
        Me.txtPageJump.TabIndex = 8
        Me.txtPageJump.Text = "500"
        Me.txtPageJump.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        Me.txtPageJump.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblPageCountTitle
        '
        Me.lblPageCountTitle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPageCountTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageCountTitle.Location = New System.Drawing.Point(424, 504)
        Me.lblPageCountTitle.Name = "lblPageCountTitle"
        Me.lblPageCountTitle.Size = New System.Drawing.Size(56, 16)
        Me.lblPageCountTitle.TabIndex = 149
        Me.lblPageCountTitle.Text = "ページ："
        '
        'lblPageJumpTitle
        '
        Me.lblPageJumpTitle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPageJumpTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageJumpTitle.Location = New System.Drawing.Point(848, 504)
        Me.lblPageJumpTitle.Name = "lblPageJumpTitle"
        Me.lblPageJumpTitle.Size = New System.Drawing.Size(88, 16)
        Me.lblPageJumpTitle.TabIndex = 149
        Me.lblPageJumpTitle.Text = "ページ指定"
        '
        'lblPageCountMax
        '
        Me.lblPageCountMax.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance4.TextHAlignAsString = "Left"
        Me.lblPageCountMax.Appearance = Appearance4
        Me.lblPageCountMax.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPageCountMax.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageCountMax.Location = New System.Drawing.Point(516, 504)
        Me.lblPageCountMax.Name = "lblPageCountMax"
        Me.lblPageCountMax.Size = New System.Drawing.Size(32, 16)
        Me.lblPageCountMax.TabIndex = 149
        Me.lblPageCountMax.Text = "500"
        '
        'lblPageCountSlash
        '
        Me.lblPageCountSlash.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPageCountSlash.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPageCountSlash.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageCountSlash.Location = New System.Drawing.Point(504, 504)
        Me.lblPageCountSlash.Name = "lblPageCountSlash"
        Me.lblPageCountSlash.Size = New System.Drawing.Size(16, 16)
        Me.lblPageCountSlash.TabIndex = 149
        Me.lblPageCountSlash.Text = "/"
        '
        'lblGuide
        '
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.lblGuide.Appearance = Appearance5
        Me.lblGuide.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGuide.Location = New System.Drawing.Point(32, 92)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(634, 16)
        Me.lblGuide.TabIndex = 131
        '
        'frmCmmDataListHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.lblPageCountMax)
        Me.Controls.Add(Me.lblPageCountSlash)
        Me.Controls.Add(Me.lblPageCount)
        Me.Controls.Add(Me.txtPageJump)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.cboHojinKojinSelect)
        Me.Controls.Add(Me.lblHojinKojinSelect)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.cboDeviceSelect)
        Me.Controls.Add(Me.cboNendoSelect)
        Me.Controls.Add(Me.lblDeviceSelect)
        Me.Controls.Add(Me.btnAllSelect)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.lblNendoSelect)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.dgdKomonsakiList)
        Me.Controls.Add(Me.lblDataCount)
        Me.Controls.Add(Me.lblPageCountTitle)
        Me.Controls.Add(Me.lblPageJumpTitle)
        Me.Controls.Add(Me.lblDataCountTitle)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormID = "frmCmmDataListHistory"
        Me.Name = "frmCmmDataListHistory"
        Me.Text = "データの一覧・履歴"
        Me.dgdKomonsakiList.ResumeLayout(False)
        CType(Me.shtKomonsakiList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHojinKojinSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.txtPageJump, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
