<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDataListSelect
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

  Friend WithEvents grpAkasatana As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
  Friend WithEvents optAkasatana11 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana10 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana09 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana08 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana07 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana06 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana05 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana04 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana03 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana02 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana01 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents optAkasatana00 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
  Friend WithEvents lblNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
  Friend WithEvents cboNendoSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
  Friend WithEvents btnAllSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
  Friend WithEvents dgdKomonsakiSelect As GrapeCity.Win.ElTabelle.WorkBook
  Friend WithEvents shtKomonsakiSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
  Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
  Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
  Friend WithEvents JalnorexLabel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
  Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
  Friend WithEvents txtSelectKomonsakiID As Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor

  'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmDataListSelect))
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.dgdKomonsakiSelect = New GrapeCity.Win.ElTabelle.WorkBook()
    Me.shtKomonsakiSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
    Me.grpAkasatana = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
    Me.optAkasatana11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.optAkasatana00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
    Me.lblNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
    Me.cboNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
    Me.btnAllSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
    Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
    Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
    Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
    Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
    Me.txtSelectKomonsakiID = New Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor()
    Me.dgdKomonsakiSelect.SuspendLayout()
    CType(Me.shtKomonsakiSelect, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpAkasatana.SuspendLayout()
    CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSelectKomonsakiID, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dgdKomonsakiSelect
    '
    Me.dgdKomonsakiSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgdKomonsakiSelect.Controls.Add(Me.shtKomonsakiSelect)
    Me.dgdKomonsakiSelect.KeepHighlighted = False
    Me.dgdKomonsakiSelect.Location = New System.Drawing.Point(24, 152)
    Me.dgdKomonsakiSelect.Name = "dgdKomonsakiSelect"
    Me.dgdKomonsakiSelect.ShowTabs = False
    Me.dgdKomonsakiSelect.Size = New System.Drawing.Size(968, 337)
    Me.dgdKomonsakiSelect.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.dgdKomonsakiSelect.TabIndex = 116
    Me.dgdKomonsakiSelect.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.NormalNoTabs
    '
    'shtKomonsakiSelect
    '
    Me.shtKomonsakiSelect.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.shtKomonsakiSelect.Data = CType(resources.GetObject("shtKomonsakiSelect.Data"), GrapeCity.Win.ElTabelle.SheetData)
    Me.shtKomonsakiSelect.HoldBackColor = System.Drawing.Color.Empty
    Me.shtKomonsakiSelect.HoldForeColor = System.Drawing.Color.Empty
    Me.shtKomonsakiSelect.Location = New System.Drawing.Point(2, 2)
    Me.shtKomonsakiSelect.Name = "shtKomonsakiSelect"
    Me.shtKomonsakiSelect.Size = New System.Drawing.Size(947, 316)
    Me.shtKomonsakiSelect.TabIndex = 0
    '
    'grpAkasatana
    '
    Me.grpAkasatana.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded4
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
    Appearance11.ForeColor = System.Drawing.Color.Blue
    Me.grpAkasatana.HeaderAppearance = Appearance11
    Me.grpAkasatana.Location = New System.Drawing.Point(12, 120)
    Me.grpAkasatana.Name = "grpAkasatana"
    Me.grpAkasatana.Size = New System.Drawing.Size(448, 32)
    Me.grpAkasatana.TabIndex = 111
    '
    'optAkasatana11
    '
    Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana11.Location = New System.Drawing.Point(389, 8)
    Me.optAkasatana11.Name = "optAkasatana11"
    Me.optAkasatana11.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana11.TabIndex = 12
    Me.optAkasatana11.TabStop = True
    Me.optAkasatana11.Text = "他"
    Me.optAkasatana11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana10
    '
    Me.optAkasatana10.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana10.Location = New System.Drawing.Point(358, 8)
    Me.optAkasatana10.Name = "optAkasatana10"
    Me.optAkasatana10.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana10.TabIndex = 11
    Me.optAkasatana10.TabStop = True
    Me.optAkasatana10.Text = "わ"
    Me.optAkasatana10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana09
    '
    Me.optAkasatana09.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana09.Location = New System.Drawing.Point(327, 8)
    Me.optAkasatana09.Name = "optAkasatana09"
    Me.optAkasatana09.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana09.TabIndex = 10
    Me.optAkasatana09.TabStop = True
    Me.optAkasatana09.Text = "ら"
    Me.optAkasatana09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana08
    '
    Me.optAkasatana08.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana08.Location = New System.Drawing.Point(296, 8)
    Me.optAkasatana08.Name = "optAkasatana08"
    Me.optAkasatana08.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana08.TabIndex = 9
    Me.optAkasatana08.TabStop = True
    Me.optAkasatana08.Text = "や"
    Me.optAkasatana08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana07
    '
    Me.optAkasatana07.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana07.Location = New System.Drawing.Point(265, 8)
    Me.optAkasatana07.Name = "optAkasatana07"
    Me.optAkasatana07.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana07.TabIndex = 8
    Me.optAkasatana07.TabStop = True
    Me.optAkasatana07.Text = "ま"
    Me.optAkasatana07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana06
    '
    Me.optAkasatana06.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana06.Location = New System.Drawing.Point(234, 8)
    Me.optAkasatana06.Name = "optAkasatana06"
    Me.optAkasatana06.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana06.TabIndex = 7
    Me.optAkasatana06.TabStop = True
    Me.optAkasatana06.Text = "は"
    Me.optAkasatana06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana05
    '
    Me.optAkasatana05.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana05.Location = New System.Drawing.Point(203, 8)
    Me.optAkasatana05.Name = "optAkasatana05"
    Me.optAkasatana05.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana05.TabIndex = 6
    Me.optAkasatana05.TabStop = True
    Me.optAkasatana05.Text = "な"
    Me.optAkasatana05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana04
    '
    Me.optAkasatana04.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana04.Location = New System.Drawing.Point(172, 8)
    Me.optAkasatana04.Name = "optAkasatana04"
    Me.optAkasatana04.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana04.TabIndex = 5
    Me.optAkasatana04.TabStop = True
    Me.optAkasatana04.Text = "た"
    Me.optAkasatana04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana03
    '
    Me.optAkasatana03.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana03.Location = New System.Drawing.Point(141, 8)
    Me.optAkasatana03.Name = "optAkasatana03"
    Me.optAkasatana03.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana03.TabIndex = 4
    Me.optAkasatana03.TabStop = True
    Me.optAkasatana03.Text = "さ"
    Me.optAkasatana03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana02
    '
    Me.optAkasatana02.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana02.Location = New System.Drawing.Point(110, 8)
    Me.optAkasatana02.Name = "optAkasatana02"
    Me.optAkasatana02.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana02.TabIndex = 3
    Me.optAkasatana02.TabStop = True
    Me.optAkasatana02.Text = "か"
    Me.optAkasatana02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana01
    '
    Me.optAkasatana01.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana01.Location = New System.Drawing.Point(79, 8)
    Me.optAkasatana01.Name = "optAkasatana01"
    Me.optAkasatana01.Size = New System.Drawing.Size(32, 24)
    Me.optAkasatana01.TabIndex = 2
    Me.optAkasatana01.TabStop = True
    Me.optAkasatana01.Text = "あ"
    Me.optAkasatana01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'optAkasatana00
    '
    Me.optAkasatana00.Appearance = System.Windows.Forms.Appearance.Button
    Me.optAkasatana00.Checked = True
    Me.optAkasatana00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.optAkasatana00.Location = New System.Drawing.Point(12, 8)
    Me.optAkasatana00.Name = "optAkasatana00"
    Me.optAkasatana00.Size = New System.Drawing.Size(68, 24)
    Me.optAkasatana00.TabIndex = 1
    Me.optAkasatana00.TabStop = True
    Me.optAkasatana00.Text = "すべて"
    Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblNendoSelect
    '
    Appearance12.TextHAlignAsString = "Center"
    Appearance12.TextVAlignAsString = "Middle"
    Me.lblNendoSelect.Appearance = Appearance12
    Me.lblNendoSelect.Location = New System.Drawing.Point(24, 48)
    Me.lblNendoSelect.Name = "lblNendoSelect"
    Me.lblNendoSelect.Size = New System.Drawing.Size(80, 24)
    Me.lblNendoSelect.TabIndex = 114
    Me.lblNendoSelect.Text = "処理年度 ："
    '
    'cboNendoSelect
    '
    Me.cboNendoSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.cboNendoSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Simple
    Me.cboNendoSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboNendoSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cboNendoSelect.Location = New System.Drawing.Point(112, 49)
    Me.cboNendoSelect.Name = "cboNendoSelect"
    Me.cboNendoSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
    Me.cboNendoSelect.Size = New System.Drawing.Size(125, 23)
    Me.cboNendoSelect.TabIndex = 13
    Me.cboNendoSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
    Me.cboNendoSelect.Value = ""
    '
    'btnAllSelect
    '
    Me.btnAllSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnAllSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
    Me.btnAllSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnAllSelect.Location = New System.Drawing.Point(24, 497)
    Me.btnAllSelect.Name = "btnAllSelect"
    Me.btnAllSelect.Size = New System.Drawing.Size(96, 32)
    Me.btnAllSelect.TabIndex = 14
    Me.btnAllSelect.Text = "全て選択"
    Me.btnAllSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
    '
    'uclBaseHeader
    '
    Me.uclBaseHeader.ActiveSubSystem = ""
    Me.uclBaseHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uclBaseHeader.BackColor = System.Drawing.Color.White
    Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
    Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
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
    Me.uclBaseHeader.Size = New System.Drawing.Size(1016, 36)
    Me.uclBaseHeader.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.uclBaseHeader.TabIndex = 117
    Me.uclBaseHeader.TabStop = False
    '
    'JalnorexStatusBar1
    '
    Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 667)
    Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
    Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
    Me.JalnorexStatusBar1.StatusPanelLoad = ""
    Me.JalnorexStatusBar1.TabIndex = 118
    '
    'JalnorexFunctionControl1
    '
    Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.JalnorexFunctionControl1.F10KeyText = "開始"
    Me.JalnorexFunctionControl1.F12KeyText = "閉じる"
    Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
    Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
    Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
    Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
    Me.JalnorexFunctionControl1.TabIndex = 119
    Me.JalnorexFunctionControl1.TabStop = False
    '
    'JalnorexLabel1
    '
    Me.JalnorexLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance13.TextVAlignAsString = "Middle"
    Me.JalnorexLabel1.Appearance = Appearance13
    Me.JalnorexLabel1.Location = New System.Drawing.Point(792, 569)
    Me.JalnorexLabel1.Name = "JalnorexLabel1"
    Me.JalnorexLabel1.Size = New System.Drawing.Size(120, 23)
    Me.JalnorexLabel1.TabIndex = 121
    Me.JalnorexLabel1.Text = "処理顧問先選択"
    '
    'txtSelectKomonsakiID
    '
    Me.txtSelectKomonsakiID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtSelectKomonsakiID.CalculateValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.txtSelectKomonsakiID.ClearAction = GrapeCity.Win.Input.ClearAction.ClearAll
    Me.txtSelectKomonsakiID.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("#####", "", "", "-", "", "0", "")
    Me.txtSelectKomonsakiID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Default, False, GrapeCity.Win.Input.Visibility.Hidden, System.Windows.Forms.FlatStyle.System)
    Me.txtSelectKomonsakiID.Format = New GrapeCity.Win.Input.NumberFormat("#####", "", "", "-", "", "0", "")
    Me.txtSelectKomonsakiID.Location = New System.Drawing.Point(904, 568)
    Me.txtSelectKomonsakiID.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
    Me.txtSelectKomonsakiID.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
    Me.txtSelectKomonsakiID.Name = "txtSelectKomonsakiID"
    Me.txtSelectKomonsakiID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Ctrl+Add", "Ctrl+Subtract", "Ctrl+Multiply", "Ctrl+Divide", "Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.None, GrapeCity.Win.Input.KeyActions.None, GrapeCity.Win.Input.KeyActions.None, GrapeCity.Win.Input.KeyActions.None, GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
    Me.txtSelectKomonsakiID.Size = New System.Drawing.Size(64, 24)
    Me.txtSelectKomonsakiID.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Default, False, GrapeCity.Win.Input.Visibility.Hidden, System.Windows.Forms.FlatStyle.System)
    Me.txtSelectKomonsakiID.TabIndex = 0
    Me.txtSelectKomonsakiID.Value = Nothing
    '
    'frmCmmDataListSelect
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(1016, 689)
    Me.Controls.Add(Me.txtSelectKomonsakiID)
    Me.Controls.Add(Me.JalnorexLabel1)
    Me.Controls.Add(Me.JalnorexFunctionControl1)
    Me.Controls.Add(Me.JalnorexStatusBar1)
    Me.Controls.Add(Me.uclBaseHeader)
    Me.Controls.Add(Me.btnAllSelect)
    Me.Controls.Add(Me.cboNendoSelect)
    Me.Controls.Add(Me.dgdKomonsakiSelect)
    Me.Controls.Add(Me.grpAkasatana)
    Me.Controls.Add(Me.lblNendoSelect)
    Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormID = "frmCmmDataListSelect"
    Me.Name = "frmCmmDataListSelect"
    Me.Text = "データの一覧・選択"
    Me.dgdKomonsakiSelect.ResumeLayout(False)
    CType(Me.shtKomonsakiSelect, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpAkasatana.ResumeLayout(False)
    CType(Me.cboNendoSelect, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSelectKomonsakiID, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
