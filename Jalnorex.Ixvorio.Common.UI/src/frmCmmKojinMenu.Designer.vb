Imports Jalnorex.Ixvorio.Framework.UI
Partial Class frmCmmKojinMenu
    Inherits Framework.UI.MenuBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmKojinMenu))
        Dim gpbLeftのContentAreaAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim lblKanryo2Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim lblKanryo1Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim gpbLeftのHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkKyuのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKyuのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKyuのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkHcsのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnHcsのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnHcsのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkGskのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkKojのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkShzのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnShzのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnShzのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnNenのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnNenのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKojのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKojのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKktのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKktのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZaiのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZaiのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkZaiのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkNenのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnGskのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnGskのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim chkKktのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim gpbRightのContentAreaAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim gpbRightのHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnCmmMyNumberKanriJTのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnCmmMyNumberKanriJTのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZeirishihoのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZeirishihoのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZeimuDairiのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnZeimuDairiのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnDssEtaxのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnDssEtaxのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnIkkatsuPrintのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnIkkatsuPrintのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKomonsakiLibraryのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKomonsakiLibraryのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnSpecialSyoriのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnSpecialSyoriのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim gpbLeftBottomのContentAreaAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim gpbLeftBottomのHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnTransferのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnTransferのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKomonsakiBasicInfoのAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim btnKomonsakiBasicInfoのHotTrackAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pnlStripe = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.picKojin = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picEpapLogo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.gpbLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblKanryo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKanryo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkKoj = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKoj = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKkt = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkKkt = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbRight = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnCmmMyNumberKanriJT = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnZeirishiho = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnZeimuDairi = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnDssEtax = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnIkkatsuPrint = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiLibrary = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnSpecialSyori = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.JalnorexQuickHelp1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp()
        Me.gpbLeftBottom = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnTransfer = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiBasicInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.pnlBackGround = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.linBottomBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.linTopBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.lblCloudInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlStripe.SuspendLayout()
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeft.SuspendLayout()
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKoj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRight.SuspendLayout()
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeftBottom.SuspendLayout()
        Me.pnlBackGround.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        '
        'pnlStripe
        '
        Me.pnlStripe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStripe.BackColor = System.Drawing.Color.Transparent
        Me.pnlStripe.BackgroundImage = CType(resources.GetObject("pnlStripe.BackgroundImage"), System.Drawing.Image)
        Me.pnlStripe.Controls.Add(Me.lblCloudInfo)
        Me.pnlStripe.Controls.Add(Me.picKojin)
        Me.pnlStripe.Controls.Add(Me.picEpapLogo)
        Me.pnlStripe.Location = New System.Drawing.Point(0, 36)
        Me.pnlStripe.Name = "pnlStripe"
        Me.pnlStripe.Size = New System.Drawing.Size(1016, 89)
        Me.pnlStripe.TabIndex = 5
        '
        'picKojin
        '
        Me.picKojin.BackColor = System.Drawing.Color.Transparent
        Me.picKojin.BorderShadowColor = System.Drawing.Color.Empty
        Me.picKojin.Image = CType(resources.GetObject("picKojin.Image"), Object)
        Me.picKojin.ImageTransparentColor = System.Drawing.Color.White
        Me.picKojin.Location = New System.Drawing.Point(370, 20)
        Me.picKojin.Name = "picKojin"
        Me.picKojin.Size = New System.Drawing.Size(276, 47)
        Me.picKojin.TabIndex = 1
        '
        'picEpapLogo
        '
        Me.picEpapLogo.BackColor = System.Drawing.Color.Transparent
        Me.picEpapLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.picEpapLogo.Image = CType(resources.GetObject("picEpapLogo.Image"), Object)
        Me.picEpapLogo.ImageTransparentColor = System.Drawing.Color.White
        Me.picEpapLogo.Location = New System.Drawing.Point(20, 22)
        Me.picEpapLogo.Name = "picEpapLogo"
        Me.picEpapLogo.Size = New System.Drawing.Size(130, 43)
        Me.picEpapLogo.TabIndex = 0
        '
        'gpbLeft
        '
        gpbLeftのContentAreaAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        gpbLeftのContentAreaAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeft.ContentAreaAppearance = gpbLeftのContentAreaAppearance
        Me.gpbLeft.Controls.Add(Me.lblKanryo2)
        Me.gpbLeft.Controls.Add(Me.lblKanryo1)
        Me.gpbLeft.Controls.Add(Me.chkKyu)
        Me.gpbLeft.Controls.Add(Me.btnKyu)
        Me.gpbLeft.Controls.Add(Me.chkHcs)
        Me.gpbLeft.Controls.Add(Me.chkGsk)
        Me.gpbLeft.Controls.Add(Me.chkKoj)
        Me.gpbLeft.Controls.Add(Me.chkShz)
        Me.gpbLeft.Controls.Add(Me.btnHcs)
        Me.gpbLeft.Controls.Add(Me.btnNen)
        Me.gpbLeft.Controls.Add(Me.btnShz)
        Me.gpbLeft.Controls.Add(Me.btnKoj)
        Me.gpbLeft.Controls.Add(Me.btnKkt)
        Me.gpbLeft.Controls.Add(Me.btnZai)
        Me.gpbLeft.Controls.Add(Me.chkZai)
        Me.gpbLeft.Controls.Add(Me.chkNen)
        Me.gpbLeft.Controls.Add(Me.btnGsk)
        Me.gpbLeft.Controls.Add(Me.chkKkt)
        gpbLeftのHeaderAppearance.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeft.HeaderAppearance = gpbLeftのHeaderAppearance
        Me.gpbLeft.Location = New System.Drawing.Point(24, 24)
        Me.gpbLeft.Name = "gpbLeft"
        Me.gpbLeft.Size = New System.Drawing.Size(624, 274)
        Me.gpbLeft.TabIndex = 1
        '
        'lblKanryo2
        '
        lblKanryo2Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        lblKanryo2Appearance.TextHAlignAsString = "Center"
        lblKanryo2Appearance.TextVAlignAsString = "Middle"
        Me.lblKanryo2.Appearance = lblKanryo2Appearance
        Me.lblKanryo2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo2.Location = New System.Drawing.Point(579, 12)
        Me.lblKanryo2.Name = "lblKanryo2"
        Me.lblKanryo2.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo2.TabIndex = 17
        Me.lblKanryo2.Text = "完了"
        '
        'lblKanryo1
        '
        lblKanryo1Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        lblKanryo1Appearance.TextHAlignAsString = "Center"
        lblKanryo1Appearance.TextVAlignAsString = "Middle"
        Me.lblKanryo1.Appearance = lblKanryo1Appearance
        Me.lblKanryo1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo1.Location = New System.Drawing.Point(278, 12)
        Me.lblKanryo1.Name = "lblKanryo1"
        Me.lblKanryo1.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo1.TabIndex = 16
        Me.lblKanryo1.Text = "完了"
        '
        'chkKyu
        '
        chkKyuのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkKyuのAppearance.FontData.SizeInPoints = 10.0!
        chkKyuのAppearance.TextHAlignAsString = "Center"
        Me.chkKyu.Appearance = chkKyuのAppearance
        Me.chkKyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkKyu.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKyu.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKyu.Location = New System.Drawing.Point(585, 225)
        Me.chkKyu.Name = "chkKyu"
        Me.chkKyu.Size = New System.Drawing.Size(20, 20)
        Me.chkKyu.TabIndex = 15
        '
        'btnKyu
        '
        btnKyuのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_15
        btnKyuのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_15
        btnKyuのAppearance.TextHAlignAsString = "Left"
        btnKyuのAppearance.TextVAlignAsString = "Middle"
        Me.btnKyu.Appearance = btnKyuのAppearance
        Me.btnKyu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKyu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnKyu.ExecuteEnterClick = False
        Me.btnKyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKyu.FormID = "frmNkyMenu"
        btnKyuのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_15
        Me.btnKyu.HotTrackAppearance = btnKyuのHotTrackAppearance
        Me.btnKyu.Location = New System.Drawing.Point(320, 216)
        Me.btnKyu.MenuNumber = "15"
        Me.btnKyu.Name = "btnKyu"
        Me.btnKyu.Size = New System.Drawing.Size(258, 38)
        Me.btnKyu.TabIndex = 14
        Me.btnKyu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKyu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkHcs
        '
        chkHcsのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkHcsのAppearance.FontData.SizeInPoints = 10.0!
        chkHcsのAppearance.TextHAlignAsString = "Center"
        Me.chkHcs.Appearance = chkHcsのAppearance
        Me.chkHcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkHcs.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkHcs.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHcs.Location = New System.Drawing.Point(585, 177)
        Me.chkHcs.Name = "chkHcs"
        Me.chkHcs.Size = New System.Drawing.Size(20, 20)
        Me.chkHcs.TabIndex = 13
        '
        'chkGsk
        '
        chkGskのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkGskのAppearance.FontData.SizeInPoints = 10.0!
        chkGskのAppearance.TextHAlignAsString = "Center"
        Me.chkGsk.Appearance = chkGskのAppearance
        Me.chkGsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkGsk.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkGsk.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkGsk.Location = New System.Drawing.Point(284, 81)
        Me.chkGsk.Name = "chkGsk"
        Me.chkGsk.Size = New System.Drawing.Size(20, 20)
        Me.chkGsk.TabIndex = 3
        '
        'chkKoj
        '
        chkKojのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkKojのAppearance.FontData.SizeInPoints = 10.0!
        chkKojのAppearance.TextHAlignAsString = "Center"
        Me.chkKoj.Appearance = chkKojのAppearance
        Me.chkKoj.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkKoj.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKoj.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKoj.Location = New System.Drawing.Point(284, 129)
        Me.chkKoj.Name = "chkKoj"
        Me.chkKoj.Size = New System.Drawing.Size(20, 20)
        Me.chkKoj.TabIndex = 5
        '
        'chkShz
        '
        chkShzのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkShzのAppearance.FontData.SizeInPoints = 10.0!
        chkShzのAppearance.TextHAlignAsString = "Center"
        Me.chkShz.Appearance = chkShzのAppearance
        Me.chkShz.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkShz.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkShz.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShz.Location = New System.Drawing.Point(585, 81)
        Me.chkShz.Name = "chkShz"
        Me.chkShz.Size = New System.Drawing.Size(20, 20)
        Me.chkShz.TabIndex = 9
        '
        'btnHcs
        '
        btnHcsのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_14
        btnHcsのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_14
        btnHcsのAppearance.TextHAlignAsString = "Left"
        btnHcsのAppearance.TextVAlignAsString = "Middle"
        Me.btnHcs.Appearance = btnHcsのAppearance
        Me.btnHcs.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHcs.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnHcs.Enabled = False
        Me.btnHcs.ExecuteEnterClick = False
        Me.btnHcs.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHcs.FormID = "frmHcsMenu"
        btnHcsのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_14
        Me.btnHcs.HotTrackAppearance = btnHcsのHotTrackAppearance
        Me.btnHcs.Location = New System.Drawing.Point(320, 168)
        Me.btnHcs.MenuNumber = "14"
        Me.btnHcs.Name = "btnHcs"
        Me.btnHcs.Size = New System.Drawing.Size(258, 38)
        Me.btnHcs.TabIndex = 12
        Me.btnHcs.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHcs.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNen
        '
        btnNenのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_13
        btnNenのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_13
        btnNenのAppearance.TextHAlignAsString = "Left"
        btnNenのAppearance.TextVAlignAsString = "Middle"
        Me.btnNen.Appearance = btnNenのAppearance
        Me.btnNen.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnNen.Enabled = False
        Me.btnNen.ExecuteEnterClick = False
        Me.btnNen.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnNen.FormID = "frmNenMenu"
        btnNenのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_13
        Me.btnNen.HotTrackAppearance = btnNenのHotTrackAppearance
        Me.btnNen.Location = New System.Drawing.Point(320, 120)
        Me.btnNen.MenuNumber = "13"
        Me.btnNen.Name = "btnNen"
        Me.btnNen.Size = New System.Drawing.Size(258, 38)
        Me.btnNen.TabIndex = 10
        Me.btnNen.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnNen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnShz
        '
        btnShzのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_12
        btnShzのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_12
        btnShzのAppearance.TextHAlignAsString = "Left"
        btnShzのAppearance.TextVAlignAsString = "Middle"
        Me.btnShz.Appearance = btnShzのAppearance
        Me.btnShz.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnShz.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnShz.ExecuteEnterClick = False
        Me.btnShz.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShz.FormID = "frmShzMenu"
        btnShzのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_12
        Me.btnShz.HotTrackAppearance = btnShzのHotTrackAppearance
        Me.btnShz.Location = New System.Drawing.Point(320, 72)
        Me.btnShz.MenuNumber = "12"
        Me.btnShz.Name = "btnShz"
        Me.btnShz.Size = New System.Drawing.Size(258, 38)
        Me.btnShz.TabIndex = 8
        Me.btnShz.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnShz.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKoj
        '
        btnKojのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_03
        btnKojのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_03
        btnKojのAppearance.TextHAlignAsString = "Left"
        btnKojのAppearance.TextVAlignAsString = "Middle"
        Me.btnKoj.Appearance = btnKojのAppearance
        Me.btnKoj.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKoj.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnKoj.ExecuteEnterClick = False
        Me.btnKoj.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKoj.FormID = "frmKojMenu"
        btnKojのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_03
        Me.btnKoj.HotTrackAppearance = btnKojのHotTrackAppearance
        Me.btnKoj.Location = New System.Drawing.Point(20, 120)
        Me.btnKoj.MenuNumber = "03"
        Me.btnKoj.Name = "btnKoj"
        Me.btnKoj.Size = New System.Drawing.Size(258, 38)
        Me.btnKoj.TabIndex = 4
        Me.btnKoj.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKoj.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKkt
        '
        btnKktのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_11
        btnKktのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_11
        btnKktのAppearance.TextHAlignAsString = "Left"
        btnKktのAppearance.TextVAlignAsString = "Middle"
        Me.btnKkt.Appearance = btnKktのAppearance
        Me.btnKkt.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKkt.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnKkt.ExecuteEnterClick = False
        Me.btnKkt.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKkt.FormID = "frmKktMenu"
        btnKktのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_11
        Me.btnKkt.HotTrackAppearance = btnKktのHotTrackAppearance
        Me.btnKkt.Location = New System.Drawing.Point(320, 24)
        Me.btnKkt.MenuNumber = "11"
        Me.btnKkt.Name = "btnKkt"
        Me.btnKkt.Size = New System.Drawing.Size(258, 38)
        Me.btnKkt.TabIndex = 6
        Me.btnKkt.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKkt.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnZai
        '
        btnZaiのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_01
        btnZaiのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_01
        btnZaiのAppearance.TextHAlignAsString = "Left"
        btnZaiのAppearance.TextVAlignAsString = "Middle"
        Me.btnZai.Appearance = btnZaiのAppearance
        Me.btnZai.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZai.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnZai.ExecuteEnterClick = False
        Me.btnZai.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZai.FormID = "frmZaiFwMenu"
        btnZaiのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_01
        Me.btnZai.HotTrackAppearance = btnZaiのHotTrackAppearance
        Me.btnZai.Location = New System.Drawing.Point(20, 24)
        Me.btnZai.MenuNumber = "01"
        Me.btnZai.Name = "btnZai"
        Me.btnZai.Size = New System.Drawing.Size(258, 38)
        Me.btnZai.TabIndex = 0
        Me.btnZai.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZai.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkZai
        '
        chkZaiのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkZaiのAppearance.FontData.SizeInPoints = 10.0!
        chkZaiのAppearance.TextHAlignAsString = "Center"
        Me.chkZai.Appearance = chkZaiのAppearance
        Me.chkZai.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkZai.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkZai.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkZai.Location = New System.Drawing.Point(284, 33)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(20, 20)
        Me.chkZai.TabIndex = 1
        '
        'chkNen
        '
        chkNenのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkNenのAppearance.FontData.SizeInPoints = 10.0!
        chkNenのAppearance.TextHAlignAsString = "Center"
        Me.chkNen.Appearance = chkNenのAppearance
        Me.chkNen.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkNen.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkNen.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkNen.Location = New System.Drawing.Point(585, 129)
        Me.chkNen.Name = "chkNen"
        Me.chkNen.Size = New System.Drawing.Size(20, 20)
        Me.chkNen.TabIndex = 11
        '
        'btnGsk
        '
        btnGskのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_02
        btnGskのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_02
        btnGskのAppearance.TextHAlignAsString = "Left"
        btnGskのAppearance.TextVAlignAsString = "Middle"
        Me.btnGsk.Appearance = btnGskのAppearance
        Me.btnGsk.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGsk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnGsk.ExecuteEnterClick = False
        Me.btnGsk.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnGsk.FormID = "frmGskMenuKojin"
        btnGskのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_02
        Me.btnGsk.HotTrackAppearance = btnGskのHotTrackAppearance
        Me.btnGsk.Location = New System.Drawing.Point(20, 72)
        Me.btnGsk.MenuNumber = "02"
        Me.btnGsk.Name = "btnGsk"
        Me.btnGsk.Size = New System.Drawing.Size(258, 38)
        Me.btnGsk.TabIndex = 2
        Me.btnGsk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnGsk.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkKkt
        '
        chkKktのAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        chkKktのAppearance.FontData.SizeInPoints = 10.0!
        chkKktのAppearance.TextHAlignAsString = "Center"
        Me.chkKkt.Appearance = chkKktのAppearance
        Me.chkKkt.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkKkt.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKkt.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKkt.Location = New System.Drawing.Point(585, 33)
        Me.chkKkt.Name = "chkKkt"
        Me.chkKkt.Size = New System.Drawing.Size(20, 20)
        Me.chkKkt.TabIndex = 7
        '
        'gpbRight
        '
        Me.gpbRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        gpbRightのContentAreaAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        gpbRightのContentAreaAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbRight.ContentAreaAppearance = gpbRightのContentAreaAppearance
        Me.gpbRight.Controls.Add(Me.btnCmmMyNumberKanriJT)
        Me.gpbRight.Controls.Add(Me.btnZeirishiho)
        Me.gpbRight.Controls.Add(Me.btnZeimuDairi)
        Me.gpbRight.Controls.Add(Me.btnDssEtax)
        Me.gpbRight.Controls.Add(Me.btnIkkatsuPrint)
        Me.gpbRight.Controls.Add(Me.btnKomonsakiLibrary)
        Me.gpbRight.Controls.Add(Me.btnSpecialSyori)
        gpbRightのHeaderAppearance.ForeColor = System.Drawing.Color.Blue
        Me.gpbRight.HeaderAppearance = gpbRightのHeaderAppearance
        Me.gpbRight.Location = New System.Drawing.Point(664, 24)
        Me.gpbRight.Name = "gpbRight"
        Me.gpbRight.Size = New System.Drawing.Size(328, 368)
        Me.gpbRight.TabIndex = 2
        '
        'btnCmmMyNumberKanriJT
        '
        btnCmmMyNumberKanriJTのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_27
        btnCmmMyNumberKanriJTのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_27
        btnCmmMyNumberKanriJTのAppearance.TextHAlignAsString = "Left"
        Me.btnCmmMyNumberKanriJT.Appearance = btnCmmMyNumberKanriJTのAppearance
        Me.btnCmmMyNumberKanriJT.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMyNumberKanriJT.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnCmmMyNumberKanriJT.ExecuteEnterClick = False
        Me.btnCmmMyNumberKanriJT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMyNumberKanriJT.FormID = "frmCmmMyNumberKanriJTMenu"
        btnCmmMyNumberKanriJTのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_27
        Me.btnCmmMyNumberKanriJT.HotTrackAppearance = btnCmmMyNumberKanriJTのHotTrackAppearance
        Me.btnCmmMyNumberKanriJT.Location = New System.Drawing.Point(16, 312)
        Me.btnCmmMyNumberKanriJT.MenuNumber = "27"
        Me.btnCmmMyNumberKanriJT.Name = "btnCmmMyNumberKanriJT"
        Me.btnCmmMyNumberKanriJT.Size = New System.Drawing.Size(295, 38)
        Me.btnCmmMyNumberKanriJT.TabIndex = 6
        Me.btnCmmMyNumberKanriJT.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMyNumberKanriJT.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnZeirishiho
        '
        btnZeirishihoのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_24
        btnZeirishihoのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_24
        btnZeirishihoのAppearance.TextHAlignAsString = "Left"
        Me.btnZeirishiho.Appearance = btnZeirishihoのAppearance
        Me.btnZeirishiho.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZeirishiho.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnZeirishiho.ExecuteEnterClick = False
        Me.btnZeirishiho.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZeirishiho.FormID = "frmCmmZeirishihoDialogue"
        btnZeirishihoのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_24
        Me.btnZeirishiho.HotTrackAppearance = btnZeirishihoのHotTrackAppearance
        Me.btnZeirishiho.Location = New System.Drawing.Point(16, 168)
        Me.btnZeirishiho.MenuNumber = "24"
        Me.btnZeirishiho.Name = "btnZeirishiho"
        Me.btnZeirishiho.Size = New System.Drawing.Size(295, 38)
        Me.btnZeirishiho.TabIndex = 3
        Me.btnZeirishiho.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZeirishiho.UseKomonsakiUser = False
        Me.btnZeirishiho.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnZeimuDairi
        '
        btnZeimuDairiのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_23
        btnZeimuDairiのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_23
        btnZeimuDairiのAppearance.TextHAlignAsString = "Left"
        Me.btnZeimuDairi.Appearance = btnZeimuDairiのAppearance
        Me.btnZeimuDairi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZeimuDairi.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnZeimuDairi.ExecuteEnterClick = False
        Me.btnZeimuDairi.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZeimuDairi.FormID = "frmCmmZeimuDairi"
        btnZeimuDairiのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_23
        Me.btnZeimuDairi.HotTrackAppearance = btnZeimuDairiのHotTrackAppearance
        Me.btnZeimuDairi.Location = New System.Drawing.Point(16, 120)
        Me.btnZeimuDairi.MenuNumber = "23"
        Me.btnZeimuDairi.Name = "btnZeimuDairi"
        Me.btnZeimuDairi.Size = New System.Drawing.Size(295, 38)
        Me.btnZeimuDairi.TabIndex = 2
        Me.btnZeimuDairi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZeimuDairi.UseKomonsakiUser = False
        Me.btnZeimuDairi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDssEtax
        '
        btnDssEtaxのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_22
        btnDssEtaxのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_22
        btnDssEtaxのAppearance.TextHAlignAsString = "Left"
        Me.btnDssEtax.Appearance = btnDssEtaxのAppearance
        Me.btnDssEtax.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssEtax.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnDssEtax.ExecuteEnterClick = False
        Me.btnDssEtax.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnDssEtax.FormID = "frmDssMenu"
        btnDssEtaxのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_22
        Me.btnDssEtax.HotTrackAppearance = btnDssEtaxのHotTrackAppearance
        Me.btnDssEtax.Location = New System.Drawing.Point(16, 72)
        Me.btnDssEtax.MenuNumber = "22"
        Me.btnDssEtax.Name = "btnDssEtax"
        Me.btnDssEtax.Size = New System.Drawing.Size(295, 38)
        Me.btnDssEtax.TabIndex = 1
        Me.btnDssEtax.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssEtax.UseKomonsakiUser = False
        Me.btnDssEtax.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnIkkatsuPrint
        '
        btnIkkatsuPrintのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_21
        btnIkkatsuPrintのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_21
        btnIkkatsuPrintのAppearance.TextHAlignAsString = "Left"
        Me.btnIkkatsuPrint.Appearance = btnIkkatsuPrintのAppearance
        Me.btnIkkatsuPrint.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnIkkatsuPrint.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnIkkatsuPrint.ExecuteEnterClick = False
        Me.btnIkkatsuPrint.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnIkkatsuPrint.FormID = "frmCmmKojinIkkatsuPrintOut"
        btnIkkatsuPrintのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_21
        Me.btnIkkatsuPrint.HotTrackAppearance = btnIkkatsuPrintのHotTrackAppearance
        Me.btnIkkatsuPrint.Location = New System.Drawing.Point(16, 24)
        Me.btnIkkatsuPrint.MenuNumber = "21"
        Me.btnIkkatsuPrint.Name = "btnIkkatsuPrint"
        Me.btnIkkatsuPrint.Size = New System.Drawing.Size(295, 38)
        Me.btnIkkatsuPrint.TabIndex = 0
        Me.btnIkkatsuPrint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnIkkatsuPrint.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiLibrary
        '
        btnKomonsakiLibraryのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_25
        btnKomonsakiLibraryのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_25
        btnKomonsakiLibraryのAppearance.TextHAlignAsString = "Left"
        Me.btnKomonsakiLibrary.Appearance = btnKomonsakiLibraryのAppearance
        Me.btnKomonsakiLibrary.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiLibrary.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnKomonsakiLibrary.ExecuteEnterClick = False
        Me.btnKomonsakiLibrary.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiLibrary.FormID = "frmCmmKomonsakiLibrary"
        btnKomonsakiLibraryのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_25
        Me.btnKomonsakiLibrary.HotTrackAppearance = btnKomonsakiLibraryのHotTrackAppearance
        Me.btnKomonsakiLibrary.Location = New System.Drawing.Point(16, 216)
        Me.btnKomonsakiLibrary.MenuNumber = "25"
        Me.btnKomonsakiLibrary.Name = "btnKomonsakiLibrary"
        Me.btnKomonsakiLibrary.Size = New System.Drawing.Size(295, 38)
        Me.btnKomonsakiLibrary.TabIndex = 4
        Me.btnKomonsakiLibrary.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiLibrary.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpecialSyori
        '
        btnSpecialSyoriのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_26
        btnSpecialSyoriのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_26
        btnSpecialSyoriのAppearance.TextHAlignAsString = "Left"
        Me.btnSpecialSyori.Appearance = btnSpecialSyoriのAppearance
        Me.btnSpecialSyori.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSpecialSyori.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnSpecialSyori.ExecuteEnterClick = False
        Me.btnSpecialSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSpecialSyori.FormID = "frmCmmKojinSpecialSyoriMenu"
        btnSpecialSyoriのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_26
        Me.btnSpecialSyori.HotTrackAppearance = btnSpecialSyoriのHotTrackAppearance
        Me.btnSpecialSyori.Location = New System.Drawing.Point(16, 264)
        Me.btnSpecialSyori.MenuNumber = "26"
        Me.btnSpecialSyori.Name = "btnSpecialSyori"
        Me.btnSpecialSyori.Size = New System.Drawing.Size(295, 38)
        Me.btnSpecialSyori.TabIndex = 5
        Me.btnSpecialSyori.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSpecialSyori.UseKomonsakiUser = False
        Me.btnSpecialSyori.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'JalnorexQuickHelp1
        '
        Me.JalnorexQuickHelp1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexQuickHelp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexQuickHelp1.Location = New System.Drawing.Point(165, 546)
        Me.JalnorexQuickHelp1.Name = "JalnorexQuickHelp1"
        Me.JalnorexQuickHelp1.Q1Text = "システムの紹介"
        Me.JalnorexQuickHelp1.Q2Text = "操作画面の構成"
        Me.JalnorexQuickHelp1.Q3Text = "処理の流れ"
        Me.JalnorexQuickHelp1.Q4Enabled = True
        Me.JalnorexQuickHelp1.Q4Text = "Ｑ＆Ａ"
        Me.JalnorexQuickHelp1.Size = New System.Drawing.Size(658, 72)
        Me.JalnorexQuickHelp1.TabIndex = 3
        '
        'gpbLeftBottom
        '
        Me.gpbLeftBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        gpbLeftBottomのContentAreaAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(255, Byte), Integer))
        gpbLeftBottomのContentAreaAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeftBottom.ContentAreaAppearance = gpbLeftBottomのContentAreaAppearance
        Me.gpbLeftBottom.Controls.Add(Me.btnTransfer)
        Me.gpbLeftBottom.Controls.Add(Me.btnKomonsakiBasicInfo)
        gpbLeftBottomのHeaderAppearance.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeftBottom.HeaderAppearance = gpbLeftBottomのHeaderAppearance
        Me.gpbLeftBottom.Location = New System.Drawing.Point(24, 312)
        Me.gpbLeftBottom.Name = "gpbLeftBottom"
        Me.gpbLeftBottom.Size = New System.Drawing.Size(624, 80)
        Me.gpbLeftBottom.TabIndex = 3
        '
        'btnTransfer
        '
        btnTransferのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_32
        btnTransferのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_32
        btnTransferのAppearance.TextHAlignAsString = "Left"
        btnTransferのAppearance.TextVAlignAsString = "Middle"
        Me.btnTransfer.Appearance = btnTransferのAppearance
        Me.btnTransfer.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTransfer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnTransfer.Enabled = False
        Me.btnTransfer.ExecuteEnterClick = False
        Me.btnTransfer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfer.FunctionID = "SnkF"
        btnTransferのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_32
        Me.btnTransfer.HotTrackAppearance = btnTransferのHotTrackAppearance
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
        btnKomonsakiBasicInfoのAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_31
        btnKomonsakiBasicInfoのAppearance.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_gr_31
        btnKomonsakiBasicInfoのAppearance.TextHAlignAsString = "Left"
        btnKomonsakiBasicInfoのAppearance.TextVAlignAsString = "Middle"
        Me.btnKomonsakiBasicInfo.Appearance = btnKomonsakiBasicInfoのAppearance
        Me.btnKomonsakiBasicInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiBasicInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.btnKomonsakiBasicInfo.ExecuteEnterClick = False
        Me.btnKomonsakiBasicInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiBasicInfo.FormID = "frmCmmKomonsakiInfoKojin"
        Me.btnKomonsakiBasicInfo.FunctionID = "KmnF"
        btnKomonsakiBasicInfoのHotTrackAppearance.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.kojin_on_31
        Me.btnKomonsakiBasicInfo.HotTrackAppearance = btnKomonsakiBasicInfoのHotTrackAppearance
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
        Me.pnlBackGround.Controls.Add(Me.gpbLeftBottom)
        Me.pnlBackGround.Controls.Add(Me.linBottomBorder)
        Me.pnlBackGround.Controls.Add(Me.linTopBorder)
        Me.pnlBackGround.Controls.Add(Me.gpbRight)
        Me.pnlBackGround.Controls.Add(Me.gpbLeft)
        Me.pnlBackGround.Location = New System.Drawing.Point(0, 125)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(1016, 415)
        Me.pnlBackGround.TabIndex = 22
        '
        'linBottomBorder
        '
        Me.linBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.linBottomBorder.LineColor = System.Drawing.Color.LightGray
        Me.linBottomBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Solid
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
        Me.linTopBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Solid
        Me.linTopBorder.LineWidth = 5
        Me.linTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.linTopBorder.Name = "linTopBorder"
        Me.linTopBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linTopBorder.TabIndex = 5
        Me.linTopBorder.TabStop = False
        '
        'lblCloudInfo
        '
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance33.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblCloudInfo.Appearance = Appearance33
        Me.lblCloudInfo.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCloudInfo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudInfo.InnerBorderPadding = New System.Drawing.Size(4, 3)
        Me.lblCloudInfo.Location = New System.Drawing.Point(775, 15)
        Me.lblCloudInfo.Name = "lblCloudInfo"
        Me.lblCloudInfo.Size = New System.Drawing.Size(230, 58)
        Me.lblCloudInfo.TabIndex = 2
        Me.lblCloudInfo.Text = "e-PAPは税理士向けプロシステムです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e-PAPクラウドでは、その一部の機能を利用しています。"
        '
        'frmCmmKojinMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.pnlStripe)
        Me.Controls.Add(Me.pnlBackGround)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCmmKojinMenu"
        Me.Text = "個人申告システムメニュー"
        Me.Controls.SetChildIndex(Me.pnlBackGround, 0)
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.pnlStripe, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
        Me.pnlStripe.ResumeLayout(False)
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeft.ResumeLayout(False)
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKoj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRight.ResumeLayout(False)
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeftBottom.ResumeLayout(False)
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
