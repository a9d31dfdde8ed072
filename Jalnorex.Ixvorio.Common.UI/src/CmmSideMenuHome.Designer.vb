Partial Class CmmSideMenuHome
    Inherits Jalnorex.Ixvorio.Common.UI.CmmSideMenuPageBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2Outer As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2o9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2oA As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2oB As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2oC As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2oD As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnlePap = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnePapRiyoLicence = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnePapTsuikaLicence = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnePapKeieiJikoShindanCRD = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnePapSystemSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlLink = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnLinkPlaza = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlTsudoi = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnTsudoiFreeTools = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiRiyoshaCSVEditor = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiCloudKyuyo = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiSchedule = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiZaiseki = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiKomonsakiBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiJohoTokkyubin = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoiTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnYuriKodaichi = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuriKakuzuke = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuriZeimuDB = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuriJimushoNippo = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuriTodokede = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuriTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlHiroba = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnHirobaJohoTokkyubin = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHirobaZaiseki = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHirobaSchedule = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHirobaTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHirobaZeimuDB = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHirobaKeieiKakushin = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.flmContents = New Jalnorex.Ixvorio.Framework.UI.JalnorexFlowLayoutManager()
        Me.flmCategory = New Jalnorex.Ixvorio.Framework.UI.JalnorexFlowLayoutManager()
        Me.pnlLeft = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnHiroba = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnTsudoi = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnePap = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLounge = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeSearch = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLink = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexLine1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.JalnorexLine2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLine()
        Me.pnlLounge = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnLoungeTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeLecture = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeTecKawara = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeTecNews = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeVideo = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeOnePoint = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnLoungeFAQ = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlLoungeSearch = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.uclLoungeSearch = New Jalnorex.Ixvorio.Common.UI.CmmSideMenuLoungeSearch()
        Me.pnlTop.SuspendLayout()
        Me.pnlePap.SuspendLayout()
        Me.pnlLink.SuspendLayout()
        Me.pnlTsudoi.SuspendLayout()
        Me.pnlYuri.SuspendLayout()
        Me.pnlHiroba.SuspendLayout()
        CType(Me.flmContents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flmCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        Me.pnlLounge.SuspendLayout()
        Me.pnlLoungeSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.TabIndex = 6
        '
        'btnHomeView
        '
        Me.btnHomeView.Location = New System.Drawing.Point(1057, 3)
        '
        'pnlePap
        '
        Me.pnlePap.AutoScroll = True
        Me.pnlePap.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlePap.Controls.Add(Me.btnePapRiyoLicence)
        Me.pnlePap.Controls.Add(Me.btnePapTsuikaLicence)
        Me.pnlePap.Controls.Add(Me.btnePapKeieiJikoShindanCRD)
        Me.pnlePap.Controls.Add(Me.btnePapSystemSettei)
        Me.pnlePap.Location = New System.Drawing.Point(650, 50)
        Me.pnlePap.Name = "pnlePap"
        Me.pnlePap.Size = New System.Drawing.Size(134, 610)
        Me.pnlePap.TabIndex = 5
        '
        'btnePapRiyoLicence
        '
        Appearance2.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnePapRiyoLicence.Appearance = Appearance2
        Me.btnePapRiyoLicence.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnePapRiyoLicence.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnePapRiyoLicence.ExecuteEnterClick = False
        Me.btnePapRiyoLicence.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance17.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnePapRiyoLicence.HotTrackAppearance = Appearance17
        Me.btnePapRiyoLicence.Location = New System.Drawing.Point(4, 162)
        Me.btnePapRiyoLicence.Margin = New System.Windows.Forms.Padding(4)
        Me.btnePapRiyoLicence.MenuHelpEnabled = False
        Me.btnePapRiyoLicence.MoveShiftEnter = True
        Me.btnePapRiyoLicence.Name = "btnePapRiyoLicence"
        Me.btnePapRiyoLicence.Size = New System.Drawing.Size(128, 50)
        Me.btnePapRiyoLicence.TabIndex = 3
        Me.btnePapRiyoLicence.Text = "利用ライセンス変更"
        Me.btnePapRiyoLicence.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnePapRiyoLicence.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnePapTsuikaLicence
        '
        Appearance3.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance3.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance3.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnePapTsuikaLicence.Appearance = Appearance3
        Me.btnePapTsuikaLicence.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnePapTsuikaLicence.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnePapTsuikaLicence.ExecuteEnterClick = False
        Me.btnePapTsuikaLicence.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance4.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnePapTsuikaLicence.HotTrackAppearance = Appearance4
        Me.btnePapTsuikaLicence.Location = New System.Drawing.Point(4, 109)
        Me.btnePapTsuikaLicence.Margin = New System.Windows.Forms.Padding(4)
        Me.btnePapTsuikaLicence.MenuHelpEnabled = False
        Me.btnePapTsuikaLicence.MoveShiftEnter = True
        Me.btnePapTsuikaLicence.Name = "btnePapTsuikaLicence"
        Me.btnePapTsuikaLicence.Size = New System.Drawing.Size(128, 50)
        Me.btnePapTsuikaLicence.TabIndex = 2
        Me.btnePapTsuikaLicence.Text = "新規ライセンス購入"
        Me.btnePapTsuikaLicence.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnePapTsuikaLicence.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnePapKeieiJikoShindanCRD
        '
        Appearance5.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance5.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance5.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnePapKeieiJikoShindanCRD.Appearance = Appearance5
        Me.btnePapKeieiJikoShindanCRD.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnePapKeieiJikoShindanCRD.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnePapKeieiJikoShindanCRD.ExecuteEnterClick = False
        Me.btnePapKeieiJikoShindanCRD.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance6.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnePapKeieiJikoShindanCRD.HotTrackAppearance = Appearance6
        Me.btnePapKeieiJikoShindanCRD.Location = New System.Drawing.Point(4, 57)
        Me.btnePapKeieiJikoShindanCRD.Margin = New System.Windows.Forms.Padding(4)
        Me.btnePapKeieiJikoShindanCRD.MenuHelpEnabled = False
        Me.btnePapKeieiJikoShindanCRD.MoveShiftEnter = True
        Me.btnePapKeieiJikoShindanCRD.Name = "btnePapKeieiJikoShindanCRD"
        Me.btnePapKeieiJikoShindanCRD.Size = New System.Drawing.Size(128, 50)
        Me.btnePapKeieiJikoShindanCRD.TabIndex = 1
        Me.btnePapKeieiJikoShindanCRD.Text = "経営自己診断" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ｼｽﾃﾑ (中小機構)"
        Me.btnePapKeieiJikoShindanCRD.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnePapKeieiJikoShindanCRD.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnePapSystemSettei
        '
        Appearance18.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance18.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance18.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnePapSystemSettei.Appearance = Appearance18
        Me.btnePapSystemSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnePapSystemSettei.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnePapSystemSettei.ExecuteEnterClick = False
        Me.btnePapSystemSettei.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance19.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnePapSystemSettei.HotTrackAppearance = Appearance19
        Me.btnePapSystemSettei.Location = New System.Drawing.Point(3, 4)
        Me.btnePapSystemSettei.Margin = New System.Windows.Forms.Padding(4)
        Me.btnePapSystemSettei.MenuHelpEnabled = False
        Me.btnePapSystemSettei.MoveShiftEnter = True
        Me.btnePapSystemSettei.Name = "btnePapSystemSettei"
        Me.btnePapSystemSettei.Size = New System.Drawing.Size(128, 50)
        Me.btnePapSystemSettei.TabIndex = 0
        Me.btnePapSystemSettei.Text = "システム設定"
        Me.btnePapSystemSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnePapSystemSettei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlLink
        '
        Me.pnlLink.AutoScroll = True
        Me.pnlLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlLink.Controls.Add(Me.btnLinkPlaza)
        Me.pnlLink.Location = New System.Drawing.Point(512, 50)
        Me.pnlLink.Name = "pnlLink"
        Me.pnlLink.Size = New System.Drawing.Size(134, 610)
        Me.pnlLink.TabIndex = 4
        '
        'btnLinkPlaza
        '
        Appearance32.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance32.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance32.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_link
        Me.btnLinkPlaza.Appearance = Appearance32
        Me.btnLinkPlaza.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLinkPlaza.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLinkPlaza.ExecuteEnterClick = False
        Me.btnLinkPlaza.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance33.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_link_on
        Me.btnLinkPlaza.HotTrackAppearance = Appearance33
        Me.btnLinkPlaza.Location = New System.Drawing.Point(3, 4)
        Me.btnLinkPlaza.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLinkPlaza.MenuHelpEnabled = False
        Me.btnLinkPlaza.MoveShiftEnter = True
        Me.btnLinkPlaza.Name = "btnLinkPlaza"
        Me.btnLinkPlaza.Size = New System.Drawing.Size(128, 50)
        Me.btnLinkPlaza.TabIndex = 0
        Me.btnLinkPlaza.Text = "ショッピング" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プラザ"
        Me.btnLinkPlaza.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLinkPlaza.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlTsudoi
        '
        Me.pnlTsudoi.AutoScroll = True
        Me.pnlTsudoi.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiFreeTools)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiRiyoshaCSVEditor)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiCloudKyuyo)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiSchedule)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiZaiseki)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiKomonsakiBox)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiJohoTokkyubin)
        Me.pnlTsudoi.Controls.Add(Me.btnTsudoiTopPage)
        Me.pnlTsudoi.Location = New System.Drawing.Point(375, 50)
        Me.pnlTsudoi.Name = "pnlTsudoi"
        Me.pnlTsudoi.Size = New System.Drawing.Size(134, 610)
        Me.pnlTsudoi.TabIndex = 3
        '
        'btnTsudoiFreeTools
        '
        Appearance7.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance7.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance7.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiFreeTools.Appearance = Appearance7
        Me.btnTsudoiFreeTools.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiFreeTools.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiFreeTools.ExecuteEnterClick = False
        Me.btnTsudoiFreeTools.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance8.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiFreeTools.HotTrackAppearance = Appearance8
        Me.btnTsudoiFreeTools.Location = New System.Drawing.Point(3, 215)
        Me.btnTsudoiFreeTools.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiFreeTools.MenuHelpEnabled = False
        Me.btnTsudoiFreeTools.MoveShiftEnter = True
        Me.btnTsudoiFreeTools.Name = "btnTsudoiFreeTools"
        Me.btnTsudoiFreeTools.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiFreeTools.TabIndex = 4
        Me.btnTsudoiFreeTools.Text = "無料ツール集"
        Me.btnTsudoiFreeTools.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiFreeTools.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiRiyoshaCSVEditor
        '
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance9.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance9.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiRiyoshaCSVEditor.Appearance = Appearance9
        Me.btnTsudoiRiyoshaCSVEditor.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiRiyoshaCSVEditor.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiRiyoshaCSVEditor.ExecuteEnterClick = False
        Me.btnTsudoiRiyoshaCSVEditor.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance10.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiRiyoshaCSVEditor.HotTrackAppearance = Appearance10
        Me.btnTsudoiRiyoshaCSVEditor.Location = New System.Drawing.Point(3, 374)
        Me.btnTsudoiRiyoshaCSVEditor.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiRiyoshaCSVEditor.MenuHelpEnabled = False
        Me.btnTsudoiRiyoshaCSVEditor.MoveShiftEnter = True
        Me.btnTsudoiRiyoshaCSVEditor.Name = "btnTsudoiRiyoshaCSVEditor"
        Me.btnTsudoiRiyoshaCSVEditor.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiRiyoshaCSVEditor.TabIndex = 7
        Me.btnTsudoiRiyoshaCSVEditor.Text = "利用者情報" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CSVエディタ"
        Me.btnTsudoiRiyoshaCSVEditor.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiRiyoshaCSVEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiCloudKyuyo
        '
        Appearance11.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance11.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance11.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiCloudKyuyo.Appearance = Appearance11
        Me.btnTsudoiCloudKyuyo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiCloudKyuyo.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiCloudKyuyo.ExecuteEnterClick = False
        Me.btnTsudoiCloudKyuyo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance12.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiCloudKyuyo.HotTrackAppearance = Appearance12
        Me.btnTsudoiCloudKyuyo.Location = New System.Drawing.Point(3, 321)
        Me.btnTsudoiCloudKyuyo.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiCloudKyuyo.MenuHelpEnabled = False
        Me.btnTsudoiCloudKyuyo.MoveShiftEnter = True
        Me.btnTsudoiCloudKyuyo.Name = "btnTsudoiCloudKyuyo"
        Me.btnTsudoiCloudKyuyo.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiCloudKyuyo.TabIndex = 6
        Me.btnTsudoiCloudKyuyo.Text = "クラウド" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "給与明細"
        Me.btnTsudoiCloudKyuyo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiCloudKyuyo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiSchedule
        '
        Appearance13.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance13.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance13.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiSchedule.Appearance = Appearance13
        Me.btnTsudoiSchedule.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiSchedule.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiSchedule.ExecuteEnterClick = False
        Me.btnTsudoiSchedule.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance14.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiSchedule.HotTrackAppearance = Appearance14
        Me.btnTsudoiSchedule.Location = New System.Drawing.Point(3, 56)
        Me.btnTsudoiSchedule.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiSchedule.MenuHelpEnabled = False
        Me.btnTsudoiSchedule.MoveShiftEnter = True
        Me.btnTsudoiSchedule.Name = "btnTsudoiSchedule"
        Me.btnTsudoiSchedule.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiSchedule.TabIndex = 1
        Me.btnTsudoiSchedule.Text = "スケジュール"
        Me.btnTsudoiSchedule.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiSchedule.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiZaiseki
        '
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance15.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance15.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiZaiseki.Appearance = Appearance15
        Me.btnTsudoiZaiseki.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiZaiseki.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiZaiseki.ExecuteEnterClick = False
        Me.btnTsudoiZaiseki.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance16.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiZaiseki.HotTrackAppearance = Appearance16
        Me.btnTsudoiZaiseki.Location = New System.Drawing.Point(3, 109)
        Me.btnTsudoiZaiseki.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiZaiseki.MenuHelpEnabled = False
        Me.btnTsudoiZaiseki.MoveShiftEnter = True
        Me.btnTsudoiZaiseki.Name = "btnTsudoiZaiseki"
        Me.btnTsudoiZaiseki.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiZaiseki.TabIndex = 2
        Me.btnTsudoiZaiseki.Text = "在席表示"
        Me.btnTsudoiZaiseki.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiZaiseki.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiKomonsakiBox
        '
        Appearance31.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance31.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance31.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance31.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiKomonsakiBox.Appearance = Appearance31
        Me.btnTsudoiKomonsakiBox.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiKomonsakiBox.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiKomonsakiBox.ExecuteEnterClick = False
        Me.btnTsudoiKomonsakiBox.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance53.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance53.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiKomonsakiBox.HotTrackAppearance = Appearance53
        Me.btnTsudoiKomonsakiBox.Location = New System.Drawing.Point(3, 268)
        Me.btnTsudoiKomonsakiBox.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiKomonsakiBox.MenuHelpEnabled = False
        Me.btnTsudoiKomonsakiBox.MoveShiftEnter = True
        Me.btnTsudoiKomonsakiBox.Name = "btnTsudoiKomonsakiBox"
        Me.btnTsudoiKomonsakiBox.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiKomonsakiBox.TabIndex = 5
        Me.btnTsudoiKomonsakiBox.Text = "顧問先BOX"
        Me.btnTsudoiKomonsakiBox.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiKomonsakiBox.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiJohoTokkyubin
        '
        Appearance20.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance20.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance20.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiJohoTokkyubin.Appearance = Appearance20
        Me.btnTsudoiJohoTokkyubin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiJohoTokkyubin.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiJohoTokkyubin.ExecuteEnterClick = False
        Me.btnTsudoiJohoTokkyubin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance21.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiJohoTokkyubin.HotTrackAppearance = Appearance21
        Me.btnTsudoiJohoTokkyubin.Location = New System.Drawing.Point(3, 162)
        Me.btnTsudoiJohoTokkyubin.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiJohoTokkyubin.MenuHelpEnabled = False
        Me.btnTsudoiJohoTokkyubin.MoveShiftEnter = True
        Me.btnTsudoiJohoTokkyubin.Name = "btnTsudoiJohoTokkyubin"
        Me.btnTsudoiJohoTokkyubin.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiJohoTokkyubin.TabIndex = 3
        Me.btnTsudoiJohoTokkyubin.Text = "情報特急便"
        Me.btnTsudoiJohoTokkyubin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiJohoTokkyubin.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoiTopPage
        '
        Appearance22.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance22.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance22.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi
        Me.btnTsudoiTopPage.Appearance = Appearance22
        Me.btnTsudoiTopPage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoiTopPage.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoiTopPage.ExecuteEnterClick = False
        Me.btnTsudoiTopPage.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance23.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_tsudoi_on
        Me.btnTsudoiTopPage.HotTrackAppearance = Appearance23
        Me.btnTsudoiTopPage.Location = New System.Drawing.Point(3, 4)
        Me.btnTsudoiTopPage.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoiTopPage.MenuHelpEnabled = False
        Me.btnTsudoiTopPage.MoveShiftEnter = True
        Me.btnTsudoiTopPage.Name = "btnTsudoiTopPage"
        Me.btnTsudoiTopPage.Size = New System.Drawing.Size(128, 50)
        Me.btnTsudoiTopPage.TabIndex = 0
        Me.btnTsudoiTopPage.Text = "トップページ"
        Me.btnTsudoiTopPage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoiTopPage.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlYuri
        '
        Me.pnlYuri.AutoScroll = True
        Me.pnlYuri.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlYuri.Controls.Add(Me.btnYuriKodaichi)
        Me.pnlYuri.Controls.Add(Me.btnYuriKakuzuke)
        Me.pnlYuri.Controls.Add(Me.btnYuriZeimuDB)
        Me.pnlYuri.Controls.Add(Me.btnYuriJimushoNippo)
        Me.pnlYuri.Controls.Add(Me.btnYuriTodokede)
        Me.pnlYuri.Controls.Add(Me.btnYuriTopPage)
        Me.pnlYuri.Location = New System.Drawing.Point(238, 50)
        Me.pnlYuri.Name = "pnlYuri"
        Me.pnlYuri.Size = New System.Drawing.Size(134, 610)
        Me.pnlYuri.TabIndex = 2
        '
        'btnYuriKodaichi
        '
        Appearance24.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance24.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance24.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriKodaichi.Appearance = Appearance24
        Me.btnYuriKodaichi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriKodaichi.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriKodaichi.ExecuteEnterClick = False
        Me.btnYuriKodaichi.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance25.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance25.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriKodaichi.HotTrackAppearance = Appearance25
        Me.btnYuriKodaichi.Location = New System.Drawing.Point(6, 268)
        Me.btnYuriKodaichi.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriKodaichi.MenuHelpEnabled = False
        Me.btnYuriKodaichi.MoveShiftEnter = True
        Me.btnYuriKodaichi.Name = "btnYuriKodaichi"
        Me.btnYuriKodaichi.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriKodaichi.TabIndex = 5
        Me.btnYuriKodaichi.Text = "広大地評価"
        Me.btnYuriKodaichi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriKodaichi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuriKakuzuke
        '
        Appearance26.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance26.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance26.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance26.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriKakuzuke.Appearance = Appearance26
        Me.btnYuriKakuzuke.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriKakuzuke.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriKakuzuke.ExecuteEnterClick = False
        Me.btnYuriKakuzuke.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance27.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriKakuzuke.HotTrackAppearance = Appearance27
        Me.btnYuriKakuzuke.Location = New System.Drawing.Point(4, 215)
        Me.btnYuriKakuzuke.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriKakuzuke.MenuHelpEnabled = False
        Me.btnYuriKakuzuke.MoveShiftEnter = True
        Me.btnYuriKakuzuke.Name = "btnYuriKakuzuke"
        Me.btnYuriKakuzuke.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriKakuzuke.TabIndex = 4
        Me.btnYuriKakuzuke.Text = "顧問先" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "格付け予測"
        Me.btnYuriKakuzuke.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriKakuzuke.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuriZeimuDB
        '
        Appearance28.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance28.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance28.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriZeimuDB.Appearance = Appearance28
        Me.btnYuriZeimuDB.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriZeimuDB.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriZeimuDB.ExecuteEnterClick = False
        Me.btnYuriZeimuDB.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance29.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriZeimuDB.HotTrackAppearance = Appearance29
        Me.btnYuriZeimuDB.Location = New System.Drawing.Point(3, 162)
        Me.btnYuriZeimuDB.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriZeimuDB.MenuHelpEnabled = False
        Me.btnYuriZeimuDB.MoveShiftEnter = True
        Me.btnYuriZeimuDB.Name = "btnYuriZeimuDB"
        Me.btnYuriZeimuDB.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriZeimuDB.TabIndex = 3
        Me.btnYuriZeimuDB.Text = "税務" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "データベース"
        Me.btnYuriZeimuDB.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriZeimuDB.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuriJimushoNippo
        '
        Appearance30.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance30.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance30.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance30.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriJimushoNippo.Appearance = Appearance30
        Me.btnYuriJimushoNippo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriJimushoNippo.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriJimushoNippo.ExecuteEnterClick = False
        Me.btnYuriJimushoNippo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance54.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance54.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriJimushoNippo.HotTrackAppearance = Appearance54
        Me.btnYuriJimushoNippo.Location = New System.Drawing.Point(3, 109)
        Me.btnYuriJimushoNippo.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriJimushoNippo.MenuHelpEnabled = False
        Me.btnYuriJimushoNippo.MoveShiftEnter = True
        Me.btnYuriJimushoNippo.Name = "btnYuriJimushoNippo"
        Me.btnYuriJimushoNippo.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriJimushoNippo.TabIndex = 2
        Me.btnYuriJimushoNippo.Text = "事務所日報"
        Me.btnYuriJimushoNippo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriJimushoNippo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuriTodokede
        '
        Appearance55.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance55.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance55.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance55.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriTodokede.Appearance = Appearance55
        Me.btnYuriTodokede.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriTodokede.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriTodokede.ExecuteEnterClick = False
        Me.btnYuriTodokede.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance34.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriTodokede.HotTrackAppearance = Appearance34
        Me.btnYuriTodokede.Location = New System.Drawing.Point(3, 56)
        Me.btnYuriTodokede.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriTodokede.MenuHelpEnabled = False
        Me.btnYuriTodokede.MoveShiftEnter = True
        Me.btnYuriTodokede.Name = "btnYuriTodokede"
        Me.btnYuriTodokede.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriTodokede.TabIndex = 1
        Me.btnYuriTodokede.Text = "届出フォーム" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索"
        Me.btnYuriTodokede.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriTodokede.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuriTopPage
        '
        Appearance35.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance35.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance35.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri
        Me.btnYuriTopPage.Appearance = Appearance35
        Me.btnYuriTopPage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuriTopPage.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuriTopPage.ExecuteEnterClick = False
        Me.btnYuriTopPage.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance36.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_yuri_on
        Me.btnYuriTopPage.HotTrackAppearance = Appearance36
        Me.btnYuriTopPage.Location = New System.Drawing.Point(3, 4)
        Me.btnYuriTopPage.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuriTopPage.MenuHelpEnabled = False
        Me.btnYuriTopPage.MoveShiftEnter = True
        Me.btnYuriTopPage.Name = "btnYuriTopPage"
        Me.btnYuriTopPage.Size = New System.Drawing.Size(128, 50)
        Me.btnYuriTopPage.TabIndex = 0
        Me.btnYuriTopPage.Text = "トップページ"
        Me.btnYuriTopPage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuriTopPage.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlHiroba
        '
        Me.pnlHiroba.AutoScroll = True
        Me.pnlHiroba.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlHiroba.Controls.Add(Me.btnHirobaJohoTokkyubin)
        Me.pnlHiroba.Controls.Add(Me.btnHirobaZaiseki)
        Me.pnlHiroba.Controls.Add(Me.btnHirobaSchedule)
        Me.pnlHiroba.Controls.Add(Me.btnHirobaTopPage)
        Me.pnlHiroba.Controls.Add(Me.btnHirobaZeimuDB)
        Me.pnlHiroba.Controls.Add(Me.btnHirobaKeieiKakushin)
        Me.pnlHiroba.Location = New System.Drawing.Point(102, 50)
        Me.pnlHiroba.Name = "pnlHiroba"
        Me.pnlHiroba.Size = New System.Drawing.Size(133, 610)
        Me.pnlHiroba.TabIndex = 1
        '
        'btnHirobaJohoTokkyubin
        '
        Appearance37.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance37.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance37.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance37.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaJohoTokkyubin.Appearance = Appearance37
        Me.btnHirobaJohoTokkyubin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaJohoTokkyubin.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaJohoTokkyubin.ExecuteEnterClick = False
        Me.btnHirobaJohoTokkyubin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance38.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance38.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaJohoTokkyubin.HotTrackAppearance = Appearance38
        Me.btnHirobaJohoTokkyubin.Location = New System.Drawing.Point(5, 3)
        Me.btnHirobaJohoTokkyubin.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaJohoTokkyubin.MenuHelpEnabled = False
        Me.btnHirobaJohoTokkyubin.MoveShiftEnter = True
        Me.btnHirobaJohoTokkyubin.Name = "btnHirobaJohoTokkyubin"
        Me.btnHirobaJohoTokkyubin.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaJohoTokkyubin.TabIndex = 3
        Me.btnHirobaJohoTokkyubin.Text = "情報特急便"
        Me.btnHirobaJohoTokkyubin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaJohoTokkyubin.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHirobaZaiseki
        '
        Appearance39.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance39.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance39.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance39.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaZaiseki.Appearance = Appearance39
        Me.btnHirobaZaiseki.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaZaiseki.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaZaiseki.ExecuteEnterClick = False
        Me.btnHirobaZaiseki.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance40.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaZaiseki.HotTrackAppearance = Appearance40
        Me.btnHirobaZaiseki.Location = New System.Drawing.Point(5, 56)
        Me.btnHirobaZaiseki.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaZaiseki.MenuHelpEnabled = False
        Me.btnHirobaZaiseki.MoveShiftEnter = True
        Me.btnHirobaZaiseki.Name = "btnHirobaZaiseki"
        Me.btnHirobaZaiseki.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaZaiseki.TabIndex = 2
        Me.btnHirobaZaiseki.Text = "在席表示"
        Me.btnHirobaZaiseki.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaZaiseki.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHirobaSchedule
        '
        Appearance41.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance41.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance41.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance41.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaSchedule.Appearance = Appearance41
        Me.btnHirobaSchedule.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaSchedule.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaSchedule.ExecuteEnterClick = False
        Me.btnHirobaSchedule.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance42.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance42.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaSchedule.HotTrackAppearance = Appearance42
        Me.btnHirobaSchedule.Location = New System.Drawing.Point(5, 109)
        Me.btnHirobaSchedule.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaSchedule.MenuHelpEnabled = False
        Me.btnHirobaSchedule.MoveShiftEnter = True
        Me.btnHirobaSchedule.Name = "btnHirobaSchedule"
        Me.btnHirobaSchedule.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaSchedule.TabIndex = 1
        Me.btnHirobaSchedule.Text = "スケジュール"
        Me.btnHirobaSchedule.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaSchedule.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHirobaTopPage
        '
        Appearance43.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance43.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance43.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance43.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaTopPage.Appearance = Appearance43
        Me.btnHirobaTopPage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaTopPage.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaTopPage.ExecuteEnterClick = False
        Me.btnHirobaTopPage.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance44.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance44.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaTopPage.HotTrackAppearance = Appearance44
        Me.btnHirobaTopPage.Location = New System.Drawing.Point(5, 162)
        Me.btnHirobaTopPage.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaTopPage.MenuHelpEnabled = False
        Me.btnHirobaTopPage.MoveShiftEnter = True
        Me.btnHirobaTopPage.Name = "btnHirobaTopPage"
        Me.btnHirobaTopPage.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaTopPage.TabIndex = 0
        Me.btnHirobaTopPage.Text = "トップページ"
        Me.btnHirobaTopPage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaTopPage.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHirobaZeimuDB
        '
        Appearance45.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance45.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance45.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance45.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaZeimuDB.Appearance = Appearance45
        Me.btnHirobaZeimuDB.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaZeimuDB.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaZeimuDB.ExecuteEnterClick = False
        Me.btnHirobaZeimuDB.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance46.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance46.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaZeimuDB.HotTrackAppearance = Appearance46
        Me.btnHirobaZeimuDB.Location = New System.Drawing.Point(5, 215)
        Me.btnHirobaZeimuDB.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaZeimuDB.MenuHelpEnabled = False
        Me.btnHirobaZeimuDB.MoveShiftEnter = True
        Me.btnHirobaZeimuDB.Name = "btnHirobaZeimuDB"
        Me.btnHirobaZeimuDB.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaZeimuDB.TabIndex = 4
        Me.btnHirobaZeimuDB.Text = "税務・労務" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "データベース"
        Me.btnHirobaZeimuDB.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaZeimuDB.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnHirobaKeieiKakushin
        '
        Appearance47.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance47.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance47.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance47.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba
        Me.btnHirobaKeieiKakushin.Appearance = Appearance47
        Me.btnHirobaKeieiKakushin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHirobaKeieiKakushin.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHirobaKeieiKakushin.ExecuteEnterClick = False
        Me.btnHirobaKeieiKakushin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance48.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_hiroba_on
        Me.btnHirobaKeieiKakushin.HotTrackAppearance = Appearance48
        Me.btnHirobaKeieiKakushin.Location = New System.Drawing.Point(5, 268)
        Me.btnHirobaKeieiKakushin.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHirobaKeieiKakushin.MenuHelpEnabled = False
        Me.btnHirobaKeieiKakushin.MoveShiftEnter = True
        Me.btnHirobaKeieiKakushin.Name = "btnHirobaKeieiKakushin"
        Me.btnHirobaKeieiKakushin.Size = New System.Drawing.Size(128, 50)
        Me.btnHirobaKeieiKakushin.TabIndex = 5
        Me.btnHirobaKeieiKakushin.Text = "経営革新支援"
        Me.btnHirobaKeieiKakushin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHirobaKeieiKakushin.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblTitle
        '
        Appearance49.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Appearance49.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_stripe_30_640
        Appearance49.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Tiled
        Appearance49.TextHAlignAsString = "Center"
        Appearance49.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = Appearance49
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(93, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(978, 41)
        Me.lblTitle.TabIndex = 3
        '
        'flmContents
        '
        Me.flmContents.ContainerControl = Me.pnlHiroba
        Me.flmContents.HorizontalAlignment = Infragistics.Win.Layout.DefaultableFlowLayoutAlignment.Near
        Me.flmContents.VerticalGap = 3
        '
        'flmCategory
        '
        Me.flmCategory.ContainerControl = Me.pnlLeft
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlLeft.BackgroundImage = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_stripe_93_696
        Me.pnlLeft.Controls.Add(Me.btnHiroba)
        Me.pnlLeft.Controls.Add(Me.btnYuri)
        Me.pnlLeft.Controls.Add(Me.btnTsudoi)
        Me.pnlLeft.Controls.Add(Me.btnePap)
        Me.pnlLeft.Controls.Add(Me.btnLounge)
        Me.pnlLeft.Controls.Add(Me.btnLoungeSearch)
        Me.pnlLeft.Controls.Add(Me.btnLink)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(93, 695)
        Me.pnlLeft.TabIndex = 0
        '
        'btnHiroba
        '
        Appearance67.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance67.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance67.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance67.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_hiroba
        Me.btnHiroba.Appearance = Appearance67
        Me.btnHiroba.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHiroba.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnHiroba.ExecuteEnterClick = False
        Me.btnHiroba.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance63.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance63.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_hiroba_on
        Me.btnHiroba.HotTrackAppearance = Appearance63
        Me.btnHiroba.Location = New System.Drawing.Point(4, 5)
        Me.btnHiroba.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHiroba.MenuHelpEnabled = False
        Me.btnHiroba.MoveShiftEnter = True
        Me.btnHiroba.Name = "btnHiroba"
        Appearance64.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_hiroba_select1
        Me.btnHiroba.PressedAppearance = Appearance64
        Me.btnHiroba.ShowOutline = False
        Me.btnHiroba.Size = New System.Drawing.Size(86, 86)
        Me.btnHiroba.TabIndex = 0
        Me.btnHiroba.Text = "会計事務所の広場"
        Me.btnHiroba.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHiroba.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnYuri
        '
        Appearance66.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance66.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance66.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance66.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_yuri
        Me.btnYuri.Appearance = Appearance66
        Me.btnYuri.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYuri.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnYuri.ExecuteEnterClick = False
        Me.btnYuri.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance65.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance65.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_yuri_on
        Me.btnYuri.HotTrackAppearance = Appearance65
        Me.btnYuri.Location = New System.Drawing.Point(4, 96)
        Me.btnYuri.Margin = New System.Windows.Forms.Padding(4)
        Me.btnYuri.MenuHelpEnabled = False
        Me.btnYuri.MoveShiftEnter = True
        Me.btnYuri.Name = "btnYuri"
        Appearance79.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_yuri_select1
        Me.btnYuri.PressedAppearance = Appearance79
        Me.btnYuri.ShowOutline = False
        Me.btnYuri.Size = New System.Drawing.Size(86, 86)
        Me.btnYuri.TabIndex = 1
        Me.btnYuri.Text = "ゆりかご倶楽部"
        Me.btnYuri.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnYuri.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnTsudoi
        '
        Appearance68.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance68.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance68.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance68.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_tsudoi
        Me.btnTsudoi.Appearance = Appearance68
        Me.btnTsudoi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsudoi.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnTsudoi.ExecuteEnterClick = False
        Me.btnTsudoi.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance69.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance69.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_tsudoi_on
        Me.btnTsudoi.HotTrackAppearance = Appearance69
        Me.btnTsudoi.Location = New System.Drawing.Point(4, 187)
        Me.btnTsudoi.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTsudoi.MenuHelpEnabled = False
        Me.btnTsudoi.MoveShiftEnter = True
        Me.btnTsudoi.Name = "btnTsudoi"
        Appearance71.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_tsudoi_select1
        Me.btnTsudoi.PressedAppearance = Appearance71
        Me.btnTsudoi.ShowOutline = False
        Me.btnTsudoi.Size = New System.Drawing.Size(86, 86)
        Me.btnTsudoi.TabIndex = 2
        Me.btnTsudoi.Text = "集い"
        Me.btnTsudoi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsudoi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnePap
        '
        Appearance70.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance70.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance70.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance70.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap
        Me.btnePap.Appearance = Appearance70
        Me.btnePap.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnePap.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnePap.ExecuteEnterClick = False
        Me.btnePap.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance72.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance72.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_on
        Me.btnePap.HotTrackAppearance = Appearance72
        Me.btnePap.Location = New System.Drawing.Point(4, 278)
        Me.btnePap.Margin = New System.Windows.Forms.Padding(4)
        Me.btnePap.MenuHelpEnabled = False
        Me.btnePap.MoveShiftEnter = True
        Me.btnePap.Name = "btnePap"
        Appearance73.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_select1
        Me.btnePap.PressedAppearance = Appearance73
        Me.btnePap.ShowOutline = False
        Me.btnePap.Size = New System.Drawing.Size(86, 86)
        Me.btnePap.TabIndex = 3
        Me.btnePap.Text = "e-PAP"
        Me.btnePap.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnePap.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLounge
        '
        Appearance74.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance74.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance74.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance74.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap
        Me.btnLounge.Appearance = Appearance74
        Me.btnLounge.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLounge.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnLounge.ExecuteEnterClick = False
        Me.btnLounge.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance75.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance75.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_on
        Me.btnLounge.HotTrackAppearance = Appearance75
        Me.btnLounge.Location = New System.Drawing.Point(4, 369)
        Me.btnLounge.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLounge.MenuHelpEnabled = False
        Me.btnLounge.MoveShiftEnter = True
        Me.btnLounge.Name = "btnLounge"
        Appearance76.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_select1
        Me.btnLounge.PressedAppearance = Appearance76
        Me.btnLounge.ShowOutline = False
        Me.btnLounge.Size = New System.Drawing.Size(86, 86)
        Me.btnLounge.TabIndex = 4
        Me.btnLounge.Text = "ユーザーラウンジ"
        Me.btnLounge.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLounge.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeSearch
        '
        Appearance77.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance77.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance77.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance77.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap
        Me.btnLoungeSearch.Appearance = Appearance77
        Me.btnLoungeSearch.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeSearch.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeSearch.ExecuteEnterClick = False
        Me.btnLoungeSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance78.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance78.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_on
        Me.btnLoungeSearch.HotTrackAppearance = Appearance78
        Me.btnLoungeSearch.Location = New System.Drawing.Point(4, 460)
        Me.btnLoungeSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeSearch.MenuHelpEnabled = False
        Me.btnLoungeSearch.MoveShiftEnter = True
        Me.btnLoungeSearch.Name = "btnLoungeSearch"
        Appearance80.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_pap_select1
        Me.btnLoungeSearch.PressedAppearance = Appearance80
        Me.btnLoungeSearch.ShowOutline = False
        Me.btnLoungeSearch.Size = New System.Drawing.Size(86, 86)
        Me.btnLoungeSearch.TabIndex = 5
        Me.btnLoungeSearch.Text = "FAQ検索"
        Me.btnLoungeSearch.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeSearch.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLink
        '
        Appearance50.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance50.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance50.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance50.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_link
        Me.btnLink.Appearance = Appearance50
        Me.btnLink.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLink.ButtonStyle = CType(9, Infragistics.Win.UIElementButtonStyle)
        Me.btnLink.ExecuteEnterClick = False
        Me.btnLink.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance51.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_link_on
        Me.btnLink.HotTrackAppearance = Appearance51
        Me.btnLink.Location = New System.Drawing.Point(4, 551)
        Me.btnLink.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLink.MenuHelpEnabled = False
        Me.btnLink.MoveShiftEnter = True
        Me.btnLink.Name = "btnLink"
        Appearance52.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn_link_select1
        Me.btnLink.PressedAppearance = Appearance52
        Me.btnLink.ShowOutline = False
        Me.btnLink.Size = New System.Drawing.Size(86, 86)
        Me.btnLink.TabIndex = 6
        Me.btnLink.Text = "リンク集"
        Me.btnLink.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLink.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'JalnorexLine1
        '
        Me.JalnorexLine1.Dock = System.Windows.Forms.DockStyle.Left
        Me.JalnorexLine1.LineColor = System.Drawing.Color.Gray
        Me.JalnorexLine1.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Vertical
        Me.JalnorexLine1.Location = New System.Drawing.Point(93, 41)
        Me.JalnorexLine1.Name = "JalnorexLine1"
        Me.JalnorexLine1.Size = New System.Drawing.Size(1, 654)
        Me.JalnorexLine1.TabIndex = 7
        Me.JalnorexLine1.TabStop = False
        '
        'JalnorexLine2
        '
        Me.JalnorexLine2.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexLine2.LineColor = System.Drawing.Color.Gray
        Me.JalnorexLine2.LineType = Jalnorex.Ixvorio.Framework.UI.JalnorexLine.LineTypes.Horizontal
        Me.JalnorexLine2.Location = New System.Drawing.Point(94, 41)
        Me.JalnorexLine2.Name = "JalnorexLine2"
        Me.JalnorexLine2.Size = New System.Drawing.Size(977, 1)
        Me.JalnorexLine2.TabIndex = 8
        Me.JalnorexLine2.TabStop = False
        '
        'pnlLounge
        '
        Me.pnlLounge.AutoScroll = True
        Me.pnlLounge.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlLounge.Controls.Add(Me.btnLoungeTopPage)
        Me.pnlLounge.Controls.Add(Me.btnLoungeLecture)
        Me.pnlLounge.Controls.Add(Me.btnLoungeTecKawara)
        Me.pnlLounge.Controls.Add(Me.btnLoungeTecNews)
        Me.pnlLounge.Controls.Add(Me.btnLoungeVideo)
        Me.pnlLounge.Controls.Add(Me.btnLoungeOnePoint)
        Me.pnlLounge.Controls.Add(Me.btnLoungeFAQ)
        Me.pnlLounge.Location = New System.Drawing.Point(789, 50)
        Me.pnlLounge.Name = "pnlLounge"
        Me.pnlLounge.Size = New System.Drawing.Size(134, 610)
        Me.pnlLounge.TabIndex = 5
        '
        'btnLoungeTopPage
        '
        Appearance2Outer.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2Outer.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2Outer.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2Outer.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeTopPage.Appearance = Appearance2Outer
        Me.btnLoungeTopPage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeTopPage.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeTopPage.ExecuteEnterClick = False
        Me.btnLoungeTopPage.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2o1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2o1.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeTopPage.HotTrackAppearance = Appearance2o1
        Me.btnLoungeTopPage.Location = New System.Drawing.Point(3, 4)
        Me.btnLoungeTopPage.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeTopPage.MenuHelpEnabled = False
        Me.btnLoungeTopPage.MoveShiftEnter = True
        Me.btnLoungeTopPage.Name = "btnLoungeTopPage"
        Me.btnLoungeTopPage.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeTopPage.TabIndex = 0
        Me.btnLoungeTopPage.Text = "トップページ"
        Me.btnLoungeTopPage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeTopPage.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeLecture
        '
        Appearance2o2.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2o2.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2o2.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2o2.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeLecture.Appearance = Appearance2o2
        Me.btnLoungeLecture.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeLecture.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeLecture.ExecuteEnterClick = False
        Me.btnLoungeLecture.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2o3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2o3.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeLecture.HotTrackAppearance = Appearance2o3
        Me.btnLoungeLecture.Location = New System.Drawing.Point(3, 321)
        Me.btnLoungeLecture.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeLecture.MenuHelpEnabled = False
        Me.btnLoungeLecture.MoveShiftEnter = True
        Me.btnLoungeLecture.Name = "btnLoungeLecture"
        Me.btnLoungeLecture.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeLecture.TabIndex = 6
        Me.btnLoungeLecture.Text = "講習会日程"
        Me.btnLoungeLecture.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeLecture.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeTecKawara
        '
        Appearance2o4.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2o4.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2o4.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2o4.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeTecKawara.Appearance = Appearance2o4
        Me.btnLoungeTecKawara.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeTecKawara.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeTecKawara.ExecuteEnterClick = False
        Me.btnLoungeTecKawara.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2o5.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2o5.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeTecKawara.HotTrackAppearance = Appearance2o5
        Me.btnLoungeTecKawara.Location = New System.Drawing.Point(3, 268)
        Me.btnLoungeTecKawara.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeTecKawara.MenuHelpEnabled = False
        Me.btnLoungeTecKawara.MoveShiftEnter = True
        Me.btnLoungeTecKawara.Name = "btnLoungeTecKawara"
        Me.btnLoungeTecKawara.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeTecKawara.TabIndex = 5
        Me.btnLoungeTecKawara.Text = "テクニカルセンター" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "瓦版"
        Me.btnLoungeTecKawara.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeTecKawara.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeTecNews
        '
        Appearance2o6.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2o6.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2o6.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2o6.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeTecNews.Appearance = Appearance2o6
        Me.btnLoungeTecNews.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeTecNews.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeTecNews.ExecuteEnterClick = False
        Me.btnLoungeTecNews.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2o7.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2o7.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeTecNews.HotTrackAppearance = Appearance2o7
        Me.btnLoungeTecNews.Location = New System.Drawing.Point(3, 214)
        Me.btnLoungeTecNews.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeTecNews.MenuHelpEnabled = False
        Me.btnLoungeTecNews.MoveShiftEnter = True
        Me.btnLoungeTecNews.Name = "btnLoungeTecNews"
        Me.btnLoungeTecNews.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeTecNews.TabIndex = 4
        Me.btnLoungeTecNews.Text = "テクニカルセンター" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ニュース"
        Me.btnLoungeTecNews.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeTecNews.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeVideo
        '
        Appearance2o8.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2o8.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2o8.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2o8.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeVideo.Appearance = Appearance2o8
        Me.btnLoungeVideo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeVideo.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeVideo.ExecuteEnterClick = False
        Me.btnLoungeVideo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2o9.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2o9.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeVideo.HotTrackAppearance = Appearance2o9
        Me.btnLoungeVideo.Location = New System.Drawing.Point(3, 162)
        Me.btnLoungeVideo.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeVideo.MenuHelpEnabled = False
        Me.btnLoungeVideo.MoveShiftEnter = True
        Me.btnLoungeVideo.Name = "btnLoungeVideo"
        Me.btnLoungeVideo.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeVideo.TabIndex = 3
        Me.btnLoungeVideo.Text = "動画マニュアル"
        Me.btnLoungeVideo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeVideo.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeOnePoint
        '
        Appearance2oA.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2oA.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2oA.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2oA.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeOnePoint.Appearance = Appearance2oA
        Me.btnLoungeOnePoint.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeOnePoint.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeOnePoint.ExecuteEnterClick = False
        Me.btnLoungeOnePoint.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2oB.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2oB.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeOnePoint.HotTrackAppearance = Appearance2oB
        Me.btnLoungeOnePoint.Location = New System.Drawing.Point(3, 109)
        Me.btnLoungeOnePoint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeOnePoint.MenuHelpEnabled = False
        Me.btnLoungeOnePoint.MoveShiftEnter = True
        Me.btnLoungeOnePoint.Name = "btnLoungeOnePoint"
        Me.btnLoungeOnePoint.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeOnePoint.TabIndex = 2
        Me.btnLoungeOnePoint.Text = "ワンポイント" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "アドバイス"
        Me.btnLoungeOnePoint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeOnePoint.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnLoungeFAQ
        '
        Appearance2oC.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance2oC.BackColorDisabled = System.Drawing.SystemColors.ControlLight
        Appearance2oC.ForeColorDisabled = System.Drawing.Color.DarkGray
        Appearance2oC.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap
        Me.btnLoungeFAQ.Appearance = Appearance2oC
        Me.btnLoungeFAQ.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoungeFAQ.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnLoungeFAQ.ExecuteEnterClick = False
        Me.btnLoungeFAQ.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2oD.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Appearance2oD.ImageBackground = Global.Jalnorex.Ixvorio.Common.UI.My.Resources.Resources.sm_btn2_pap_on
        Me.btnLoungeFAQ.HotTrackAppearance = Appearance2oD
        Me.btnLoungeFAQ.Location = New System.Drawing.Point(3, 57)
        Me.btnLoungeFAQ.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoungeFAQ.MenuHelpEnabled = False
        Me.btnLoungeFAQ.MoveShiftEnter = True
        Me.btnLoungeFAQ.Name = "btnLoungeFAQ"
        Me.btnLoungeFAQ.Size = New System.Drawing.Size(128, 50)
        Me.btnLoungeFAQ.TabIndex = 1
        Me.btnLoungeFAQ.Text = "よくある質問"
        Me.btnLoungeFAQ.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoungeFAQ.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlLoungeSearch
        '
        Me.pnlLoungeSearch.AutoScroll = True
        Me.pnlLoungeSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlLoungeSearch.Controls.Add(Me.uclLoungeSearch)
        Me.pnlLoungeSearch.Location = New System.Drawing.Point(929, 50)
        Me.pnlLoungeSearch.Name = "pnlLoungeSearch"
        Me.pnlLoungeSearch.Size = New System.Drawing.Size(134, 610)
        Me.pnlLoungeSearch.TabIndex = 9
        '
        'uclLoungeSearch
        '
        Me.uclLoungeSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uclLoungeSearch.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclLoungeSearch.Location = New System.Drawing.Point(1, 1)
        Me.uclLoungeSearch.Name = "uclLoungeSearch"
        Me.uclLoungeSearch.Size = New System.Drawing.Size(132, 608)
        Me.uclLoungeSearch.TabIndex = 0
        Me.uclLoungeSearch.UserShubetsu = Jalnorex.Ixvorio.Common.UI.CmmSideMenuEnum.hirobaUserShubetsu.None
        '
        'CmmSideMenuHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.pnlLoungeSearch)
        Me.Controls.Add(Me.JalnorexLine2)
        Me.Controls.Add(Me.JalnorexLine1)
        Me.Controls.Add(Me.pnlLounge)
        Me.Controls.Add(Me.pnlePap)
        Me.Controls.Add(Me.pnlLink)
        Me.Controls.Add(Me.pnlTsudoi)
        Me.Controls.Add(Me.pnlYuri)
        Me.Controls.Add(Me.pnlHiroba)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnlLeft)
        Me.HeaderVisible = False
        Me.HomePageViewButtonVisible = False
        Me.Name = "CmmSideMenuHome"
        Me.Size = New System.Drawing.Size(1071, 695)
        Me.Controls.SetChildIndex(Me.pnlLeft, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlHiroba, 0)
        Me.Controls.SetChildIndex(Me.pnlYuri, 0)
        Me.Controls.SetChildIndex(Me.pnlTsudoi, 0)
        Me.Controls.SetChildIndex(Me.pnlLink, 0)
        Me.Controls.SetChildIndex(Me.pnlePap, 0)
        Me.Controls.SetChildIndex(Me.pnlLounge, 0)
        Me.Controls.SetChildIndex(Me.JalnorexLine1, 0)
        Me.Controls.SetChildIndex(Me.JalnorexLine2, 0)
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.pnlLoungeSearch, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlePap.ResumeLayout(False)
        Me.pnlLink.ResumeLayout(False)
        Me.pnlTsudoi.ResumeLayout(False)
        Me.pnlYuri.ResumeLayout(False)
        Me.pnlHiroba.ResumeLayout(False)
        CType(Me.flmContents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flmCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLounge.ResumeLayout(False)
        Me.pnlLoungeSearch.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
