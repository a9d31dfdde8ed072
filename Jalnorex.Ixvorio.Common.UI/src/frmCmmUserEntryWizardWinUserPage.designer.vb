Partial Class frmCmmUserEntryWizardWinUserPage
    Inherits Jalnorex.Ixvorio.Framework.UI.TreePageBase2

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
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
        Me.guiKamokuGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide()
        Me.txtWinPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtWinUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtWinUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblWinPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlUser = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserIDLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserNameLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblGaiyou = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.gpbSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optTouroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optNotTouroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.lblWinUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblWinUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnSansyou = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblMessage = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        CType(Me.txtWinPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSettei.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAffirmation
        '
        Me.btnAffirmation.TabIndex = 5
        '
        'guiKamokuGuide
        '
        Me.guiKamokuGuide.ContentBackColor = System.Drawing.Color.FromArgb(236, 233, 216)
        Me.guiKamokuGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.guiKamokuGuide.FixGuideString = ""
        Me.guiKamokuGuide.Location = New System.Drawing.Point(0, 523)
        Me.guiKamokuGuide.Name = "guiKamokuGuide"
        Me.guiKamokuGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.guiKamokuGuide.Size = New System.Drawing.Size(850, 72)
        Me.guiKamokuGuide.TabIndex = 77
        Me.guiKamokuGuide.TabStop = False
        '
        'txtWinPassword
        '
        Me.txtWinPassword.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtWinPassword.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtWinPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtWinPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtWinPassword.Location = New System.Drawing.Point(176, 264)
        Me.txtWinPassword.MaxLength = 14
        Me.txtWinPassword.Name = "txtWinPassword"
        Me.txtWinPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtWinPassword.Size = New System.Drawing.Size(136, 20)
        Me.txtWinPassword.TabIndex = 4
        Me.txtWinPassword.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtWinUserName
        '
        Me.txtWinUserName.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtWinUserName.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtWinUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtWinUserName.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtWinUserName.LengthAsByte = False
        Me.txtWinUserName.Location = New System.Drawing.Point(176, 224)
        Me.txtWinUserName.MaxLength = 200
        Me.txtWinUserName.Name = "txtWinUserName"
        Me.txtWinUserName.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtWinUserName.Size = New System.Drawing.Size(528, 20)
        Me.txtWinUserName.TabIndex = 3
        Me.txtWinUserName.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtWinUserID
        '
        Me.txtWinUserID.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtWinUserID.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtWinUserID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtWinUserID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtWinUserID.Location = New System.Drawing.Point(176, 184)
        Me.txtWinUserID.MaxLength = 20
        Me.txtWinUserID.Name = "txtWinUserID"
        Me.txtWinUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtWinUserID.Size = New System.Drawing.Size(184, 20)
        Me.txtWinUserID.TabIndex = 1
        Me.txtWinUserID.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'lblWinPassword
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblWinPassword.Appearance = Appearance1
        Me.lblWinPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.TextHAlignAsString = "Right"
        Me.lblWinPassword.HotTrackAppearance = Appearance2
        Me.lblWinPassword.Location = New System.Drawing.Point(40, 264)
        Me.lblWinPassword.Name = "lblWinPassword"
        Me.lblWinPassword.Size = New System.Drawing.Size(128, 23)
        Me.lblWinPassword.TabIndex = 84
        Me.lblWinPassword.Text = "パスワード："
        '
        'lblTitle
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = Appearance3
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(16, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(168, 24)
        Me.lblTitle.TabIndex = 81
        Me.lblTitle.Text = "Windowsユーザ登録"
        '
        'pnlUser
        '
        Me.pnlUser.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlUser.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlUser.Controls.Add(Me.lblUserName)
        Me.pnlUser.Controls.Add(Me.lblUserID)
        Me.pnlUser.Controls.Add(Me.lblUserIDLbl)
        Me.pnlUser.Controls.Add(Me.lblUserNameLbl)
        Me.pnlUser.Location = New System.Drawing.Point(0, 0)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(850, 48)
        Me.pnlUser.TabIndex = 85
        '
        'lblUserName
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblUserName.Appearance = Appearance4
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(104, 23)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(731, 23)
        Me.lblUserName.TabIndex = 85
        Me.lblUserName.WrapText = False
        '
        'lblUserID
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = Appearance5
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(104, 2)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(731, 23)
        Me.lblUserID.TabIndex = 84
        Me.lblUserID.WrapText = False
        '
        'lblUserIDLbl
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblUserIDLbl.Appearance = Appearance6
        Me.lblUserIDLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserIDLbl.JustifyFull = True
        Me.lblUserIDLbl.Location = New System.Drawing.Point(32, 2)
        Me.lblUserIDLbl.Name = "lblUserIDLbl"
        Me.lblUserIDLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserIDLbl.TabIndex = 84
        Me.lblUserIDLbl.Text = "ユーザID："
        '
        'lblUserNameLbl
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblUserNameLbl.Appearance = Appearance7
        Me.lblUserNameLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameLbl.JustifyFull = True
        Me.lblUserNameLbl.Location = New System.Drawing.Point(32, 23)
        Me.lblUserNameLbl.Name = "lblUserNameLbl"
        Me.lblUserNameLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserNameLbl.TabIndex = 85
        Me.lblUserNameLbl.Text = "ユーザ名："
        '
        'lblGaiyou
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblGaiyou.Appearance = Appearance8
        Me.lblGaiyou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGaiyou.Location = New System.Drawing.Point(48, 88)
        Me.lblGaiyou.Name = "lblGaiyou"
        Me.lblGaiyou.Size = New System.Drawing.Size(752, 24)
        Me.lblGaiyou.TabIndex = 86
        Me.lblGaiyou.Text = "e-PAPリモートステーションの場合に使用する機能になります。"
        '
        'lblSettei
        '
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblSettei.Appearance = Appearance9
        Me.lblSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSettei.Location = New System.Drawing.Point(40, 144)
        Me.lblSettei.Name = "lblSettei"
        Me.lblSettei.Size = New System.Drawing.Size(129, 23)
        Me.lblSettei.TabIndex = 84
        Me.lblSettei.Text = "設定内容の登録："
        '
        'gpbSettei
        '
        Me.gpbSettei.BorderStyle = CType(4, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.gpbSettei.Controls.Add(Me.optTouroku)
        Me.gpbSettei.Controls.Add(Me.optNotTouroku)
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Me.gpbSettei.HeaderAppearance = Appearance10
        Me.gpbSettei.Location = New System.Drawing.Point(168, 136)
        Me.gpbSettei.Name = "gpbSettei"
        Me.gpbSettei.Size = New System.Drawing.Size(224, 40)
        Me.gpbSettei.TabIndex = 0
        '
        'optTouroku
        '
        Me.optTouroku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optTouroku.Location = New System.Drawing.Point(8, 8)
        Me.optTouroku.Name = "optTouroku"
        Me.optTouroku.Size = New System.Drawing.Size(88, 24)
        Me.optTouroku.TabIndex = 0
        Me.optTouroku.Text = "登録する"
        '
        'optNotTouroku
        '
        Me.optNotTouroku.Checked = True
        Me.optNotTouroku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optNotTouroku.Location = New System.Drawing.Point(104, 8)
        Me.optNotTouroku.Name = "optNotTouroku"
        Me.optNotTouroku.Size = New System.Drawing.Size(96, 24)
        Me.optNotTouroku.TabIndex = 1
        Me.optNotTouroku.TabStop = True
        Me.optNotTouroku.Text = "登録しない"
        '
        'lblWinUserID
        '
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblWinUserID.Appearance = Appearance11
        Me.lblWinUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance12.TextHAlignAsString = "Right"
        Me.lblWinUserID.HotTrackAppearance = Appearance12
        Me.lblWinUserID.Location = New System.Drawing.Point(40, 184)
        Me.lblWinUserID.Name = "lblWinUserID"
        Me.lblWinUserID.Size = New System.Drawing.Size(128, 23)
        Me.lblWinUserID.TabIndex = 84
        Me.lblWinUserID.Text = "WindowsユーザID："
        '
        'lblWinUserName
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblWinUserName.Appearance = Appearance13
        Me.lblWinUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance14.TextHAlignAsString = "Right"
        Me.lblWinUserName.HotTrackAppearance = Appearance14
        Me.lblWinUserName.Location = New System.Drawing.Point(40, 224)
        Me.lblWinUserName.Name = "lblWinUserName"
        Me.lblWinUserName.Size = New System.Drawing.Size(128, 23)
        Me.lblWinUserName.TabIndex = 84
        Me.lblWinUserName.Text = "名称："
        '
        'btnSansyou
        '
        Me.btnSansyou.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSansyou.ExecuteEnterClick = False
        Me.btnSansyou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSansyou.Location = New System.Drawing.Point(368, 176)
        Me.btnSansyou.MoveShiftEnter = True
        Me.btnSansyou.Name = "btnSansyou"
        Me.btnSansyou.Size = New System.Drawing.Size(112, 32)
        Me.btnSansyou.TabIndex = 2
        Me.btnSansyou.Text = "参照"
        Me.btnSansyou.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'btnPassword
        '
        Me.btnPassword.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPassword.ExecuteEnterClick = False
        Me.btnPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPassword.Location = New System.Drawing.Point(320, 256)
        Me.btnPassword.MoveShiftEnter = True
        Me.btnPassword.Name = "btnPassword"
        Me.btnPassword.Size = New System.Drawing.Size(112, 32)
        Me.btnPassword.TabIndex = 5
        Me.btnPassword.TabStop = False
        Me.btnPassword.Text = "パスワード作成"
        Me.btnPassword.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(88, 216)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(584, 24)
        Me.lblMessage.TabIndex = 87
        Me.lblMessage.Text = "Windowsユーザの登録は、管理者Windowsユーザがe-PAP RSのサーバ機で行ってください。"
        Me.lblMessage.Visible = False
        '
        'frmCmmUserEntryWizardWinUserPage
        '
        Me.Controls.Add(Me.btnSansyou)
        Me.Controls.Add(Me.gpbSettei)
        Me.Controls.Add(Me.lblGaiyou)
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.txtWinPassword)
        Me.Controls.Add(Me.txtWinUserName)
        Me.Controls.Add(Me.txtWinUserID)
        Me.Controls.Add(Me.lblWinPassword)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.guiKamokuGuide)
        Me.Controls.Add(Me.lblSettei)
        Me.Controls.Add(Me.lblWinUserID)
        Me.Controls.Add(Me.lblWinUserName)
        Me.Controls.Add(Me.btnPassword)
        Me.Controls.Add(Me.lblMessage)
        Me.Name = "frmCmmUserEntryWizardWinUserPage"
        Me.Controls.SetChildIndex(Me.lblMessage, 0)
        Me.Controls.SetChildIndex(Me.btnPassword, 0)
        Me.Controls.SetChildIndex(Me.lblWinUserName, 0)
        Me.Controls.SetChildIndex(Me.lblWinUserID, 0)
        Me.Controls.SetChildIndex(Me.lblSettei, 0)
        Me.Controls.SetChildIndex(Me.guiKamokuGuide, 0)
        Me.Controls.SetChildIndex(Me.btnAffirmation, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.lblWinPassword, 0)
        Me.Controls.SetChildIndex(Me.txtWinUserID, 0)
        Me.Controls.SetChildIndex(Me.txtWinUserName, 0)
        Me.Controls.SetChildIndex(Me.txtWinPassword, 0)
        Me.Controls.SetChildIndex(Me.pnlUser, 0)
        Me.Controls.SetChildIndex(Me.lblGaiyou, 0)
        Me.Controls.SetChildIndex(Me.gpbSettei, 0)
        Me.Controls.SetChildIndex(Me.btnSansyou, 0)
        CType(Me.txtWinPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinUserID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSettei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents guiKamokuGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents txtWinPassword As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtWinUserName As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtWinUserID As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblWinPassword As Framework.UI.JalnorexLabel
    Friend WithEvents lblTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserName As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDLbl As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameLbl As Framework.UI.JalnorexLabel
    Friend WithEvents lblGaiyou As Framework.UI.JalnorexLabel
    Friend WithEvents lblSettei As Framework.UI.JalnorexLabel
    Friend WithEvents optTouroku As Framework.UI.JalnorexRadioButton
    Friend WithEvents optNotTouroku As Framework.UI.JalnorexRadioButton
    Friend WithEvents lblWinUserID As Framework.UI.JalnorexLabel
    Friend WithEvents lblWinUserName As Framework.UI.JalnorexLabel
    Friend WithEvents btnSansyou As Framework.UI.JalnorexButton
    Friend WithEvents btnPassword As Framework.UI.JalnorexButton
    Friend WithEvents pnlUser As Framework.UI.JalnorexPanel
    Friend WithEvents gpbSettei As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblMessage As Framework.UI.JalnorexLabel

End Class
