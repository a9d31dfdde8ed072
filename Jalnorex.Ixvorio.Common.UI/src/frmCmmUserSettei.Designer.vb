Partial Class frmCmmUserSettei
#Region "Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SheetToolTipDataCollection1 As Framework.Data.SheetToolTipDataCollection = New Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmUserSettei))
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.WorkBook1 = New GrapeCity.Win.ElTabelle.WorkBook
        Me.UserList = New Framework.UI.JalnorexSheetEx
        Me.JalnorexHeaderControl1 = New Framework.UI.JalnorexHeaderControl
        Me.staUserSettei = New Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl
        Me.JalnorexGroupBox1 = New Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel1 = New Framework.UI.JalnorexLabel
        Me.lblStatus = New Framework.UI.JalnorexLabel
        Me.gpbDataSelect = New Framework.UI.JalnorexGroupBox
        Me.optSelect2 = New Framework.UI.JalnorexRadioButton
        Me.optSelect1 = New Framework.UI.JalnorexRadioButton
        Me.optSelect0 = New Framework.UI.JalnorexRadioButton
        Me.gpbLicenseInfo = New Framework.UI.JalnorexGroupBox
        Me.lblNoLicense = New Framework.UI.JalnorexLabel
        Me.lblKeiyakukikan2 = New Framework.UI.JalnorexLabel
        Me.lblKeiyakukikan1 = New Framework.UI.JalnorexLabel
        Me.lblLicenseRestCount2 = New Framework.UI.JalnorexLabel
        Me.lblLicenseRestCount1 = New Framework.UI.JalnorexLabel
        Me.lblLicenseCount2 = New Framework.UI.JalnorexLabel
        Me.lblLicenseCount1 = New Framework.UI.JalnorexLabel
        Me.pnlExplanation = New Framework.UI.JalnorexPanel
        Me.lblExplanation1 = New Framework.UI.JalnorexLabel
        Me.lblExplanation3 = New Framework.UI.JalnorexLabel
        Me.lblExplanation2 = New Framework.UI.JalnorexLabel
        Me.WorkBook1.SuspendLayout()
        CType(Me.UserList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.gpbDataSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDataSelect.SuspendLayout()
        CType(Me.gpbLicenseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLicenseInfo.SuspendLayout()
        Me.pnlExplanation.SuspendLayout()
        Me.SuspendLayout()
        '
        'WorkBook1
        '
        Me.WorkBook1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WorkBook1.Controls.Add(Me.UserList)
        Me.WorkBook1.Location = New System.Drawing.Point(21, 104)
        Me.WorkBook1.Name = "WorkBook1"
        Me.WorkBook1.ShowTabs = False
        Me.WorkBook1.Size = New System.Drawing.Size(972, 368)
        Me.WorkBook1.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook1.TabIndex = 1
        '
        'UserList
        '
        Me.UserList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UserList.CustomToolTipInfo = SheetToolTipDataCollection1
        Me.UserList.Data = CType(resources.GetObject("UserList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.UserList.HoldBackColor = System.Drawing.Color.Empty
        Me.UserList.HoldForeColor = System.Drawing.Color.Empty
        Me.UserList.Location = New System.Drawing.Point(2, 2)
        Me.UserList.Name = "UserList"
        Me.UserList.Size = New System.Drawing.Size(951, 347)
        Me.UserList.TabIndex = 0
        Me.UserList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.EnableBtnChangeKomon = False
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.GyomuName = "ユーザID / パスワード設定"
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
        Me.JalnorexHeaderControl1.TabIndex = 2
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'staUserSettei
        '
        Me.staUserSettei.Location = New System.Drawing.Point(0, 673)
        Me.staUserSettei.Name = "staUserSettei"
        Me.staUserSettei.Size = New System.Drawing.Size(1016, 23)
        Me.staUserSettei.StatusPanelLoad = ""
        Me.staUserSettei.TabIndex = 0
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10KeyText = Nothing
        Me.JalnorexFunctionControl1.F10ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F11KeyText = Nothing
        Me.JalnorexFunctionControl1.F11ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F12ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F1ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F2ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F3ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F4ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F5ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F6KeyText = "追加"
        Me.JalnorexFunctionControl1.F6ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F7KeyText = "訂正"
        Me.JalnorexFunctionControl1.F7ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F8KeyText = "削除"
        Me.JalnorexFunctionControl1.F8ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F9KeyText = "エクセル出　　力"
        Me.JalnorexFunctionControl1.F9ToolTipText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 635)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF10KeyText = Nothing
        Me.JalnorexFunctionControl1.SF11KeyText = Nothing
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.SF2KeyText = Nothing
        Me.JalnorexFunctionControl1.SF3KeyText = Nothing
        Me.JalnorexFunctionControl1.SF4KeyText = Nothing
        Me.JalnorexFunctionControl1.SF5KeyText = Nothing
        Me.JalnorexFunctionControl1.SF6KeyText = Nothing
        Me.JalnorexFunctionControl1.SF7KeyText = Nothing
        Me.JalnorexFunctionControl1.SF8KeyText = Nothing
        Me.JalnorexFunctionControl1.SF9KeyText = Nothing
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 4
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance14.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance14
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 561)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.TabIndex = 5
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "≪『ｅ-ＰＡＰ ＲＳ』を利用している場合≫" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   [Ｆ９：エクセル出力]を選択すると選択している" & _
            "ユーザの『ｅ-ＰＡＰリモートステーション利用設定確認シート』をエクセルに出力できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  『ｅ-ＰＡＰリモートステーション利用設定確認シート』は、顧問先に" & _
            "『ｅ-ＰＡＰＲＳ』を導入した場合の説明資料として利用できます。"
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.Location = New System.Drawing.Point(22, 80)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(208, 23)
        Me.JalnorexLabel1.TabIndex = 6
        Me.JalnorexLabel1.Text = "ユーザID / パスワード一覧"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblStatus.Appearance = Appearance17
        Me.lblStatus.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(858, 56)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(136, 23)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "【e-PAP RS使用中】"
        '
        'gpbDataSelect
        '
        Me.gpbDataSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbDataSelect.Controls.Add(Me.optSelect2)
        Me.gpbDataSelect.Controls.Add(Me.optSelect1)
        Me.gpbDataSelect.Controls.Add(Me.optSelect0)
        Me.gpbDataSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance18.ForeColor = System.Drawing.Color.Blue
        Me.gpbDataSelect.HeaderAppearance = Appearance18
        Me.gpbDataSelect.Location = New System.Drawing.Point(320, 40)
        Me.gpbDataSelect.Name = "gpbDataSelect"
        Me.gpbDataSelect.Size = New System.Drawing.Size(400, 56)
        Me.gpbDataSelect.TabIndex = 0
        Me.gpbDataSelect.Text = "ユーザ種別："
        '
        'optSelect2
        '
        Me.optSelect2.Location = New System.Drawing.Point(272, 24)
        Me.optSelect2.Name = "optSelect2"
        Me.optSelect2.Size = New System.Drawing.Size(112, 24)
        Me.optSelect2.TabIndex = 3
        Me.optSelect2.Text = "顧問先ユーザ"
        '
        'optSelect1
        '
        Me.optSelect1.Location = New System.Drawing.Point(136, 24)
        Me.optSelect1.Name = "optSelect1"
        Me.optSelect1.Size = New System.Drawing.Size(112, 24)
        Me.optSelect1.TabIndex = 2
        Me.optSelect1.Text = "事務所ユーザ"
        '
        'optSelect0
        '
        Me.optSelect0.Location = New System.Drawing.Point(32, 24)
        Me.optSelect0.Name = "optSelect0"
        Me.optSelect0.Size = New System.Drawing.Size(80, 24)
        Me.optSelect0.TabIndex = 1
        Me.optSelect0.Text = "すべて"
        '
        'gpbLicenseInfo
        '
        Me.gpbLicenseInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gpbLicenseInfo.Controls.Add(Me.lblNoLicense)
        Me.gpbLicenseInfo.Controls.Add(Me.lblKeiyakukikan2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblKeiyakukikan1)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseRestCount2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseRestCount1)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseCount2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseCount1)
        Me.gpbLicenseInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance16.ForeColor = System.Drawing.Color.Blue
        Me.gpbLicenseInfo.HeaderAppearance = Appearance16
        Me.gpbLicenseInfo.Location = New System.Drawing.Point(21, 507)
        Me.gpbLicenseInfo.Name = "gpbLicenseInfo"
        Me.gpbLicenseInfo.Size = New System.Drawing.Size(728, 51)
        Me.gpbLicenseInfo.TabIndex = 68
        Me.gpbLicenseInfo.Text = "顧問先ライセンス情報"
        '
        'lblNoLicense
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblNoLicense.Appearance = Appearance3
        Me.lblNoLicense.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNoLicense.Location = New System.Drawing.Point(24, 21)
        Me.lblNoLicense.Name = "lblNoLicense"
        Me.lblNoLicense.Size = New System.Drawing.Size(304, 23)
        Me.lblNoLicense.TabIndex = 77
        Me.lblNoLicense.Text = "顧問先ライセンスがありません。"
        '
        'lblKeiyakukikan2
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblKeiyakukikan2.Appearance = Appearance4
        Me.lblKeiyakukikan2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeiyakukikan2.Location = New System.Drawing.Point(536, 21)
        Me.lblKeiyakukikan2.Name = "lblKeiyakukikan2"
        Me.lblKeiyakukikan2.Size = New System.Drawing.Size(176, 23)
        Me.lblKeiyakukikan2.TabIndex = 76
        Me.lblKeiyakukikan2.Text = "○○○○年○○月○○日"
        '
        'lblKeiyakukikan1
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblKeiyakukikan1.Appearance = Appearance5
        Me.lblKeiyakukikan1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeiyakukikan1.Location = New System.Drawing.Point(456, 21)
        Me.lblKeiyakukikan1.Name = "lblKeiyakukikan1"
        Me.lblKeiyakukikan1.Size = New System.Drawing.Size(80, 23)
        Me.lblKeiyakukikan1.TabIndex = 75
        Me.lblKeiyakukikan1.Text = "契約期間："
        '
        'lblLicenseRestCount2
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblLicenseRestCount2.Appearance = Appearance6
        Me.lblLicenseRestCount2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseRestCount2.Location = New System.Drawing.Point(376, 21)
        Me.lblLicenseRestCount2.Name = "lblLicenseRestCount2"
        Me.lblLicenseRestCount2.Size = New System.Drawing.Size(32, 23)
        Me.lblLicenseRestCount2.TabIndex = 74
        Me.lblLicenseRestCount2.Text = "999"
        '
        'lblLicenseRestCount1
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblLicenseRestCount1.Appearance = Appearance7
        Me.lblLicenseRestCount1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseRestCount1.Location = New System.Drawing.Point(192, 21)
        Me.lblLicenseRestCount1.Name = "lblLicenseRestCount1"
        Me.lblLicenseRestCount1.Size = New System.Drawing.Size(184, 23)
        Me.lblLicenseRestCount1.TabIndex = 73
        Me.lblLicenseRestCount1.Text = "登録可能ライセンス数（残）："
        '
        'lblLicenseCount2
        '
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblLicenseCount2.Appearance = Appearance13
        Me.lblLicenseCount2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseCount2.Location = New System.Drawing.Point(112, 21)
        Me.lblLicenseCount2.Name = "lblLicenseCount2"
        Me.lblLicenseCount2.Size = New System.Drawing.Size(32, 23)
        Me.lblLicenseCount2.TabIndex = 72
        Me.lblLicenseCount2.Text = "999"
        '
        'lblLicenseCount1
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblLicenseCount1.Appearance = Appearance2
        Me.lblLicenseCount1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseCount1.Location = New System.Drawing.Point(24, 21)
        Me.lblLicenseCount1.Name = "lblLicenseCount1"
        Me.lblLicenseCount1.Size = New System.Drawing.Size(88, 23)
        Me.lblLicenseCount1.TabIndex = 71
        Me.lblLicenseCount1.Text = "ライセンス数："
        '
        'pnlExplanation
        '
        Me.pnlExplanation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlExplanation.Controls.Add(Me.lblExplanation2)
        Me.pnlExplanation.Controls.Add(Me.lblExplanation3)
        Me.pnlExplanation.Controls.Add(Me.lblExplanation1)
        Me.pnlExplanation.Location = New System.Drawing.Point(20, 474)
        Me.pnlExplanation.Name = "pnlExplanation"
        Me.pnlExplanation.Size = New System.Drawing.Size(325, 28)
        Me.pnlExplanation.TabIndex = 69
        Me.pnlExplanation.Visible = False
        '
        'lblExplanation1
        '
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblExplanation1.Appearance = Appearance19
        Me.lblExplanation1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation1.Location = New System.Drawing.Point(0, 3)
        Me.lblExplanation1.Name = "lblExplanation1"
        Me.lblExplanation1.Size = New System.Drawing.Size(71, 23)
        Me.lblExplanation1.TabIndex = 78
        Me.lblExplanation1.Text = "背景色が"
        '
        'lblExplanation3
        '
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblExplanation3.Appearance = Appearance20
        Me.lblExplanation3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation3.Location = New System.Drawing.Point(117, 3)
        Me.lblExplanation3.Name = "lblExplanation3"
        Me.lblExplanation3.Size = New System.Drawing.Size(196, 23)
        Me.lblExplanation3.TabIndex = 79
        Me.lblExplanation3.Text = "のユーザは権限が未設定です。"
        '
        'lblExplanation2
        '
        Appearance1.BackColor = System.Drawing.Color.Pink
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblExplanation2.Appearance = Appearance1
        Me.lblExplanation2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblExplanation2.Location = New System.Drawing.Point(64, 3)
        Me.lblExplanation2.Name = "lblExplanation2"
        Me.lblExplanation2.Size = New System.Drawing.Size(49, 23)
        Me.lblExplanation2.TabIndex = 80
        '
        'frmCmmUserSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.AutoScroll = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.pnlExplanation)
        Me.Controls.Add(Me.gpbLicenseInfo)
        Me.Controls.Add(Me.gpbDataSelect)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.staUserSettei)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.WorkBook1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmUserSettei"
        Me.Text = "ユーザID / パスワード設定"
        Me.WorkBook1.ResumeLayout(False)
        CType(Me.UserList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.gpbDataSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDataSelect.ResumeLayout(False)
        CType(Me.gpbLicenseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLicenseInfo.ResumeLayout(False)
        Me.pnlExplanation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WorkBook1 As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents staUserSettei As Framework.UI.JalnorexStatusBar
    Protected WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents UserList As Framework.UI.JalnorexSheetEx
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexLabel
    Friend WithEvents lblStatus As Framework.UI.JalnorexLabel
    Friend WithEvents optSelect0 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect1 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect2 As Framework.UI.JalnorexRadioButton
    Friend WithEvents lblKeiyakukikan2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblKeiyakukikan1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseRestCount2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseRestCount1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseCount2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseCount1 As Framework.UI.JalnorexLabel
    Friend WithEvents gpbDataSelect As Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbLicenseInfo As Framework.UI.JalnorexGroupBox
    Friend WithEvents pnlExplanation As Framework.UI.JalnorexPanel
    Friend WithEvents lblExplanation2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblExplanation3 As Framework.UI.JalnorexLabel
    Friend WithEvents lblExplanation1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNoLicense As Framework.UI.JalnorexLabel
#End Region
End Class
