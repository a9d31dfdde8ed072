<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmKomonsakiRenkeiSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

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

    Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents staMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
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
    Friend WithEvents shtDorveraSheet As Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
    Friend WithEvents shtKomonsakiRenkeiSheet As Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
    Friend WithEvents grpHojinKojin As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optKojin As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optHojin As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAll As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents btnAutoRenkei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnClear As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmKomonsakiRenkeiSettei))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim CustomToolTipDataCollection1 As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim CustomToolTipDataCollection2 As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.staMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
        Me.btnAutoRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnClear = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.grpAkasatana = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optAkasatana11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.grpHojinKojin = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optKojin = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optHojin = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.shtDorveraSheet = New Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
        Me.shtKomonsakiRenkeiSheet = New Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAkasatana.SuspendLayout()
        CType(Me.grpHojinKojin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHojinKojin.SuspendLayout()
        CType(Me.shtDorveraSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtKomonsakiRenkeiSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseHeader.GyomuName = "顧問先連携設定画面"
        Me.uclBaseHeader.IsDisplayKomonInfo = False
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
        Me.uclBaseHeader.TabIndex = 8
        Me.uclBaseHeader.TabStop = False
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 674)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 10
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F10KeyText = "連携実行"
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F7KeyText = "自動設定"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 7
        Me.uclBaseFunction.TabStop = False
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblKoteiGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.lblKoteiGuide.FixGuideString = resources.GetString("lblKoteiGuide.FixGuideString")
        Me.lblKoteiGuide.Location = New System.Drawing.Point(0, 561)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1016, 75)
        Me.lblKoteiGuide.TabIndex = 9
        Me.lblKoteiGuide.TabStop = False
        Me.lblKoteiGuide.UseConfirmArea = False
        '
        'btnAutoRenkei
        '
        Me.btnAutoRenkei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAutoRenkei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAutoRenkei.Location = New System.Drawing.Point(305, 192)
        Me.btnAutoRenkei.Name = "btnAutoRenkei"
        Me.btnAutoRenkei.Size = New System.Drawing.Size(64, 48)
        Me.btnAutoRenkei.TabIndex = 3
        Me.btnAutoRenkei.Text = "自動"
        Me.btnAutoRenkei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnSettei
        '
        Me.btnSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSettei.Location = New System.Drawing.Point(305, 272)
        Me.btnSettei.Name = "btnSettei"
        Me.btnSettei.Size = New System.Drawing.Size(64, 32)
        Me.btnSettei.TabIndex = 4
        Me.btnSettei.Text = "設定→"
        Me.btnSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClear
        '
        Me.btnClear.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(305, 312)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(64, 32)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnClear.Visible = False
        '
        'grpAkasatana
        '
        Me.grpAkasatana.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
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
        Appearance12.ForeColor = System.Drawing.Color.Blue
        Me.grpAkasatana.HeaderAppearance = Appearance12
        Me.grpAkasatana.Location = New System.Drawing.Point(363, 64)
        Me.grpAkasatana.Name = "grpAkasatana"
        Me.grpAkasatana.Size = New System.Drawing.Size(448, 39)
        Me.grpAkasatana.TabIndex = 2
        '
        'optAkasatana11
        '
        Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana11.Location = New System.Drawing.Point(389, 8)
        Me.optAkasatana11.Name = "optAkasatana11"
        Me.optAkasatana11.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana10.Location = New System.Drawing.Point(358, 8)
        Me.optAkasatana10.Name = "optAkasatana10"
        Me.optAkasatana10.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana09.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana09.Location = New System.Drawing.Point(327, 8)
        Me.optAkasatana09.Name = "optAkasatana09"
        Me.optAkasatana09.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana08.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana08.Location = New System.Drawing.Point(296, 8)
        Me.optAkasatana08.Name = "optAkasatana08"
        Me.optAkasatana08.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana07.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana07.Location = New System.Drawing.Point(265, 8)
        Me.optAkasatana07.Name = "optAkasatana07"
        Me.optAkasatana07.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana06.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana06.Location = New System.Drawing.Point(234, 8)
        Me.optAkasatana06.Name = "optAkasatana06"
        Me.optAkasatana06.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana05.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana05.Location = New System.Drawing.Point(203, 8)
        Me.optAkasatana05.Name = "optAkasatana05"
        Me.optAkasatana05.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana04.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana04.Location = New System.Drawing.Point(172, 8)
        Me.optAkasatana04.Name = "optAkasatana04"
        Me.optAkasatana04.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana03.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana03.Location = New System.Drawing.Point(141, 8)
        Me.optAkasatana03.Name = "optAkasatana03"
        Me.optAkasatana03.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana02.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana02.Location = New System.Drawing.Point(110, 8)
        Me.optAkasatana02.Name = "optAkasatana02"
        Me.optAkasatana02.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana01.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana01.Location = New System.Drawing.Point(79, 8)
        Me.optAkasatana01.Name = "optAkasatana01"
        Me.optAkasatana01.Size = New System.Drawing.Size(32, 24)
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
        Me.optAkasatana00.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana00.Location = New System.Drawing.Point(12, 8)
        Me.optAkasatana00.Name = "optAkasatana00"
        Me.optAkasatana00.Size = New System.Drawing.Size(68, 24)
        Me.optAkasatana00.TabIndex = 0
        Me.optAkasatana00.TabStop = True
        Me.optAkasatana00.Text = "すべて"
        Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana00.UseVisualStyleBackColor = False
        '
        'grpHojinKojin
        '
        Me.grpHojinKojin.Controls.Add(Me.optKojin)
        Me.grpHojinKojin.Controls.Add(Me.optHojin)
        Me.grpHojinKojin.Controls.Add(Me.optAll)
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.grpHojinKojin.HeaderAppearance = Appearance4
        Me.grpHojinKojin.Location = New System.Drawing.Point(374, 40)
        Me.grpHojinKojin.Name = "grpHojinKojin"
        Me.grpHojinKojin.Size = New System.Drawing.Size(226, 32)
        Me.grpHojinKojin.TabIndex = 1
        '
        'optKojin
        '
        Me.optKojin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optKojin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKojin.Location = New System.Drawing.Point(160, 5)
        Me.optKojin.Name = "optKojin"
        Me.optKojin.Size = New System.Drawing.Size(61, 24)
        Me.optKojin.TabIndex = 2
        Me.optKojin.Text = "個人"
        '
        'optHojin
        '
        Me.optHojin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optHojin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optHojin.Location = New System.Drawing.Point(86, 5)
        Me.optHojin.Name = "optHojin"
        Me.optHojin.Size = New System.Drawing.Size(61, 24)
        Me.optHojin.TabIndex = 1
        Me.optHojin.Text = "法人"
        '
        'optAll
        '
        Me.optAll.Checked = True
        Me.optAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAll.Location = New System.Drawing.Point(16, 5)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(64, 24)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "すべて"
        '
        'shtDorveraSheet
        '
        Me.shtDorveraSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.shtDorveraSheet.ColumnHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.Both
        Me.shtDorveraSheet.ColumnHeaders.Highlight = False
        Me.shtDorveraSheet.CustomToolTipInfo = CustomToolTipDataCollection1
        Me.shtDorveraSheet.Data = CType(resources.GetObject("shtDorveraSheet.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.shtDorveraSheet.EditType = GrapeCity.Win.ElTabelle.EditType.Individual
        Me.shtDorveraSheet.ExitOnArrows = True
        Me.shtDorveraSheet.GrayAreaColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.shtDorveraSheet.HelpKind = Jalnorex.Ixvorio.Framework.Data.FwkConst.MultiRowSheetHelpKind.CmmDorveraSelectForm
        Me.shtDorveraSheet.Location = New System.Drawing.Point(10, 96)
        Me.shtDorveraSheet.MaxMRows = 1
        Me.shtDorveraSheet.Name = "shtDorveraSheet"
        Me.shtDorveraSheet.RowFooters.MaxMFooters = 1
        Me.shtDorveraSheet.RowHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.Both
        Me.shtDorveraSheet.RowHeaders.Highlight = False
        Me.shtDorveraSheet.RowHeaders.MaxMHeaders = 1
        Me.shtDorveraSheet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shtDorveraSheet.SelectableArea = GrapeCity.Win.ElTabelle.SelectableArea.ValueArea
        Me.shtDorveraSheet.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.None
        Me.shtDorveraSheet.Size = New System.Drawing.Size(291, 444)
        Me.shtDorveraSheet.TabIndex = 0
        Me.shtDorveraSheet.TabStop = False
        Me.shtDorveraSheet.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        Me.shtDorveraSheet.UseToolTip = True
        Me.shtDorveraSheet.ViewMode = GrapeCity.Win.ElTabelle.MViewMode.Grid
        '
        'shtKomonsakiRenkeiSheet
        '
        Me.shtKomonsakiRenkeiSheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.shtKomonsakiRenkeiSheet.ColumnHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.Both
        Me.shtKomonsakiRenkeiSheet.ColumnHeaders.Highlight = False
        Me.shtKomonsakiRenkeiSheet.CustomToolTipInfo = CustomToolTipDataCollection2
        Me.shtKomonsakiRenkeiSheet.Data = CType(resources.GetObject("shtKomonsakiRenkeiSheet.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.shtKomonsakiRenkeiSheet.EditType = GrapeCity.Win.ElTabelle.EditType.Formatted
        Me.shtKomonsakiRenkeiSheet.ExitOnArrows = True
        Me.shtKomonsakiRenkeiSheet.GrayAreaColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.shtKomonsakiRenkeiSheet.HelpKind = Jalnorex.Ixvorio.Framework.Data.FwkConst.MultiRowSheetHelpKind.CmmDorveraSelectForm
        Me.shtKomonsakiRenkeiSheet.Location = New System.Drawing.Point(375, 96)
        Me.shtKomonsakiRenkeiSheet.MaxMRows = 1
        Me.shtKomonsakiRenkeiSheet.Name = "shtKomonsakiRenkeiSheet"
        Me.shtKomonsakiRenkeiSheet.RowFooters.MaxMFooters = 1
        Me.shtKomonsakiRenkeiSheet.RowHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.Both
        Me.shtKomonsakiRenkeiSheet.RowHeaders.Highlight = False
        Me.shtKomonsakiRenkeiSheet.RowHeaders.MaxMHeaders = 1
        Me.shtKomonsakiRenkeiSheet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shtKomonsakiRenkeiSheet.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.None
        Me.shtKomonsakiRenkeiSheet.Size = New System.Drawing.Size(630, 444)
        Me.shtKomonsakiRenkeiSheet.TabIndex = 6
        Me.shtKomonsakiRenkeiSheet.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        Me.shtKomonsakiRenkeiSheet.UseToolTip = True
        Me.shtKomonsakiRenkeiSheet.ViewMode = GrapeCity.Win.ElTabelle.MViewMode.Grid
        '
        'frmCmmKomonsakiRenkeiSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.shtKomonsakiRenkeiSheet)
        Me.Controls.Add(Me.shtDorveraSheet)
        Me.Controls.Add(Me.grpHojinKojin)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSettei)
        Me.Controls.Add(Me.btnAutoRenkei)
        Me.Controls.Add(Me.lblKoteiGuide)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.grpAkasatana)
        Me.Name = "frmCmmKomonsakiRenkeiSettei"
        Me.Text = "顧問先連携設定画面"
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAkasatana.ResumeLayout(False)
        CType(Me.grpHojinKojin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHojinKojin.ResumeLayout(False)
        CType(Me.shtDorveraSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtKomonsakiRenkeiSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
