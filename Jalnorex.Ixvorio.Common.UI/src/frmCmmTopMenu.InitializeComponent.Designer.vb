Partial Class frmCmmTopMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

    '''<summary>
    '''デザイナー サポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmTopMenu))
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnHojinShinkoku = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKojinShinkoku = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnNenmatsuchosei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnJimushoInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiNew = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmMobile = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmSystemSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmMasterSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmSpecialShori = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnTransfer = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnCmmDataTsushin = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.chkAlwaysReplaceForm2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnSozokuZoyo = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.gpbCenter = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.gpbRight = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnCmmMyNumberKanri = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.btnDssEtaxMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.uclBaseQuickHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp()
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.picSpeedChkTool = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picEpapCloud1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.JalnorexPictureBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.btnSupplyOrder = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.picDorveraTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.btnKoumokuHelp = New Infragistics.Win.Misc.UltraButton()
        Me.JalnorexPictureBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picKaikeiHirobaPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picKaikeiHirobaLoungePage = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picEpapCloudPremium = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.lblSubsystemLimit = New Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel()
        Me.pnlBackGround = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.linBottomBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.linTopBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.btnWebMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexWebMenuButton()
        Me.lblAutoBackupMyNumberWarning = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        CType(Me.chkAlwaysReplaceForm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLeft.SuspendLayout()
        CType(Me.gpbCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbCenter.SuspendLayout()
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRight.SuspendLayout()
        Me.JalnorexPanel1.SuspendLayout()
        Me.pnlBackGround.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.F11KeyText = "ログオフ"
        Me.uclBaseFunction.F12KeyText = "閉じる"
        Me.uclBaseFunction.F2KeyText = "ｵﾝﾗｲﾝ　　ﾏﾆｭｱﾙ"
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = Nothing
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        '
        'btnHojinShinkoku
        '
        Appearance5.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_01
        Appearance5.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_01
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.btnHojinShinkoku.Appearance = Appearance5
        Me.btnHojinShinkoku.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHojinShinkoku.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnHojinShinkoku.ExecuteEnterClick = False
        Me.btnHojinShinkoku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnHojinShinkoku.FormID = "frmCmmHojinMenu"
        Appearance12.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_01
        Me.btnHojinShinkoku.HotTrackAppearance = Appearance12
        Me.btnHojinShinkoku.Location = New System.Drawing.Point(25, 12)
        Me.btnHojinShinkoku.MenuNumber = "01"
        Me.btnHojinShinkoku.Name = "btnHojinShinkoku"
        Me.btnHojinShinkoku.Size = New System.Drawing.Size(256, 84)
        Me.btnHojinShinkoku.TabIndex = 0
        Me.btnHojinShinkoku.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHojinShinkoku.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKojinShinkoku
        '
        Appearance3.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_02
        Appearance3.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_02
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.btnKojinShinkoku.Appearance = Appearance3
        Me.btnKojinShinkoku.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKojinShinkoku.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnKojinShinkoku.ExecuteEnterClick = False
        Me.btnKojinShinkoku.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKojinShinkoku.FormID = "frmCmmKojinMenu"
        Appearance15.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_02
        Me.btnKojinShinkoku.HotTrackAppearance = Appearance15
        Me.btnKojinShinkoku.Location = New System.Drawing.Point(26, 105)
        Me.btnKojinShinkoku.MenuNumber = "02"
        Me.btnKojinShinkoku.Name = "btnKojinShinkoku"
        Me.btnKojinShinkoku.Size = New System.Drawing.Size(256, 84)
        Me.btnKojinShinkoku.TabIndex = 1
        Me.btnKojinShinkoku.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKojinShinkoku.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNenmatsuchosei
        '
        Appearance18.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_03
        Appearance18.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_03
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.btnNenmatsuchosei.Appearance = Appearance18
        Me.btnNenmatsuchosei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNenmatsuchosei.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnNenmatsuchosei.ExecuteEnterClick = False
        Me.btnNenmatsuchosei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnNenmatsuchosei.FormID = "frmCmmNenmatsuMenu"
        Appearance21.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_03
        Me.btnNenmatsuchosei.HotTrackAppearance = Appearance21
        Me.btnNenmatsuchosei.Location = New System.Drawing.Point(25, 198)
        Me.btnNenmatsuchosei.MenuNumber = "03"
        Me.btnNenmatsuchosei.Name = "btnNenmatsuchosei"
        Me.btnNenmatsuchosei.Size = New System.Drawing.Size(256, 84)
        Me.btnNenmatsuchosei.TabIndex = 2
        Me.btnNenmatsuchosei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnNenmatsuchosei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnJimushoInfo
        '
        Appearance34.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_11
        Appearance34.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_11
        Appearance34.TextHAlignAsString = "Center"
        Appearance34.TextVAlignAsString = "Top"
        Me.btnJimushoInfo.Appearance = Appearance34
        Me.btnJimushoInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnJimushoInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnJimushoInfo.ExecuteEnterClick = False
        Me.btnJimushoInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnJimushoInfo.FormID = "frmCmmJimushoInfoMenu"
        Me.btnJimushoInfo.FunctionID = "JimF"
        Appearance36.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_11
        Me.btnJimushoInfo.HotTrackAppearance = Appearance36
        Me.btnJimushoInfo.Location = New System.Drawing.Point(23, 12)
        Me.btnJimushoInfo.MenuNumber = "11"
        Me.btnJimushoInfo.Name = "btnJimushoInfo"
        Me.btnJimushoInfo.Size = New System.Drawing.Size(124, 110)
        Me.btnJimushoInfo.TabIndex = 0
        Me.btnJimushoInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnJimushoInfo.UseKomonsakiUser = False
        Me.btnJimushoInfo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiInfo
        '
        Appearance9.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_12
        Appearance9.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_12
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Top"
        Me.btnKomonsakiInfo.Appearance = Appearance9
        Me.btnKomonsakiInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnKomonsakiInfo.ExecuteEnterClick = False
        Me.btnKomonsakiInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiInfo.FormID = "frmCmmKomonsakiInfoMenu"
        Appearance26.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_12
        Me.btnKomonsakiInfo.HotTrackAppearance = Appearance26
        Me.btnKomonsakiInfo.Location = New System.Drawing.Point(23, 137)
        Me.btnKomonsakiInfo.MenuNumber = "12"
        Me.btnKomonsakiInfo.Name = "btnKomonsakiInfo"
        Me.btnKomonsakiInfo.Size = New System.Drawing.Size(124, 110)
        Me.btnKomonsakiInfo.TabIndex = 1
        Me.btnKomonsakiInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiInfo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnKomonsakiNew
        '
        Appearance30.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_13
        Appearance30.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_13
        Appearance30.TextHAlignAsString = "Center"
        Appearance30.TextVAlignAsString = "Top"
        Me.btnKomonsakiNew.Appearance = Appearance30
        Me.btnKomonsakiNew.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiNew.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnKomonsakiNew.ExecuteEnterClick = False
        Me.btnKomonsakiNew.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnKomonsakiNew.FunctionID = "NewF"
        Appearance13.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_13
        Me.btnKomonsakiNew.HotTrackAppearance = Appearance13
        Me.btnKomonsakiNew.Location = New System.Drawing.Point(23, 262)
        Me.btnKomonsakiNew.MenuNumber = "13"
        Me.btnKomonsakiNew.Name = "btnKomonsakiNew"
        Me.btnKomonsakiNew.Size = New System.Drawing.Size(124, 110)
        Me.btnKomonsakiNew.TabIndex = 2
        Me.btnKomonsakiNew.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiNew.UseKomonsakiUser = False
        Me.btnKomonsakiNew.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmInfo
        '
        Appearance50.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_21
        Appearance50.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_21
        Appearance50.TextHAlignAsString = "Left"
        Appearance50.TextVAlignAsString = "Middle"
        Me.btnCmmInfo.Appearance = Appearance50
        Me.btnCmmInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmInfo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmInfo.ExecuteEnterClick = False
        Me.btnCmmInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmInfo.FormID = "frmCmmInfoMenu"
        Me.btnCmmInfo.FunctionID = "InfoF"
        Appearance58.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_21
        Me.btnCmmInfo.HotTrackAppearance = Appearance58
        Me.btnCmmInfo.Location = New System.Drawing.Point(24, 12)
        Me.btnCmmInfo.MenuNumber = "21"
        Me.btnCmmInfo.Name = "btnCmmInfo"
        Me.btnCmmInfo.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmInfo.TabIndex = 0
        Me.btnCmmInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmInfo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnBackup
        '
        Appearance14.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_14
        Appearance14.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_14
        Appearance14.TextHAlignAsString = "Center"
        Appearance14.TextVAlignAsString = "Top"
        Me.btnBackup.Appearance = Appearance14
        Me.btnBackup.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnBackup.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnBackup.ExecuteEnterClick = False
        Me.btnBackup.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnBackup.FormID = "frmCmmBackupRestoreMenu"
        Me.btnBackup.FunctionID = "BakF"
        Appearance52.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_14
        Me.btnBackup.HotTrackAppearance = Appearance52
        Me.btnBackup.IsCloudEnabled = False
        Me.btnBackup.IsRemoteEnabled = False
        Me.btnBackup.Location = New System.Drawing.Point(162, 12)
        Me.btnBackup.MenuNumber = "14"
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(124, 110)
        Me.btnBackup.TabIndex = 3
        Me.btnBackup.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnBackup.UseKomonsakiUser = False
        Me.btnBackup.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmMobile
        '
        Appearance76.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_24
        Appearance76.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_24
        Appearance76.TextHAlignAsString = "Left"
        Appearance76.TextVAlignAsString = "Middle"
        Me.btnCmmMobile.Appearance = Appearance76
        Me.btnCmmMobile.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMobile.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmMobile.ExecuteEnterClick = False
        Me.btnCmmMobile.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMobile.FormID = "frmCmmMobileMenu"
        Me.btnCmmMobile.FunctionID = "MobF"
        Appearance8.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_24
        Me.btnCmmMobile.HotTrackAppearance = Appearance8
        Me.btnCmmMobile.IsCloudEnabled = False
        Me.btnCmmMobile.Location = New System.Drawing.Point(24, 147)
        Me.btnCmmMobile.MenuNumber = "24"
        Me.btnCmmMobile.Name = "btnCmmMobile"
        Me.btnCmmMobile.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmMobile.TabIndex = 3
        Me.btnCmmMobile.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMobile.UseKomonsakiUser = False
        Me.btnCmmMobile.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmSystemSettei
        '
        Appearance24.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_22
        Appearance24.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_22
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.btnCmmSystemSettei.Appearance = Appearance24
        Me.btnCmmSystemSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmSystemSettei.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmSystemSettei.ExecuteEnterClick = False
        Me.btnCmmSystemSettei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmSystemSettei.FormID = "frmCmmSystemSetteiMenu"
        Me.btnCmmSystemSettei.FunctionID = "SystemSetteiF"
        Appearance10.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_22
        Me.btnCmmSystemSettei.HotTrackAppearance = Appearance10
        Me.btnCmmSystemSettei.Location = New System.Drawing.Point(24, 57)
        Me.btnCmmSystemSettei.MenuNumber = "22"
        Me.btnCmmSystemSettei.Name = "btnCmmSystemSettei"
        Me.btnCmmSystemSettei.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmSystemSettei.TabIndex = 1
        Me.btnCmmSystemSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmSystemSettei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmMasterSettei
        '
        Appearance22.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_23
        Appearance22.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_23
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.btnCmmMasterSettei.Appearance = Appearance22
        Me.btnCmmMasterSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMasterSettei.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmMasterSettei.ExecuteEnterClick = False
        Me.btnCmmMasterSettei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMasterSettei.FormID = "frmCmmCommonMasterSettei"
        Me.btnCmmMasterSettei.FunctionID = "CommonMasterF"
        Appearance11.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_23
        Me.btnCmmMasterSettei.HotTrackAppearance = Appearance11
        Me.btnCmmMasterSettei.Location = New System.Drawing.Point(24, 102)
        Me.btnCmmMasterSettei.MenuNumber = "23"
        Me.btnCmmMasterSettei.Name = "btnCmmMasterSettei"
        Me.btnCmmMasterSettei.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmMasterSettei.TabIndex = 2
        Me.btnCmmMasterSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMasterSettei.UseKomonsakiUser = False
        Me.btnCmmMasterSettei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmSpecialShori
        '
        Appearance23.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_27
        Appearance23.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_27
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.btnCmmSpecialShori.Appearance = Appearance23
        Me.btnCmmSpecialShori.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmSpecialShori.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmSpecialShori.ExecuteEnterClick = False
        Me.btnCmmSpecialShori.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmSpecialShori.FormID = "frmCmmSpecialShoriMenu"
        Me.btnCmmSpecialShori.FunctionID = "SpecialShoriF"
        Appearance7.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_27
        Me.btnCmmSpecialShori.HotTrackAppearance = Appearance7
        Me.btnCmmSpecialShori.Location = New System.Drawing.Point(24, 282)
        Me.btnCmmSpecialShori.MenuNumber = "27"
        Me.btnCmmSpecialShori.Name = "btnCmmSpecialShori"
        Me.btnCmmSpecialShori.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmSpecialShori.TabIndex = 6
        Me.btnCmmSpecialShori.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmSpecialShori.UseKomonsakiUser = False
        Me.btnCmmSpecialShori.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTransfer
        '
        Appearance25.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_15
        Appearance25.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_15
        Appearance25.TextHAlignAsString = "Center"
        Appearance25.TextVAlignAsString = "Top"
        Me.btnTransfer.Appearance = Appearance25
        Me.btnTransfer.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTransfer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnTransfer.ExecuteEnterClick = False
        Me.btnTransfer.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfer.FormID = "frmCmmTransferWizard"
        Me.btnTransfer.FunctionID = "SnkF"
        Appearance1.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_15
        Me.btnTransfer.HotTrackAppearance = Appearance1
        Me.btnTransfer.Location = New System.Drawing.Point(162, 137)
        Me.btnTransfer.MenuNumber = "15"
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(124, 110)
        Me.btnTransfer.TabIndex = 4
        Me.btnTransfer.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTransfer.UseKomonsakiUser = False
        Me.btnTransfer.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCmmDataTsushin
        '
        Appearance16.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_25
        Appearance16.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_25
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.btnCmmDataTsushin.Appearance = Appearance16
        Me.btnCmmDataTsushin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmDataTsushin.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmDataTsushin.ExecuteEnterClick = False
        Me.btnCmmDataTsushin.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmDataTsushin.FormID = "frmCmmDtComMenu"
        Me.btnCmmDataTsushin.FunctionID = "DtsF"
        Appearance4.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_25
        Me.btnCmmDataTsushin.HotTrackAppearance = Appearance4
        Me.btnCmmDataTsushin.Location = New System.Drawing.Point(24, 192)
        Me.btnCmmDataTsushin.MenuNumber = "25"
        Me.btnCmmDataTsushin.Name = "btnCmmDataTsushin"
        Me.btnCmmDataTsushin.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmDataTsushin.TabIndex = 4
        Me.btnCmmDataTsushin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmDataTsushin.UseKomonsakiUser = False
        Me.btnCmmDataTsushin.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkAlwaysReplaceForm2
        '
        Me.chkAlwaysReplaceForm2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAlwaysReplaceForm2.Location = New System.Drawing.Point(20, 578)
        Me.chkAlwaysReplaceForm2.Name = "chkAlwaysReplaceForm2"
        Me.chkAlwaysReplaceForm2.Size = New System.Drawing.Size(132, 20)
        Me.chkAlwaysReplaceForm2.TabIndex = 4
        Me.chkAlwaysReplaceForm2.Text = "新しいウィンドウで開く"
        '
        'gpbLeft
        '
        Me.gpbLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance17.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbLeft.ContentAreaAppearance = Appearance17
        Me.gpbLeft.Controls.Add(Me.btnSozokuZoyo)
        Me.gpbLeft.Controls.Add(Me.btnKojinShinkoku)
        Me.gpbLeft.Controls.Add(Me.btnNenmatsuchosei)
        Me.gpbLeft.Controls.Add(Me.btnHojinShinkoku)
        Appearance20.ForeColor = System.Drawing.Color.Blue
        Me.gpbLeft.HeaderAppearance = Appearance20
        Me.gpbLeft.Location = New System.Drawing.Point(28, 22)
        Me.gpbLeft.Name = "gpbLeft"
        Me.gpbLeft.Size = New System.Drawing.Size(308, 387)
        Me.gpbLeft.TabIndex = 1
        '
        'btnSozokuZoyo
        '
        Appearance53.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_04
        Appearance53.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_04
        Appearance53.TextHAlignAsString = "Left"
        Appearance53.TextVAlignAsString = "Middle"
        Me.btnSozokuZoyo.Appearance = Appearance53
        Me.btnSozokuZoyo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSozokuZoyo.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnSozokuZoyo.ExecuteEnterClick = False
        Me.btnSozokuZoyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnSozokuZoyo.FormID = "frmSzkMenu"
        Appearance39.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_04
        Me.btnSozokuZoyo.HotTrackAppearance = Appearance39
        Me.btnSozokuZoyo.Location = New System.Drawing.Point(26, 292)
        Me.btnSozokuZoyo.MenuNumber = "04"
        Me.btnSozokuZoyo.Name = "btnSozokuZoyo"
        Me.btnSozokuZoyo.Size = New System.Drawing.Size(256, 84)
        Me.btnSozokuZoyo.TabIndex = 3
        Me.btnSozokuZoyo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSozokuZoyo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'gpbCenter
        '
        Me.gpbCenter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbCenter.ContentAreaAppearance = Appearance6
        Me.gpbCenter.Controls.Add(Me.btnJimushoInfo)
        Me.gpbCenter.Controls.Add(Me.btnKomonsakiNew)
        Me.gpbCenter.Controls.Add(Me.btnKomonsakiInfo)
        Me.gpbCenter.Controls.Add(Me.btnTransfer)
        Me.gpbCenter.Controls.Add(Me.btnBackup)
        Appearance19.ForeColor = System.Drawing.Color.Blue
        Me.gpbCenter.HeaderAppearance = Appearance19
        Me.gpbCenter.Location = New System.Drawing.Point(355, 22)
        Me.gpbCenter.Name = "gpbCenter"
        Me.gpbCenter.Size = New System.Drawing.Size(308, 387)
        Me.gpbCenter.TabIndex = 2
        '
        'gpbRight
        '
        Me.gpbRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance28.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gpbRight.ContentAreaAppearance = Appearance28
        Me.gpbRight.Controls.Add(Me.btnCmmMyNumberKanri)
        Me.gpbRight.Controls.Add(Me.btnDssEtaxMenu)
        Me.gpbRight.Controls.Add(Me.btnCmmInfo)
        Me.gpbRight.Controls.Add(Me.btnCmmDataTsushin)
        Me.gpbRight.Controls.Add(Me.btnCmmSpecialShori)
        Me.gpbRight.Controls.Add(Me.btnCmmMasterSettei)
        Me.gpbRight.Controls.Add(Me.btnCmmSystemSettei)
        Me.gpbRight.Controls.Add(Me.btnCmmMobile)
        Appearance29.ForeColor = System.Drawing.Color.Blue
        Me.gpbRight.HeaderAppearance = Appearance29
        Me.gpbRight.Location = New System.Drawing.Point(682, 22)
        Me.gpbRight.Name = "gpbRight"
        Me.gpbRight.Size = New System.Drawing.Size(308, 387)
        Me.gpbRight.TabIndex = 3
        '
        'btnCmmMyNumberKanri
        '
        Appearance44.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_28
        Appearance44.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_28
        Appearance44.TextHAlignAsString = "Left"
        Appearance44.TextVAlignAsString = "Middle"
        Me.btnCmmMyNumberKanri.Appearance = Appearance44
        Me.btnCmmMyNumberKanri.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCmmMyNumberKanri.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnCmmMyNumberKanri.ExecuteEnterClick = False
        Me.btnCmmMyNumberKanri.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCmmMyNumberKanri.FormID = "frmCmmMyNumberKanriMenu"
        Appearance46.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_28
        Me.btnCmmMyNumberKanri.HotTrackAppearance = Appearance46
        Me.btnCmmMyNumberKanri.Location = New System.Drawing.Point(24, 327)
        Me.btnCmmMyNumberKanri.MenuNumber = "28"
        Me.btnCmmMyNumberKanri.Name = "btnCmmMyNumberKanri"
        Me.btnCmmMyNumberKanri.Size = New System.Drawing.Size(258, 38)
        Me.btnCmmMyNumberKanri.TabIndex = 7
        Me.btnCmmMyNumberKanri.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCmmMyNumberKanri.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDssEtaxMenu
        '
        Appearance37.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_26
        Appearance37.ImageBackgroundDisabled = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_gr_26
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.btnDssEtaxMenu.Appearance = Appearance37
        Me.btnDssEtaxMenu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssEtaxMenu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDssEtaxMenu.ExecuteEnterClick = False
        Me.btnDssEtaxMenu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnDssEtaxMenu.FormID = "frmDssMenu"
        Me.btnDssEtaxMenu.FunctionID = "DssF"
        Appearance38.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.top_on_26
        Me.btnDssEtaxMenu.HotTrackAppearance = Appearance38
        Me.btnDssEtaxMenu.Location = New System.Drawing.Point(24, 237)
        Me.btnDssEtaxMenu.MenuNumber = "26"
        Me.btnDssEtaxMenu.Name = "btnDssEtaxMenu"
        Me.btnDssEtaxMenu.Size = New System.Drawing.Size(258, 38)
        Me.btnDssEtaxMenu.TabIndex = 5
        Me.btnDssEtaxMenu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssEtaxMenu.UseKomonsakiUser = False
        Me.btnDssEtaxMenu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uclBaseQuickHelp
        '
        Me.uclBaseQuickHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uclBaseQuickHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseQuickHelp.Location = New System.Drawing.Point(165, 542)
        Me.uclBaseQuickHelp.Name = "uclBaseQuickHelp"
        Me.uclBaseQuickHelp.Q1Text = "ヘルプの見方"
        Me.uclBaseQuickHelp.Q2Text = "キー操作一覧"
        Me.uclBaseQuickHelp.Q3Text = "処理の流れ"
        Me.uclBaseQuickHelp.Q4Enabled = True
        Me.uclBaseQuickHelp.Q4Text = "Ｑ＆Ａ"
        Me.uclBaseQuickHelp.Size = New System.Drawing.Size(658, 72)
        Me.uclBaseQuickHelp.TabIndex = 5
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.White
        Me.JalnorexPanel1.BackgroundImage = CType(resources.GetObject("JalnorexPanel1.BackgroundImage"), System.Drawing.Image)
        Me.JalnorexPanel1.Controls.Add(Me.btnSearch)
        Me.JalnorexPanel1.Controls.Add(Me.picSpeedChkTool)
        Me.JalnorexPanel1.Controls.Add(Me.picEpapCloud1)
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexPictureBox2)
        Me.JalnorexPanel1.Controls.Add(Me.btnSupplyOrder)
        Me.JalnorexPanel1.Controls.Add(Me.picDorveraTopPage)
        Me.JalnorexPanel1.Controls.Add(Me.btnKoumokuHelp)
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexPictureBox1)
        Me.JalnorexPanel1.Controls.Add(Me.picKaikeiHirobaPage)
        Me.JalnorexPanel1.Controls.Add(Me.picKaikeiHirobaLoungePage)
        Me.JalnorexPanel1.Controls.Add(Me.picEpapCloudPremium)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 119)
        Me.JalnorexPanel1.TabIndex = 6
        '
        'picSpeedChkTool
        '
        Me.picSpeedChkTool.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.picSpeedChkTool.BackColor = System.Drawing.Color.Transparent
        Me.picSpeedChkTool.BorderShadowColor = System.Drawing.Color.Empty
        Me.picSpeedChkTool.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSpeedChkTool.Image = CType(resources.GetObject("picSpeedChkTool.Image"), Object)
        Me.picSpeedChkTool.ImageTransparentColor = System.Drawing.Color.White
        Me.picSpeedChkTool.Location = New System.Drawing.Point(421, 60)
        Me.picSpeedChkTool.Name = "picSpeedChkTool"
        Me.picSpeedChkTool.Size = New System.Drawing.Size(58, 47)
        Me.picSpeedChkTool.TabIndex = 6
        '
        'picEpapCloud1
        '
        Me.picEpapCloud1.BackColor = System.Drawing.Color.Transparent
        Me.picEpapCloud1.BorderShadowColor = System.Drawing.Color.Empty
        Me.picEpapCloud1.Image = CType(resources.GetObject("picEpapCloud1.Image"), Object)
        Me.picEpapCloud1.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picEpapCloud1.Location = New System.Drawing.Point(28, 14)
        Me.picEpapCloud1.Name = "picEpapCloud1"
        Me.picEpapCloud1.Size = New System.Drawing.Size(376, 89)
        Me.picEpapCloud1.TabIndex = 5
        '
        'JalnorexPictureBox2
        '
        Me.JalnorexPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.JalnorexPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.JalnorexPictureBox2.Image = CType(resources.GetObject("JalnorexPictureBox2.Image"), Object)
        Me.JalnorexPictureBox2.ImageTransparentColor = System.Drawing.Color.White
        Me.JalnorexPictureBox2.Location = New System.Drawing.Point(28, 12)
        Me.JalnorexPictureBox2.Name = "JalnorexPictureBox2"
        Me.JalnorexPictureBox2.Size = New System.Drawing.Size(376, 89)
        Me.JalnorexPictureBox2.TabIndex = 4
        '
        'btnSupplyOrder
        '
        Me.btnSupplyOrder.AcceptsFocus = False
        Me.btnSupplyOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        Me.btnSupplyOrder.Appearance = Appearance42
        Me.btnSupplyOrder.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSupplyOrder.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupplyOrder.Location = New System.Drawing.Point(649, 6)
        Me.btnSupplyOrder.Name = "btnSupplyOrder"
        Me.btnSupplyOrder.Size = New System.Drawing.Size(151, 26)
        Me.btnSupplyOrder.TabIndex = 1
        Me.btnSupplyOrder.Text = "用品・サプライ注文"
        Me.btnSupplyOrder.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSupplyOrder.Visible = False
        '
        'picDorveraTopPage
        '
        Me.picDorveraTopPage.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.picDorveraTopPage.BackColor = System.Drawing.Color.Transparent
        Me.picDorveraTopPage.BorderShadowColor = System.Drawing.Color.Empty
        Me.picDorveraTopPage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDorveraTopPage.Image = CType(resources.GetObject("picDorveraTopPage.Image"), Object)
        Me.picDorveraTopPage.ImageTransparentColor = System.Drawing.Color.White
        Me.picDorveraTopPage.Location = New System.Drawing.Point(852, 60)
        Me.picDorveraTopPage.Name = "picDorveraTopPage"
        Me.picDorveraTopPage.Size = New System.Drawing.Size(132, 48)
        Me.picDorveraTopPage.TabIndex = 4
        '
        'btnKoumokuHelp
        '
        Me.btnKoumokuHelp.AcceptsFocus = False
        Me.btnKoumokuHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Me.btnKoumokuHelp.Appearance = Appearance43
        Me.btnKoumokuHelp.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKoumokuHelp.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKoumokuHelp.Location = New System.Drawing.Point(805, 6)
        Me.btnKoumokuHelp.Name = "btnKoumokuHelp"
        Me.btnKoumokuHelp.Size = New System.Drawing.Size(151, 26)
        Me.btnKoumokuHelp.TabIndex = 2
        Me.btnKoumokuHelp.Text = "項目ヘルプ"
        Me.btnKoumokuHelp.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexPictureBox1
        '
        Me.JalnorexPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.JalnorexPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.JalnorexPictureBox1.Image = CType(resources.GetObject("JalnorexPictureBox1.Image"), Object)
        Me.JalnorexPictureBox1.ImageTransparentColor = System.Drawing.Color.White
        Me.JalnorexPictureBox1.Location = New System.Drawing.Point(28, 14)
        Me.JalnorexPictureBox1.Name = "JalnorexPictureBox1"
        Me.JalnorexPictureBox1.Size = New System.Drawing.Size(269, 87)
        Me.JalnorexPictureBox1.TabIndex = 0
        '
        'picKaikeiHirobaPage
        '
        Me.picKaikeiHirobaPage.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.picKaikeiHirobaPage.BackColor = System.Drawing.Color.Transparent
        Me.picKaikeiHirobaPage.BorderShadowColor = System.Drawing.Color.Empty
        Me.picKaikeiHirobaPage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picKaikeiHirobaPage.Image = CType(resources.GetObject("picKaikeiHirobaPage.Image"), Object)
        Me.picKaikeiHirobaPage.ImageTransparentColor = System.Drawing.Color.White
        Me.picKaikeiHirobaPage.Location = New System.Drawing.Point(664, 60)
        Me.picKaikeiHirobaPage.Name = "picKaikeiHirobaPage"
        Me.picKaikeiHirobaPage.Size = New System.Drawing.Size(180, 48)
        Me.picKaikeiHirobaPage.TabIndex = 3
        '
        'picKaikeiHirobaLoungePage
        '
        Me.picKaikeiHirobaLoungePage.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.picKaikeiHirobaLoungePage.BackColor = System.Drawing.Color.Transparent
        Me.picKaikeiHirobaLoungePage.BorderShadowColor = System.Drawing.Color.Empty
        Me.picKaikeiHirobaLoungePage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picKaikeiHirobaLoungePage.Image = CType(resources.GetObject("picKaikeiHirobaLoungePage.Image"), Object)
        Me.picKaikeiHirobaLoungePage.ImageTransparentColor = System.Drawing.Color.White
        Me.picKaikeiHirobaLoungePage.Location = New System.Drawing.Point(490, 60)
        Me.picKaikeiHirobaLoungePage.Name = "picKaikeiHirobaLoungePage"
        Me.picKaikeiHirobaLoungePage.Size = New System.Drawing.Size(156, 48)
        Me.picKaikeiHirobaLoungePage.TabIndex = 3
        '
        'picEpapCloudPremium
        '
        Me.picEpapCloudPremium.BackColor = System.Drawing.Color.Transparent
        Me.picEpapCloudPremium.BorderShadowColor = System.Drawing.Color.Empty
        Me.picEpapCloudPremium.Image = CType(resources.GetObject("picEpapCloudPremium.Image"), Object)
        Me.picEpapCloudPremium.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picEpapCloudPremium.Location = New System.Drawing.Point(28, 14)
        Me.picEpapCloudPremium.Name = "picEpapCloudPremium"
        Me.picEpapCloudPremium.Size = New System.Drawing.Size(376, 89)
        Me.picEpapCloudPremium.TabIndex = 7
        Me.picEpapCloudPremium.Visible = False
        '
        'lblSubsystemLimit
        '
        Me.lblSubsystemLimit.BackColor = System.Drawing.Color.Yellow
        Me.lblSubsystemLimit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSubsystemLimit.LinkColor = System.Drawing.Color.Red
        Me.lblSubsystemLimit.Location = New System.Drawing.Point(28, 6)
        Me.lblSubsystemLimit.Name = "lblSubsystemLimit"
        Me.lblSubsystemLimit.Size = New System.Drawing.Size(577, 20)
        Me.lblSubsystemLimit.TabIndex = 7
        Me.lblSubsystemLimit.TabStop = True
        Me.lblSubsystemLimit.Text = "重要：システムの契約期限が近づいています。　クリックすると詳しい情報を確認できます。"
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
        Me.pnlBackGround.Controls.Add(Me.gpbLeft)
        Me.pnlBackGround.Controls.Add(Me.gpbCenter)
        Me.pnlBackGround.Controls.Add(Me.gpbRight)
        Me.pnlBackGround.Location = New System.Drawing.Point(0, 119)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(1016, 421)
        Me.pnlBackGround.TabIndex = 8
        '
        'linBottomBorder
        '
        Me.linBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.linBottomBorder.LineColor = System.Drawing.Color.LightGray
        Me.linBottomBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Horizontal
        Me.linBottomBorder.LineWidth = 5
        Me.linBottomBorder.Location = New System.Drawing.Point(0, 416)
        Me.linBottomBorder.Name = "linBottomBorder"
        Me.linBottomBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linBottomBorder.TabIndex = 5
        Me.linBottomBorder.TabStop = False
        '
        'linTopBorder
        '
        Me.linTopBorder.Dock = System.Windows.Forms.DockStyle.Top
        Me.linTopBorder.LineColor = System.Drawing.Color.LightGray
        Me.linTopBorder.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Horizontal
        Me.linTopBorder.LineWidth = 5
        Me.linTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.linTopBorder.Name = "linTopBorder"
        Me.linTopBorder.Size = New System.Drawing.Size(1016, 5)
        Me.linTopBorder.TabIndex = 4
        Me.linTopBorder.TabStop = False
        '
        'btnWebMenu
        '
        Me.btnWebMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWebMenu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnWebMenu.IsSelectedKomon = False
        Me.btnWebMenu.Location = New System.Drawing.Point(555, 6)
        Me.btnWebMenu.Name = "btnWebMenu"
        Me.btnWebMenu.Size = New System.Drawing.Size(88, 26)
        Me.btnWebMenu.TabIndex = 9
        '
        'lblAutoBackupMyNumberWarning
        '
        Me.lblAutoBackupMyNumberWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.Color.LightGray
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Me.lblAutoBackupMyNumberWarning.Appearance = Appearance27
        Me.lblAutoBackupMyNumberWarning.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAutoBackupMyNumberWarning.Location = New System.Drawing.Point(20, 613)
        Me.lblAutoBackupMyNumberWarning.Name = "lblAutoBackupMyNumberWarning"
        Me.lblAutoBackupMyNumberWarning.Size = New System.Drawing.Size(824, 26)
        Me.lblAutoBackupMyNumberWarning.TabIndex = 10
        Me.lblAutoBackupMyNumberWarning.Text = "※自動バックアップはマイナンバーデータをバックアップしない設定です。マイナンバーを含め" & _
    "た自動バックアップをおこなうには、「14.バックアップ」→『02.自動バックアップ設定』【マイナンバーもバック" & _
    "アップ対象とする】をチェック状態に設定してください。"
        Me.lblAutoBackupMyNumberWarning.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.AcceptsFocus = False
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        Me.btnSearch.Appearance = Appearance41
        Me.btnSearch.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSearch.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(960, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(50, 26)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "FAQ"
        Me.btnSearch.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmTopMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.lblAutoBackupMyNumberWarning)
        Me.Controls.Add(Me.btnWebMenu)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.uclBaseQuickHelp)
        Me.Controls.Add(Me.chkAlwaysReplaceForm2)
        Me.Controls.Add(Me.pnlBackGround)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCmmTopMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "トップメニュー"
        Me.Controls.SetChildIndex(Me.pnlBackGround, 0)
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        Me.Controls.SetChildIndex(Me.chkAlwaysReplaceForm2, 0)
        Me.Controls.SetChildIndex(Me.uclBaseQuickHelp, 0)
        Me.Controls.SetChildIndex(Me.JalnorexPanel1, 0)
        Me.Controls.SetChildIndex(Me.btnWebMenu, 0)
        Me.Controls.SetChildIndex(Me.lblAutoBackupMyNumberWarning, 0)
        CType(Me.chkAlwaysReplaceForm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLeft.ResumeLayout(False)
        CType(Me.gpbCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbCenter.ResumeLayout(False)
        CType(Me.gpbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRight.ResumeLayout(False)
        Me.JalnorexPanel1.ResumeLayout(False)
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
