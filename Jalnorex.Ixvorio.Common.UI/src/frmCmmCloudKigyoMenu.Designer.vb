<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmCloudKigyoMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmCloudKigyoMenu))
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.gpbLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblKanryo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKanryo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbRight = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnDssEtax = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnTopMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmMyNumberKanriJT = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiLibrary = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.ucQuickHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp()
        Me.gpbLeftBottom = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnTransfer = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiBasicInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.pnlBackGround = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.linBottomBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.linTopBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.pnlStripe = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblCloudInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.picTopLogo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.lblSubsystemLimit = New Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel()
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeft.SuspendLayout()
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRight.SuspendLayout()
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeftBottom.SuspendLayout()
        Me.pnlBackGround.SuspendLayout()
        Me.pnlStripe.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = Nothing
        Me.uclBaseHeader.EnableBtnChangeKomon = False
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        '
        'btnZai
        '
        Appearance1.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_01_Keiri
        Appearance1.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_01_Keiri
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.btnZai.Appearance = Appearance1
        Me.btnZai.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZai.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnZai.ExecuteEnterClick = False
        Me.btnZai.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZai.FormID = "frmZaiFwMenu"
        Appearance2.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_01_Keiri
        Me.btnZai.HotTrackAppearance = Appearance2
        Me.btnZai.Location = New System.Drawing.Point(20, 24)
        Me.btnZai.MenuNumber = "01"
        Me.btnZai.Name = "btnZai"
        Me.btnZai.Size = New System.Drawing.Size(258, 38)
        Me.btnZai.TabIndex = 0
        Me.btnZai.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZai.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'gpbLeft
        '
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance28.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeft.ContentAreaAppearance = Appearance28
        Me.gpbLeft.Controls.Add(Me.lblKanryo2)
        Me.gpbLeft.Controls.Add(Me.lblKanryo1)
        Me.gpbLeft.Controls.Add(Me.chkKyu)
        Me.gpbLeft.Controls.Add(Me.btnKyu)
        Me.gpbLeft.Controls.Add(Me.btnZai)
        Me.gpbLeft.Controls.Add(Me.chkZai)
        Appearance29.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeft.HeaderAppearance = Appearance29
        Me.gpbLeft.Location = New System.Drawing.Point(24, 24)
        Me.gpbLeft.Name = "gpbLeft"
        Me.gpbLeft.Size = New System.Drawing.Size(624, 274)
        Me.gpbLeft.TabIndex = 1
        '
        'lblKanryo2
        '
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance30.TextHAlignAsString = "Center"
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblKanryo2.Appearance = Appearance30
        Me.lblKanryo2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo2.Location = New System.Drawing.Point(579, 12)
        Me.lblKanryo2.Name = "lblKanryo2"
        Me.lblKanryo2.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo2.TabIndex = 28
        Me.lblKanryo2.Text = "完了"
        '
        'lblKanryo1
        '
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance31.TextHAlignAsString = "Center"
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblKanryo1.Appearance = Appearance31
        Me.lblKanryo1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo1.Location = New System.Drawing.Point(278, 12)
        Me.lblKanryo1.Name = "lblKanryo1"
        Me.lblKanryo1.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo1.TabIndex = 27
        Me.lblKanryo1.Text = "完了"
        '
        'chkKyu
        '
        Appearance32.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance32.FontData.SizeInPoints = 10.0!
        Appearance32.TextHAlignAsString = "Center"
        Me.chkKyu.Appearance = Appearance32
        Me.chkKyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkKyu.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKyu.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKyu.Location = New System.Drawing.Point(585, 33)
        Me.chkKyu.Name = "chkKyu"
        Me.chkKyu.Size = New System.Drawing.Size(20, 20)
        Me.chkKyu.TabIndex = 19
        '
        'btnKyu
        '
        Appearance33.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_15
        Appearance33.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_15
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.btnKyu.Appearance = Appearance33
        Me.btnKyu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKyu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnKyu.ExecuteEnterClick = False
        Me.btnKyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKyu.FormID = "frmNkyMenu"
        Appearance34.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_15
        Me.btnKyu.HotTrackAppearance = Appearance34
        Me.btnKyu.Location = New System.Drawing.Point(320, 24)
        Me.btnKyu.MenuNumber = "15"
        Me.btnKyu.Name = "btnKyu"
        Me.btnKyu.Size = New System.Drawing.Size(258, 38)
        Me.btnKyu.TabIndex = 18
        Me.btnKyu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKyu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkZai
        '
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance35.FontData.SizeInPoints = 10.0!
        Appearance35.TextHAlignAsString = "Center"
        Me.chkZai.Appearance = Appearance35
        Me.chkZai.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkZai.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkZai.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkZai.Location = New System.Drawing.Point(284, 33)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(20, 20)
        Me.chkZai.TabIndex = 1
        '
        'gpbRight
        '
        Me.gpbRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance36.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbRight.ContentAreaAppearance = Appearance36
        Me.gpbRight.Controls.Add(Me.btnDssEtax)
        Me.gpbRight.Controls.Add(Me.btnTopMenu)
        Me.gpbRight.Controls.Add(Me.btnCmmMyNumberKanriJT)
        Me.gpbRight.Controls.Add(Me.btnKomonsakiLibrary)
        Appearance37.ForeColor = System.Drawing.Color.Blue
        Me.gpbRight.HeaderAppearance = Appearance37
        Me.gpbRight.Location = New System.Drawing.Point(664, 24)
        Me.gpbRight.Name = "gpbRight"
        Me.gpbRight.Size = New System.Drawing.Size(328, 368)
        Me.gpbRight.TabIndex = 2
        '
        'btnDssEtax
        '
        Appearance3.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_22
        Appearance3.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_22
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.btnDssEtax.Appearance = Appearance3
        Me.btnDssEtax.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssEtax.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnDssEtax.ExecuteEnterClick = False
        Me.btnDssEtax.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnDssEtax.FormID = "frmDssMenu"
        Appearance4.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_22
        Me.btnDssEtax.HotTrackAppearance = Appearance4
        Me.btnDssEtax.Location = New System.Drawing.Point(16, 24)
        Me.btnDssEtax.MenuNumber = "22"
        Me.btnDssEtax.Name = "btnDssEtax"
        Me.btnDssEtax.Size = New System.Drawing.Size(295, 38)
        Me.btnDssEtax.TabIndex = 1
        Me.btnDssEtax.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssEtax.UseKomonsakiUser = False
        Me.btnDssEtax.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTopMenu
        '
        Appearance5.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.Kigyo_99
        Appearance5.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.Kigyo_on_99
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.btnTopMenu.Appearance = Appearance5
        Me.btnTopMenu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTopMenu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnTopMenu.ExecuteEnterClick = False
        Me.btnTopMenu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Appearance6.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.Kigyo_on_99
        Me.btnTopMenu.HotTrackAppearance = Appearance6
        Me.btnTopMenu.Location = New System.Drawing.Point(16, 312)
        Me.btnTopMenu.MenuNumber = "99"
        Me.btnTopMenu.Name = "btnTopMenu"
        Me.btnTopMenu.Size = New System.Drawing.Size(295, 38)
        Me.btnTopMenu.TabIndex = 7
        Me.btnTopMenu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTopMenu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmMyNumberKanriJT
        '
        Appearance7.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_27
        Appearance7.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_27
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.btnCmmMyNumberKanriJT.Appearance = Appearance7
        Me.btnCmmMyNumberKanriJT.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMyNumberKanriJT.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnCmmMyNumberKanriJT.ExecuteEnterClick = False
        Me.btnCmmMyNumberKanriJT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMyNumberKanriJT.FormID = "frmCmmMyNumberKanriJTMenu"
        Appearance8.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_27
        Me.btnCmmMyNumberKanriJT.HotTrackAppearance = Appearance8
        Me.btnCmmMyNumberKanriJT.Location = New System.Drawing.Point(16, 120)
        Me.btnCmmMyNumberKanriJT.MenuNumber = "27"
        Me.btnCmmMyNumberKanriJT.Name = "btnCmmMyNumberKanriJT"
        Me.btnCmmMyNumberKanriJT.Size = New System.Drawing.Size(295, 38)
        Me.btnCmmMyNumberKanriJT.TabIndex = 6
        Me.btnCmmMyNumberKanriJT.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMyNumberKanriJT.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiLibrary
        '
        Appearance9.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_25
        Appearance9.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_25
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.btnKomonsakiLibrary.Appearance = Appearance9
        Me.btnKomonsakiLibrary.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiLibrary.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnKomonsakiLibrary.ExecuteEnterClick = False
        Me.btnKomonsakiLibrary.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiLibrary.FormID = "frmCmmKomonsakiLibrary"
        Appearance10.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_25
        Me.btnKomonsakiLibrary.HotTrackAppearance = Appearance10
        Me.btnKomonsakiLibrary.Location = New System.Drawing.Point(16, 72)
        Me.btnKomonsakiLibrary.MenuNumber = "25"
        Me.btnKomonsakiLibrary.Name = "btnKomonsakiLibrary"
        Me.btnKomonsakiLibrary.Size = New System.Drawing.Size(295, 38)
        Me.btnKomonsakiLibrary.TabIndex = 4
        Me.btnKomonsakiLibrary.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiLibrary.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ucQuickHelp
        '
        Me.ucQuickHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucQuickHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ucQuickHelp.Location = New System.Drawing.Point(165, 546)
        Me.ucQuickHelp.Name = "ucQuickHelp"
        Me.ucQuickHelp.Q1Text = "システムの紹介"
        Me.ucQuickHelp.Q2Text = "操作画面の構成"
        Me.ucQuickHelp.Q3Text = "処理の流れ"
        Me.ucQuickHelp.Q4Enabled = True
        Me.ucQuickHelp.Q4Text = "Ｑ＆Ａ"
        Me.ucQuickHelp.Size = New System.Drawing.Size(658, 72)
        Me.ucQuickHelp.TabIndex = 3
        '
        'gpbLeftBottom
        '
        Me.gpbLeftBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeftBottom.ContentAreaAppearance = Appearance11
        Me.gpbLeftBottom.Controls.Add(Me.btnTransfer)
        Me.gpbLeftBottom.Controls.Add(Me.btnKomonsakiBasicInfo)
        Appearance12.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeftBottom.HeaderAppearance = Appearance12
        Me.gpbLeftBottom.Location = New System.Drawing.Point(24, 312)
        Me.gpbLeftBottom.Name = "gpbLeftBottom"
        Me.gpbLeftBottom.Size = New System.Drawing.Size(624, 80)
        Me.gpbLeftBottom.TabIndex = 3
        '
        'btnTransfer
        '
        Appearance13.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_32
        Appearance13.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_32
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.btnTransfer.Appearance = Appearance13
        Me.btnTransfer.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTransfer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnTransfer.ExecuteEnterClick = False
        Me.btnTransfer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfer.FormID = "frmCmmTransferWizard"
        Me.btnTransfer.FunctionID = "SnkF"
        Appearance14.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_32
        Me.btnTransfer.HotTrackAppearance = Appearance14
        Me.btnTransfer.Location = New System.Drawing.Point(320, 24)
        Me.btnTransfer.MenuNumber = "32"
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(258, 38)
        Me.btnTransfer.TabIndex = 1
        Me.btnTransfer.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTransfer.UseKomonsakiUser = False
        Me.btnTransfer.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiBasicInfo
        '
        Appearance15.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_31
        Appearance15.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_31
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.btnKomonsakiBasicInfo.Appearance = Appearance15
        Me.btnKomonsakiBasicInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiBasicInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnKomonsakiBasicInfo.ExecuteEnterClick = False
        Me.btnKomonsakiBasicInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiBasicInfo.FormID = "frmCmmKomonsakiInfo"
        Me.btnKomonsakiBasicInfo.FunctionID = "KmnF"
        Appearance16.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_31
        Me.btnKomonsakiBasicInfo.HotTrackAppearance = Appearance16
        Me.btnKomonsakiBasicInfo.Location = New System.Drawing.Point(20, 24)
        Me.btnKomonsakiBasicInfo.MenuNumber = "31"
        Me.btnKomonsakiBasicInfo.Name = "btnKomonsakiBasicInfo"
        Me.btnKomonsakiBasicInfo.Size = New System.Drawing.Size(258, 38)
        Me.btnKomonsakiBasicInfo.TabIndex = 0
        Me.btnKomonsakiBasicInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiBasicInfo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlBackGround
        '
        Me.pnlBackGround.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBackGround.BackColor = System.Drawing.Color.White
        Me.pnlBackGround.Controls.Add(Me.lblSubsystemLimit)
        Me.pnlBackGround.Controls.Add(Me.linBottomBorder)
        Me.pnlBackGround.Controls.Add(Me.linTopBorder)
        Me.pnlBackGround.Controls.Add(Me.gpbLeftBottom)
        Me.pnlBackGround.Controls.Add(Me.gpbRight)
        Me.pnlBackGround.Controls.Add(Me.gpbLeft)
        Me.pnlBackGround.Location = New System.Drawing.Point(0, 125)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(1016, 415)
        Me.pnlBackGround.TabIndex = 21
        '
        'linBottomBorder
        '
        Me.linBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.linBottomBorder.LineColor = System.Drawing.Color.LightGray
        Me.linBottomBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.HorizontalLine
        Me.linBottomBorder.LineWidth = 5
        Me.linBottomBorder.Location = New System.Drawing.Point(0, 410)
        Me.linBottomBorder.Name = "linBottomBorder"
        Me.linBottomBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linBottomBorder.TabIndex = 6
        Me.linBottomBorder.TabStop = False
        '
        'linTopBorder
        '
        Me.linTopBorder.Dock = System.Windows.Forms.DockStyle.Top
        Me.linTopBorder.LineColor = System.Drawing.Color.LightGray
        Me.linTopBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.HorizontalLine
        Me.linTopBorder.LineWidth = 5
        Me.linTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.linTopBorder.Name = "linTopBorder"
        Me.linTopBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linTopBorder.TabIndex = 5
        Me.linTopBorder.TabStop = False
        '
        'pnlStripe
        '
        Me.pnlStripe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStripe.BackgroundImage = CType(resources.GetObject("pnlStripe.BackgroundImage"), System.Drawing.Image)
        Me.pnlStripe.Controls.Add(Me.lblCloudInfo)
        Me.pnlStripe.Controls.Add(Me.picTopLogo)
        Me.pnlStripe.Location = New System.Drawing.Point(0, 36)
        Me.pnlStripe.Name = "pnlStripe"
        Me.pnlStripe.Size = New System.Drawing.Size(1016, 89)
        Me.pnlStripe.TabIndex = 20
        '
        'lblCloudInfo
        '
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance17.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblCloudInfo.Appearance = Appearance17
        Me.lblCloudInfo.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCloudInfo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudInfo.InnerBorderPadding = New System.Drawing.Size(4, 3)
        Me.lblCloudInfo.Location = New System.Drawing.Point(775, 15)
        Me.lblCloudInfo.Name = "lblCloudInfo"
        Me.lblCloudInfo.Size = New System.Drawing.Size(230, 58)
        Me.lblCloudInfo.TabIndex = 2
        Me.lblCloudInfo.Text = "e-PAPは税理士向けプロシステムです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "e-PAPでは企業や納税者を「顧問先」と表現しています。"
        '
        'picTopLogo
        '
        Me.picTopLogo.BackColor = System.Drawing.Color.Transparent
        Me.picTopLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.picTopLogo.Image = CType(resources.GetObject("picTopLogo.Image"), Object)
        Me.picTopLogo.ImageTransparentColor = System.Drawing.Color.White
        Me.picTopLogo.Location = New System.Drawing.Point(370, 20)
        Me.picTopLogo.Name = "picTopLogo"
        Me.picTopLogo.Size = New System.Drawing.Size(277, 47)
        Me.picTopLogo.TabIndex = 0
        '
        'lblSubsystemLimit
        '
        Me.lblSubsystemLimit.BackColor = System.Drawing.Color.Yellow
        Me.lblSubsystemLimit.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSubsystemLimit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSubsystemLimit.LinkArea = New System.Windows.Forms.LinkArea(0, 42)
        Me.lblSubsystemLimit.LinkColor = System.Drawing.Color.Red
        Me.lblSubsystemLimit.Location = New System.Drawing.Point(25, 3)
        Me.lblSubsystemLimit.Name = "lblSubsystemLimit"
        Me.lblSubsystemLimit.Size = New System.Drawing.Size(577, 20)
        Me.lblSubsystemLimit.TabIndex = 9
        Me.lblSubsystemLimit.TabStop = True
        Me.lblSubsystemLimit.Text = "重要：システムの契約期限が近づいています。　クリックすると詳しい情報を確認できます。"
        '
        'frmCmmCloudKigyoMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.ucQuickHelp)
        Me.Controls.Add(Me.pnlStripe)
        Me.Controls.Add(Me.pnlBackGround)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCmmCloudKigyoMenu"
        Me.Text = "e-PAP業務処理メニュー（企業用）"
        Me.Controls.SetChildIndex(Me.pnlBackGround, 0)
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.pnlStripe, 0)
        Me.Controls.SetChildIndex(Me.ucQuickHelp, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeft.ResumeLayout(False)
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRight.ResumeLayout(False)
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeftBottom.ResumeLayout(False)
        Me.pnlBackGround.ResumeLayout(False)
        Me.pnlStripe.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnTopMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnDssEtax As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnZai As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents ucQuickHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp
    Friend WithEvents chkZai As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnKomonsakiLibrary As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlStripe As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents picTopLogo As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents gpbLeft As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbRight As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents lblKanryo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKanryo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents gpbLeftBottom As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnTransfer As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiBasicInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlBackGround As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents linTopBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents linBottomBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents btnCmmMyNumberKanriJT As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents lblCloudInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblSubsystemLimit As Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel
End Class
