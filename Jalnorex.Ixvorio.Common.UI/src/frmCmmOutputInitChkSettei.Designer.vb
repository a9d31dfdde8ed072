<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmOutputInitChkSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gpbPrintItemSetting As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblPrintItemUserIDChuki2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPrintItemJimushoChuki2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPrintItemUserIDChuki1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPrintItemJimushoChuki1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optPrintItemSetting As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim JalnorexOptionSetItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim JalnorexOptionSetItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim JalnorexOptionSetItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim JalnorexOptionSetItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim JalnorexOptionSetItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim JalnorexOptionSetItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim JalnorexOptionSetItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim JalnorexOptionSetItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.gpbOutputKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optComp = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.gpbDocuWorksKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.gpbDocuWorksOutKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.chkDocuWorksOutKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.lblDocuWorks = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optDocuWorks = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.btnDocuWorksDesk = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.gpbZaiOutputOriginalFont = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optZaiOutputOriginalFont = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.lblZaiOutputComment = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.gpbPrintItemSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblPrintItemUserIDChuki2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPrintItemJimushoChuki2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPrintItemUserIDChuki1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPrintItemJimushoChuki1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optPrintItemSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        CType(Me.gpbOutputKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOutputKbn.SuspendLayout()
        CType(Me.optComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        CType(Me.gpbDocuWorksKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDocuWorksKbn.SuspendLayout()
        CType(Me.gpbDocuWorksOutKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDocuWorksOutKbn.SuspendLayout()
        CType(Me.chkDocuWorksOutKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDocuWorks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbZaiOutputOriginalFont, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbZaiOutputOriginalFont.SuspendLayout()
        CType(Me.optZaiOutputOriginalFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbPrintItemSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbPrintItemSetting.SuspendLayout()
        CType(Me.optPrintItemSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10Enabled = False
        Me.JalnorexFunctionControl1.F11Enabled = False
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F2Enabled = False
        Me.JalnorexFunctionControl1.F3Enabled = False
        Me.JalnorexFunctionControl1.F5Enabled = False
        Me.JalnorexFunctionControl1.F6Enabled = False
        Me.JalnorexFunctionControl1.F7Enabled = False
        Me.JalnorexFunctionControl1.F8Enabled = False
        Me.JalnorexFunctionControl1.F9Enabled = False
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 636)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF10Enabled = False
        Me.JalnorexFunctionControl1.SF11Enabled = False
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.SF1Enabled = False
        Me.JalnorexFunctionControl1.SF2Enabled = False
        Me.JalnorexFunctionControl1.SF3Enabled = False
        Me.JalnorexFunctionControl1.SF5Enabled = False
        Me.JalnorexFunctionControl1.SF6Enabled = False
        Me.JalnorexFunctionControl1.SF7Enabled = False
        Me.JalnorexFunctionControl1.SF8Enabled = False
        Me.JalnorexFunctionControl1.SF9Enabled = False
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 0
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'gpbOutputKbn
        '
        Me.gpbOutputKbn.Controls.Add(Me.optComp)
        Me.gpbOutputKbn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbOutputKbn.ForeColor = System.Drawing.Color.Blue
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbOutputKbn.HeaderAppearance = Appearance1
        Me.gpbOutputKbn.Location = New System.Drawing.Point(28, 41)
        Me.gpbOutputKbn.Name = "gpbOutputKbn"
        Me.gpbOutputKbn.Size = New System.Drawing.Size(504, 67)
        Me.gpbOutputKbn.TabIndex = 0
        Me.gpbOutputKbn.Text = "出力方法の初期値設定（ユーザＩＤ単位）"
        '
        'optComp
        '
        Me.optComp.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optComp.ItemOrigin = New System.Drawing.Point(58, 0)
        JalnorexOptionSetItem1.DataValue = CType(0, Short)
        JalnorexOptionSetItem1.DisplayText = "印刷"
        JalnorexOptionSetItem2.DataValue = CType(1, Short)
        JalnorexOptionSetItem2.DisplayText = "プレビュー"
        Me.optComp.Items.AddRange(New Infragistics.Win.ValueListItem() {JalnorexOptionSetItem1, JalnorexOptionSetItem2})
        Me.optComp.Location = New System.Drawing.Point(3, 32)
        Me.optComp.Name = "optComp"
        Me.optComp.Size = New System.Drawing.Size(320, 24)
        Me.optComp.TabIndex = 0
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.FormTitle = "出力方法初期値設定"
        Me.JalnorexHeaderControl1.GyomuName = "出力方法初期値設定"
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
        Me.JalnorexHeaderControl1.TabIndex = 0
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexGroupBox2
        '
        Me.JalnorexGroupBox2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox2.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = Appearance8
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(0, 562)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox2.TabIndex = 4
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 674)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 0
        '
        'gpbDocuWorksKbn
        '
        Me.gpbDocuWorksKbn.Controls.Add(Me.gpbDocuWorksOutKbn)
        Me.gpbDocuWorksKbn.Controls.Add(Me.lblDocuWorks)
        Me.gpbDocuWorksKbn.Controls.Add(Me.optDocuWorks)
        Me.gpbDocuWorksKbn.Controls.Add(Me.btnDocuWorksDesk)
        Me.gpbDocuWorksKbn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbDocuWorksKbn.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColor = System.Drawing.Color.Blue
        Me.gpbDocuWorksKbn.HeaderAppearance = Appearance16
        Me.gpbDocuWorksKbn.Location = New System.Drawing.Point(28, 259)
        Me.gpbDocuWorksKbn.Name = "gpbDocuWorksKbn"
        Me.gpbDocuWorksKbn.Size = New System.Drawing.Size(504, 180)
        Me.gpbDocuWorksKbn.TabIndex = 2
        Me.gpbDocuWorksKbn.Text = "DocuWorks出力設定（マシン単位）"
        '
        'gpbDocuWorksOutKbn
        '
        Me.gpbDocuWorksOutKbn.Controls.Add(Me.chkDocuWorksOutKbn)
        Appearance14.ForeColor = System.Drawing.Color.Blue
        Me.gpbDocuWorksOutKbn.HeaderAppearance = Appearance14
        Me.gpbDocuWorksOutKbn.Location = New System.Drawing.Point(24, 81)
        Me.gpbDocuWorksOutKbn.Name = "gpbDocuWorksOutKbn"
        Me.gpbDocuWorksOutKbn.Size = New System.Drawing.Size(232, 80)
        Me.gpbDocuWorksOutKbn.TabIndex = 2
        Me.gpbDocuWorksOutKbn.Text = "出力時の初期値"
        '
        'chkDocuWorksOutKbn
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.chkDocuWorksOutKbn.Appearance = Appearance2
        Me.chkDocuWorksOutKbn.Location = New System.Drawing.Point(30, 38)
        Me.chkDocuWorksOutKbn.Name = "chkDocuWorksOutKbn"
        Me.chkDocuWorksOutKbn.Size = New System.Drawing.Size(160, 16)
        Me.chkDocuWorksOutKbn.TabIndex = 0
        Me.chkDocuWorksOutKbn.Text = "DocuWorksへ出力"
        '
        'lblDocuWorks
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Me.lblDocuWorks.Appearance = Appearance4
        Me.lblDocuWorks.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblDocuWorks.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDocuWorks.ForeColor = System.Drawing.Color.Blue
        Me.lblDocuWorks.Location = New System.Drawing.Point(48, 41)
        Me.lblDocuWorks.Name = "lblDocuWorks"
        Me.lblDocuWorks.Size = New System.Drawing.Size(96, 24)
        Me.lblDocuWorks.TabIndex = 0
        Me.lblDocuWorks.Text = "DocuWorks："
        '
        'optDocuWorks
        '
        Me.optDocuWorks.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDocuWorks.ItemOrigin = New System.Drawing.Point(60, 0)
        JalnorexOptionSetItem3.DataValue = CType(1, Short)
        JalnorexOptionSetItem3.DisplayText = "使用する"
        JalnorexOptionSetItem4.DataValue = CType(0, Short)
        JalnorexOptionSetItem4.DisplayText = "使用しない"
        Me.optDocuWorks.Items.AddRange(New Infragistics.Win.ValueListItem() {JalnorexOptionSetItem3, JalnorexOptionSetItem4})
        Me.optDocuWorks.Location = New System.Drawing.Point(86, 41)
        Me.optDocuWorks.Name = "optDocuWorks"
        Me.optDocuWorks.Size = New System.Drawing.Size(296, 24)
        Me.optDocuWorks.TabIndex = 0
        '
        'btnDocuWorksDesk
        '
        Me.btnDocuWorksDesk.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDocuWorksDesk.ExecuteEnterClick = False
        Me.btnDocuWorksDesk.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnDocuWorksDesk.Location = New System.Drawing.Point(288, 110)
        Me.btnDocuWorksDesk.MoveShiftEnter = True
        Me.btnDocuWorksDesk.Name = "btnDocuWorksDesk"
        Me.btnDocuWorksDesk.Size = New System.Drawing.Size(168, 32)
        Me.btnDocuWorksDesk.TabIndex = 3
        Me.btnDocuWorksDesk.Text = "DocuWorks Desk"
        Me.btnDocuWorksDesk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gpbZaiOutputOriginalFont
        '
        Me.gpbZaiOutputOriginalFont.Controls.Add(Me.optZaiOutputOriginalFont)
        Me.gpbZaiOutputOriginalFont.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbZaiOutputOriginalFont.HeaderAppearance = Appearance6
        Me.gpbZaiOutputOriginalFont.Location = New System.Drawing.Point(28, 456)
        Me.gpbZaiOutputOriginalFont.Name = "gpbZaiOutputOriginalFont"
        Me.gpbZaiOutputOriginalFont.Size = New System.Drawing.Size(504, 67)
        Me.gpbZaiOutputOriginalFont.TabIndex = 3
        Me.gpbZaiOutputOriginalFont.Text = "財務会計 帳表印刷時の金額等太字設定（事務所単位）"
        '
        'optZaiOutputOriginalFont
        '
        Appearance5.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Appearance5.BackColorDisabled2 = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.optZaiOutputOriginalFont.Appearance = Appearance5
        Me.optZaiOutputOriginalFont.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optZaiOutputOriginalFont.ItemOrigin = New System.Drawing.Point(58, 0)
        JalnorexOptionSetItem5.DataValue = CType(0, Short)
        JalnorexOptionSetItem5.DisplayText = "標準"
        JalnorexOptionSetItem6.DataValue = CType(1, Short)
        JalnorexOptionSetItem6.DisplayText = "太字"
        Me.optZaiOutputOriginalFont.Items.AddRange(New Infragistics.Win.ValueListItem() {JalnorexOptionSetItem5, JalnorexOptionSetItem6})
        Me.optZaiOutputOriginalFont.Location = New System.Drawing.Point(3, 32)
        Me.optZaiOutputOriginalFont.Name = "optZaiOutputOriginalFont"
        Me.optZaiOutputOriginalFont.Size = New System.Drawing.Size(296, 24)
        Me.optZaiOutputOriginalFont.TabIndex = 1
        '
        'lblZaiOutputComment
        '
        Me.lblZaiOutputComment.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaiOutputComment.Location = New System.Drawing.Point(36, 529)
        Me.lblZaiOutputComment.Name = "lblZaiOutputComment"
        Me.lblZaiOutputComment.Size = New System.Drawing.Size(536, 24)
        Me.lblZaiOutputComment.TabIndex = 6
        Me.lblZaiOutputComment.Text = "※「太字」設定は印刷のみ対象となり、Excel、PDF、DocuWorksでは対象外です。"
        '
        'gpbPrintItemSetting
        '
        Me.gpbPrintItemSetting.Controls.Add(Me.lblPrintItemUserIDChuki2)
        Me.gpbPrintItemSetting.Controls.Add(Me.lblPrintItemJimushoChuki2)
        Me.gpbPrintItemSetting.Controls.Add(Me.lblPrintItemUserIDChuki1)
        Me.gpbPrintItemSetting.Controls.Add(Me.lblPrintItemJimushoChuki1)
        Me.gpbPrintItemSetting.Controls.Add(Me.optPrintItemSetting)
        Me.gpbPrintItemSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbPrintItemSetting.ForeColor = System.Drawing.Color.Blue
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbPrintItemSetting.HeaderAppearance = Appearance3
        Me.gpbPrintItemSetting.Location = New System.Drawing.Point(28, 125)
        Me.gpbPrintItemSetting.Name = "gpbPrintItemSetting"
        Me.gpbPrintItemSetting.Size = New System.Drawing.Size(504, 117)
        Me.gpbPrintItemSetting.TabIndex = 1
        Me.gpbPrintItemSetting.Text = "印刷項目設定の設定単位（ユーザＩＤ単位）"
        '
        'lblPrintItemUserIDChuki2
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Me.lblPrintItemUserIDChuki2.Appearance = Appearance17
        Me.lblPrintItemUserIDChuki2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblPrintItemUserIDChuki2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrintItemUserIDChuki2.ForeColor = System.Drawing.Color.Blue
        Me.lblPrintItemUserIDChuki2.Location = New System.Drawing.Point(170, 84)
        Me.lblPrintItemUserIDChuki2.Name = "lblPrintItemUserIDChuki2"
        Me.lblPrintItemUserIDChuki2.Size = New System.Drawing.Size(211, 24)
        Me.lblPrintItemUserIDChuki2.TabIndex = 9
        Me.lblPrintItemUserIDChuki2.Text = "：ユーザID毎の設定を使用する"
        '
        'lblPrintItemJimushoChuki2
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Gray
        Me.lblPrintItemJimushoChuki2.Appearance = Appearance13
        Me.lblPrintItemJimushoChuki2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblPrintItemJimushoChuki2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrintItemJimushoChuki2.ForeColor = System.Drawing.Color.Blue
        Me.lblPrintItemJimushoChuki2.Location = New System.Drawing.Point(170, 62)
        Me.lblPrintItemJimushoChuki2.Name = "lblPrintItemJimushoChuki2"
        Me.lblPrintItemJimushoChuki2.Size = New System.Drawing.Size(267, 24)
        Me.lblPrintItemJimushoChuki2.TabIndex = 8
        Me.lblPrintItemJimushoChuki2.Text = "：事務所共通の設定を使用する"
        '
        'lblPrintItemUserIDChuki1
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Me.lblPrintItemUserIDChuki1.Appearance = Appearance7
        Me.lblPrintItemUserIDChuki1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblPrintItemUserIDChuki1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrintItemUserIDChuki1.ForeColor = System.Drawing.Color.Blue
        Me.lblPrintItemUserIDChuki1.Location = New System.Drawing.Point(74, 84)
        Me.lblPrintItemUserIDChuki1.Name = "lblPrintItemUserIDChuki1"
        Me.lblPrintItemUserIDChuki1.Size = New System.Drawing.Size(96, 24)
        Me.lblPrintItemUserIDChuki1.TabIndex = 7
        Me.lblPrintItemUserIDChuki1.Text = "ユーザID単位"
        '
        'lblPrintItemJimushoChuki1
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Gray
        Me.lblPrintItemJimushoChuki1.Appearance = Appearance18
        Me.lblPrintItemJimushoChuki1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblPrintItemJimushoChuki1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrintItemJimushoChuki1.ForeColor = System.Drawing.Color.Blue
        Me.lblPrintItemJimushoChuki1.Location = New System.Drawing.Point(74, 62)
        Me.lblPrintItemJimushoChuki1.Name = "lblPrintItemJimushoChuki1"
        Me.lblPrintItemJimushoChuki1.Size = New System.Drawing.Size(96, 24)
        Me.lblPrintItemJimushoChuki1.TabIndex = 4
        Me.lblPrintItemJimushoChuki1.Text = "事務所単位"
        '
        'optPrintItemSetting
        '
        Appearance20.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.optPrintItemSetting.Appearance = Appearance20
        Me.optPrintItemSetting.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPrintItemSetting.ItemOrigin = New System.Drawing.Point(11, 0)
        JalnorexOptionSetItem7.DataValue = CType(0, Short)
        JalnorexOptionSetItem7.DisplayText = "事務所単位"
        JalnorexOptionSetItem8.DataValue = CType(1, Short)
        JalnorexOptionSetItem8.DisplayText = "ユーザID単位"
        Me.optPrintItemSetting.Items.AddRange(New Infragistics.Win.ValueListItem() {JalnorexOptionSetItem7, JalnorexOptionSetItem8})
        Me.optPrintItemSetting.Location = New System.Drawing.Point(50, 32)
        Me.optPrintItemSetting.Name = "optPrintItemSetting"
        Me.optPrintItemSetting.Size = New System.Drawing.Size(284, 24)
        Me.optPrintItemSetting.TabIndex = 0
        '
        'frmCmmOutputInitChkSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbPrintItemSetting)
        Me.Controls.Add(Me.lblZaiOutputComment)
        Me.Controls.Add(Me.gpbZaiOutputOriginalFont)
        Me.Controls.Add(Me.gpbDocuWorksKbn)
        Me.Controls.Add(Me.JalnorexGroupBox2)
        Me.Controls.Add(Me.gpbOutputKbn)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "frmCmmOutputInitChkSettei"
        Me.Text = "出力方法初期値設定"
        CType(Me.gpbOutputKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOutputKbn.ResumeLayout(False)
        CType(Me.optComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        CType(Me.gpbDocuWorksKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDocuWorksKbn.ResumeLayout(False)
        CType(Me.gpbDocuWorksOutKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDocuWorksOutKbn.ResumeLayout(False)
        CType(Me.chkDocuWorksOutKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDocuWorks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbZaiOutputOriginalFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbZaiOutputOriginalFont.ResumeLayout(False)
        CType(Me.optZaiOutputOriginalFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbPrintItemSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbPrintItemSetting.ResumeLayout(False)
        CType(Me.optPrintItemSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexGroupBox2 As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexLabel
    Friend WithEvents gpbOutputKbn As Framework.UI.JalnorexGroupBox
    Friend WithEvents optComp As Framework.UI.JalnorexOptionSet
    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents optDocuWorks As Framework.UI.JalnorexOptionSet
    Friend WithEvents gpbDocuWorksKbn As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblDocuWorks As Framework.UI.JalnorexLabel
    Friend WithEvents gpbDocuWorksOutKbn As Framework.UI.JalnorexGroupBox
    Friend WithEvents chkDocuWorksOutKbn As Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnDocuWorksDesk As Framework.UI.JalnorexButton
    Friend WithEvents lblZaiOutputComment As Framework.UI.JalnorexLabel
    Friend WithEvents optZaiOutputOriginalFont As Framework.UI.JalnorexOptionSet
    Friend WithEvents gpbZaiOutputOriginalFont As Framework.UI.JalnorexGroupBox
End Class
