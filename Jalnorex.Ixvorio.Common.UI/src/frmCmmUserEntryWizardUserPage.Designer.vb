Partial Class frmCmmUserEntryWizardUserPage
    Inherits Jalnorex.Ixvorio.Framework.UI.TreePageBase2

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Me.lblTitle = New Framework.UI.JalnorexLabel()
        Me.lblUserClassification = New Framework.UI.JalnorexLabel()
        Me.gpbLicenseInfo = New Framework.UI.JalnorexGroupBox()
        Me.lblNoLicense = New Framework.UI.JalnorexLabel()
        Me.lblKeiyakukikan2 = New Framework.UI.JalnorexLabel()
        Me.lblKeiyakukikan1 = New Framework.UI.JalnorexLabel()
        Me.lblLicenseRestCount2 = New Framework.UI.JalnorexLabel()
        Me.lblLicenseRestCount1 = New Framework.UI.JalnorexLabel()
        Me.lblLicenseCount2 = New Framework.UI.JalnorexLabel()
        Me.lblLicenseCount1 = New Framework.UI.JalnorexLabel()
        Me.pnlUserClassification = New Framework.UI.JalnorexPanel()
        Me.optUserClassification2 = New Framework.UI.JalnorexRadioButton()
        Me.optUserClassification1 = New Framework.UI.JalnorexRadioButton()
        Me.optUserClassification0 = New Framework.UI.JalnorexRadioButton()
        Me.txtPassword = New Framework.UI.JalnorexTextEditor()
        Me.txtUserRyakusyo = New Framework.UI.JalnorexTextEditor()
        Me.txtUserName = New Framework.UI.JalnorexTextEditor()
        Me.txtUserID = New Framework.UI.JalnorexTextEditor()
        Me.lblPassword = New Framework.UI.JalnorexLabel()
        Me.lblUserRyakusyo = New Framework.UI.JalnorexLabel()
        Me.lblUserName = New Framework.UI.JalnorexLabel()
        Me.lblUserID = New Framework.UI.JalnorexLabel()
        Me.lblKomonsakiKeiri = New Framework.UI.JalnorexLabel()
        Me.guiKamokuGuide = New Framework.UI.JalnorexFixGuide()
        Me.cboKomonsakiKeiri = New Framework.UI.JalnorexComboEditor()
        CType(Me.gpbLicenseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbLicenseInfo.SuspendLayout()
        Me.pnlUserClassification.SuspendLayout()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserRyakusyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKomonsakiKeiri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAffirmation
        '
        Me.btnAffirmation.TabIndex = 6
        '
        'lblTitle
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = Appearance1
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(16, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(128, 24)
        Me.lblTitle.TabIndex = 60
        Me.lblTitle.Text = "e-PAPユーザ登録"
        '
        'lblUserClassification
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblUserClassification.Appearance = Appearance2
        Me.lblUserClassification.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserClassification.Location = New System.Drawing.Point(32, 64)
        Me.lblUserClassification.Name = "lblUserClassification"
        Me.lblUserClassification.Size = New System.Drawing.Size(113, 23)
        Me.lblUserClassification.TabIndex = 61
        Me.lblUserClassification.Text = "ユーザ種別："
        '
        'gpbLicenseInfo
        '
        Me.gpbLicenseInfo.Controls.Add(Me.lblNoLicense)
        Me.gpbLicenseInfo.Controls.Add(Me.lblKeiyakukikan2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblKeiyakukikan1)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseRestCount2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseRestCount1)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseCount2)
        Me.gpbLicenseInfo.Controls.Add(Me.lblLicenseCount1)
        Me.gpbLicenseInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbLicenseInfo.HeaderAppearance = Appearance3
        Me.gpbLicenseInfo.Location = New System.Drawing.Point(40, 336)
        Me.gpbLicenseInfo.Name = "gpbLicenseInfo"
        Me.gpbLicenseInfo.Size = New System.Drawing.Size(728, 72)
        Me.gpbLicenseInfo.TabIndex = 66
        Me.gpbLicenseInfo.Text = "顧問先ライセンス情報"
        '
        'lblNoLicense
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblNoLicense.Appearance = Appearance4
        Me.lblNoLicense.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNoLicense.Location = New System.Drawing.Point(24, 32)
        Me.lblNoLicense.Name = "lblNoLicense"
        Me.lblNoLicense.Size = New System.Drawing.Size(304, 23)
        Me.lblNoLicense.TabIndex = 78
        Me.lblNoLicense.Text = "顧問先ライセンスがありません。"
        Me.lblNoLicense.Visible = False
        '
        'lblKeiyakukikan2
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblKeiyakukikan2.Appearance = Appearance5
        Me.lblKeiyakukikan2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeiyakukikan2.Location = New System.Drawing.Point(536, 32)
        Me.lblKeiyakukikan2.Name = "lblKeiyakukikan2"
        Me.lblKeiyakukikan2.Size = New System.Drawing.Size(176, 23)
        Me.lblKeiyakukikan2.TabIndex = 76
        Me.lblKeiyakukikan2.Text = "○○○○年○○月○○日"
        '
        'lblKeiyakukikan1
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblKeiyakukikan1.Appearance = Appearance6
        Me.lblKeiyakukikan1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeiyakukikan1.Location = New System.Drawing.Point(456, 32)
        Me.lblKeiyakukikan1.Name = "lblKeiyakukikan1"
        Me.lblKeiyakukikan1.Size = New System.Drawing.Size(80, 23)
        Me.lblKeiyakukikan1.TabIndex = 75
        Me.lblKeiyakukikan1.Text = "契約期間："
        '
        'lblLicenseRestCount2
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblLicenseRestCount2.Appearance = Appearance7
        Me.lblLicenseRestCount2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseRestCount2.Location = New System.Drawing.Point(376, 32)
        Me.lblLicenseRestCount2.Name = "lblLicenseRestCount2"
        Me.lblLicenseRestCount2.Size = New System.Drawing.Size(32, 23)
        Me.lblLicenseRestCount2.TabIndex = 74
        Me.lblLicenseRestCount2.Text = "999"
        '
        'lblLicenseRestCount1
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblLicenseRestCount1.Appearance = Appearance8
        Me.lblLicenseRestCount1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseRestCount1.Location = New System.Drawing.Point(192, 32)
        Me.lblLicenseRestCount1.Name = "lblLicenseRestCount1"
        Me.lblLicenseRestCount1.Size = New System.Drawing.Size(184, 23)
        Me.lblLicenseRestCount1.TabIndex = 73
        Me.lblLicenseRestCount1.Text = "登録可能ライセンス数（残）："
        '
        'lblLicenseCount2
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblLicenseCount2.Appearance = Appearance9
        Me.lblLicenseCount2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseCount2.Location = New System.Drawing.Point(112, 32)
        Me.lblLicenseCount2.Name = "lblLicenseCount2"
        Me.lblLicenseCount2.Size = New System.Drawing.Size(32, 23)
        Me.lblLicenseCount2.TabIndex = 72
        Me.lblLicenseCount2.Text = "999"
        '
        'lblLicenseCount1
        '
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblLicenseCount1.Appearance = Appearance10
        Me.lblLicenseCount1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseCount1.Location = New System.Drawing.Point(24, 32)
        Me.lblLicenseCount1.Name = "lblLicenseCount1"
        Me.lblLicenseCount1.Size = New System.Drawing.Size(88, 23)
        Me.lblLicenseCount1.TabIndex = 71
        Me.lblLicenseCount1.Text = "ライセンス数："
        '
        'pnlUserClassification
        '
        Me.pnlUserClassification.Controls.Add(Me.optUserClassification2)
        Me.pnlUserClassification.Controls.Add(Me.optUserClassification1)
        Me.pnlUserClassification.Controls.Add(Me.optUserClassification0)
        Me.pnlUserClassification.Location = New System.Drawing.Point(144, 56)
        Me.pnlUserClassification.Name = "pnlUserClassification"
        Me.pnlUserClassification.Size = New System.Drawing.Size(296, 104)
        Me.pnlUserClassification.TabIndex = 0
        '
        'optUserClassification2
        '
        Me.optUserClassification2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optUserClassification2.Location = New System.Drawing.Point(8, 72)
        Me.optUserClassification2.Name = "optUserClassification2"
        Me.optUserClassification2.Size = New System.Drawing.Size(136, 24)
        Me.optUserClassification2.TabIndex = 2
        Me.optUserClassification2.Text = "顧問先ユーザ"
        '
        'optUserClassification1
        '
        Me.optUserClassification1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optUserClassification1.Location = New System.Drawing.Point(8, 40)
        Me.optUserClassification1.Name = "optUserClassification1"
        Me.optUserClassification1.Size = New System.Drawing.Size(240, 24)
        Me.optUserClassification1.TabIndex = 1
        Me.optUserClassification1.Text = "事務所ユーザ（管理者権限なし）"
        '
        'optUserClassification0
        '
        Me.optUserClassification0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optUserClassification0.Location = New System.Drawing.Point(8, 8)
        Me.optUserClassification0.Name = "optUserClassification0"
        Me.optUserClassification0.Size = New System.Drawing.Size(240, 24)
        Me.optUserClassification0.TabIndex = 0
        Me.optUserClassification0.Text = "事務所ユーザ（管理者権限あり）"
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassword.Location = New System.Drawing.Point(152, 264)
        Me.txtPassword.MaxLength = 15
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtPassword.SingleBorderColor = System.Drawing.Color.SteelBlue
        Me.txtPassword.Size = New System.Drawing.Size(184, 20)
        Me.txtPassword.TabIndex = 4
        Me.txtPassword.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtUserRyakusyo
        '
        Me.txtUserRyakusyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserRyakusyo.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtUserRyakusyo.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtUserRyakusyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserRyakusyo.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtUserRyakusyo.Location = New System.Drawing.Point(152, 232)
        Me.txtUserRyakusyo.MaxLength = 10
        Me.txtUserRyakusyo.Name = "txtUserRyakusyo"
        Me.txtUserRyakusyo.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtUserRyakusyo.SingleBorderColor = System.Drawing.Color.SteelBlue
        Me.txtUserRyakusyo.Size = New System.Drawing.Size(184, 20)
        Me.txtUserRyakusyo.TabIndex = 3
        Me.txtUserRyakusyo.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtUserName
        '
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserName.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtUserName.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtUserName.Location = New System.Drawing.Point(152, 200)
        Me.txtUserName.MaxLength = 30
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtUserName.SingleBorderColor = System.Drawing.Color.SteelBlue
        Me.txtUserName.Size = New System.Drawing.Size(360, 20)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtUserID
        '
        Me.txtUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserID.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtUserID.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtUserID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUserID.Location = New System.Drawing.Point(152, 168)
        Me.txtUserID.MaxLength = 15
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtUserID.SingleBorderColor = System.Drawing.Color.SteelBlue
        Me.txtUserID.Size = New System.Drawing.Size(184, 20)
        Me.txtUserID.TabIndex = 1
        Me.txtUserID.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'lblPassword
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblPassword.Appearance = Appearance11
        Me.lblPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(32, 264)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(112, 23)
        Me.lblPassword.TabIndex = 74
        Me.lblPassword.Text = "パスワード："
        '
        'lblUserRyakusyo
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblUserRyakusyo.Appearance = Appearance12
        Me.lblUserRyakusyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserRyakusyo.Location = New System.Drawing.Point(32, 232)
        Me.lblUserRyakusyo.Name = "lblUserRyakusyo"
        Me.lblUserRyakusyo.Size = New System.Drawing.Size(113, 23)
        Me.lblUserRyakusyo.TabIndex = 71
        Me.lblUserRyakusyo.Text = "ユーザ略名："
        '
        'lblUserName
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblUserName.Appearance = Appearance13
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(32, 200)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(113, 23)
        Me.lblUserName.TabIndex = 70
        Me.lblUserName.Text = "ユーザ名："
        '
        'lblUserID
        '
        Appearance14.TextHAlignAsString = "Right"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = Appearance14
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(32, 168)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(112, 23)
        Me.lblUserID.TabIndex = 68
        Me.lblUserID.Text = "ユーザID："
        '
        'lblKomonsakiKeiri
        '
        Appearance15.TextHAlignAsString = "Right"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblKomonsakiKeiri.Appearance = Appearance15
        Me.lblKomonsakiKeiri.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKomonsakiKeiri.Location = New System.Drawing.Point(31, 296)
        Me.lblKomonsakiKeiri.Name = "lblKomonsakiKeiri"
        Me.lblKomonsakiKeiri.Size = New System.Drawing.Size(113, 23)
        Me.lblKomonsakiKeiri.TabIndex = 75
        Me.lblKomonsakiKeiri.Text = "顧問先経理："
        '
        'guiKamokuGuide
        '
        Me.guiKamokuGuide.FixGuideString = ""
        Me.guiKamokuGuide.Location = New System.Drawing.Point(0, 523)
        Me.guiKamokuGuide.Name = "guiKamokuGuide"
        Me.guiKamokuGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.guiKamokuGuide.Size = New System.Drawing.Size(850, 72)
        Me.guiKamokuGuide.TabIndex = 76
        Me.guiKamokuGuide.TabStop = False
        '
        'cboKomonsakiKeiri
        '
        Me.cboKomonsakiKeiri.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cboKomonsakiKeiri.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.cboKomonsakiKeiri.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKomonsakiKeiri.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKomonsakiKeiri.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKomonsakiKeiri.Items.AddRange(New GrapeCity.Win.Input.ComboItem() {New GrapeCity.Win.Input.ComboItem(0, Nothing, "財務", Nothing, "1", System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "Pro", Nothing, "2", System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "Super", Nothing, "3", System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "Std", Nothing, "4", System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "Light", Nothing, "5", System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True)})
        Me.cboKomonsakiKeiri.Location = New System.Drawing.Point(152, 296)
        Me.cboKomonsakiKeiri.Name = "cboKomonsakiKeiri"
        Me.cboKomonsakiKeiri.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.cboKomonsakiKeiri.SingleBorderColor = System.Drawing.Color.SteelBlue
        Me.cboKomonsakiKeiri.Size = New System.Drawing.Size(136, 24)
        Me.cboKomonsakiKeiri.TabIndex = 5
        Me.cboKomonsakiKeiri.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        Me.cboKomonsakiKeiri.Value = ""
        '
        'frmCmmUserEntryWizardUserPage
        '
        Me.Controls.Add(Me.cboKomonsakiKeiri)
        Me.Controls.Add(Me.lblKomonsakiKeiri)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserRyakusyo)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserRyakusyo)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.pnlUserClassification)
        Me.Controls.Add(Me.gpbLicenseInfo)
        Me.Controls.Add(Me.lblUserClassification)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.guiKamokuGuide)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmUserEntryWizardUserPage"
        Me.Controls.SetChildIndex(Me.guiKamokuGuide, 0)
        Me.Controls.SetChildIndex(Me.btnAffirmation, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.lblUserClassification, 0)
        Me.Controls.SetChildIndex(Me.gpbLicenseInfo, 0)
        Me.Controls.SetChildIndex(Me.pnlUserClassification, 0)
        Me.Controls.SetChildIndex(Me.lblUserID, 0)
        Me.Controls.SetChildIndex(Me.lblUserName, 0)
        Me.Controls.SetChildIndex(Me.lblUserRyakusyo, 0)
        Me.Controls.SetChildIndex(Me.lblPassword, 0)
        Me.Controls.SetChildIndex(Me.txtUserID, 0)
        Me.Controls.SetChildIndex(Me.txtUserName, 0)
        Me.Controls.SetChildIndex(Me.txtUserRyakusyo, 0)
        Me.Controls.SetChildIndex(Me.txtPassword, 0)
        Me.Controls.SetChildIndex(Me.lblKomonsakiKeiri, 0)
        Me.Controls.SetChildIndex(Me.cboKomonsakiKeiri, 0)
        CType(Me.gpbLicenseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbLicenseInfo.ResumeLayout(False)
        Me.pnlUserClassification.ResumeLayout(False)
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserRyakusyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKomonsakiKeiri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserClassification As Framework.UI.JalnorexLabel
    Friend WithEvents pnlUserClassification As Framework.UI.JalnorexPanel
    Friend WithEvents optUserClassification0 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optUserClassification1 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optUserClassification2 As Framework.UI.JalnorexRadioButton
    Friend WithEvents txtPassword As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserRyakusyo As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserName As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserID As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblPassword As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserRyakusyo As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserName As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Framework.UI.JalnorexLabel
    Friend WithEvents guiKamokuGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents lblKomonsakiKeiri As Framework.UI.JalnorexLabel
    Friend WithEvents cboKomonsakiKeiri As Framework.UI.JalnorexComboEditor
    Friend WithEvents gpbLicenseInfo As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblLicenseCount1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseCount2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseRestCount1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseRestCount2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblKeiyakukikan2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblKeiyakukikan1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNoLicense As Framework.UI.JalnorexLabel
End Class
