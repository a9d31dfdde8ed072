Partial Class frmCmmTodokedeRenkei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmTodokedeRenkei))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.staMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.CategoryTree = New Jalnorex.Ixvorio.Framework.UI.JalnorexTree
        Me.JalnorexPanel3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.TreePictureBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.CategoryPictureBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.TreeLabelName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.FormSerchLabelName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.KeywordLabelName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.CategoryLabelName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.SerchTextBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.CategorySerchCombo = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
        Me.SerchButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.SerchPictureBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.JalnorexSplitter1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexSplitter
        Me.JalnorexPanel2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.Updatelbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.FormTopButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.WorkBook1 = New GrapeCity.Win.ElTabelle.WorkBook
        Me.SummarySheet = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
        Me.SelectGroupBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.EditPanel = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.CenterRadioButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.EditRadioButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.CreateRadioButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.EditorRadioButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblWarning = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.CategoryTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel3.SuspendLayout()
        CType(Me.SerchTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategorySerchCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel2.SuspendLayout()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        Me.WorkBook1.SuspendLayout()
        CType(Me.SummarySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectGroupBox.SuspendLayout()
        Me.EditPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.IsDisplayBtnTodokede = False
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
        Me.JalnorexHeaderControl1.TabIndex = 54
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 674)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 61
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF12KeyText = "全終了"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 64
        Me.uclBaseFunction.TabStop = False
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Controls.Add(Me.CategoryTree)
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexPanel3)
        Me.JalnorexPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 36)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(200, 600)
        Me.JalnorexPanel1.TabIndex = 0
        '
        'CategoryTree
        '
        Me.CategoryTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CategoryTree.Location = New System.Drawing.Point(0, 168)
        Me.CategoryTree.Name = "CategoryTree"
        Me.CategoryTree.Size = New System.Drawing.Size(200, 432)
        Me.CategoryTree.TabIndex = 3
        '
        'JalnorexPanel3
        '
        Me.JalnorexPanel3.Controls.Add(Me.TreePictureBox)
        Me.JalnorexPanel3.Controls.Add(Me.CategoryPictureBox)
        Me.JalnorexPanel3.Controls.Add(Me.TreeLabelName)
        Me.JalnorexPanel3.Controls.Add(Me.FormSerchLabelName)
        Me.JalnorexPanel3.Controls.Add(Me.KeywordLabelName)
        Me.JalnorexPanel3.Controls.Add(Me.CategoryLabelName)
        Me.JalnorexPanel3.Controls.Add(Me.SerchTextBox)
        Me.JalnorexPanel3.Controls.Add(Me.CategorySerchCombo)
        Me.JalnorexPanel3.Controls.Add(Me.SerchButton)
        Me.JalnorexPanel3.Controls.Add(Me.SerchPictureBox)
        Me.JalnorexPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexPanel3.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexPanel3.Name = "JalnorexPanel3"
        Me.JalnorexPanel3.Size = New System.Drawing.Size(200, 168)
        Me.JalnorexPanel3.TabIndex = 1
        '
        'TreePictureBox
        '
        Me.TreePictureBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.TreePictureBox.Image = CType(resources.GetObject("TreePictureBox.Image"), Object)
        Me.TreePictureBox.Location = New System.Drawing.Point(8, 136)
        Me.TreePictureBox.Name = "TreePictureBox"
        Me.TreePictureBox.Size = New System.Drawing.Size(24, 24)
        Me.TreePictureBox.TabIndex = 63
        '
        'CategoryPictureBox
        '
        Me.CategoryPictureBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.CategoryPictureBox.Image = CType(resources.GetObject("CategoryPictureBox.Image"), Object)
        Me.CategoryPictureBox.Location = New System.Drawing.Point(8, 80)
        Me.CategoryPictureBox.Name = "CategoryPictureBox"
        Me.CategoryPictureBox.Size = New System.Drawing.Size(16, 16)
        Me.CategoryPictureBox.TabIndex = 51
        '
        'TreeLabelName
        '
        Me.TreeLabelName.BackColorInternal = System.Drawing.Color.Transparent
        Me.TreeLabelName.Location = New System.Drawing.Point(32, 144)
        Me.TreeLabelName.Name = "TreeLabelName"
        Me.TreeLabelName.Size = New System.Drawing.Size(96, 16)
        Me.TreeLabelName.TabIndex = 62
        Me.TreeLabelName.Text = "フォームの種類"
        '
        'FormSerchLabelName
        '
        Me.FormSerchLabelName.BackColorInternal = System.Drawing.Color.Transparent
        Me.FormSerchLabelName.Location = New System.Drawing.Point(40, 16)
        Me.FormSerchLabelName.Name = "FormSerchLabelName"
        Me.FormSerchLabelName.Size = New System.Drawing.Size(88, 16)
        Me.FormSerchLabelName.TabIndex = 56
        Me.FormSerchLabelName.Text = "フォーム名検索"
        '
        'KeywordLabelName
        '
        Me.KeywordLabelName.BackColorInternal = System.Drawing.Color.Transparent
        Me.KeywordLabelName.Location = New System.Drawing.Point(8, 40)
        Me.KeywordLabelName.Name = "KeywordLabelName"
        Me.KeywordLabelName.Size = New System.Drawing.Size(120, 16)
        Me.KeywordLabelName.TabIndex = 57
        Me.KeywordLabelName.Text = "キーワード入力欄"
        '
        'CategoryLabelName
        '
        Me.CategoryLabelName.BackColorInternal = System.Drawing.Color.Transparent
        Me.CategoryLabelName.Location = New System.Drawing.Point(24, 80)
        Me.CategoryLabelName.Name = "CategoryLabelName"
        Me.CategoryLabelName.Size = New System.Drawing.Size(120, 16)
        Me.CategoryLabelName.TabIndex = 50
        Me.CategoryLabelName.Text = "種類で絞り込み"
        '
        'SerchTextBox
        '
        Me.SerchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SerchTextBox.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.SerchTextBox.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.SerchTextBox.Location = New System.Drawing.Point(8, 56)
        Me.SerchTextBox.Name = "SerchTextBox"
        Me.SerchTextBox.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.SerchTextBox.Size = New System.Drawing.Size(184, 20)
        Me.SerchTextBox.TabIndex = 0
        '
        'CategorySerchCombo
        '
        Me.CategorySerchCombo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CategorySerchCombo.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.CategorySerchCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategorySerchCombo.Location = New System.Drawing.Point(8, 96)
        Me.CategorySerchCombo.Name = "CategorySerchCombo"
        Me.CategorySerchCombo.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.CategorySerchCombo.Size = New System.Drawing.Size(184, 20)
        Me.CategorySerchCombo.TabIndex = 1
        Me.CategorySerchCombo.Value = ""
        '
        'SerchButton
        '
        Me.SerchButton.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.SerchButton.Location = New System.Drawing.Point(136, 120)
        Me.SerchButton.Name = "SerchButton"
        Me.SerchButton.Size = New System.Drawing.Size(56, 23)
        Me.SerchButton.TabIndex = 2
        Me.SerchButton.Text = "検索"
        Me.SerchButton.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'SerchPictureBox
        '
        Me.SerchPictureBox.BorderShadowColor = System.Drawing.Color.Empty
        Me.SerchPictureBox.Image = CType(resources.GetObject("SerchPictureBox.Image"), Object)
        Me.SerchPictureBox.Location = New System.Drawing.Point(8, 8)
        Me.SerchPictureBox.Name = "SerchPictureBox"
        Me.SerchPictureBox.Size = New System.Drawing.Size(24, 24)
        Me.SerchPictureBox.TabIndex = 60
        '
        'JalnorexSplitter1
        '
        Me.JalnorexSplitter1.BackColor = System.Drawing.Color.Gray
        Me.JalnorexSplitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.JalnorexSplitter1.Location = New System.Drawing.Point(200, 36)
        Me.JalnorexSplitter1.MinExtra = 400
        Me.JalnorexSplitter1.MinSize = 140
        Me.JalnorexSplitter1.Name = "JalnorexSplitter1"
        Me.JalnorexSplitter1.Size = New System.Drawing.Size(3, 600)
        Me.JalnorexSplitter1.TabIndex = 55
        Me.JalnorexSplitter1.TabStop = False
        '
        'JalnorexPanel2
        '
        Me.JalnorexPanel2.AutoScroll = True
        Me.JalnorexPanel2.Controls.Add(Me.lblWarning)
        Me.JalnorexPanel2.Controls.Add(Me.Updatelbl)
        Me.JalnorexPanel2.Controls.Add(Me.FormTopButton)
        Me.JalnorexPanel2.Controls.Add(Me.JalnorexGroupBox2)
        Me.JalnorexPanel2.Controls.Add(Me.WorkBook1)
        Me.JalnorexPanel2.Controls.Add(Me.SelectGroupBox)
        Me.JalnorexPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JalnorexPanel2.Location = New System.Drawing.Point(200, 36)
        Me.JalnorexPanel2.Name = "JalnorexPanel2"
        Me.JalnorexPanel2.Size = New System.Drawing.Size(816, 600)
        Me.JalnorexPanel2.TabIndex = 2
        '
        'Updatelbl
        '
        Me.Updatelbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Right"
        Me.Updatelbl.Appearance = Appearance1
        Appearance2.TextHAlignAsString = "Right"
        Me.Updatelbl.HotTrackAppearance = Appearance2
        Me.Updatelbl.Location = New System.Drawing.Point(512, 8)
        Me.Updatelbl.Name = "Updatelbl"
        Me.Updatelbl.Size = New System.Drawing.Size(296, 24)
        Me.Updatelbl.TabIndex = 65
        '
        'FormTopButton
        '
        Me.FormTopButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FormTopButton.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.FormTopButton.Location = New System.Drawing.Point(640, 56)
        Me.FormTopButton.Name = "FormTopButton"
        Me.FormTopButton.Size = New System.Drawing.Size(160, 23)
        Me.FormTopButton.TabIndex = 8
        Me.FormTopButton.Text = "届出フォーム" & Global.Microsoft.VisualBasic.ChrW(12288) & "トップページ"
        Me.FormTopButton.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexGroupBox2
        '
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox2.ContentAreaAppearance = Appearance3
        Me.JalnorexGroupBox2.ContentPadding.Bottom = 5
        Me.JalnorexGroupBox2.ContentPadding.Left = 5
        Me.JalnorexGroupBox2.ContentPadding.Right = 5
        Me.JalnorexGroupBox2.ContentPadding.Top = 5
        Me.JalnorexGroupBox2.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = Appearance4
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(0, 526)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(816, 74)
        Me.JalnorexGroupBox2.TabIndex = 53
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(8, 8)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(800, 58)
        Me.lblKoteiGuide.TabIndex = 58
        '
        'WorkBook1
        '
        Me.WorkBook1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WorkBook1.Controls.Add(Me.SummarySheet)
        Me.WorkBook1.Location = New System.Drawing.Point(0, 112)
        Me.WorkBook1.Name = "WorkBook1"
        Me.WorkBook1.ShowTabs = False
        Me.WorkBook1.Size = New System.Drawing.Size(816, 410)
        Me.WorkBook1.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook1.TabIndex = 3
        '
        'SummarySheet
        '
        Me.SummarySheet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SummarySheet.Data = CType(resources.GetObject("SummarySheet.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.SummarySheet.HoldBackColor = System.Drawing.Color.Empty
        Me.SummarySheet.HoldForeColor = System.Drawing.Color.Empty
        Me.SummarySheet.Location = New System.Drawing.Point(2, 2)
        Me.SummarySheet.Name = "SummarySheet"
        Me.SummarySheet.Size = New System.Drawing.Size(795, 389)
        Me.SummarySheet.TabIndex = 9
        Me.SummarySheet.TabStop = False
        '
        'SelectGroupBox
        '
        Me.SelectGroupBox.Controls.Add(Me.EditPanel)
        Me.SelectGroupBox.Controls.Add(Me.CreateRadioButton)
        Me.SelectGroupBox.Controls.Add(Me.EditorRadioButton)
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.SelectGroupBox.HeaderAppearance = Appearance5
        Me.SelectGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.SelectGroupBox.Name = "SelectGroupBox"
        Me.SelectGroupBox.Size = New System.Drawing.Size(368, 96)
        Me.SelectGroupBox.TabIndex = 1
        Me.SelectGroupBox.Text = "表示選択"
        '
        'EditPanel
        '
        Me.EditPanel.Controls.Add(Me.CenterRadioButton)
        Me.EditPanel.Controls.Add(Me.EditRadioButton)
        Me.EditPanel.Enabled = False
        Me.EditPanel.Location = New System.Drawing.Point(24, 64)
        Me.EditPanel.Name = "EditPanel"
        Me.EditPanel.Size = New System.Drawing.Size(328, 24)
        Me.EditPanel.TabIndex = 4
        Me.EditPanel.TabStop = True
        '
        'CenterRadioButton
        '
        Me.CenterRadioButton.Location = New System.Drawing.Point(168, 0)
        Me.CenterRadioButton.Name = "CenterRadioButton"
        Me.CenterRadioButton.Size = New System.Drawing.Size(128, 24)
        Me.CenterRadioButton.TabIndex = 7
        Me.CenterRadioButton.Text = "センター保存データ"
        '
        'EditRadioButton
        '
        Me.EditRadioButton.Location = New System.Drawing.Point(24, 0)
        Me.EditRadioButton.Name = "EditRadioButton"
        Me.EditRadioButton.Size = New System.Drawing.Size(144, 24)
        Me.EditRadioButton.TabIndex = 6
        Me.EditRadioButton.TabStop = True
        Me.EditRadioButton.Text = "顧問先ライブラリデータ"
        '
        'CreateRadioButton
        '
        Me.CreateRadioButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.CreateRadioButton.Checked = True
        Me.CreateRadioButton.Location = New System.Drawing.Point(24, 24)
        Me.CreateRadioButton.Name = "CreateRadioButton"
        Me.CreateRadioButton.Size = New System.Drawing.Size(136, 16)
        Me.CreateRadioButton.TabIndex = 4
        Me.CreateRadioButton.TabStop = True
        Me.CreateRadioButton.Text = "新しい帳表を作成する"
        Me.CreateRadioButton.UseVisualStyleBackColor = False
        '
        'EditorRadioButton
        '
        Me.EditorRadioButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.EditorRadioButton.Location = New System.Drawing.Point(24, 40)
        Me.EditorRadioButton.Name = "EditorRadioButton"
        Me.EditorRadioButton.Size = New System.Drawing.Size(176, 24)
        Me.EditorRadioButton.TabIndex = 5
        Me.EditorRadioButton.TabStop = True
        Me.EditorRadioButton.Text = "作成済みの帳表を呼び出す"
        Me.EditorRadioButton.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'lblWarning
        '
        Appearance6.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Appearance = Appearance6
        Me.lblWarning.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblWarning.Location = New System.Drawing.Point(408, 27)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(392, 29)
        Me.lblWarning.TabIndex = 67
        Me.lblWarning.Text = "※ゆりかご倶楽部『届出フォーム』の入力データは自動保存されませんので、作成後は「保存」または「センター保存」を必" & _
            "ずおこなってください。"
        '
        'frmCmmTodokedeRenkei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexSplitter1)
        Me.Controls.Add(Me.JalnorexPanel2)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Name = "frmCmmTodokedeRenkei"
        Me.Text = "届出フォーム連携"
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.CategoryTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel3.ResumeLayout(False)
        CType(Me.SerchTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategorySerchCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel2.ResumeLayout(False)
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        Me.WorkBook1.ResumeLayout(False)
        CType(Me.SummarySheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectGroupBox.ResumeLayout(False)
        Me.EditPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
