Partial Class frmCmmHojinMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmHojinMenu))
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnHts = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKus = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnJgs = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnHtt = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnIkkatsuPrint = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnSpecialSyori = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnDssEtax = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnZeimuDairi = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.gpbLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKanryo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKanryo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.chkKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.btnKyu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.chkHts = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkHcs = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkHtt = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkJgs = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkKus = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkNen = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.gpbRight = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnCmmMyNumberKanriJT = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnZeirishiho = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKomonsakiLibrary = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.pnlStripe = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.picEpapLogo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.picHojin = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.JalnorexQuickHelp1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp
        Me.gpbLeftBottom = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnTransfer = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKomonsakiBasicInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.pnlBackGround = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.linBottomBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine
        Me.linTopBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine
        Me.lblCloudInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeft.SuspendLayout()
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHtt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJgs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRight.SuspendLayout()
        Me.pnlStripe.SuspendLayout()
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeftBottom.SuspendLayout()
        Me.pnlBackGround.SuspendLayout()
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
        Appearance1.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_01
        Appearance1.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_01
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.btnZai.Appearance = Appearance1
        Me.btnZai.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZai.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnZai.ExecuteEnterClick = False
        Me.btnZai.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZai.FormID = "frmZaiFwMenu"
        Appearance2.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_01
        Me.btnZai.HotTrackAppearance = Appearance2
        Me.btnZai.Location = New System.Drawing.Point(20, 24)
        Me.btnZai.MenuNumber = "01"
        Me.btnZai.Name = "btnZai"
        Me.btnZai.Size = New System.Drawing.Size(258, 38)
        Me.btnZai.TabIndex = 0
        Me.btnZai.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZai.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHts
        '
        Appearance3.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_11
        Appearance3.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_11
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.btnHts.Appearance = Appearance3
        Me.btnHts.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHts.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnHts.ExecuteEnterClick = False
        Me.btnHts.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHts.FormID = "frmHtsMenu"
        Appearance4.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_11
        Me.btnHts.HotTrackAppearance = Appearance4
        Me.btnHts.Location = New System.Drawing.Point(320, 24)
        Me.btnHts.MenuNumber = "11"
        Me.btnHts.Name = "btnHts"
        Me.btnHts.Size = New System.Drawing.Size(258, 38)
        Me.btnHts.TabIndex = 10
        Me.btnHts.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHts.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKus
        '
        Appearance5.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_03
        Appearance5.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_03
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.btnKus.Appearance = Appearance5
        Me.btnKus.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKus.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnKus.ExecuteEnterClick = False
        Me.btnKus.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKus.FormID = "frmKusMenu"
        Appearance6.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_03
        Me.btnKus.HotTrackAppearance = Appearance6
        Me.btnKus.Location = New System.Drawing.Point(20, 120)
        Me.btnKus.MenuNumber = "03"
        Me.btnKus.Name = "btnKus"
        Me.btnKus.Size = New System.Drawing.Size(258, 38)
        Me.btnKus.TabIndex = 4
        Me.btnKus.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKus.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnJgs
        '
        Appearance7.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_04
        Appearance7.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_04
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.btnJgs.Appearance = Appearance7
        Me.btnJgs.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnJgs.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnJgs.ExecuteEnterClick = False
        Me.btnJgs.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnJgs.FormID = "frmJgsMenu"
        Appearance8.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_04
        Me.btnJgs.HotTrackAppearance = Appearance8
        Me.btnJgs.Location = New System.Drawing.Point(20, 168)
        Me.btnJgs.MenuNumber = "04"
        Me.btnJgs.Name = "btnJgs"
        Me.btnJgs.Size = New System.Drawing.Size(258, 38)
        Me.btnJgs.TabIndex = 6
        Me.btnJgs.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnJgs.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnGsk
        '
        Appearance9.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_02
        Appearance9.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_02
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.btnGsk.Appearance = Appearance9
        Me.btnGsk.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGsk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnGsk.ExecuteEnterClick = False
        Me.btnGsk.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnGsk.FormID = "frmGskMenu"
        Appearance10.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_02
        Me.btnGsk.HotTrackAppearance = Appearance10
        Me.btnGsk.Location = New System.Drawing.Point(20, 72)
        Me.btnGsk.MenuNumber = "02"
        Me.btnGsk.Name = "btnGsk"
        Me.btnGsk.Size = New System.Drawing.Size(258, 38)
        Me.btnGsk.TabIndex = 2
        Me.btnGsk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnGsk.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHtt
        '
        Appearance11.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_05
        Appearance11.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_05
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.btnHtt.Appearance = Appearance11
        Me.btnHtt.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHtt.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnHtt.ExecuteEnterClick = False
        Me.btnHtt.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHtt.FormID = "frmHttMenu"
        Appearance12.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_05
        Me.btnHtt.HotTrackAppearance = Appearance12
        Me.btnHtt.Location = New System.Drawing.Point(20, 216)
        Me.btnHtt.MenuNumber = "05"
        Me.btnHtt.Name = "btnHtt"
        Me.btnHtt.Size = New System.Drawing.Size(258, 38)
        Me.btnHtt.TabIndex = 8
        Me.btnHtt.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHtt.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnShz
        '
        Appearance13.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_12
        Appearance13.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_12
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.btnShz.Appearance = Appearance13
        Me.btnShz.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnShz.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnShz.ExecuteEnterClick = False
        Me.btnShz.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnShz.FormID = "frmShzMenuHojin"
        Appearance14.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_12
        Me.btnShz.HotTrackAppearance = Appearance14
        Me.btnShz.Location = New System.Drawing.Point(320, 72)
        Me.btnShz.MenuNumber = "12"
        Me.btnShz.Name = "btnShz"
        Me.btnShz.Size = New System.Drawing.Size(258, 38)
        Me.btnShz.TabIndex = 12
        Me.btnShz.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnShz.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNen
        '
        Appearance15.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_13
        Appearance15.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_13
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.btnNen.Appearance = Appearance15
        Me.btnNen.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnNen.Enabled = False
        Me.btnNen.ExecuteEnterClick = False
        Me.btnNen.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnNen.FormID = "frmNenMenu"
        Appearance16.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_13
        Me.btnNen.HotTrackAppearance = Appearance16
        Me.btnNen.Location = New System.Drawing.Point(320, 120)
        Me.btnNen.MenuNumber = "13"
        Me.btnNen.Name = "btnNen"
        Me.btnNen.Size = New System.Drawing.Size(258, 38)
        Me.btnNen.TabIndex = 14
        Me.btnNen.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnNen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHcs
        '
        Appearance17.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_14
        Appearance17.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_14
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.btnHcs.Appearance = Appearance17
        Me.btnHcs.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHcs.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnHcs.Enabled = False
        Me.btnHcs.ExecuteEnterClick = False
        Me.btnHcs.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHcs.FormID = "frmHcsMenu"
        Appearance18.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_14
        Me.btnHcs.HotTrackAppearance = Appearance18
        Me.btnHcs.Location = New System.Drawing.Point(320, 168)
        Me.btnHcs.MenuNumber = "14"
        Me.btnHcs.Name = "btnHcs"
        Me.btnHcs.Size = New System.Drawing.Size(258, 38)
        Me.btnHcs.TabIndex = 16
        Me.btnHcs.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHcs.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnIkkatsuPrint
        '
        Appearance19.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_21
        Appearance19.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_21
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.btnIkkatsuPrint.Appearance = Appearance19
        Me.btnIkkatsuPrint.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnIkkatsuPrint.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnIkkatsuPrint.ExecuteEnterClick = False
        Me.btnIkkatsuPrint.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnIkkatsuPrint.FormID = "frmCmmHojinIkkatsuPrintOut"
        Appearance20.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_21
        Me.btnIkkatsuPrint.HotTrackAppearance = Appearance20
        Me.btnIkkatsuPrint.Location = New System.Drawing.Point(16, 24)
        Me.btnIkkatsuPrint.MenuNumber = "21"
        Me.btnIkkatsuPrint.Name = "btnIkkatsuPrint"
        Me.btnIkkatsuPrint.Size = New System.Drawing.Size(295, 38)
        Me.btnIkkatsuPrint.TabIndex = 0
        Me.btnIkkatsuPrint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnIkkatsuPrint.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpecialSyori
        '
        Appearance21.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_26
        Appearance21.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_26
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.btnSpecialSyori.Appearance = Appearance21
        Me.btnSpecialSyori.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSpecialSyori.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnSpecialSyori.ExecuteEnterClick = False
        Me.btnSpecialSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSpecialSyori.FormID = "frmCmmHojinSpecialSyoriMenu"
        Appearance22.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_26
        Me.btnSpecialSyori.HotTrackAppearance = Appearance22
        Me.btnSpecialSyori.Location = New System.Drawing.Point(16, 264)
        Me.btnSpecialSyori.MenuNumber = "26"
        Me.btnSpecialSyori.Name = "btnSpecialSyori"
        Me.btnSpecialSyori.Size = New System.Drawing.Size(295, 38)
        Me.btnSpecialSyori.TabIndex = 5
        Me.btnSpecialSyori.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSpecialSyori.UseKomonsakiUser = False
        Me.btnSpecialSyori.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDssEtax
        '
        Appearance23.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_22
        Appearance23.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_22
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.btnDssEtax.Appearance = Appearance23
        Me.btnDssEtax.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssEtax.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnDssEtax.ExecuteEnterClick = False
        Me.btnDssEtax.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnDssEtax.FormID = "frmDssMenu"
        Appearance24.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_22
        Me.btnDssEtax.HotTrackAppearance = Appearance24
        Me.btnDssEtax.Location = New System.Drawing.Point(16, 72)
        Me.btnDssEtax.MenuNumber = "22"
        Me.btnDssEtax.Name = "btnDssEtax"
        Me.btnDssEtax.Size = New System.Drawing.Size(295, 38)
        Me.btnDssEtax.TabIndex = 1
        Me.btnDssEtax.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssEtax.UseKomonsakiUser = False
        Me.btnDssEtax.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnZeimuDairi
        '
        Appearance25.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_23
        Appearance25.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_23
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.btnZeimuDairi.Appearance = Appearance25
        Me.btnZeimuDairi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZeimuDairi.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnZeimuDairi.ExecuteEnterClick = False
        Me.btnZeimuDairi.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZeimuDairi.FormID = "frmCmmZeimuDairi"
        Appearance26.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_23
        Me.btnZeimuDairi.HotTrackAppearance = Appearance26
        Me.btnZeimuDairi.Location = New System.Drawing.Point(16, 120)
        Me.btnZeimuDairi.MenuNumber = "23"
        Me.btnZeimuDairi.Name = "btnZeimuDairi"
        Me.btnZeimuDairi.Size = New System.Drawing.Size(295, 38)
        Me.btnZeimuDairi.TabIndex = 2
        Me.btnZeimuDairi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZeimuDairi.UseKomonsakiUser = False
        Me.btnZeimuDairi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'gpbLeft
        '
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance27.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeft.ContentAreaAppearance = Appearance27
        Me.gpbLeft.Controls.Add(Me.lblKanryo2)
        Me.gpbLeft.Controls.Add(Me.lblKanryo1)
        Me.gpbLeft.Controls.Add(Me.chkKyu)
        Me.gpbLeft.Controls.Add(Me.btnKyu)
        Me.gpbLeft.Controls.Add(Me.btnHts)
        Me.gpbLeft.Controls.Add(Me.chkHts)
        Me.gpbLeft.Controls.Add(Me.chkHcs)
        Me.gpbLeft.Controls.Add(Me.chkHtt)
        Me.gpbLeft.Controls.Add(Me.chkShz)
        Me.gpbLeft.Controls.Add(Me.chkGsk)
        Me.gpbLeft.Controls.Add(Me.chkJgs)
        Me.gpbLeft.Controls.Add(Me.chkKus)
        Me.gpbLeft.Controls.Add(Me.btnShz)
        Me.gpbLeft.Controls.Add(Me.btnHtt)
        Me.gpbLeft.Controls.Add(Me.btnJgs)
        Me.gpbLeft.Controls.Add(Me.btnKus)
        Me.gpbLeft.Controls.Add(Me.btnZai)
        Me.gpbLeft.Controls.Add(Me.btnHcs)
        Me.gpbLeft.Controls.Add(Me.btnNen)
        Me.gpbLeft.Controls.Add(Me.chkZai)
        Me.gpbLeft.Controls.Add(Me.chkNen)
        Me.gpbLeft.Controls.Add(Me.btnGsk)
        Appearance28.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeft.HeaderAppearance = Appearance28
        Me.gpbLeft.Location = New System.Drawing.Point(24, 24)
        Me.gpbLeft.Name = "gpbLeft"
        Me.gpbLeft.Size = New System.Drawing.Size(624, 274)
        Me.gpbLeft.TabIndex = 1
        '
        'lblKanryo2
        '
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance29.TextHAlignAsString = "Center"
        Appearance29.TextVAlignAsString = "Middle"
        Me.lblKanryo2.Appearance = Appearance29
        Me.lblKanryo2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo2.Location = New System.Drawing.Point(579, 12)
        Me.lblKanryo2.Name = "lblKanryo2"
        Me.lblKanryo2.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo2.TabIndex = 28
        Me.lblKanryo2.Text = "完了"
        '
        'lblKanryo1
        '
        Appearance30.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance30.TextHAlignAsString = "Center"
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblKanryo1.Appearance = Appearance30
        Me.lblKanryo1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblKanryo1.Location = New System.Drawing.Point(278, 12)
        Me.lblKanryo1.Name = "lblKanryo1"
        Me.lblKanryo1.Size = New System.Drawing.Size(32, 16)
        Me.lblKanryo1.TabIndex = 27
        Me.lblKanryo1.Text = "完了"
        '
        'chkKyu
        '
        Appearance31.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance31.FontData.SizeInPoints = 10.0!
        Appearance31.TextHAlignAsString = "Center"
        Me.chkKyu.Appearance = Appearance31
        Me.chkKyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkKyu.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKyu.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKyu.Location = New System.Drawing.Point(585, 225)
        Me.chkKyu.Name = "chkKyu"
        Me.chkKyu.Size = New System.Drawing.Size(20, 20)
        Me.chkKyu.TabIndex = 19
        '
        'btnKyu
        '
        Appearance32.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_15
        Appearance32.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_15
        Appearance32.TextHAlignAsString = "Left"
        Appearance32.TextVAlignAsString = "Middle"
        Me.btnKyu.Appearance = Appearance32
        Me.btnKyu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKyu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnKyu.ExecuteEnterClick = False
        Me.btnKyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKyu.FormID = "frmNkyMenu"
        Appearance33.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_15
        Me.btnKyu.HotTrackAppearance = Appearance33
        Me.btnKyu.Location = New System.Drawing.Point(320, 216)
        Me.btnKyu.MenuNumber = "15"
        Me.btnKyu.Name = "btnKyu"
        Me.btnKyu.Size = New System.Drawing.Size(258, 38)
        Me.btnKyu.TabIndex = 18
        Me.btnKyu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKyu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkHts
        '
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance34.FontData.SizeInPoints = 10.0!
        Appearance34.TextHAlignAsString = "Center"
        Me.chkHts.Appearance = Appearance34
        Me.chkHts.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHts.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkHts.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHts.Location = New System.Drawing.Point(585, 33)
        Me.chkHts.Name = "chkHts"
        Me.chkHts.Size = New System.Drawing.Size(20, 20)
        Me.chkHts.TabIndex = 11
        '
        'chkHcs
        '
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance35.FontData.SizeInPoints = 10.0!
        Appearance35.TextHAlignAsString = "Center"
        Me.chkHcs.Appearance = Appearance35
        Me.chkHcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHcs.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkHcs.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHcs.Location = New System.Drawing.Point(585, 177)
        Me.chkHcs.Name = "chkHcs"
        Me.chkHcs.Size = New System.Drawing.Size(20, 20)
        Me.chkHcs.TabIndex = 17
        '
        'chkHtt
        '
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance36.FontData.SizeInPoints = 10.0!
        Appearance36.TextHAlignAsString = "Center"
        Me.chkHtt.Appearance = Appearance36
        Me.chkHtt.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkHtt.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkHtt.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkHtt.Location = New System.Drawing.Point(284, 225)
        Me.chkHtt.Name = "chkHtt"
        Me.chkHtt.Size = New System.Drawing.Size(20, 20)
        Me.chkHtt.TabIndex = 9
        '
        'chkShz
        '
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance37.FontData.SizeInPoints = 10.0!
        Appearance37.TextHAlignAsString = "Center"
        Me.chkShz.Appearance = Appearance37
        Me.chkShz.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkShz.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkShz.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShz.Location = New System.Drawing.Point(585, 81)
        Me.chkShz.Name = "chkShz"
        Me.chkShz.Size = New System.Drawing.Size(20, 20)
        Me.chkShz.TabIndex = 13
        '
        'chkGsk
        '
        Appearance38.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance38.FontData.SizeInPoints = 10.0!
        Appearance38.TextHAlignAsString = "Center"
        Me.chkGsk.Appearance = Appearance38
        Me.chkGsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkGsk.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkGsk.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkGsk.Location = New System.Drawing.Point(284, 81)
        Me.chkGsk.Name = "chkGsk"
        Me.chkGsk.Size = New System.Drawing.Size(20, 20)
        Me.chkGsk.TabIndex = 3
        '
        'chkJgs
        '
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance39.FontData.SizeInPoints = 10.0!
        Appearance39.TextHAlignAsString = "Center"
        Me.chkJgs.Appearance = Appearance39
        Me.chkJgs.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkJgs.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkJgs.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkJgs.Location = New System.Drawing.Point(284, 177)
        Me.chkJgs.Name = "chkJgs"
        Me.chkJgs.Size = New System.Drawing.Size(20, 20)
        Me.chkJgs.TabIndex = 7
        '
        'chkKus
        '
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance40.FontData.SizeInPoints = 10.0!
        Appearance40.TextHAlignAsString = "Center"
        Me.chkKus.Appearance = Appearance40
        Me.chkKus.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkKus.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkKus.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKus.Location = New System.Drawing.Point(284, 129)
        Me.chkKus.Name = "chkKus"
        Me.chkKus.Size = New System.Drawing.Size(20, 20)
        Me.chkKus.TabIndex = 5
        '
        'chkZai
        '
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance41.FontData.SizeInPoints = 10.0!
        Appearance41.TextHAlignAsString = "Center"
        Me.chkZai.Appearance = Appearance41
        Me.chkZai.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkZai.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkZai.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkZai.Location = New System.Drawing.Point(284, 33)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(20, 20)
        Me.chkZai.TabIndex = 1
        '
        'chkNen
        '
        Appearance42.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance42.FontData.SizeInPoints = 10.0!
        Appearance42.TextHAlignAsString = "Center"
        Me.chkNen.Appearance = Appearance42
        Me.chkNen.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chkNen.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.chkNen.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkNen.Location = New System.Drawing.Point(585, 129)
        Me.chkNen.Name = "chkNen"
        Me.chkNen.Size = New System.Drawing.Size(20, 20)
        Me.chkNen.TabIndex = 15
        '
        'gpbRight
        '
        Me.gpbRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance43.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbRight.ContentAreaAppearance = Appearance43
        Me.gpbRight.Controls.Add(Me.btnCmmMyNumberKanriJT)
        Me.gpbRight.Controls.Add(Me.btnZeirishiho)
        Me.gpbRight.Controls.Add(Me.btnKomonsakiLibrary)
        Me.gpbRight.Controls.Add(Me.btnZeimuDairi)
        Me.gpbRight.Controls.Add(Me.btnDssEtax)
        Me.gpbRight.Controls.Add(Me.btnSpecialSyori)
        Me.gpbRight.Controls.Add(Me.btnIkkatsuPrint)
        Appearance44.ForeColor = System.Drawing.Color.Blue
        Me.gpbRight.HeaderAppearance = Appearance44
        Me.gpbRight.Location = New System.Drawing.Point(664, 24)
        Me.gpbRight.Name = "gpbRight"
        Me.gpbRight.Size = New System.Drawing.Size(328, 368)
        Me.gpbRight.TabIndex = 2
        '
        'btnCmmMyNumberKanriJT
        '
        Appearance45.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_27
        Appearance45.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_27
        Appearance45.TextHAlignAsString = "Left"
        Appearance45.TextVAlignAsString = "Middle"
        Me.btnCmmMyNumberKanriJT.Appearance = Appearance45
        Me.btnCmmMyNumberKanriJT.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMyNumberKanriJT.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnCmmMyNumberKanriJT.ExecuteEnterClick = False
        Me.btnCmmMyNumberKanriJT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMyNumberKanriJT.FormID = "frmCmmMyNumberKanriJTMenu"
        Appearance46.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_27
        Me.btnCmmMyNumberKanriJT.HotTrackAppearance = Appearance46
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
        Appearance47.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_24
        Appearance47.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_24
        Appearance47.TextHAlignAsString = "Left"
        Appearance47.TextVAlignAsString = "Middle"
        Me.btnZeirishiho.Appearance = Appearance47
        Me.btnZeirishiho.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnZeirishiho.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnZeirishiho.ExecuteEnterClick = False
        Me.btnZeirishiho.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnZeirishiho.FormID = "frmCmmZeirishihoDialogue"
        Appearance48.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_24
        Me.btnZeirishiho.HotTrackAppearance = Appearance48
        Me.btnZeirishiho.Location = New System.Drawing.Point(16, 168)
        Me.btnZeirishiho.MenuNumber = "24"
        Me.btnZeirishiho.Name = "btnZeirishiho"
        Me.btnZeirishiho.Size = New System.Drawing.Size(295, 38)
        Me.btnZeirishiho.TabIndex = 3
        Me.btnZeirishiho.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnZeirishiho.UseKomonsakiUser = False
        Me.btnZeirishiho.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiLibrary
        '
        Appearance49.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_25
        Appearance49.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_25
        Appearance49.TextHAlignAsString = "Left"
        Appearance49.TextVAlignAsString = "Middle"
        Me.btnKomonsakiLibrary.Appearance = Appearance49
        Me.btnKomonsakiLibrary.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiLibrary.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnKomonsakiLibrary.ExecuteEnterClick = False
        Me.btnKomonsakiLibrary.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiLibrary.FormID = "frmCmmKomonsakiLibrary"
        Appearance50.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_25
        Me.btnKomonsakiLibrary.HotTrackAppearance = Appearance50
        Me.btnKomonsakiLibrary.Location = New System.Drawing.Point(16, 216)
        Me.btnKomonsakiLibrary.MenuNumber = "25"
        Me.btnKomonsakiLibrary.Name = "btnKomonsakiLibrary"
        Me.btnKomonsakiLibrary.Size = New System.Drawing.Size(295, 38)
        Me.btnKomonsakiLibrary.TabIndex = 4
        Me.btnKomonsakiLibrary.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiLibrary.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlStripe
        '
        Me.pnlStripe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStripe.BackgroundImage = CType(resources.GetObject("pnlStripe.BackgroundImage"), System.Drawing.Image)
        Me.pnlStripe.Controls.Add(Me.lblCloudInfo)
        Me.pnlStripe.Controls.Add(Me.picEpapLogo)
        Me.pnlStripe.Controls.Add(Me.picHojin)
        Me.pnlStripe.Location = New System.Drawing.Point(0, 36)
        Me.pnlStripe.Name = "pnlStripe"
        Me.pnlStripe.Size = New System.Drawing.Size(1016, 89)
        Me.pnlStripe.TabIndex = 20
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
        'picHojin
        '
        Me.picHojin.BackColor = System.Drawing.Color.Transparent
        Me.picHojin.BorderShadowColor = System.Drawing.Color.Empty
        Me.picHojin.Image = CType(resources.GetObject("picHojin.Image"), Object)
        Me.picHojin.ImageTransparentColor = System.Drawing.Color.White
        Me.picHojin.Location = New System.Drawing.Point(370, 20)
        Me.picHojin.Name = "picHojin"
        Me.picHojin.Size = New System.Drawing.Size(277, 47)
        Me.picHojin.TabIndex = 0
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
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(190, Byte), Integer))
        Appearance51.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeftBottom.ContentAreaAppearance = Appearance51
        Me.gpbLeftBottom.Controls.Add(Me.btnTransfer)
        Me.gpbLeftBottom.Controls.Add(Me.btnKomonsakiBasicInfo)
        Appearance52.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeftBottom.HeaderAppearance = Appearance52
        Me.gpbLeftBottom.Location = New System.Drawing.Point(24, 312)
        Me.gpbLeftBottom.Name = "gpbLeftBottom"
        Me.gpbLeftBottom.Size = New System.Drawing.Size(624, 80)
        Me.gpbLeftBottom.TabIndex = 3
        '
        'btnTransfer
        '
        Appearance53.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_32
        Appearance53.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_32
        Appearance53.TextHAlignAsString = "Left"
        Appearance53.TextVAlignAsString = "Middle"
        Me.btnTransfer.Appearance = Appearance53
        Me.btnTransfer.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTransfer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnTransfer.ExecuteEnterClick = False
        Me.btnTransfer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfer.FunctionID = "SnkF"
        Appearance54.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_32
        Me.btnTransfer.HotTrackAppearance = Appearance54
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
        Appearance55.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_31
        Appearance55.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_gr_31
        Appearance55.TextHAlignAsString = "Left"
        Appearance55.TextVAlignAsString = "Middle"
        Me.btnKomonsakiBasicInfo.Appearance = Appearance55
        Me.btnKomonsakiBasicInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiBasicInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnKomonsakiBasicInfo.ExecuteEnterClick = False
        Me.btnKomonsakiBasicInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiBasicInfo.FormID = "frmCmmKomonsakiInfo"
        Me.btnKomonsakiBasicInfo.FunctionID = "KmnF"
        Appearance56.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.houjin_on_31
        Me.btnKomonsakiBasicInfo.HotTrackAppearance = Appearance56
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
        Me.linBottomBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Plane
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
        Me.linTopBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Plane
        Me.linTopBorder.LineWidth = 5
        Me.linTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.linTopBorder.Name = "linTopBorder"
        Me.linTopBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linTopBorder.TabIndex = 5
        Me.linTopBorder.TabStop = False
        '
        'lblCloudInfo
        '
        Appearance57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Appearance57.BorderColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblCloudInfo.Appearance = Appearance57
        Me.lblCloudInfo.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCloudInfo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudInfo.InnerBorderPadding = New System.Drawing.Size(4, 3)
        Me.lblCloudInfo.Location = New System.Drawing.Point(775, 15)
        Me.lblCloudInfo.Name = "lblCloudInfo"
        Me.lblCloudInfo.Size = New System.Drawing.Size(230, 58)
        Me.lblCloudInfo.TabIndex = 2
        Me.lblCloudInfo.Text = "e-PAPは税理士向けプロシステムです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "e-PAPクラウドでは、その一部の機能を利用しています。"
        '
        'frmCmmHojinMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.pnlStripe)
        Me.Controls.Add(Me.pnlBackGround)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCmmHojinMenu"
        Me.Text = "法人申告メニュー"
        Me.Controls.SetChildIndex(Me.pnlBackGround, 0)
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.pnlStripe, 0)
        Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeft.ResumeLayout(False)
        CType(Me.chkKyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHtt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJgs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRight.ResumeLayout(False)
        Me.pnlStripe.ResumeLayout(False)
        CType(Me.gpbLeftBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeftBottom.ResumeLayout(False)
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
