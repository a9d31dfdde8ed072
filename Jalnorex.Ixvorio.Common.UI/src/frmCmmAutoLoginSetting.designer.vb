<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmAutoLoginSetting
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmAutoLoginSetting))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.staMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.txtPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.txtUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.grpDorveraLogin = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optNotMember = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optMember = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.grpKomonsakiRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnConnectionCheck = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.optRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAutoRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optNoRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.txtRenkeiPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblRenkeiPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblRenkeiID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.txtRenkeiID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.pnlRenkeiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblRenkeiGuide2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblRenkeiGuide1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.GidFixGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
        Me.gpbHirobaLoginEdit = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.grpMeetingLinkSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.picMeeting = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.llbMeeting = New Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel
        Me.btnMeetingLinkSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.grpKomonsakiBox = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optKmnBoxNo = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optKmnBoxYes = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.JalnorexTextEditor2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optHirobaNotMember = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optHirobaMember = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.txtHirobaUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.txtHirobaPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblHirobaPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblHirobaUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.grpFreeeLogin = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.txtFreeeMailAddress = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.txtFreeePassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblFreeePassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblFreeeMailAddress = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDorveraLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDorveraLogin.SuspendLayout()
        CType(Me.grpKomonsakiRenkei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKomonsakiRenkei.SuspendLayout()
        CType(Me.txtRenkeiPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRenkeiID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRenkeiGuide.SuspendLayout()
        CType(Me.gpbHirobaLoginEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbHirobaLoginEdit.SuspendLayout()
        CType(Me.grpMeetingLinkSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMeetingLinkSetting.SuspendLayout()
        CType(Me.grpKomonsakiBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKomonsakiBox.SuspendLayout()
        CType(Me.JalnorexTextEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFreeeLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFreeeLogin.SuspendLayout()
        CType(Me.txtFreeeMailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFreeePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.GyomuName = "サービス連携設定"
        Me.uclBaseHeader.IsDisplayBtnTodokede = False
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
        Me.uclBaseHeader.TabIndex = 0
        Me.uclBaseHeader.TabStop = False
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 674)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 1
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF12KeyText = "全終了"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 2
        Me.uclBaseFunction.TabStop = False
        '
        'txtPassword
        '
        Me.txtPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Format = "Aa9#@"
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(120, 104)
        Me.txtPassword.MaxLength = 16
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtPassword.Size = New System.Drawing.Size(176, 22)
        Me.txtPassword.TabIndex = 4
        Me.txtPassword.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblPassword
        '
        Me.lblPassword.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(36, 104)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(84, 22)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "パスワード"
        '
        'lblUserID
        '
        Me.lblUserID.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(36, 72)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(84, 22)
        Me.lblUserID.TabIndex = 0
        Me.lblUserID.Text = "ユーザＩＤ"
        '
        'txtUserID
        '
        Me.txtUserID.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtUserID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserID.Format = "Aa9"
        Me.txtUserID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserID.Location = New System.Drawing.Point(120, 72)
        Me.txtUserID.MaxLength = 8
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtUserID.Size = New System.Drawing.Size(176, 22)
        Me.txtUserID.TabIndex = 3
        Me.txtUserID.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'grpDorveraLogin
        '
        Me.grpDorveraLogin.Controls.Add(Me.optNotMember)
        Me.grpDorveraLogin.Controls.Add(Me.optMember)
        Me.grpDorveraLogin.Controls.Add(Me.txtUserID)
        Me.grpDorveraLogin.Controls.Add(Me.txtPassword)
        Me.grpDorveraLogin.Controls.Add(Me.lblPassword)
        Me.grpDorveraLogin.Controls.Add(Me.lblUserID)
        Me.grpDorveraLogin.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.grpDorveraLogin.HeaderAppearance = Appearance1
        Me.grpDorveraLogin.Location = New System.Drawing.Point(24, 42)
        Me.grpDorveraLogin.Name = "grpDorveraLogin"
        Me.grpDorveraLogin.Size = New System.Drawing.Size(472, 260)
        Me.grpDorveraLogin.TabIndex = 0
        Me.grpDorveraLogin.Text = "ゆりかご倶楽部　ログイン設定"
        '
        'optNotMember
        '
        Me.optNotMember.Location = New System.Drawing.Point(152, 36)
        Me.optNotMember.Name = "optNotMember"
        Me.optNotMember.Size = New System.Drawing.Size(96, 24)
        Me.optNotMember.TabIndex = 2
        Me.optNotMember.TabStop = True
        Me.optNotMember.Text = "非会員"
        '
        'optMember
        '
        Me.optMember.Location = New System.Drawing.Point(36, 36)
        Me.optMember.Name = "optMember"
        Me.optMember.Size = New System.Drawing.Size(60, 24)
        Me.optMember.TabIndex = 1
        Me.optMember.TabStop = True
        Me.optMember.Text = "会員"
        '
        'grpKomonsakiRenkei
        '
        Me.grpKomonsakiRenkei.Controls.Add(Me.btnConnectionCheck)
        Me.grpKomonsakiRenkei.Controls.Add(Me.optRenkei)
        Me.grpKomonsakiRenkei.Controls.Add(Me.optAutoRenkei)
        Me.grpKomonsakiRenkei.Controls.Add(Me.optNoRenkei)
        Me.grpKomonsakiRenkei.Controls.Add(Me.txtRenkeiPassword)
        Me.grpKomonsakiRenkei.Controls.Add(Me.lblRenkeiPassword)
        Me.grpKomonsakiRenkei.Controls.Add(Me.lblRenkeiID)
        Me.grpKomonsakiRenkei.Controls.Add(Me.txtRenkeiID)
        Me.grpKomonsakiRenkei.Controls.Add(Me.pnlRenkeiGuide)
        Me.grpKomonsakiRenkei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.grpKomonsakiRenkei.HeaderAppearance = Appearance2
        Me.grpKomonsakiRenkei.Location = New System.Drawing.Point(520, 42)
        Me.grpKomonsakiRenkei.Name = "grpKomonsakiRenkei"
        Me.grpKomonsakiRenkei.Size = New System.Drawing.Size(472, 260)
        Me.grpKomonsakiRenkei.TabIndex = 1
        Me.grpKomonsakiRenkei.Text = "顧問先連携設定（事務所単位）"
        '
        'btnConnectionCheck
        '
        Me.btnConnectionCheck.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnConnectionCheck.Location = New System.Drawing.Point(120, 140)
        Me.btnConnectionCheck.Name = "btnConnectionCheck"
        Me.btnConnectionCheck.Size = New System.Drawing.Size(176, 36)
        Me.btnConnectionCheck.TabIndex = 6
        Me.btnConnectionCheck.Text = "自動連携の接続確認"
        Me.btnConnectionCheck.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optRenkei
        '
        Me.optRenkei.Location = New System.Drawing.Point(296, 36)
        Me.optRenkei.Name = "optRenkei"
        Me.optRenkei.Size = New System.Drawing.Size(124, 24)
        Me.optRenkei.TabIndex = 3
        Me.optRenkei.Text = "連携する（手動）"
        '
        'optAutoRenkei
        '
        Me.optAutoRenkei.Location = New System.Drawing.Point(152, 36)
        Me.optAutoRenkei.Name = "optAutoRenkei"
        Me.optAutoRenkei.Size = New System.Drawing.Size(128, 24)
        Me.optAutoRenkei.TabIndex = 2
        Me.optAutoRenkei.Text = "連携する（自動）"
        '
        'optNoRenkei
        '
        Me.optNoRenkei.Checked = True
        Me.optNoRenkei.Location = New System.Drawing.Point(36, 36)
        Me.optNoRenkei.Name = "optNoRenkei"
        Me.optNoRenkei.Size = New System.Drawing.Size(104, 24)
        Me.optNoRenkei.TabIndex = 1
        Me.optNoRenkei.TabStop = True
        Me.optNoRenkei.Text = "連携しない"
        '
        'txtRenkeiPassword
        '
        Me.txtRenkeiPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtRenkeiPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtRenkeiPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRenkeiPassword.Format = "Aa9#@"
        Me.txtRenkeiPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenkeiPassword.Location = New System.Drawing.Point(120, 104)
        Me.txtRenkeiPassword.MaxLength = 16
        Me.txtRenkeiPassword.Name = "txtRenkeiPassword"
        Me.txtRenkeiPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtRenkeiPassword.Size = New System.Drawing.Size(176, 22)
        Me.txtRenkeiPassword.TabIndex = 5
        Me.txtRenkeiPassword.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblRenkeiPassword
        '
        Me.lblRenkeiPassword.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRenkeiPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenkeiPassword.Location = New System.Drawing.Point(36, 104)
        Me.lblRenkeiPassword.Name = "lblRenkeiPassword"
        Me.lblRenkeiPassword.Size = New System.Drawing.Size(84, 22)
        Me.lblRenkeiPassword.TabIndex = 0
        Me.lblRenkeiPassword.Text = "パスワード"
        '
        'lblRenkeiID
        '
        Me.lblRenkeiID.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblRenkeiID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenkeiID.Location = New System.Drawing.Point(36, 72)
        Me.lblRenkeiID.Name = "lblRenkeiID"
        Me.lblRenkeiID.Size = New System.Drawing.Size(84, 22)
        Me.lblRenkeiID.TabIndex = 0
        Me.lblRenkeiID.Text = "ユーザＩＤ"
        '
        'txtRenkeiID
        '
        Me.txtRenkeiID.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtRenkeiID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtRenkeiID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRenkeiID.Format = "Aa9"
        Me.txtRenkeiID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenkeiID.Location = New System.Drawing.Point(120, 72)
        Me.txtRenkeiID.MaxLength = 8
        Me.txtRenkeiID.Name = "txtRenkeiID"
        Me.txtRenkeiID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtRenkeiID.Size = New System.Drawing.Size(176, 22)
        Me.txtRenkeiID.TabIndex = 4
        Me.txtRenkeiID.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'pnlRenkeiGuide
        '
        Me.pnlRenkeiGuide.Controls.Add(Me.lblRenkeiGuide2)
        Me.pnlRenkeiGuide.Controls.Add(Me.lblRenkeiGuide1)
        Me.pnlRenkeiGuide.Location = New System.Drawing.Point(28, 188)
        Me.pnlRenkeiGuide.Name = "pnlRenkeiGuide"
        Me.pnlRenkeiGuide.Size = New System.Drawing.Size(344, 56)
        Me.pnlRenkeiGuide.TabIndex = 0
        '
        'lblRenkeiGuide2
        '
        Me.lblRenkeiGuide2.Location = New System.Drawing.Point(8, 28)
        Me.lblRenkeiGuide2.Name = "lblRenkeiGuide2"
        Me.lblRenkeiGuide2.Size = New System.Drawing.Size(332, 24)
        Me.lblRenkeiGuide2.TabIndex = 0
        Me.lblRenkeiGuide2.Text = "連携する場合にだけ使用されます。"
        '
        'lblRenkeiGuide1
        '
        Me.lblRenkeiGuide1.Location = New System.Drawing.Point(8, 8)
        Me.lblRenkeiGuide1.Name = "lblRenkeiGuide1"
        Me.lblRenkeiGuide1.Size = New System.Drawing.Size(332, 24)
        Me.lblRenkeiGuide1.TabIndex = 0
        Me.lblRenkeiGuide1.Text = "このユーザIDとパスワードはゆりかご倶楽部の顧問先と"
        '
        'GidFixGuide
        '
        Me.GidFixGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.GidFixGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.GidFixGuide.FixGuideString = ""
        Me.GidFixGuide.Location = New System.Drawing.Point(0, 561)
        Me.GidFixGuide.Name = "GidFixGuide"
        Me.GidFixGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.GidFixGuide.Size = New System.Drawing.Size(1016, 75)
        Me.GidFixGuide.TabIndex = 29
        Me.GidFixGuide.TabStop = False
        Me.GidFixGuide.UseConfirmArea = False
        '
        'gpbHirobaLoginEdit
        '
        Me.gpbHirobaLoginEdit.Controls.Add(Me.grpMeetingLinkSetting)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.grpKomonsakiBox)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.optHirobaNotMember)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.optHirobaMember)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.txtHirobaUserID)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.txtHirobaPassword)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.lblHirobaPassword)
        Me.gpbHirobaLoginEdit.Controls.Add(Me.lblHirobaUserID)
        Me.gpbHirobaLoginEdit.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.gpbHirobaLoginEdit.HeaderAppearance = Appearance4
        Me.gpbHirobaLoginEdit.Location = New System.Drawing.Point(24, 304)
        Me.gpbHirobaLoginEdit.Name = "gpbHirobaLoginEdit"
        Me.gpbHirobaLoginEdit.Size = New System.Drawing.Size(968, 196)
        Me.gpbHirobaLoginEdit.TabIndex = 2
        Me.gpbHirobaLoginEdit.Text = "エッサムID（会計事務所の広場/集い）"
        '
        'grpMeetingLinkSetting
        '
        Me.grpMeetingLinkSetting.Controls.Add(Me.picMeeting)
        Me.grpMeetingLinkSetting.Controls.Add(Me.llbMeeting)
        Me.grpMeetingLinkSetting.Controls.Add(Me.btnMeetingLinkSetting)
        Me.grpMeetingLinkSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.grpMeetingLinkSetting.HeaderAppearance = Appearance3
        Me.grpMeetingLinkSetting.Location = New System.Drawing.Point(532, 16)
        Me.grpMeetingLinkSetting.Name = "grpMeetingLinkSetting"
        Me.grpMeetingLinkSetting.Size = New System.Drawing.Size(411, 110)
        Me.grpMeetingLinkSetting.TabIndex = 113
        Me.grpMeetingLinkSetting.Text = "集い連携設定"
        '
        'picMeeting
        '
        Me.picMeeting.BackColor = System.Drawing.SystemColors.Control
        Me.picMeeting.BorderShadowColor = System.Drawing.Color.Empty
        Me.picMeeting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMeeting.Image = CType(resources.GetObject("picMeeting.Image"), Object)
        Me.picMeeting.ImageTransparentColor = System.Drawing.Color.WhiteSmoke
        Me.picMeeting.Location = New System.Drawing.Point(229, 20)
        Me.picMeeting.Margin = New System.Windows.Forms.Padding(0)
        Me.picMeeting.Name = "picMeeting"
        Me.picMeeting.Size = New System.Drawing.Size(142, 52)
        Me.picMeeting.TabIndex = 103
        '
        'llbMeeting
        '
        Me.llbMeeting.Location = New System.Drawing.Point(273, 81)
        Me.llbMeeting.Name = "llbMeeting"
        Me.llbMeeting.Size = New System.Drawing.Size(74, 22)
        Me.llbMeeting.TabIndex = 6
        Me.llbMeeting.TabStop = True
        Me.llbMeeting.Text = "集いとは"
        '
        'btnMeetingLinkSetting
        '
        Me.btnMeetingLinkSetting.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMeetingLinkSetting.Location = New System.Drawing.Point(18, 35)
        Me.btnMeetingLinkSetting.MoveShiftEnter = True
        Me.btnMeetingLinkSetting.Name = "btnMeetingLinkSetting"
        Me.btnMeetingLinkSetting.Size = New System.Drawing.Size(153, 36)
        Me.btnMeetingLinkSetting.TabIndex = 5
        Me.btnMeetingLinkSetting.Text = "連携設定"
        Me.btnMeetingLinkSetting.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'grpKomonsakiBox
        '
        Me.grpKomonsakiBox.Controls.Add(Me.optKmnBoxNo)
        Me.grpKomonsakiBox.Controls.Add(Me.optKmnBoxYes)
        Me.grpKomonsakiBox.Controls.Add(Me.JalnorexTextEditor2)
        Me.grpKomonsakiBox.Controls.Add(Me.JalnorexLabel1)
        Me.grpKomonsakiBox.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.grpKomonsakiBox.HeaderAppearance = Appearance5
        Me.grpKomonsakiBox.Location = New System.Drawing.Point(532, 131)
        Me.grpKomonsakiBox.Name = "grpKomonsakiBox"
        Me.grpKomonsakiBox.Size = New System.Drawing.Size(411, 53)
        Me.grpKomonsakiBox.TabIndex = 114
        Me.grpKomonsakiBox.Text = "顧問先BOX"
        '
        'optKmnBoxNo
        '
        Me.optKmnBoxNo.Location = New System.Drawing.Point(198, 21)
        Me.optKmnBoxNo.Name = "optKmnBoxNo"
        Me.optKmnBoxNo.Size = New System.Drawing.Size(96, 24)
        Me.optKmnBoxNo.TabIndex = 8
        Me.optKmnBoxNo.TabStop = True
        Me.optKmnBoxNo.Text = "利用しない"
        '
        'optKmnBoxYes
        '
        Me.optKmnBoxYes.Location = New System.Drawing.Point(56, 22)
        Me.optKmnBoxYes.Name = "optKmnBoxYes"
        Me.optKmnBoxYes.Size = New System.Drawing.Size(84, 24)
        Me.optKmnBoxYes.TabIndex = 7
        Me.optKmnBoxYes.TabStop = True
        Me.optKmnBoxYes.Text = "利用する"
        '
        'JalnorexTextEditor2
        '
        Me.JalnorexTextEditor2.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.JalnorexTextEditor2.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.JalnorexTextEditor2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexTextEditor2.Format = "Aa9#@"
        Me.JalnorexTextEditor2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.JalnorexTextEditor2.Location = New System.Drawing.Point(120, 104)
        Me.JalnorexTextEditor2.MaxLength = 16
        Me.JalnorexTextEditor2.Name = "JalnorexTextEditor2"
        Me.JalnorexTextEditor2.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.JalnorexTextEditor2.Size = New System.Drawing.Size(176, 22)
        Me.JalnorexTextEditor2.TabIndex = 4
        Me.JalnorexTextEditor2.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.JalnorexLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.Location = New System.Drawing.Point(36, 104)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(84, 22)
        Me.JalnorexLabel1.TabIndex = 0
        Me.JalnorexLabel1.Text = "パスワード"
        '
        'optHirobaNotMember
        '
        Me.optHirobaNotMember.Location = New System.Drawing.Point(152, 36)
        Me.optHirobaNotMember.Name = "optHirobaNotMember"
        Me.optHirobaNotMember.Size = New System.Drawing.Size(116, 24)
        Me.optHirobaNotMember.TabIndex = 2
        Me.optHirobaNotMember.TabStop = True
        Me.optHirobaNotMember.Text = "利用していない"
        '
        'optHirobaMember
        '
        Me.optHirobaMember.Location = New System.Drawing.Point(36, 36)
        Me.optHirobaMember.Name = "optHirobaMember"
        Me.optHirobaMember.Size = New System.Drawing.Size(104, 24)
        Me.optHirobaMember.TabIndex = 1
        Me.optHirobaMember.TabStop = True
        Me.optHirobaMember.Text = "利用している"
        '
        'txtHirobaUserID
        '
        Me.txtHirobaUserID.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtHirobaUserID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHirobaUserID.Format = "Aa9@"
        Me.txtHirobaUserID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaUserID.Location = New System.Drawing.Point(120, 72)
        Me.txtHirobaUserID.MaxLength = 80
        Me.txtHirobaUserID.Name = "txtHirobaUserID"
        Me.txtHirobaUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtHirobaUserID.Size = New System.Drawing.Size(372, 22)
        Me.txtHirobaUserID.TabIndex = 3
        Me.txtHirobaUserID.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'txtHirobaPassword
        '
        Me.txtHirobaPassword.AllowSpace = GrapeCity.Win.Input.AllowSpace.Default
        Me.txtHirobaPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtHirobaPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHirobaPassword.Format = "Aa9#"
        Me.txtHirobaPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaPassword.Location = New System.Drawing.Point(120, 104)
        Me.txtHirobaPassword.MaxLength = 20
        Me.txtHirobaPassword.Name = "txtHirobaPassword"
        Me.txtHirobaPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtHirobaPassword.Size = New System.Drawing.Size(176, 22)
        Me.txtHirobaPassword.TabIndex = 4
        Me.txtHirobaPassword.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblHirobaPassword
        '
        Me.lblHirobaPassword.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHirobaPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHirobaPassword.Location = New System.Drawing.Point(36, 104)
        Me.lblHirobaPassword.Name = "lblHirobaPassword"
        Me.lblHirobaPassword.Size = New System.Drawing.Size(84, 22)
        Me.lblHirobaPassword.TabIndex = 0
        Me.lblHirobaPassword.Text = "パスワード"
        '
        'lblHirobaUserID
        '
        Me.lblHirobaUserID.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHirobaUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHirobaUserID.Location = New System.Drawing.Point(36, 72)
        Me.lblHirobaUserID.Name = "lblHirobaUserID"
        Me.lblHirobaUserID.Size = New System.Drawing.Size(84, 22)
        Me.lblHirobaUserID.TabIndex = 0
        Me.lblHirobaUserID.Text = "ユーザＩＤ"
        '
        'grpFreeeLogin
        '
        Me.grpFreeeLogin.Controls.Add(Me.txtFreeeMailAddress)
        Me.grpFreeeLogin.Controls.Add(Me.txtFreeePassword)
        Me.grpFreeeLogin.Controls.Add(Me.lblFreeePassword)
        Me.grpFreeeLogin.Controls.Add(Me.lblFreeeMailAddress)
        Me.grpFreeeLogin.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.grpFreeeLogin.HeaderAppearance = Appearance6
        Me.grpFreeeLogin.Location = New System.Drawing.Point(24, 504)
        Me.grpFreeeLogin.Name = "grpFreeeLogin"
        Me.grpFreeeLogin.Size = New System.Drawing.Size(968, 58)
        Me.grpFreeeLogin.TabIndex = 3
        Me.grpFreeeLogin.Text = "freee　ログイン設定"
        '
        'txtFreeeMailAddress
        '
        Me.txtFreeeMailAddress.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtFreeeMailAddress.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtFreeeMailAddress.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFreeeMailAddress.Format = "Aa9#@"
        Me.txtFreeeMailAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFreeeMailAddress.Location = New System.Drawing.Point(120, 28)
        Me.txtFreeeMailAddress.MaxLength = 255
        Me.txtFreeeMailAddress.Name = "txtFreeeMailAddress"
        Me.txtFreeeMailAddress.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtFreeeMailAddress.Size = New System.Drawing.Size(372, 22)
        Me.txtFreeeMailAddress.TabIndex = 1
        Me.txtFreeeMailAddress.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'txtFreeePassword
        '
        Me.txtFreeePassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat
        Me.txtFreeePassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.ControlBorder, False, GrapeCity.Win.Input.Visibility.Auto, System.Windows.Forms.FlatStyle.System)
        Me.txtFreeePassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFreeePassword.Format = "Aa9"
        Me.txtFreeePassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFreeePassword.Location = New System.Drawing.Point(616, 28)
        Me.txtFreeePassword.MaxLength = 128
        Me.txtFreeePassword.Name = "txtFreeePassword"
        Me.txtFreeePassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Enter, GrapeCity.Win.Input.KeyActions.ShiftEnter})
        Me.txtFreeePassword.Size = New System.Drawing.Size(176, 22)
        Me.txtFreeePassword.TabIndex = 2
        Me.txtFreeePassword.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblFreeePassword
        '
        Me.lblFreeePassword.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFreeePassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFreeePassword.Location = New System.Drawing.Point(532, 28)
        Me.lblFreeePassword.Name = "lblFreeePassword"
        Me.lblFreeePassword.Size = New System.Drawing.Size(84, 22)
        Me.lblFreeePassword.TabIndex = 0
        Me.lblFreeePassword.Text = "パスワード"
        '
        'lblFreeeMailAddress
        '
        Me.lblFreeeMailAddress.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFreeeMailAddress.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFreeeMailAddress.Location = New System.Drawing.Point(36, 28)
        Me.lblFreeeMailAddress.Name = "lblFreeeMailAddress"
        Me.lblFreeeMailAddress.Size = New System.Drawing.Size(104, 22)
        Me.lblFreeeMailAddress.TabIndex = 0
        Me.lblFreeeMailAddress.Text = "メールアドレス"
        '
        'frmCmmAutoLoginSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.grpFreeeLogin)
        Me.Controls.Add(Me.GidFixGuide)
        Me.Controls.Add(Me.grpKomonsakiRenkei)
        Me.Controls.Add(Me.grpDorveraLogin)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.gpbHirobaLoginEdit)
        Me.Name = "frmCmmAutoLoginSetting"
        Me.Text = "サービス連携設定"
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDorveraLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDorveraLogin.ResumeLayout(False)
        CType(Me.grpKomonsakiRenkei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKomonsakiRenkei.ResumeLayout(False)
        CType(Me.txtRenkeiPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRenkeiID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRenkeiGuide.ResumeLayout(False)
        CType(Me.gpbHirobaLoginEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbHirobaLoginEdit.ResumeLayout(False)
        CType(Me.grpMeetingLinkSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMeetingLinkSetting.ResumeLayout(False)
        CType(Me.grpKomonsakiBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKomonsakiBox.ResumeLayout(False)
        CType(Me.JalnorexTextEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFreeeLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFreeeLogin.ResumeLayout(False)
        CType(Me.txtFreeeMailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFreeePassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents staMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents txtPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents grpDorveraLogin As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optNotMember As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optMember As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents grpKomonsakiRenkei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnConnectionCheck As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents optRenkei As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAutoRenkei As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optNoRenkei As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblRenkeiPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblRenkeiID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtRenkeiID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents pnlRenkeiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblRenkeiGuide2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblRenkeiGuide1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtRenkeiPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents GidFixGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
    Friend WithEvents gpbHirobaLoginEdit As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optHirobaNotMember As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optHirobaMember As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents txtHirobaUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblHirobaUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtHirobaPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents grpMeetingLinkSetting As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnMeetingLinkSetting As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents grpKomonsakiBox As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optKmnBoxNo As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optKmnBoxYes As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents JalnorexTextEditor2 As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents JalnorexLabel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents picMeeting As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents llbMeeting As Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel
    Friend WithEvents grpFreeeLogin As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents txtFreeeMailAddress As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFreeePassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblFreeePassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblFreeeMailAddress As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHirobaPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
End Class
