Partial Class frmCmmNenmatsuMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

    'フォームはコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents JalnorexQuickHelp1 As Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Friend WithEvents pnlBackGround As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents btnNen As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnHcs As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnSpecialSyori As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiLibrary As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlStripe As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents picEpapLogo As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents picNenmatsu As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents gpbLeft As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbRight As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents linBottomBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents linTopBorder As Jalnorex.Ixvorio.Framework.UI.JalnorexLine
    Friend WithEvents chkKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnKyu As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents chkNen As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblKanryo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents chkHcs As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbLeftBottom As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnKomonsakiBasicInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnTransfer As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnDssEtax As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnCmmMyNumberKanriJT As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnZeimuDairi As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
#Region " Windows フォーム デザイナーで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmNenmatsuMenu))
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pnlStripe = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.picEpapLogo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picNenmatsu = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.gpbLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblKanryo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbRight = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnCmmMyNumberKanriJT = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnZeimuDairi = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnDssEtax = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiLibrary = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnSpecialSyori = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.JalnorexQuickHelp1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp()
        Me.gpbLeftBottom = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnKomonsakiBasicInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnTransfer = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.pnlBackGround = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.linBottomBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.linTopBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.lblCloudInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlStripe.SuspendLayout()
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeft.SuspendLayout()
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlStripe.BackgroundImage = CType(resources.GetObject("pnlStripe.BackgroundImage"), System.Drawing.Image)
        Me.pnlStripe.Controls.Add(Me.lblCloudInfo)
        Me.pnlStripe.Controls.Add(Me.picEpapLogo)
        Me.pnlStripe.Controls.Add(Me.picNenmatsu)
        Me.pnlStripe.Location = New System.Drawing.Point(0, 36)
        Me.pnlStripe.Name = "pnlStripe"
        Me.pnlStripe.Size = New System.Drawing.Size(1016, 89)
        Me.pnlStripe.TabIndex = 5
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
        Me.picEpapLogo.TabIndex = 1
        '
        'picNenmatsu
        '
        Me.picNenmatsu.BackColor = System.Drawing.Color.Transparent
        Me.picNenmatsu.BorderShadowColor = System.Drawing.Color.Empty
        Me.picNenmatsu.Image = CType(resources.GetObject("picNenmatsu.Image"), Object)
        Me.picNenmatsu.ImageTransparentColor = System.Drawing.Color.White
        Me.picNenmatsu.Location = New System.Drawing.Point(291, 20)
        Me.picNenmatsu.Name = "picNenmatsu"
        Me.picNenmatsu.Size = New System.Drawing.Size(435, 47)
        Me.picNenmatsu.TabIndex = 0
        '
        'gpbLeft
        '
        Appearance22.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance22.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeft.ContentAreaAppearance = Appearance22
        Me.gpbLeft.Controls.Add(Me.lblKanryo1)
        Me.gpbLeft.Controls.Add(Me.chkKyu)
        Me.gpbLeft.Controls.Add(Me.btnKyu)
        Me.gpbLeft.Controls.Add(Me.chkHcs)
        Me.gpbLeft.Controls.Add(Me.btnHcs)
        Me.gpbLeft.Controls.Add(Me.btnNen)
        Me.gpbLeft.Controls.Add(Me.chkNen)
        Appearance19.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeft.HeaderAppearance = Appearance19
        Me.gpbLeft.Location = New System.Drawing.Point(24, 24)
        Me.gpbLeft.Name = "gpbLeft"
        Me.gpbLeft.Size = New System.Drawing.Size(624, 274)
        Me.gpbLeft.TabIndex = 6
        '
        'lblKanryo1
        '
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance28.TextHAlignAsString = "Center"
        Appearance28.TextVAlignAsString = "Middle"
        Me.lblKanryo1.Appearance = Appearance28
        Me.lblKanryo1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo1.Location = New System.Drawing.Point(278, 12)
        Me.lblKanryo1.Name = "lblKanryo1"
        Me.lblKanryo1.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo1.TabIndex = 29
        Me.lblKanryo1.Text = "完了"
        '
        'chkKyu
        '
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance31.FontData.SizeInPoints = 10.0!
        Me.chkKyu.Appearance = Appearance31
        Me.chkKyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkKyu.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKyu.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKyu.Location = New System.Drawing.Point(284, 129)
        Me.chkKyu.Name = "chkKyu"
        Me.chkKyu.Size = New System.Drawing.Size(20, 20)
        Me.chkKyu.TabIndex = 28
        '
        'btnKyu
        '
        Appearance32.ImageBackground = My.Resources.shiharai_03
        Appearance32.ImageBackgroundDisabled = My.Resources.shiharai_gr_03
        Appearance32.TextHAlignAsString = "Left"
        Me.btnKyu.Appearance = Appearance32
        Me.btnKyu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKyu.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnKyu.ExecuteEnterClick = False
        Me.btnKyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKyu.FormID = "frmNkyMenu"
        Appearance33.ImageBackground = My.Resources.shiharai_on_03
        Me.btnKyu.HotTrackAppearance = Appearance33
        Me.btnKyu.Location = New System.Drawing.Point(20, 120)
        Me.btnKyu.MenuNumber = "03"
        Me.btnKyu.Name = "btnKyu"
        Me.btnKyu.Size = New System.Drawing.Size(258, 38)
        Me.btnKyu.TabIndex = 2
        Me.btnKyu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKyu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkHcs
        '
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance35.FontData.SizeInPoints = 10.0!
        Appearance35.TextHAlignAsString = "Center"
        Me.chkHcs.Appearance = Appearance35
        Me.chkHcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkHcs.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkHcs.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHcs.Location = New System.Drawing.Point(284, 81)
        Me.chkHcs.Name = "chkHcs"
        Me.chkHcs.Size = New System.Drawing.Size(20, 20)
        Me.chkHcs.TabIndex = 26
        '
        'btnHcs
        '
        Appearance36.ImageBackground = My.Resources.shiharai_02
        Appearance36.ImageBackgroundDisabled = My.Resources.shiharai_gr_02
        Appearance36.TextHAlignAsString = "Left"
        Me.btnHcs.Appearance = Appearance36
        Me.btnHcs.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHcs.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnHcs.ExecuteEnterClick = False
        Me.btnHcs.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHcs.FormID = "frmHcsMenu"
        Appearance1.ImageBackground = My.Resources.shiharai_on_02
        Me.btnHcs.HotTrackAppearance = Appearance1
        Me.btnHcs.Location = New System.Drawing.Point(20, 72)
        Me.btnHcs.MenuNumber = "02"
        Me.btnHcs.Name = "btnHcs"
        Me.btnHcs.Size = New System.Drawing.Size(258, 38)
        Me.btnHcs.TabIndex = 1
        Me.btnHcs.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHcs.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNen
        '
        Appearance4.ImageBackground = My.Resources.shiharai_01
        Appearance4.ImageBackgroundDisabled = My.Resources.shiharai_gr_01
        Appearance4.TextHAlignAsString = "Left"
        Me.btnNen.Appearance = Appearance4
        Me.btnNen.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNen.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnNen.ExecuteEnterClick = False
        Me.btnNen.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnNen.FormID = "frmNenMenu"
        Appearance5.ImageBackground = My.Resources.shiharai_on_01
        Me.btnNen.HotTrackAppearance = Appearance5
        Me.btnNen.Location = New System.Drawing.Point(20, 24)
        Me.btnNen.MenuNumber = "01"
        Me.btnNen.Name = "btnNen"
        Me.btnNen.Size = New System.Drawing.Size(258, 38)
        Me.btnNen.TabIndex = 0
        Me.btnNen.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnNen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkNen
        '
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance7.FontData.SizeInPoints = 10.0!
        Appearance7.TextHAlignAsString = "Center"
        Me.chkNen.Appearance = Appearance7
        Me.chkNen.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.chkNen.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkNen.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkNen.Location = New System.Drawing.Point(284, 33)
        Me.chkNen.Name = "chkNen"
        Me.chkNen.Size = New System.Drawing.Size(20, 20)
        Me.chkNen.TabIndex = 25
        '
        'gpbRight
        '
        Me.gpbRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbRight.ContentAreaAppearance = Appearance6
        Me.gpbRight.Controls.Add(Me.btnCmmMyNumberKanriJT)
        Me.gpbRight.Controls.Add(Me.btnZeimuDairi)
        Me.gpbRight.Controls.Add(Me.btnDssEtax)
        Me.gpbRight.Controls.Add(Me.btnKomonsakiLibrary)
        Me.gpbRight.Controls.Add(Me.btnSpecialSyori)
        Appearance20.ForeColor = System.Drawing.Color.Blue
        Me.gpbRight.HeaderAppearance = Appearance20
        Me.gpbRight.Location = New System.Drawing.Point(664, 24)
        Me.gpbRight.Name = "gpbRight"
        Me.gpbRight.Size = New System.Drawing.Size(328, 368)
        Me.gpbRight.TabIndex = 7
        '
        'btnCmmMyNumberKanriJT
        '
        Appearance8.ImageBackground = My.Resources.shiharai_25
        Appearance8.ImageBackgroundDisabled = My.Resources.shiharai_gr_25
        Appearance8.TextHAlignAsString = "Left"
        Me.btnCmmMyNumberKanriJT.Appearance = Appearance8
        Me.btnCmmMyNumberKanriJT.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMyNumberKanriJT.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnCmmMyNumberKanriJT.ExecuteEnterClick = False
        Me.btnCmmMyNumberKanriJT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMyNumberKanriJT.FormID = "frmCmmMyNumberKanriJTMenu"
        Appearance9.ImageBackground = My.Resources.shiharai_on_25
        Me.btnCmmMyNumberKanriJT.HotTrackAppearance = Appearance9
        Me.btnCmmMyNumberKanriJT.Location = New System.Drawing.Point(16, 216)
        Me.btnCmmMyNumberKanriJT.MenuNumber = "25"
        Me.btnCmmMyNumberKanriJT.Name = "btnCmmMyNumberKanriJT"
        Me.btnCmmMyNumberKanriJT.Size = New System.Drawing.Size(295, 38)
        Me.btnCmmMyNumberKanriJT.TabIndex = 4
        Me.btnCmmMyNumberKanriJT.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMyNumberKanriJT.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnZeimuDairi
        '
        Appearance10.ImageBackground = My.Resources.shiharai_22
        Appearance10.ImageBackgroundDisabled = My.Resources.shiharai_gr_22
        Appearance10.TextHAlignAsString = "Left"
        Me.btnZeimuDairi.Appearance = Appearance10
        Me.btnZeimuDairi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZeimuDairi.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnZeimuDairi.ExecuteEnterClick = False
        Me.btnZeimuDairi.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZeimuDairi.FormID = "frmCmmZeimuDairi"
        Appearance11.ImageBackground = My.Resources.shiharai_on_22
        Me.btnZeimuDairi.HotTrackAppearance = Appearance11
        Me.btnZeimuDairi.Location = New System.Drawing.Point(16, 72)
        Me.btnZeimuDairi.MenuNumber = "22"
        Me.btnZeimuDairi.Name = "btnZeimuDairi"
        Me.btnZeimuDairi.Size = New System.Drawing.Size(295, 38)
        Me.btnZeimuDairi.TabIndex = 1
        Me.btnZeimuDairi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZeimuDairi.UseKomonsakiUser = False
        Me.btnZeimuDairi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDssEtax
        '
        Appearance12.ImageBackground = My.Resources.shiharai_21
        Appearance12.ImageBackgroundDisabled = My.Resources.shiharai_gr_21
        Appearance12.TextHAlignAsString = "Left"
        Me.btnDssEtax.Appearance = Appearance12
        Me.btnDssEtax.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssEtax.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnDssEtax.ExecuteEnterClick = False
        Me.btnDssEtax.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnDssEtax.FormID = "frmDssMenu"
        Appearance13.ImageBackground = My.Resources.shiharai_on_21
        Me.btnDssEtax.HotTrackAppearance = Appearance13
        Me.btnDssEtax.Location = New System.Drawing.Point(16, 24)
        Me.btnDssEtax.MenuNumber = "21"
        Me.btnDssEtax.Name = "btnDssEtax"
        Me.btnDssEtax.Size = New System.Drawing.Size(295, 38)
        Me.btnDssEtax.TabIndex = 0
        Me.btnDssEtax.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssEtax.UseKomonsakiUser = False
        Me.btnDssEtax.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiLibrary
        '
        Appearance14.ImageBackground = My.Resources.shiharai_23
        Appearance14.ImageBackgroundDisabled = My.Resources.shiharai_gr_23
        Appearance14.TextHAlignAsString = "Left"
        Me.btnKomonsakiLibrary.Appearance = Appearance14
        Me.btnKomonsakiLibrary.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiLibrary.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnKomonsakiLibrary.ExecuteEnterClick = False
        Me.btnKomonsakiLibrary.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiLibrary.FormID = "frmCmmKomonsakiLibrary"
        Appearance15.ImageBackground = My.Resources.shiharai_on_23
        Me.btnKomonsakiLibrary.HotTrackAppearance = Appearance15
        Me.btnKomonsakiLibrary.Location = New System.Drawing.Point(16, 120)
        Me.btnKomonsakiLibrary.MenuNumber = "23"
        Me.btnKomonsakiLibrary.Name = "btnKomonsakiLibrary"
        Me.btnKomonsakiLibrary.Size = New System.Drawing.Size(295, 38)
        Me.btnKomonsakiLibrary.TabIndex = 2
        Me.btnKomonsakiLibrary.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiLibrary.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpecialSyori
        '
        Appearance16.ImageBackground = My.Resources.shiharai_24
        Appearance16.ImageBackgroundDisabled = My.Resources.shiharai_gr_24
        Appearance16.TextHAlignAsString = "Left"
        Me.btnSpecialSyori.Appearance = Appearance16
        Me.btnSpecialSyori.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSpecialSyori.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnSpecialSyori.ExecuteEnterClick = False
        Me.btnSpecialSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSpecialSyori.FormID = "frmCmmNenmatsuSpecialSyoriMenu"
        Appearance17.ImageBackground = My.Resources.shiharai_on_24
        Me.btnSpecialSyori.HotTrackAppearance = Appearance17
        Me.btnSpecialSyori.Location = New System.Drawing.Point(16, 168)
        Me.btnSpecialSyori.MenuNumber = "24"
        Me.btnSpecialSyori.Name = "btnSpecialSyori"
        Me.btnSpecialSyori.Size = New System.Drawing.Size(295, 38)
        Me.btnSpecialSyori.TabIndex = 3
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
        Me.JalnorexQuickHelp1.TabIndex = 8
        '
        'gpbLeftBottom
        '
        Me.gpbLeftBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(204, Byte), Integer))
        Appearance34.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeftBottom.ContentAreaAppearance = Appearance34
        Me.gpbLeftBottom.Controls.Add(Me.btnKomonsakiBasicInfo)
        Me.gpbLeftBottom.Controls.Add(Me.btnTransfer)
        Appearance21.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeftBottom.HeaderAppearance = Appearance21
        Me.gpbLeftBottom.Location = New System.Drawing.Point(24, 312)
        Me.gpbLeftBottom.Name = "gpbLeftBottom"
        Me.gpbLeftBottom.Size = New System.Drawing.Size(624, 80)
        Me.gpbLeftBottom.TabIndex = 8
        '
        'btnKomonsakiBasicInfo
        '
        Appearance23.ImageBackground = My.Resources.shiharai_31
        Appearance23.ImageBackgroundDisabled = My.Resources.shiharai_gr_31
        Appearance23.TextHAlignAsString = "Left"
        Me.btnKomonsakiBasicInfo.Appearance = Appearance23
        Me.btnKomonsakiBasicInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiBasicInfo.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnKomonsakiBasicInfo.ExecuteEnterClick = False
        Me.btnKomonsakiBasicInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiBasicInfo.FormID = "frmCmmKomonsakiInfo"
        Me.btnKomonsakiBasicInfo.FunctionID = "KmnF"
        Appearance18.ImageBackground = My.Resources.shiharai_on_31
        Me.btnKomonsakiBasicInfo.HotTrackAppearance = Appearance18
        Me.btnKomonsakiBasicInfo.Location = New System.Drawing.Point(20, 24)
        Me.btnKomonsakiBasicInfo.MenuNumber = "31"
        Me.btnKomonsakiBasicInfo.Name = "btnKomonsakiBasicInfo"
        Me.btnKomonsakiBasicInfo.Size = New System.Drawing.Size(258, 38)
        Me.btnKomonsakiBasicInfo.TabIndex = 0
        Me.btnKomonsakiBasicInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiBasicInfo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTransfer
        '
        Appearance2.ImageBackground = My.Resources.shiharai_32
        Appearance2.ImageBackgroundDisabled = My.Resources.shiharai_gr_32
        Appearance2.TextHAlignAsString = "Left"
        Me.btnTransfer.Appearance = Appearance2
        Me.btnTransfer.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTransfer.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnTransfer.ExecuteEnterClick = False
        Me.btnTransfer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfer.FunctionID = "SnkF"
        Appearance3.ImageBackground = My.Resources.shiharai_on_32
        Me.btnTransfer.HotTrackAppearance = Appearance3
        Me.btnTransfer.Location = New System.Drawing.Point(320, 24)
        Me.btnTransfer.MenuNumber = "32"
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(258, 38)
        Me.btnTransfer.TabIndex = 1
        Me.btnTransfer.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTransfer.UseKomonsakiUser = False
        Me.btnTransfer.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlBackGround
        '
        Me.pnlBackGround.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBackGround.BackColor = System.Drawing.Color.White
        Me.pnlBackGround.Controls.Add(Me.gpbLeftBottom)
        Me.pnlBackGround.Controls.Add(Me.gpbRight)
        Me.pnlBackGround.Controls.Add(Me.linBottomBorder)
        Me.pnlBackGround.Controls.Add(Me.linTopBorder)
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
        Me.linBottomBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Thin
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
        Me.linTopBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Thin
        Me.linTopBorder.LineWidth = 5
        Me.linTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.linTopBorder.Name = "linTopBorder"
        Me.linTopBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linTopBorder.TabIndex = 5
        Me.linTopBorder.TabStop = False
        '
        'lblCloudInfo
        '
        Appearance24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance24.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblCloudInfo.Appearance = Appearance24
        Me.lblCloudInfo.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCloudInfo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudInfo.InnerBorderPadding = New System.Drawing.Size(4, 3)
        Me.lblCloudInfo.Location = New System.Drawing.Point(775, 15)
        Me.lblCloudInfo.Name = "lblCloudInfo"
        Me.lblCloudInfo.Size = New System.Drawing.Size(230, 58)
        Me.lblCloudInfo.TabIndex = 2
        Me.lblCloudInfo.Text = "e-PAPは税理士向けプロシステムです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e" &
    "-PAPクラウドでは、その一部の機能を利用しています。"
        '
        'frmCmmNenmatsuMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.pnlStripe)
        Me.Controls.Add(Me.pnlBackGround)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCmmNenmatsuMenu"
        Me.Text = "支払調書・年末調整メニュー"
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
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRight.ResumeLayout(False)
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeftBottom.ResumeLayout(False)
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblCloudInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
#End Region

End Class
