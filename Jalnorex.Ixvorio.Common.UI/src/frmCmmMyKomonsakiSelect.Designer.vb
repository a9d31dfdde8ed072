<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmMyKomonsakiSelect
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

    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents optAkasatana00 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana01 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana02 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana03 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana04 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana05 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana06 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana07 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana08 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents JalnorexLabel3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel4 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents cboTanto As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents grpSiborikomi As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblTanto As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKessan As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnEntry As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnDelete As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents txtKomonsakiSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor
    Friend WithEvents optKessan06 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan07 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan03 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan00 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan08 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan04 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan05 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan02 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan01 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan11 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan10 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan09 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKessan12 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents WorkBook1 As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents WorkBook2 As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents ShtKomon As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents optAkasatana10 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana11 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana09 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents btnToUp As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnToDown As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents ShtMyKomon As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents pnlKessan As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents pnlTanto As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmMyKomonsakiSelect))
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.optAkasatana00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optAkasatana11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.grpSiborikomi = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.pnlKessan = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblKessan = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.optKessan12 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optKessan08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.pnlTanto = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblTanto = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.cboTanto = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.JalnorexLabel3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnEntry = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnDelete = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnToUp = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnToDown = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexLabel4 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.txtKomonsakiSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor()
        Me.WorkBook1 = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.ShtMyKomon = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.WorkBook2 = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.ShtKomon = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.optAkasatana09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        CType(Me.grpSiborikomi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSiborikomi.SuspendLayout()
        Me.pnlKessan.SuspendLayout()
        Me.pnlTanto.SuspendLayout()
        CType(Me.cboTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkBook1.SuspendLayout()
        CType(Me.ShtMyKomon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkBook2.SuspendLayout()
        CType(Me.ShtKomon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 0
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F10KeyText = Nothing
        Me.uclBaseFunction.F10ToolTipText = Nothing
        Me.uclBaseFunction.F11KeyText = Nothing
        Me.uclBaseFunction.F11ToolTipText = Nothing
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F12ToolTipText = Nothing
        Me.uclBaseFunction.F1ToolTipText = Nothing
        Me.uclBaseFunction.F2KeyText = "上へ"
        Me.uclBaseFunction.F2ToolTipText = Nothing
        Me.uclBaseFunction.F3KeyText = "下へ"
        Me.uclBaseFunction.F3ToolTipText = Nothing
        Me.uclBaseFunction.F4KeyText = Nothing
        Me.uclBaseFunction.F4ToolTipText = Nothing
        Me.uclBaseFunction.F5KeyText = Nothing
        Me.uclBaseFunction.F5ToolTipText = Nothing
        Me.uclBaseFunction.F6KeyText = "登録"
        Me.uclBaseFunction.F6ToolTipText = Nothing
        Me.uclBaseFunction.F7KeyText = Nothing
        Me.uclBaseFunction.F7ToolTipText = Nothing
        Me.uclBaseFunction.F8KeyText = "削除"
        Me.uclBaseFunction.F8ToolTipText = Nothing
        Me.uclBaseFunction.F9KeyText = Nothing
        Me.uclBaseFunction.F9ToolTipText = Nothing
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 635)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF10KeyText = Nothing
        Me.uclBaseFunction.SF11KeyText = Nothing
        Me.uclBaseFunction.SF12KeyText = Nothing
        Me.uclBaseFunction.SF2KeyText = Nothing
        Me.uclBaseFunction.SF3KeyText = Nothing
        Me.uclBaseFunction.SF4KeyText = Nothing
        Me.uclBaseFunction.SF5KeyText = Nothing
        Me.uclBaseFunction.SF6KeyText = Nothing
        Me.uclBaseFunction.SF7KeyText = Nothing
        Me.uclBaseFunction.SF8KeyText = Nothing
        Me.uclBaseFunction.SF9KeyText = Nothing
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 0
        Me.uclBaseFunction.TabStop = False
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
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
        Me.uclBaseHeader.TabIndex = 0
        Me.uclBaseHeader.TabStop = False
        '
        'optAkasatana00
        '
        Me.optAkasatana00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana00.Checked = True
        Me.optAkasatana00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana00.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana00.Location = New System.Drawing.Point(553, 156)
        Me.optAkasatana00.Name = "optAkasatana00"
        Me.optAkasatana00.Size = New System.Drawing.Size(52, 24)
        Me.optAkasatana00.TabIndex = 16
        Me.optAkasatana00.TabStop = True
        Me.optAkasatana00.Text = "すべて"
        Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana01
        '
        Me.optAkasatana01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana01.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana01.Location = New System.Drawing.Point(604, 156)
        Me.optAkasatana01.Name = "optAkasatana01"
        Me.optAkasatana01.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana01.TabIndex = 17
        Me.optAkasatana01.Text = "あ"
        Me.optAkasatana01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana02
        '
        Me.optAkasatana02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana02.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana02.Location = New System.Drawing.Point(633, 156)
        Me.optAkasatana02.Name = "optAkasatana02"
        Me.optAkasatana02.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana02.TabIndex = 18
        Me.optAkasatana02.Text = "か"
        Me.optAkasatana02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana03
        '
        Me.optAkasatana03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana03.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana03.Location = New System.Drawing.Point(662, 156)
        Me.optAkasatana03.Name = "optAkasatana03"
        Me.optAkasatana03.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana03.TabIndex = 19
        Me.optAkasatana03.Text = "さ"
        Me.optAkasatana03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana04
        '
        Me.optAkasatana04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana04.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana04.Location = New System.Drawing.Point(691, 156)
        Me.optAkasatana04.Name = "optAkasatana04"
        Me.optAkasatana04.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana04.TabIndex = 20
        Me.optAkasatana04.Text = "た"
        Me.optAkasatana04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana05
        '
        Me.optAkasatana05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana05.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana05.Location = New System.Drawing.Point(720, 156)
        Me.optAkasatana05.Name = "optAkasatana05"
        Me.optAkasatana05.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana05.TabIndex = 21
        Me.optAkasatana05.Text = "な"
        Me.optAkasatana05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana06
        '
        Me.optAkasatana06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana06.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana06.Location = New System.Drawing.Point(749, 156)
        Me.optAkasatana06.Name = "optAkasatana06"
        Me.optAkasatana06.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana06.TabIndex = 22
        Me.optAkasatana06.Text = "は"
        Me.optAkasatana06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana07
        '
        Me.optAkasatana07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana07.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana07.Location = New System.Drawing.Point(778, 156)
        Me.optAkasatana07.Name = "optAkasatana07"
        Me.optAkasatana07.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana07.TabIndex = 23
        Me.optAkasatana07.Text = "ま"
        Me.optAkasatana07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana08
        '
        Me.optAkasatana08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana08.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana08.Location = New System.Drawing.Point(807, 156)
        Me.optAkasatana08.Name = "optAkasatana08"
        Me.optAkasatana08.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana08.TabIndex = 24
        Me.optAkasatana08.Text = "や"
        Me.optAkasatana08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana10
        '
        Me.optAkasatana10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana10.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana10.Location = New System.Drawing.Point(865, 156)
        Me.optAkasatana10.Name = "optAkasatana10"
        Me.optAkasatana10.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana10.TabIndex = 26
        Me.optAkasatana10.Text = "わ"
        Me.optAkasatana10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optAkasatana11
        '
        Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana11.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana11.Location = New System.Drawing.Point(894, 156)
        Me.optAkasatana11.Name = "optAkasatana11"
        Me.optAkasatana11.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana11.TabIndex = 27
        Me.optAkasatana11.Text = "他"
        Me.optAkasatana11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSiborikomi
        '
        Me.grpSiborikomi.Controls.Add(Me.pnlKessan)
        Me.grpSiborikomi.Controls.Add(Me.pnlTanto)
        Me.grpSiborikomi.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.grpSiborikomi.HeaderAppearance = Appearance1
        Me.grpSiborikomi.Location = New System.Drawing.Point(544, 56)
        Me.grpSiborikomi.Name = "grpSiborikomi"
        Me.grpSiborikomi.Size = New System.Drawing.Size(468, 88)
        Me.grpSiborikomi.TabIndex = 0
        Me.grpSiborikomi.Text = "絞込検索"
        '
        'pnlKessan
        '
        Me.pnlKessan.Controls.Add(Me.lblKessan)
        Me.pnlKessan.Controls.Add(Me.optKessan12)
        Me.pnlKessan.Controls.Add(Me.optKessan01)
        Me.pnlKessan.Controls.Add(Me.optKessan11)
        Me.pnlKessan.Controls.Add(Me.optKessan02)
        Me.pnlKessan.Controls.Add(Me.optKessan06)
        Me.pnlKessan.Controls.Add(Me.optKessan05)
        Me.pnlKessan.Controls.Add(Me.optKessan07)
        Me.pnlKessan.Controls.Add(Me.optKessan09)
        Me.pnlKessan.Controls.Add(Me.optKessan03)
        Me.pnlKessan.Controls.Add(Me.optKessan10)
        Me.pnlKessan.Controls.Add(Me.optKessan00)
        Me.pnlKessan.Controls.Add(Me.optKessan04)
        Me.pnlKessan.Controls.Add(Me.optKessan08)
        Me.pnlKessan.Location = New System.Drawing.Point(8, 51)
        Me.pnlKessan.Name = "pnlKessan"
        Me.pnlKessan.Size = New System.Drawing.Size(454, 24)
        Me.pnlKessan.TabIndex = 1
        '
        'lblKessan
        '
        Me.lblKessan.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblKessan.Location = New System.Drawing.Point(0, 5)
        Me.lblKessan.Name = "lblKessan"
        Me.lblKessan.Size = New System.Drawing.Size(56, 20)
        Me.lblKessan.TabIndex = 0
        Me.lblKessan.Text = "決算月"
        '
        'optKessan12
        '
        Me.optKessan12.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan12.Location = New System.Drawing.Point(407, 0)
        Me.optKessan12.Name = "optKessan12"
        Me.optKessan12.Size = New System.Drawing.Size(28, 24)
        Me.optKessan12.TabIndex = 15
        Me.optKessan12.Text = "12"
        Me.optKessan12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan01
        '
        Me.optKessan01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan01.Location = New System.Drawing.Point(111, 0)
        Me.optKessan01.Name = "optKessan01"
        Me.optKessan01.Size = New System.Drawing.Size(28, 24)
        Me.optKessan01.TabIndex = 4
        Me.optKessan01.Text = "1"
        Me.optKessan01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan11
        '
        Me.optKessan11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan11.Location = New System.Drawing.Point(381, 0)
        Me.optKessan11.Name = "optKessan11"
        Me.optKessan11.Size = New System.Drawing.Size(28, 24)
        Me.optKessan11.TabIndex = 14
        Me.optKessan11.Text = "11"
        Me.optKessan11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan02
        '
        Me.optKessan02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan02.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan02.Location = New System.Drawing.Point(138, 0)
        Me.optKessan02.Name = "optKessan02"
        Me.optKessan02.Size = New System.Drawing.Size(28, 24)
        Me.optKessan02.TabIndex = 5
        Me.optKessan02.Text = "2"
        Me.optKessan02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan06
        '
        Me.optKessan06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan06.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan06.Location = New System.Drawing.Point(246, 0)
        Me.optKessan06.Name = "optKessan06"
        Me.optKessan06.Size = New System.Drawing.Size(28, 24)
        Me.optKessan06.TabIndex = 9
        Me.optKessan06.Text = "6"
        Me.optKessan06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan05
        '
        Me.optKessan05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan05.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan05.Location = New System.Drawing.Point(219, 0)
        Me.optKessan05.Name = "optKessan05"
        Me.optKessan05.Size = New System.Drawing.Size(28, 24)
        Me.optKessan05.TabIndex = 8
        Me.optKessan05.Text = "5"
        Me.optKessan05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan07
        '
        Me.optKessan07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan07.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan07.Location = New System.Drawing.Point(273, 0)
        Me.optKessan07.Name = "optKessan07"
        Me.optKessan07.Size = New System.Drawing.Size(28, 24)
        Me.optKessan07.TabIndex = 10
        Me.optKessan07.Text = "7"
        Me.optKessan07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan09
        '
        Me.optKessan09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan09.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan09.Location = New System.Drawing.Point(327, 0)
        Me.optKessan09.Name = "optKessan09"
        Me.optKessan09.Size = New System.Drawing.Size(28, 24)
        Me.optKessan09.TabIndex = 12
        Me.optKessan09.Text = "9"
        Me.optKessan09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan03
        '
        Me.optKessan03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan03.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan03.Location = New System.Drawing.Point(165, 0)
        Me.optKessan03.Name = "optKessan03"
        Me.optKessan03.Size = New System.Drawing.Size(28, 24)
        Me.optKessan03.TabIndex = 6
        Me.optKessan03.Text = "3"
        Me.optKessan03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan10
        '
        Me.optKessan10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan10.Location = New System.Drawing.Point(354, 0)
        Me.optKessan10.Name = "optKessan10"
        Me.optKessan10.Size = New System.Drawing.Size(28, 24)
        Me.optKessan10.TabIndex = 13
        Me.optKessan10.Text = "10"
        Me.optKessan10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan00
        '
        Me.optKessan00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan00.Checked = True
        Me.optKessan00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan00.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan00.Location = New System.Drawing.Point(60, 0)
        Me.optKessan00.Name = "optKessan00"
        Me.optKessan00.Size = New System.Drawing.Size(52, 24)
        Me.optKessan00.TabIndex = 3
        Me.optKessan00.TabStop = True
        Me.optKessan00.Text = "すべて"
        Me.optKessan00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan04
        '
        Me.optKessan04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan04.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan04.Location = New System.Drawing.Point(192, 0)
        Me.optKessan04.Name = "optKessan04"
        Me.optKessan04.Size = New System.Drawing.Size(28, 24)
        Me.optKessan04.TabIndex = 7
        Me.optKessan04.Text = "4"
        Me.optKessan04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optKessan08
        '
        Me.optKessan08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKessan08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKessan08.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKessan08.Location = New System.Drawing.Point(300, 0)
        Me.optKessan08.Name = "optKessan08"
        Me.optKessan08.Size = New System.Drawing.Size(28, 24)
        Me.optKessan08.TabIndex = 11
        Me.optKessan08.Text = "8"
        Me.optKessan08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTanto
        '
        Me.pnlTanto.Controls.Add(Me.lblTanto)
        Me.pnlTanto.Controls.Add(Me.cboTanto)
        Me.pnlTanto.Location = New System.Drawing.Point(8, 24)
        Me.pnlTanto.Name = "pnlTanto"
        Me.pnlTanto.Size = New System.Drawing.Size(454, 22)
        Me.pnlTanto.TabIndex = 0
        '
        'lblTanto
        '
        Me.lblTanto.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblTanto.Location = New System.Drawing.Point(0, 3)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Size = New System.Drawing.Size(56, 20)
        Me.lblTanto.TabIndex = 0
        Me.lblTanto.Text = "担当者"
        '
        'cboTanto
        '
        Me.cboTanto.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.cboTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanto.Location = New System.Drawing.Point(60, 0)
        Me.cboTanto.Name = "cboTanto"
        Me.cboTanto.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.cboTanto.Size = New System.Drawing.Size(140, 20)
        Me.cboTanto.TabIndex = 2
        Me.cboTanto.Value = ""
        '
        'JalnorexLabel3
        '
        Me.JalnorexLabel3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.JalnorexLabel3.Location = New System.Drawing.Point(40, 160)
        Me.JalnorexLabel3.Name = "JalnorexLabel3"
        Me.JalnorexLabel3.Size = New System.Drawing.Size(308, 20)
        Me.JalnorexLabel3.TabIndex = 0
        Me.JalnorexLabel3.Text = "My顧問先情報一覧"
        '
        'btnEntry
        '
        Me.btnEntry.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEntry.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnEntry.Location = New System.Drawing.Point(456, 248)
        Me.btnEntry.Name = "btnEntry"
        Me.btnEntry.Size = New System.Drawing.Size(72, 32)
        Me.btnEntry.TabIndex = 29
        Me.btnEntry.Text = "登録"
        Me.btnEntry.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnDelete
        '
        Me.btnDelete.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDelete.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnDelete.Location = New System.Drawing.Point(456, 296)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 32)
        Me.btnDelete.TabIndex = 31
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnToUp
        '
        Me.btnToUp.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnToUp.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnToUp.Location = New System.Drawing.Point(456, 344)
        Me.btnToUp.Name = "btnToUp"
        Me.btnToUp.Size = New System.Drawing.Size(72, 32)
        Me.btnToUp.TabIndex = 32
        Me.btnToUp.Text = "上へ"
        Me.btnToUp.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnToDown
        '
        Me.btnToDown.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnToDown.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnToDown.Location = New System.Drawing.Point(456, 392)
        Me.btnToDown.Name = "btnToDown"
        Me.btnToDown.Size = New System.Drawing.Size(72, 32)
        Me.btnToDown.TabIndex = 33
        Me.btnToDown.Text = "下へ"
        Me.btnToDown.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexLabel4
        '
        Me.JalnorexLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexLabel4.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.JalnorexLabel4.Location = New System.Drawing.Point(772, 604)
        Me.JalnorexLabel4.Name = "JalnorexLabel4"
        Me.JalnorexLabel4.Size = New System.Drawing.Size(116, 16)
        Me.JalnorexLabel4.TabIndex = 0
        Me.JalnorexLabel4.Text = "処理顧問先選択"
        Me.JalnorexLabel4.Visible = False
        '
        'txtKomonsakiSelect
        '
        Me.txtKomonsakiSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKomonsakiSelect.CalculateValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.ClearAction = CType(1, GrapeCity.Win.Input.ClearAction)
        Me.txtKomonsakiSelect.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("####0", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtKomonsakiSelect.Format = New GrapeCity.Win.Input.NumberFormat("####0", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.Location = New System.Drawing.Point(892, 596)
        Me.txtKomonsakiSelect.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtKomonsakiSelect.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.Name = "txtKomonsakiSelect"
        Me.txtKomonsakiSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Ctrl+Add", "Ctrl+Subtract", "Ctrl+Multiply", "Ctrl+Divide", "Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1024, GrapeCity.Win.Input.KeyActions), CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtKomonsakiSelect.Size = New System.Drawing.Size(72, 24)
        Me.txtKomonsakiSelect.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.TabIndex = 0
        Me.txtKomonsakiSelect.Value = Nothing
        '
        'WorkBook1
        '
        Me.WorkBook1.Controls.Add(Me.ShtMyKomon)
        Me.WorkBook1.Location = New System.Drawing.Point(36, 180)
        Me.WorkBook1.Name = "WorkBook1"
        Me.WorkBook1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.WorkBook1.ShowTabs = False
        Me.WorkBook1.Size = New System.Drawing.Size(391, 396)
        Me.WorkBook1.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook1.TabIndex = 30
        '
        'ShtMyKomon
        '
        Me.ShtMyKomon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ShtMyKomon.Data = CType(resources.GetObject("ShtMyKomon.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.ShtMyKomon.HoldBackColor = System.Drawing.Color.Empty
        Me.ShtMyKomon.HoldForeColor = System.Drawing.Color.Empty
        Me.ShtMyKomon.Location = New System.Drawing.Point(2, 2)
        Me.ShtMyKomon.Name = "ShtMyKomon"
        Me.ShtMyKomon.Size = New System.Drawing.Size(370, 392)
        Me.ShtMyKomon.TabIndex = 30
        '
        'WorkBook2
        '
        Me.WorkBook2.Controls.Add(Me.ShtKomon)
        Me.WorkBook2.Location = New System.Drawing.Point(552, 180)
        Me.WorkBook2.Name = "WorkBook2"
        Me.WorkBook2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.WorkBook2.ShowTabs = False
        Me.WorkBook2.Size = New System.Drawing.Size(391, 396)
        Me.WorkBook2.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook2.TabIndex = 28
        '
        'ShtKomon
        '
        Me.ShtKomon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ShtKomon.Data = CType(resources.GetObject("ShtKomon.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.ShtKomon.HoldBackColor = System.Drawing.Color.Empty
        Me.ShtKomon.HoldForeColor = System.Drawing.Color.Empty
        Me.ShtKomon.Location = New System.Drawing.Point(2, 2)
        Me.ShtKomon.Name = "ShtKomon"
        Me.ShtKomon.Size = New System.Drawing.Size(370, 392)
        Me.ShtKomon.TabIndex = 28
        '
        'optAkasatana09
        '
        Me.optAkasatana09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana09.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana09.Location = New System.Drawing.Point(836, 156)
        Me.optAkasatana09.Name = "optAkasatana09"
        Me.optAkasatana09.Size = New System.Drawing.Size(30, 24)
        Me.optAkasatana09.TabIndex = 25
        Me.optAkasatana09.Text = "ら"
        Me.optAkasatana09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCmmMyKomonsakiSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.WorkBook2)
        Me.Controls.Add(Me.WorkBook1)
        Me.Controls.Add(Me.txtKomonsakiSelect)
        Me.Controls.Add(Me.JalnorexLabel4)
        Me.Controls.Add(Me.btnToDown)
        Me.Controls.Add(Me.btnToUp)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEntry)
        Me.Controls.Add(Me.JalnorexLabel3)
        Me.Controls.Add(Me.grpSiborikomi)
        Me.Controls.Add(Me.optAkasatana11)
        Me.Controls.Add(Me.optAkasatana10)
        Me.Controls.Add(Me.optAkasatana08)
        Me.Controls.Add(Me.optAkasatana07)
        Me.Controls.Add(Me.optAkasatana06)
        Me.Controls.Add(Me.optAkasatana05)
        Me.Controls.Add(Me.optAkasatana04)
        Me.Controls.Add(Me.optAkasatana03)
        Me.Controls.Add(Me.optAkasatana02)
        Me.Controls.Add(Me.optAkasatana01)
        Me.Controls.Add(Me.optAkasatana00)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.optAkasatana09)
        Me.Name = "frmCmmMyKomonsakiSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My顧問先情報"
        CType(Me.grpSiborikomi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSiborikomi.ResumeLayout(False)
        Me.pnlKessan.ResumeLayout(False)
        Me.pnlTanto.ResumeLayout(False)
        CType(Me.cboTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkBook1.ResumeLayout(False)
        CType(Me.ShtMyKomon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkBook2.ResumeLayout(False)
        CType(Me.ShtKomon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
