<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmSupplyOrderRenkei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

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

    Friend WithEvents uclBaseHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents staMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents GidFixGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
    Friend WithEvents grpDisplayButton As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optNotDisplay As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optDisplay As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents grpLoginSetting As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents txtUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCmmSupplyOrderRenkei))
        Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.grpDisplayButton = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optNotDisplay = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optDisplay = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.grpLoginSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.txtUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.staMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.GidFixGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide()
        CType(Me.grpDisplayButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplayButton.SuspendLayout()
        CType(Me.grpLoginSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoginSetting.SuspendLayout()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.GyomuName = "用品・サプライ注文連携設定"
        Me.uclBaseHeader.IsDisplayKomonInfo = False
        Me.uclBaseHeader.IsKanendo = False
        Me.uclBaseHeader.KanendoImage = Nothing
        Me.uclBaseHeader.KomonKubun = 1
        Me.uclBaseHeader.KomonName = ""
        Me.uclBaseHeader.KomonNumber = ""
        Me.uclBaseHeader.KubunColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclBaseHeader.Location = New System.Drawing.Point(0, 0)
        Me.uclBaseHeader.Name = "uclBaseHeader"
        Me.uclBaseHeader.NendoFrom = ""
        Me.uclBaseHeader.NendoTo = ""
        Me.uclBaseHeader.Size = New System.Drawing.Size(1016, 36)
        Me.uclBaseHeader.SubSystemColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclBaseHeader.TabIndex = 1
        Me.uclBaseHeader.TabStop = False
        '
        'grpDisplayButton
        '
        Me.grpDisplayButton.Controls.Add(Me.optNotDisplay)
        Me.grpDisplayButton.Controls.Add(Me.optDisplay)
        Me.grpDisplayButton.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.grpDisplayButton.HeaderAppearance = Appearance1
        Me.grpDisplayButton.Location = New System.Drawing.Point(92, 80)
        Me.grpDisplayButton.Name = "grpDisplayButton"
        Me.grpDisplayButton.Size = New System.Drawing.Size(288, 84)
        Me.grpDisplayButton.SupportThemes = False
        Me.grpDisplayButton.TabIndex = 2
        Me.grpDisplayButton.Text = "用品・サプライ注文ボタン"
        '
        'optNotDisplay
        '
        Me.optNotDisplay.Location = New System.Drawing.Point(152, 36)
        Me.optNotDisplay.Name = "optNotDisplay"
        Me.optNotDisplay.Size = New System.Drawing.Size(96, 24)
        Me.optNotDisplay.TabIndex = 1
        Me.optNotDisplay.Text = "表示しない"
        '
        'optDisplay
        '
        Me.optDisplay.Checked = True
        Me.optDisplay.Location = New System.Drawing.Point(36, 36)
        Me.optDisplay.Name = "optDisplay"
        Me.optDisplay.Size = New System.Drawing.Size(96, 24)
        Me.optDisplay.TabIndex = 0
        Me.optDisplay.TabStop = True
        Me.optDisplay.Text = "表示する"
        '
        'grpLoginSetting
        '
        Me.grpLoginSetting.Controls.Add(Me.txtUserID)
        Me.grpLoginSetting.Controls.Add(Me.txtPassword)
        Me.grpLoginSetting.Controls.Add(Me.lblPassword)
        Me.grpLoginSetting.Controls.Add(Me.lblUserID)
        Me.grpLoginSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.grpLoginSetting.HeaderAppearance = Appearance2
        Me.grpLoginSetting.Location = New System.Drawing.Point(92, 184)
        Me.grpLoginSetting.Name = "grpLoginSetting"
        Me.grpLoginSetting.Size = New System.Drawing.Size(336, 120)
        Me.grpLoginSetting.SupportThemes = False
        Me.grpLoginSetting.TabIndex = 3
        Me.grpLoginSetting.Text = "ログイン設定"
        '
        'txtUserID
        '
        Me.txtUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserID.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtUserID.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserID.Format = "Aa9"
        Me.txtUserID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserID.Location = New System.Drawing.Point(112, 36)
        Me.txtUserID.MaxLength = 8
        Me.txtUserID.Multiline = True
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtUserID.Size = New System.Drawing.Size(176, 22)
        Me.txtUserID.TabIndex = 1
        Me.txtUserID.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Format = "Aa9#@"
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(112, 68)
        Me.txtPassword.MaxLength = 16
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtPassword.Size = New System.Drawing.Size(176, 22)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(28, 68)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(84, 22)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "パスワード"
        '
        'lblUserID
        '
        Me.lblUserID.BackColor = System.Drawing.Color.Transparent
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(28, 36)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(84, 22)
        Me.lblUserID.TabIndex = 0
        Me.lblUserID.Text = "ユーザＩＤ"
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 674)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 4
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
        Me.uclBaseFunction.TabIndex = 5
        Me.uclBaseFunction.TabStop = False
        '
        'GidFixGuide
        '
        Me.GidFixGuide.DockPadding.All = 1
        Me.GidFixGuide.FixGuideString = ""
        Me.GidFixGuide.Location = New System.Drawing.Point(0, 561)
        Me.GidFixGuide.Name = "GidFixGuide"
        Me.GidFixGuide.Size = New System.Drawing.Size(1016, 75)
        Me.GidFixGuide.TabIndex = 30
        Me.GidFixGuide.TabStop = False
        Me.GidFixGuide.UseConfirmArea = False
        '
        'frmCmmSupplyOrderRenkei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.GidFixGuide)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Controls.Add(Me.grpLoginSetting)
        Me.Controls.Add(Me.grpDisplayButton)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Name = "frmCmmSupplyOrderRenkei"
        Me.Text = "用品・サプライ注文連携設定"
        CType(Me.grpDisplayButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplayButton.ResumeLayout(False)
        CType(Me.grpLoginSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoginSetting.ResumeLayout(False)
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
