Partial Public Class frmCmmKomonsakiSelect
    Inherits Framework.UI.FormBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmKomonsakiSelect))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.staKomonSelect = New Framework.UI.JalnorexStatusBar
        Me.WorkBook1 = New GrapeCity.Win.ElTabelle.WorkBook
        Me.Sheet1 = New Framework.UI.JalnorexSheet
        Me.lblSyorinendo = New Framework.UI.JalnorexLabel
        Me.cboNendo = New Framework.UI.JalnorexComboEditor
        Me.JalnorexLabel1 = New Framework.UI.JalnorexLabel
        Me.grpSiborikomi = New Framework.UI.JalnorexGroupBox
        Me.cboTanto = New Framework.UI.JalnorexComboEditor
        Me.lblTanto = New Framework.UI.JalnorexLabel
        Me.btnMyEntry = New Framework.UI.JalnorexButton
        Me.lblKessan = New Framework.UI.JalnorexLabel
        Me.grpKessan = New Framework.UI.JalnorexGroupBox
        Me.optKessan12 = New Framework.UI.JalnorexRadioButton
        Me.optKessan11 = New Framework.UI.JalnorexRadioButton
        Me.optKessan10 = New Framework.UI.JalnorexRadioButton
        Me.optKessan09 = New Framework.UI.JalnorexRadioButton
        Me.optKessan08 = New Framework.UI.JalnorexRadioButton
        Me.optKessan07 = New Framework.UI.JalnorexRadioButton
        Me.optKessan06 = New Framework.UI.JalnorexRadioButton
        Me.optKessan05 = New Framework.UI.JalnorexRadioButton
        Me.optKessan04 = New Framework.UI.JalnorexRadioButton
        Me.optKessan03 = New Framework.UI.JalnorexRadioButton
        Me.optKessan02 = New Framework.UI.JalnorexRadioButton
        Me.optKessan01 = New Framework.UI.JalnorexRadioButton
        Me.optKessan00 = New Framework.UI.JalnorexRadioButton
        Me.grpTanto = New Framework.UI.JalnorexGroupBox
        Me.optMy = New Framework.UI.JalnorexRadioButton
        Me.optTanto = New Framework.UI.JalnorexRadioButton
        Me.uclBaseHeader = New Framework.UI.JalnorexHeaderControl
        Me.grpAkasatana = New Framework.UI.JalnorexGroupBox
        Me.optAkasatana11 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana10 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana09 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana08 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana07 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana06 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana05 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana04 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana03 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana02 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana01 = New Framework.UI.JalnorexRadioButton
        Me.optAkasatana00 = New Framework.UI.JalnorexRadioButton
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl
        Me.btnHyojiKirikae = New Framework.UI.JalnorexButton
        Me.txtKomonsakiSelect = New Framework.UI.JalnorexNumericEditor
        Me.btnAllSelected = New Framework.UI.JalnorexButton
        Me.pnlTitleImage = New Framework.UI.JalnorexPanel
        Me.lblTitleLabel = New Framework.UI.JalnorexLabel
        Me.lblShoriJyokyo = New Framework.UI.JalnorexLabel
        Me.btnDssRirekiKakunin = New Framework.UI.JalnorexButton
        Me.WorkBook1.SuspendLayout()
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNendo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSiborikomi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSiborikomi.SuspendLayout()
        CType(Me.cboTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKessan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKessan.SuspendLayout()
        CType(Me.grpTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTanto.SuspendLayout()
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAkasatana.SuspendLayout()
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitleImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'staKomonSelect
        '
        Me.staKomonSelect.Location = New System.Drawing.Point(0, 671)
        Me.staKomonSelect.Name = "staKomonSelect"
        Me.staKomonSelect.Size = New System.Drawing.Size(1014, HidenColZennenNaibuID)
        Me.staKomonSelect.StatusPanelLoad = ""
        Me.staKomonSelect.TabIndex = 0
        '
        'WorkBook1
        '
        Me.WorkBook1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WorkBook1.Controls.Add(Me.Sheet1)
        Me.WorkBook1.Location = New System.Drawing.Point(HidenColGroupNumber, 244)
        Me.WorkBook1.Name = "WorkBook1"
        Me.WorkBook1.ShowTabs = False
        Me.WorkBook1.Size = New System.Drawing.Size(977, 342)
        Me.WorkBook1.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook1.TabIndex = 5
        Me.WorkBook1.TabStyle = CType(0, GrapeCity.Win.ElTabelle.TabStyle)
        '
        'Sheet1
        '
        Me.Sheet1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Sheet1.Data = CType(resources.GetObject("Sheet1.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.Sheet1.HoldBackColor = System.Drawing.Color.Empty
        Me.Sheet1.HoldForeColor = System.Drawing.Color.Empty
        Me.Sheet1.Location = New System.Drawing.Point(2, 2)
        Me.Sheet1.Name = "Sheet1"
        Me.Sheet1.Size = New System.Drawing.Size(956, 321)
        Me.Sheet1.TabIndex = 1
        Me.Sheet1.TabStop = False
        '
        'lblSyorinendo
        '
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblSyorinendo.Appearance = Appearance1
        Me.lblSyorinendo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblSyorinendo.Location = New System.Drawing.Point(HidenColGroupNumber, 88)
        Me.lblSyorinendo.Name = "lblSyorinendo"
        Me.lblSyorinendo.Size = New System.Drawing.Size(80, HidenColGroupNumber)
        Me.lblSyorinendo.TabIndex = 4
        Me.lblSyorinendo.Text = "処理年度"
        '
        'cboNendo
        '
        Me.cboNendo.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.cboNendo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNendo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.cboNendo.Location = New System.Drawing.Point(112, 88)
        Me.cboNendo.Name = "cboNendo"
        Me.cboNendo.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.cboNendo.Size = New System.Drawing.Size(130, HidenColGroupNumber)
        Me.cboNendo.TabIndex = 1
        Me.cboNendo.TextHAlign = CType(0, GrapeCity.Win.Input.AlignHorizontal)
        Me.cboNendo.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        Me.cboNendo.Value = ""
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Middle"
        Me.JalnorexLabel1.Appearance = Appearance2
        Me.JalnorexLabel1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.Location = New System.Drawing.Point(786, 594)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(120, HidenColGroupNumber)
        Me.JalnorexLabel1.TabIndex = 6
        Me.JalnorexLabel1.Text = "処理顧問先選択"
        '
        'grpSiborikomi
        '
        Me.grpSiborikomi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSiborikomi.Controls.Add(Me.cboTanto)
        Me.grpSiborikomi.Controls.Add(Me.lblTanto)
        Me.grpSiborikomi.Controls.Add(Me.btnMyEntry)
        Me.grpSiborikomi.Controls.Add(Me.lblKessan)
        Me.grpSiborikomi.Controls.Add(Me.grpKessan)
        Me.grpSiborikomi.Controls.Add(Me.grpTanto)
        Me.grpSiborikomi.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.grpSiborikomi.HeaderAppearance = Appearance3
        Me.grpSiborikomi.Location = New System.Drawing.Point(HidenColGroupNumber, 120)
        Me.grpSiborikomi.Name = "grpSiborikomi"
        Me.grpSiborikomi.Size = New System.Drawing.Size(977, 88)
        Me.grpSiborikomi.TabIndex = 2
        Me.grpSiborikomi.Text = "絞込検索"
        '
        'cboTanto
        '
        Me.cboTanto.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.cboTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanto.Location = New System.Drawing.Point(198, HidenColGroupNumber)
        Me.cboTanto.Name = "cboTanto"
        Me.cboTanto.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.cboTanto.Size = New System.Drawing.Size(216, HidenColGroupNumber)
        Me.cboTanto.TabIndex = 1
        Me.cboTanto.Value = ""
        '
        'lblTanto
        '
        Me.lblTanto.Location = New System.Drawing.Point(HidenColGroupNumber, 28)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(64, SubSystemEndColIndex)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "担当者"
        '
        'btnMyEntry
        '
        Me.btnMyEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMyEntry.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMyEntry.Location = New System.Drawing.Point(838, 26)
        Me.btnMyEntry.Name = "btnMyEntry"
        Me.btnMyEntry.Size = New System.Drawing.Size(112, 25)
        Me.btnMyEntry.TabIndex = 2
        Me.btnMyEntry.Text = "My情報登録"
        Me.btnMyEntry.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblKessan
        '
        Me.lblKessan.Location = New System.Drawing.Point(HidenColGroupNumber, 60)
        Me.lblKessan.Name = "lblKessan"
        Me.lblKessan.Size = New System.Drawing.Size(56, SubSystemEndColIndex)
        Me.lblKessan.TabIndex = 1
        Me.lblKessan.Text = "決算月"
        '
        'grpKessan
        '
        Me.grpKessan.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.grpKessan.Controls.Add(Me.optKessan12)
        Me.grpKessan.Controls.Add(Me.optKessan11)
        Me.grpKessan.Controls.Add(Me.optKessan10)
        Me.grpKessan.Controls.Add(Me.optKessan09)
        Me.grpKessan.Controls.Add(Me.optKessan08)
        Me.grpKessan.Controls.Add(Me.optKessan07)
        Me.grpKessan.Controls.Add(Me.optKessan06)
        Me.grpKessan.Controls.Add(Me.optKessan05)
        Me.grpKessan.Controls.Add(Me.optKessan04)
        Me.grpKessan.Controls.Add(Me.optKessan03)
        Me.grpKessan.Controls.Add(Me.optKessan02)
        Me.grpKessan.Controls.Add(Me.optKessan01)
        Me.grpKessan.Controls.Add(Me.optKessan00)
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.grpKessan.HeaderAppearance = Appearance4
        Me.grpKessan.Location = New System.Drawing.Point(80, 48)
        Me.grpKessan.Name = "grpKessan"
        Me.grpKessan.Size = New System.Drawing.Size(476, 36)
        Me.grpKessan.TabIndex = 3
        '
        'optKessan12
        '
        Me.optKessan12.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan12.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan12.Location = New System.Drawing.Point(424, 8)
        Me.optKessan12.Name = "optKessan12"
        Me.optKessan12.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan12.TabIndex = 12
        Me.optKessan12.TabStop = True
        Me.optKessan12.Text = "12"
        Me.optKessan12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan12.UseVisualStyleBackColor = False
        '
        'optKessan11
        '
        Me.optKessan11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan11.Location = New System.Drawing.Point(393, 8)
        Me.optKessan11.Name = "optKessan11"
        Me.optKessan11.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan11.TabIndex = 11
        Me.optKessan11.TabStop = True
        Me.optKessan11.Text = "11"
        Me.optKessan11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan11.UseVisualStyleBackColor = False
        '
        'optKessan10
        '
        Me.optKessan10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan10.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan10.Location = New System.Drawing.Point(362, 8)
        Me.optKessan10.Name = "optKessan10"
        Me.optKessan10.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan10.TabIndex = 10
        Me.optKessan10.TabStop = True
        Me.optKessan10.Text = "10"
        Me.optKessan10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan10.UseVisualStyleBackColor = False
        '
        'optKessan09
        '
        Me.optKessan09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan09.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan09.Location = New System.Drawing.Point(331, 8)
        Me.optKessan09.Name = "optKessan09"
        Me.optKessan09.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan09.TabIndex = 9
        Me.optKessan09.TabStop = True
        Me.optKessan09.Text = "9"
        Me.optKessan09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan09.UseVisualStyleBackColor = False
        '
        'optKessan08
        '
        Me.optKessan08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan08.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan08.Location = New System.Drawing.Point(300, 8)
        Me.optKessan08.Name = "optKessan08"
        Me.optKessan08.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan08.TabIndex = 8
        Me.optKessan08.TabStop = True
        Me.optKessan08.Text = "8"
        Me.optKessan08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan08.UseVisualStyleBackColor = False
        '
        'optKessan07
        '
        Me.optKessan07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan07.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan07.Location = New System.Drawing.Point(269, 8)
        Me.optKessan07.Name = "optKessan07"
        Me.optKessan07.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan07.TabIndex = 7
        Me.optKessan07.TabStop = True
        Me.optKessan07.Text = "7"
        Me.optKessan07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan07.UseVisualStyleBackColor = False
        '
        'optKessan06
        '
        Me.optKessan06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan06.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan06.Location = New System.Drawing.Point(238, 8)
        Me.optKessan06.Name = "optKessan06"
        Me.optKessan06.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan06.TabIndex = 6
        Me.optKessan06.TabStop = True
        Me.optKessan06.Text = "6"
        Me.optKessan06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan06.UseVisualStyleBackColor = False
        '
        'optKessan05
        '
        Me.optKessan05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan05.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan05.Location = New System.Drawing.Point(207, 8)
        Me.optKessan05.Name = "optKessan05"
        Me.optKessan05.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan05.TabIndex = 5
        Me.optKessan05.TabStop = True
        Me.optKessan05.Text = "5"
        Me.optKessan05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan05.UseVisualStyleBackColor = False
        '
        'optKessan04
        '
        Me.optKessan04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan04.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan04.Location = New System.Drawing.Point(176, 8)
        Me.optKessan04.Name = "optKessan04"
        Me.optKessan04.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan04.TabIndex = 4
        Me.optKessan04.TabStop = True
        Me.optKessan04.Text = "4"
        Me.optKessan04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan04.UseVisualStyleBackColor = False
        '
        'optKessan03
        '
        Me.optKessan03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan03.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan03.Location = New System.Drawing.Point(145, 8)
        Me.optKessan03.Name = "optKessan03"
        Me.optKessan03.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan03.TabIndex = 3
        Me.optKessan03.TabStop = True
        Me.optKessan03.Text = "3"
        Me.optKessan03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan03.UseVisualStyleBackColor = False
        '
        'optKessan02
        '
        Me.optKessan02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan02.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan02.Location = New System.Drawing.Point(114, 8)
        Me.optKessan02.Name = "optKessan02"
        Me.optKessan02.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan02.TabIndex = 2
        Me.optKessan02.TabStop = True
        Me.optKessan02.Text = "2"
        Me.optKessan02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan02.UseVisualStyleBackColor = False
        '
        'optKessan01
        '
        Me.optKessan01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan01.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan01.Location = New System.Drawing.Point(83, 8)
        Me.optKessan01.Name = "optKessan01"
        Me.optKessan01.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optKessan01.TabIndex = 1
        Me.optKessan01.TabStop = True
        Me.optKessan01.Text = "1"
        Me.optKessan01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan01.UseVisualStyleBackColor = False
        '
        'optKessan00
        '
        Me.optKessan00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan00.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optKessan00.Checked = True
        Me.optKessan00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan00.Location = New System.Drawing.Point(SubSystemEndColIndex, 8)
        Me.optKessan00.Name = "optKessan00"
        Me.optKessan00.Size = New System.Drawing.Size(68, HidenColGroupNumber)
        Me.optKessan00.TabIndex = 0
        Me.optKessan00.TabStop = True
        Me.optKessan00.Text = "すべて"
        Me.optKessan00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKessan00.UseVisualStyleBackColor = False
        '
        'grpTanto
        '
        Me.grpTanto.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.grpTanto.Controls.Add(Me.optMy)
        Me.grpTanto.Controls.Add(Me.optTanto)
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.grpTanto.HeaderAppearance = Appearance5
        Me.grpTanto.Location = New System.Drawing.Point(84, HidenColFukusuJigyoKbn)
        Me.grpTanto.Name = "grpTanto"
        Me.grpTanto.Size = New System.Drawing.Size(120, 32)
        Me.grpTanto.TabIndex = 0
        '
        'optMy
        '
        Me.optMy.Appearance = System.Windows.Forms.Appearance.Button
        Me.optMy.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optMy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optMy.Location = New System.Drawing.Point(12, 4)
        Me.optMy.Name = "optMy"
        Me.optMy.Size = New System.Drawing.Size(52, HidenColGroupNumber)
        Me.optMy.TabIndex = 0
        Me.optMy.TabStop = True
        Me.optMy.Text = "My"
        Me.optMy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optMy.UseVisualStyleBackColor = False
        '
        'optTanto
        '
        Me.optTanto.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optTanto.Checked = True
        Me.optTanto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optTanto.Location = New System.Drawing.Point(63, 4)
        Me.optTanto.Name = "optTanto"
        Me.optTanto.Size = New System.Drawing.Size(52, HidenColGroupNumber)
        Me.optTanto.TabIndex = 1
        Me.optTanto.TabStop = True
        Me.optTanto.Text = "担当"
        Me.optTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optTanto.UseVisualStyleBackColor = False
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseHeader.FormTitle = "顧問先・処理選択"
        Me.uclBaseHeader.IsKanendo = False
        Me.uclBaseHeader.KanendoImage = Nothing
        Me.uclBaseHeader.KomonKubun = 1
        Me.uclBaseHeader.KomonName = ""
        Me.uclBaseHeader.KomonNumber = ""
        Me.uclBaseHeader.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeader.Location = New System.Drawing.Point(0, 0)
        Me.uclBaseHeader.Name = "uclBaseHeader"
        Me.uclBaseHeader.NendoFrom = ""
        Me.uclBaseHeader.NendoTo = ""
        Me.uclBaseHeader.Size = New System.Drawing.Size(1014, 36)
        Me.uclBaseHeader.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeader.TabIndex = HidenColParentNumber
        Me.uclBaseHeader.TabStop = False
        Me.uclBaseHeader.Visible = False
        '
        'grpAkasatana
        '
        Me.grpAkasatana.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana11)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana10)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana09)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana08)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana07)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana06)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana05)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana04)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana03)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana02)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana01)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana00)
        Me.grpAkasatana.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.grpAkasatana.HeaderAppearance = Appearance6
        Me.grpAkasatana.Location = New System.Drawing.Point(12, 212)
        Me.grpAkasatana.Name = "grpAkasatana"
        Me.grpAkasatana.Size = New System.Drawing.Size(448, 30)
        Me.grpAkasatana.TabIndex = 3
        '
        'optAkasatana11
        '
        Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana11.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana11.Location = New System.Drawing.Point(389, 6)
        Me.optAkasatana11.Name = "optAkasatana11"
        Me.optAkasatana11.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana11.TabIndex = 11
        Me.optAkasatana11.TabStop = True
        Me.optAkasatana11.Text = "他"
        Me.optAkasatana11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana11.UseVisualStyleBackColor = False
        '
        'optAkasatana10
        '
        Me.optAkasatana10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana10.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana10.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana10.Location = New System.Drawing.Point(358, 6)
        Me.optAkasatana10.Name = "optAkasatana10"
        Me.optAkasatana10.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana10.TabIndex = 10
        Me.optAkasatana10.TabStop = True
        Me.optAkasatana10.Text = "わ"
        Me.optAkasatana10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana10.UseVisualStyleBackColor = False
        '
        'optAkasatana09
        '
        Me.optAkasatana09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana09.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana09.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana09.Location = New System.Drawing.Point(327, 6)
        Me.optAkasatana09.Name = "optAkasatana09"
        Me.optAkasatana09.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana09.TabIndex = 9
        Me.optAkasatana09.TabStop = True
        Me.optAkasatana09.Text = "ら"
        Me.optAkasatana09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana09.UseVisualStyleBackColor = False
        '
        'optAkasatana08
        '
        Me.optAkasatana08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana08.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana08.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana08.Location = New System.Drawing.Point(296, 6)
        Me.optAkasatana08.Name = "optAkasatana08"
        Me.optAkasatana08.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana08.TabIndex = 8
        Me.optAkasatana08.TabStop = True
        Me.optAkasatana08.Text = "や"
        Me.optAkasatana08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana08.UseVisualStyleBackColor = False
        '
        'optAkasatana07
        '
        Me.optAkasatana07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana07.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana07.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana07.Location = New System.Drawing.Point(265, 6)
        Me.optAkasatana07.Name = "optAkasatana07"
        Me.optAkasatana07.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana07.TabIndex = 7
        Me.optAkasatana07.TabStop = True
        Me.optAkasatana07.Text = "ま"
        Me.optAkasatana07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana07.UseVisualStyleBackColor = False
        '
        'optAkasatana06
        '
        Me.optAkasatana06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana06.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana06.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana06.Location = New System.Drawing.Point(234, 6)
        Me.optAkasatana06.Name = "optAkasatana06"
        Me.optAkasatana06.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana06.TabIndex = 6
        Me.optAkasatana06.TabStop = True
        Me.optAkasatana06.Text = "は"
        Me.optAkasatana06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana06.UseVisualStyleBackColor = False
        '
        'optAkasatana05
        '
        Me.optAkasatana05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana05.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana05.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana05.Location = New System.Drawing.Point(203, 6)
        Me.optAkasatana05.Name = "optAkasatana05"
        Me.optAkasatana05.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana05.TabIndex = 5
        Me.optAkasatana05.TabStop = True
        Me.optAkasatana05.Text = "な"
        Me.optAkasatana05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana05.UseVisualStyleBackColor = False
        '
        'optAkasatana04
        '
        Me.optAkasatana04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana04.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana04.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana04.Location = New System.Drawing.Point(172, 6)
        Me.optAkasatana04.Name = "optAkasatana04"
        Me.optAkasatana04.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana04.TabIndex = 4
        Me.optAkasatana04.TabStop = True
        Me.optAkasatana04.Text = "た"
        Me.optAkasatana04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana04.UseVisualStyleBackColor = False
        '
        'optAkasatana03
        '
        Me.optAkasatana03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana03.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana03.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana03.Location = New System.Drawing.Point(141, 6)
        Me.optAkasatana03.Name = "optAkasatana03"
        Me.optAkasatana03.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana03.TabIndex = 3
        Me.optAkasatana03.TabStop = True
        Me.optAkasatana03.Text = "さ"
        Me.optAkasatana03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana03.UseVisualStyleBackColor = False
        '
        'optAkasatana02
        '
        Me.optAkasatana02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana02.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana02.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana02.Location = New System.Drawing.Point(110, 6)
        Me.optAkasatana02.Name = "optAkasatana02"
        Me.optAkasatana02.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana02.TabIndex = 2
        Me.optAkasatana02.TabStop = True
        Me.optAkasatana02.Text = "か"
        Me.optAkasatana02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana02.UseVisualStyleBackColor = False
        '
        'optAkasatana01
        '
        Me.optAkasatana01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana01.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana01.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana01.Location = New System.Drawing.Point(79, 6)
        Me.optAkasatana01.Name = "optAkasatana01"
        Me.optAkasatana01.Size = New System.Drawing.Size(32, HidenColGroupNumber)
        Me.optAkasatana01.TabIndex = 1
        Me.optAkasatana01.TabStop = True
        Me.optAkasatana01.Text = "あ"
        Me.optAkasatana01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana01.UseVisualStyleBackColor = False
        '
        'optAkasatana00
        '
        Me.optAkasatana00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana00.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana00.Checked = True
        Me.optAkasatana00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana00.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana00.Location = New System.Drawing.Point(12, 6)
        Me.optAkasatana00.Name = "optAkasatana00"
        Me.optAkasatana00.Size = New System.Drawing.Size(68, HidenColGroupNumber)
        Me.optAkasatana00.TabIndex = 0
        Me.optAkasatana00.TabStop = True
        Me.optAkasatana00.Text = "すべて"
        Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana00.UseVisualStyleBackColor = False
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10KeyText = "開始"
        Me.JalnorexFunctionControl1.F10ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F11KeyText = Nothing
        Me.JalnorexFunctionControl1.F11ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F12ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F1ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F2KeyText = "戻る"
        Me.JalnorexFunctionControl1.F2ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F3KeyText = Nothing
        Me.JalnorexFunctionControl1.F3ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F4KeyText = Nothing
        Me.JalnorexFunctionControl1.F4ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F5KeyText = Nothing
        Me.JalnorexFunctionControl1.F5ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F6KeyText = Nothing
        Me.JalnorexFunctionControl1.F6ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F7KeyText = Nothing
        Me.JalnorexFunctionControl1.F7ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F8KeyText = "親子一覧" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ﾌﾟﾚﾋﾞｭｰ"
        Me.JalnorexFunctionControl1.F8ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F9KeyText = "顧問先情報"
        Me.JalnorexFunctionControl1.F9ToolTipText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 633)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF10KeyText = Nothing
        Me.JalnorexFunctionControl1.SF11KeyText = Nothing
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.SF1KeyText = Nothing
        Me.JalnorexFunctionControl1.SF2KeyText = Nothing
        Me.JalnorexFunctionControl1.SF3KeyText = Nothing
        Me.JalnorexFunctionControl1.SF4KeyText = Nothing
        Me.JalnorexFunctionControl1.SF5KeyText = Nothing
        Me.JalnorexFunctionControl1.SF6KeyText = Nothing
        Me.JalnorexFunctionControl1.SF7KeyText = Nothing
        Me.JalnorexFunctionControl1.SF8KeyText = Nothing
        Me.JalnorexFunctionControl1.SF9KeyText = Nothing
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1014, 38)
        Me.JalnorexFunctionControl1.TabIndex = 25
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'btnHyojiKirikae
        '
        Me.btnHyojiKirikae.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHyojiKirikae.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHyojiKirikae.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnHyojiKirikae.Location = New System.Drawing.Point(728, 212)
        Me.btnHyojiKirikae.Name = "btnHyojiKirikae"
        Me.btnHyojiKirikae.Size = New System.Drawing.Size(111, 25)
        Me.btnHyojiKirikae.TabIndex = 4
        Me.btnHyojiKirikae.Text = "表示切替"
        Me.btnHyojiKirikae.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtKomonsakiSelect
        '
        Me.txtKomonsakiSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKomonsakiSelect.CalculateValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.ClearAction = CType(1, GrapeCity.Win.Input.ClearAction)
        Me.txtKomonsakiSelect.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("#####", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKomonsakiSelect.Format = New GrapeCity.Win.Input.NumberFormat("####0.##", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.Location = New System.Drawing.Point(910, 594)
        Me.txtKomonsakiSelect.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtKomonsakiSelect.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.Name = "txtKomonsakiSelect"
        Me.txtKomonsakiSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Ctrl+Add", "Ctrl+Subtract", "Ctrl+Multiply", "Ctrl+Divide", "Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtKomonsakiSelect.Size = New System.Drawing.Size(72, HidenColGroupNumber)
        Me.txtKomonsakiSelect.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.TabIndex = 0
        Me.txtKomonsakiSelect.Value = Nothing
        '
        'btnAllSelected
        '
        Me.btnAllSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAllSelected.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllSelected.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnAllSelected.Location = New System.Drawing.Point(28, 594)
        Me.btnAllSelected.Name = "btnAllSelected"
        Me.btnAllSelected.Size = New System.Drawing.Size(104, 25)
        Me.btnAllSelected.TabIndex = 6
        Me.btnAllSelected.Text = "全て選択"
        Me.btnAllSelected.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'pnlTitleImage
        '
        Me.pnlTitleImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTitleImage.BackgroundImage = CType(resources.GetObject("pnlTitleImage.BackgroundImage"), System.Drawing.Image)
        Me.pnlTitleImage.Controls.Add(Me.lblTitleLabel)
        Me.pnlTitleImage.Location = New System.Drawing.Point(0, 36)
        Me.pnlTitleImage.Name = "pnlTitleImage"
        Me.pnlTitleImage.Size = New System.Drawing.Size(1014, 43)
        Me.pnlTitleImage.TabIndex = 35
        '
        'lblTitleLabel
        '
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(186, Byte), Integer))
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitleLabel.Appearance = Appearance7
        Me.lblTitleLabel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblTitleLabel.Name = "lblTitleLabel"
        Me.lblTitleLabel.Size = New System.Drawing.Size(1016, 43)
        Me.lblTitleLabel.TabIndex = 0
        Me.lblTitleLabel.Text = "顧問先選択"
        '
        'lblShoriJyokyo
        '
        Appearance8.TextHAlignAsString = "Center"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblShoriJyokyo.Appearance = Appearance8
        Me.lblShoriJyokyo.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblShoriJyokyo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShoriJyokyo.Location = New System.Drawing.Point(552, 216)
        Me.lblShoriJyokyo.Name = "lblShoriJyokyo"
        Me.lblShoriJyokyo.Size = New System.Drawing.Size(168, HidenColFukusuJigyoKbn)
        Me.lblShoriJyokyo.TabIndex = 36
        Me.lblShoriJyokyo.Text = "処理実施年月日を表示中"
        Me.lblShoriJyokyo.Visible = False
        '
        'btnDssRirekiKakunin
        '
        Me.btnDssRirekiKakunin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDssRirekiKakunin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssRirekiKakunin.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnDssRirekiKakunin.Location = New System.Drawing.Point(848, 212)
        Me.btnDssRirekiKakunin.Name = "btnDssRirekiKakunin"
        Me.btnDssRirekiKakunin.Size = New System.Drawing.Size(152, 25)
        Me.btnDssRirekiKakunin.TabIndex = 5
        Me.btnDssRirekiKakunin.Text = "電子申告処理状況確認"
        Me.btnDssRirekiKakunin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmKomonsakiSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1014, 694)
        Me.Controls.Add(Me.btnDssRirekiKakunin)
        Me.Controls.Add(Me.lblShoriJyokyo)
        Me.Controls.Add(Me.pnlTitleImage)
        Me.Controls.Add(Me.btnAllSelected)
        Me.Controls.Add(Me.cboNendo)
        Me.Controls.Add(Me.txtKomonsakiSelect)
        Me.Controls.Add(Me.btnHyojiKirikae)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.grpSiborikomi)
        Me.Controls.Add(Me.grpAkasatana)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Controls.Add(Me.lblSyorinendo)
        Me.Controls.Add(Me.WorkBook1)
        Me.Controls.Add(Me.staKomonSelect)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Name = "frmCmmKomonsakiSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "顧問先・処理選択"
        Me.WorkBook1.ResumeLayout(False)
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNendo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSiborikomi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSiborikomi.ResumeLayout(False)
        CType(Me.cboTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKessan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKessan.ResumeLayout(False)
        CType(Me.grpTanto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTanto.ResumeLayout(False)
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAkasatana.ResumeLayout(False)
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitleImage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
