Partial Class frmCmmSubsystemPasswordSetti
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Protected WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents txtPassword As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblMidashi As Framework.UI.JalnorexLabel
    Friend WithEvents gpbPassword As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblPassword As Framework.UI.JalnorexLabel
    Friend WithEvents lblPasswordNotice As Framework.UI.JalnorexLabel
    Friend WithEvents chkPassword As Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbPasswordLastUser As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblUserName As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameMidashi As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDMidashi As Framework.UI.JalnorexLabel
    Friend WithEvents lblUpdateMidashi As Framework.UI.JalnorexLabel
    Friend WithEvents lblUpdate As Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使わないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.lblMidashi = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.gpbPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.txtPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPasswordNotice = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.chkPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.gpbPasswordLastUser = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblUpdate = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUpdateMidashi = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserNameMidashi = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserIDMidashi = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.gpbPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbPassword.SuspendLayout()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbPasswordLastUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbPasswordLastUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 4
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F11KeyText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F2KeyText = Nothing
        Me.JalnorexFunctionControl1.F3KeyText = Nothing
        Me.JalnorexFunctionControl1.F4KeyText = Nothing
        Me.JalnorexFunctionControl1.F5KeyText = Nothing
        Me.JalnorexFunctionControl1.F6KeyText = Nothing
        Me.JalnorexFunctionControl1.F7KeyText = Nothing
        Me.JalnorexFunctionControl1.F8KeyText = Nothing
        Me.JalnorexFunctionControl1.F9KeyText = Nothing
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
        Me.JalnorexFunctionControl1.TabIndex = 5
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 561)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.TabIndex = 23
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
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
        Me.JalnorexHeaderControl1.TabIndex = 24
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'lblMidashi
        '
        Me.lblMidashi.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblMidashi.Location = New System.Drawing.Point(24, 54)
        Me.lblMidashi.Name = "lblMidashi"
        Me.lblMidashi.Size = New System.Drawing.Size(264, 16)
        Me.lblMidashi.TabIndex = 25
        '
        'gpbPassword
        '
        Me.gpbPassword.Controls.Add(Me.txtPassword)
        Me.gpbPassword.Controls.Add(Me.lblPassword)
        Me.gpbPassword.Controls.Add(Me.lblPasswordNotice)
        Me.gpbPassword.Controls.Add(Me.chkPassword)
        Me.gpbPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.gpbPassword.HeaderAppearance = Appearance4
        Me.gpbPassword.Location = New System.Drawing.Point(24, 88)
        Me.gpbPassword.Name = "gpbPassword"
        Me.gpbPassword.Size = New System.Drawing.Size(968, 96)
        Me.gpbPassword.TabIndex = 26
        Me.gpbPassword.Text = "パスワード"
        '
        'txtPassword
        '
        Me.txtPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.Standard
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Outside, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Format = "aA9"
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(96, 38)
        Me.txtPassword.MaxHistoryCount = 0
        Me.txtPassword.MaxLength = 15
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPassword.Size = New System.Drawing.Size(216, 19)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'lblPassword
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.lblPassword.Appearance = Appearance2
        Me.lblPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPassword.JustifyFull = True
        Me.lblPassword.Location = New System.Drawing.Point(16, 40)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 8
        Me.lblPassword.Text = "パスワード："
        '
        'lblPasswordNotice
        '
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.lblPasswordNotice.Appearance = Appearance5
        Me.lblPasswordNotice.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.lblPasswordNotice.HotTrackAppearance = Appearance3
        Me.lblPasswordNotice.Location = New System.Drawing.Point(321, 40)
        Me.lblPasswordNotice.Name = "lblPasswordNotice"
        Me.lblPasswordNotice.Size = New System.Drawing.Size(464, 16)
        Me.lblPasswordNotice.TabIndex = 5
        Me.lblPasswordNotice.Text = "パスワードは、任意の半角英数字を15文字以内で入力してください。"
        '
        'chkPassword
        '
        Me.chkPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkPassword.Location = New System.Drawing.Point(96, 64)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(216, 16)
        Me.chkPassword.TabIndex = 2
        Me.chkPassword.Text = "パスワード内容を表示する"
        '
        'gpbPasswordLastUser
        '
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUpdate)
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUpdateMidashi)
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUserName)
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUserNameMidashi)
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUserID)
        Me.gpbPasswordLastUser.Controls.Add(Me.lblUserIDMidashi)
        Me.gpbPasswordLastUser.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbPasswordLastUser.HeaderAppearance = Appearance6
        Me.gpbPasswordLastUser.Location = New System.Drawing.Point(24, 200)
        Me.gpbPasswordLastUser.Name = "gpbPasswordLastUser"
        Me.gpbPasswordLastUser.Size = New System.Drawing.Size(968, 98)
        Me.gpbPasswordLastUser.TabIndex = 27
        Me.gpbPasswordLastUser.Text = "最終パスワード設定者"
        '
        'lblUpdate
        '
        Me.lblUpdate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUpdate.Location = New System.Drawing.Point(96, 68)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(856, 16)
        Me.lblUpdate.TabIndex = 10
        '
        'lblUpdateMidashi
        '
        Me.lblUpdateMidashi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUpdateMidashi.JustifyFull = True
        Me.lblUpdateMidashi.Location = New System.Drawing.Point(16, 68)
        Me.lblUpdateMidashi.Name = "lblUpdateMidashi"
        Me.lblUpdateMidashi.Size = New System.Drawing.Size(80, 16)
        Me.lblUpdateMidashi.TabIndex = 9
        Me.lblUpdateMidashi.Text = "設定日時："
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(96, 46)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(856, 16)
        Me.lblUserName.TabIndex = 8
        Me.lblUserName.WrapText = False
        '
        'lblUserNameMidashi
        '
        Me.lblUserNameMidashi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameMidashi.JustifyFull = True
        Me.lblUserNameMidashi.Location = New System.Drawing.Point(16, 46)
        Me.lblUserNameMidashi.Name = "lblUserNameMidashi"
        Me.lblUserNameMidashi.Size = New System.Drawing.Size(80, 16)
        Me.lblUserNameMidashi.TabIndex = 7
        Me.lblUserNameMidashi.Text = "ユーザ名："
        '
        'lblUserID
        '
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(96, 24)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(856, 16)
        Me.lblUserID.TabIndex = 6
        Me.lblUserID.WrapText = False
        '
        'lblUserIDMidashi
        '
        Me.lblUserIDMidashi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserIDMidashi.JustifyFull = True
        Me.lblUserIDMidashi.Location = New System.Drawing.Point(16, 24)
        Me.lblUserIDMidashi.Name = "lblUserIDMidashi"
        Me.lblUserIDMidashi.Size = New System.Drawing.Size(80, 16)
        Me.lblUserIDMidashi.TabIndex = 5
        Me.lblUserIDMidashi.Text = "ユーザID："
        '
        'frmCmmSubsystemPasswordSetti
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbPasswordLastUser)
        Me.Controls.Add(Me.gpbPassword)
        Me.Controls.Add(Me.lblMidashi)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Name = "frmCmmSubsystemPasswordSetti"
        Me.Text = "サブシステム利用パスワード設定"
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.gpbPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbPassword.ResumeLayout(False)
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbPasswordLastUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbPasswordLastUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
