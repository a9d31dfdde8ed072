Partial Class frmCmmUserPasswordSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents JalnorexLabel7 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDHyoji As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameHyoji As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnInputHojyo As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblPreviousPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblChangePassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtPreviousPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtChangePassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Protected WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexGroupBox2 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnPassInputHojyo As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexGroupBox3 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optRegist As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optNoRegist As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents btnRegist As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblLoginSet As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnJohmonLoginSet As Jalnorex.Ixvorio.Framework.UI.JalnorexButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCmmUserPasswordSettei))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPreviousPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblChangePassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserIDHyoji = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserNameHyoji = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel7 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.txtPreviousPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.txtChangePassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.txtPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.btnInputHojyo = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnPassInputHojyo = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.JalnorexGroupBox3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnJohmonLoginSet = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.lblLoginSet = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnRegist = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.optNoRegist = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optRegist = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.txtPreviousPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChangePassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserID
        '
        Me.lblUserID.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblUserID.Location = New System.Drawing.Point(56, 64)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(152, 24)
        Me.lblUserID.TabIndex = 0
        Me.lblUserID.Text = "ユーザID        　："
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblUserName.Location = New System.Drawing.Point(56, 112)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(152, 24)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "ユーザ名        　："
        '
        'lblPreviousPassword
        '
        Me.lblPreviousPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblPreviousPassword.Location = New System.Drawing.Point(56, 168)
        Me.lblPreviousPassword.Name = "lblPreviousPassword"
        Me.lblPreviousPassword.Size = New System.Drawing.Size(152, 24)
        Me.lblPreviousPassword.TabIndex = 3
        Me.lblPreviousPassword.Text = "変更前パスワード　："
        '
        'lblChangePassword
        '
        Me.lblChangePassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblChangePassword.Location = New System.Drawing.Point(56, 224)
        Me.lblChangePassword.Name = "lblChangePassword"
        Me.lblChangePassword.Size = New System.Drawing.Size(152, 24)
        Me.lblChangePassword.TabIndex = 4
        Me.lblChangePassword.Text = "変更後パスワード　："
        '
        'lblUserIDHyoji
        '
        Me.lblUserIDHyoji.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblUserIDHyoji.Location = New System.Drawing.Point(216, 64)
        Me.lblUserIDHyoji.Name = "lblUserIDHyoji"
        Me.lblUserIDHyoji.Size = New System.Drawing.Size(144, 24)
        Me.lblUserIDHyoji.TabIndex = 5
        Me.lblUserIDHyoji.Text = "ID"
        '
        'lblUserNameHyoji
        '
        Me.lblUserNameHyoji.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblUserNameHyoji.Location = New System.Drawing.Point(216, 112)
        Me.lblUserNameHyoji.Name = "lblUserNameHyoji"
        Me.lblUserNameHyoji.Size = New System.Drawing.Size(144, 24)
        Me.lblUserNameHyoji.TabIndex = 6
        Me.lblUserNameHyoji.Text = "名前"
        '
        'JalnorexLabel7
        '
        Me.JalnorexLabel7.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.JalnorexLabel7.Location = New System.Drawing.Point(48, 256)
        Me.JalnorexLabel7.Name = "JalnorexLabel7"
        Me.JalnorexLabel7.Size = New System.Drawing.Size(160, 24)
        Me.JalnorexLabel7.TabIndex = 9
        Me.JalnorexLabel7.Text = "<変更後パスワード確認用>"
        '
        'txtPreviousPassword
        '
        Me.txtPreviousPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPreviousPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtPreviousPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtPreviousPassword.Location = New System.Drawing.Point(216, 168)
        Me.txtPreviousPassword.MaxLength = 15
        Me.txtPreviousPassword.Name = "txtPreviousPassword"
        Me.txtPreviousPassword.PasswordChar = "*"c
        Me.txtPreviousPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPreviousPassword.Size = New System.Drawing.Size(144, 24)
        Me.txtPreviousPassword.TabIndex = 1
        '
        'txtChangePassword
        '
        Me.txtChangePassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChangePassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtChangePassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtChangePassword.Location = New System.Drawing.Point(216, 216)
        Me.txtChangePassword.MaxLength = 15
        Me.txtChangePassword.Name = "txtChangePassword"
        Me.txtChangePassword.PasswordChar = "*"c
        Me.txtChangePassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtChangePassword.Size = New System.Drawing.Size(144, 24)
        Me.txtChangePassword.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtPassword.Location = New System.Drawing.Point(216, 248)
        Me.txtPassword.MaxLength = 15
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPassword.Size = New System.Drawing.Size(144, 24)
        Me.txtPassword.TabIndex = 5
        '
        'btnInputHojyo
        '
        Me.btnInputHojyo.ExecuteEnterClick = False
        Me.btnInputHojyo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnInputHojyo.Location = New System.Drawing.Point(392, 216)
        Me.btnInputHojyo.MoveShiftEnter = True
        Me.btnInputHojyo.Name = "btnInputHojyo"
        Me.btnInputHojyo.Size = New System.Drawing.Size(80, 24)
        Me.btnInputHojyo.TabIndex = 4
        Me.btnInputHojyo.TabStop = False
        Me.btnInputHojyo.Text = "入力補助"
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 674)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 10
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 636)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 11
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.GyomuName = "パスワード設定"
        Me.JalnorexHeaderControl1.IsDisplayKomonInfo = False
        Me.JalnorexHeaderControl1.IsKanendo = False
        Me.JalnorexHeaderControl1.KanendoImage = Nothing
        Me.JalnorexHeaderControl1.KomonKubun = 1
        Me.JalnorexHeaderControl1.KomonName = ""
        Me.JalnorexHeaderControl1.KomonNumber = ""
        Me.JalnorexHeaderControl1.KubunColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.JalnorexHeaderControl1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexHeaderControl1.Name = "JalnorexHeaderControl1"
        Me.JalnorexHeaderControl1.NendoFrom = ""
        Me.JalnorexHeaderControl1.NendoTo = ""
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(1016, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.JalnorexHeaderControl1.TabIndex = 12
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColor = System.Drawing.Color.FromArgb(217, 217, 182)
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 562)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.SupportThemes = False
        Me.JalnorexGroupBox1.TabIndex = 13
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 2)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 69)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "ログイン時のパスワードの変更をおこなうことができます。" & vbCrLf & "パスワードを忘れた場合は、管理者に連絡してください。"
        '
        'JalnorexGroupBox2
        '
        Me.JalnorexGroupBox2.Controls.Add(Me.btnInputHojyo)
        Me.JalnorexGroupBox2.Controls.Add(Me.txtPassword)
        Me.JalnorexGroupBox2.Controls.Add(Me.txtChangePassword)
        Me.JalnorexGroupBox2.Controls.Add(Me.txtPreviousPassword)
        Me.JalnorexGroupBox2.Controls.Add(Me.JalnorexLabel7)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblUserNameHyoji)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblUserIDHyoji)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblChangePassword)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblPreviousPassword)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblUserName)
        Me.JalnorexGroupBox2.Controls.Add(Me.lblUserID)
        Me.JalnorexGroupBox2.Controls.Add(Me.btnPassInputHojyo)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = Appearance2
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(56, 56)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(504, 312)
        Me.JalnorexGroupBox2.SupportThemes = False
        Me.JalnorexGroupBox2.TabIndex = 0
        Me.JalnorexGroupBox2.Text = "パスワード設定"
        '
        'btnPassInputHojyo
        '
        Me.btnPassInputHojyo.ExecuteEnterClick = False
        Me.btnPassInputHojyo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnPassInputHojyo.Location = New System.Drawing.Point(392, 168)
        Me.btnPassInputHojyo.MoveShiftEnter = True
        Me.btnPassInputHojyo.Name = "btnPassInputHojyo"
        Me.btnPassInputHojyo.Size = New System.Drawing.Size(80, 24)
        Me.btnPassInputHojyo.TabIndex = 2
        Me.btnPassInputHojyo.TabStop = False
        Me.btnPassInputHojyo.Text = "入力補助"
        '
        'JalnorexGroupBox3
        '
        Me.JalnorexGroupBox3.Controls.Add(Me.btnJohmonLoginSet)
        Me.JalnorexGroupBox3.Controls.Add(Me.lblLoginSet)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnRegist)
        Me.JalnorexGroupBox3.Controls.Add(Me.optNoRegist)
        Me.JalnorexGroupBox3.Controls.Add(Me.optRegist)
        Me.JalnorexGroupBox3.Controls.Add(Me.JalnorexLabel1)
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox3.HeaderAppearance = Appearance3
        Me.JalnorexGroupBox3.Location = New System.Drawing.Point(56, 384)
        Me.JalnorexGroupBox3.Name = "JalnorexGroupBox3"
        Me.JalnorexGroupBox3.Size = New System.Drawing.Size(504, 128)
        Me.JalnorexGroupBox3.SupportThemes = False
        Me.JalnorexGroupBox3.TabIndex = 1
        Me.JalnorexGroupBox3.Text = "e-PAP静紋登録"
        '
        'btnJohmonLoginSet
        '
        Me.btnJohmonLoginSet.ExecuteEnterClick = False
        Me.btnJohmonLoginSet.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnJohmonLoginSet.Location = New System.Drawing.Point(304, 88)
        Me.btnJohmonLoginSet.MoveShiftEnter = True
        Me.btnJohmonLoginSet.Name = "btnJohmonLoginSet"
        Me.btnJohmonLoginSet.Size = New System.Drawing.Size(168, 32)
        Me.btnJohmonLoginSet.TabIndex = 5
        Me.btnJohmonLoginSet.Text = "静紋ログイン設定"
        '
        'lblLoginSet
        '
        Me.lblLoginSet.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblLoginSet.Location = New System.Drawing.Point(40, 96)
        Me.lblLoginSet.Name = "lblLoginSet"
        Me.lblLoginSet.Size = New System.Drawing.Size(256, 24)
        Me.lblLoginSet.TabIndex = 4
        Me.lblLoginSet.Text = "ログイン設定（マシン単位） 　："
        '
        'btnRegist
        '
        Me.btnRegist.ExecuteEnterClick = False
        Me.btnRegist.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnRegist.Location = New System.Drawing.Point(392, 32)
        Me.btnRegist.MoveShiftEnter = True
        Me.btnRegist.Name = "btnRegist"
        Me.btnRegist.Size = New System.Drawing.Size(80, 32)
        Me.btnRegist.TabIndex = 3
        Me.btnRegist.Text = "設定"
        '
        'optNoRegist
        '
        Me.optNoRegist.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optNoRegist.Location = New System.Drawing.Point(296, 32)
        Me.optNoRegist.Name = "optNoRegist"
        Me.optNoRegist.Size = New System.Drawing.Size(104, 32)
        Me.optNoRegist.TabIndex = 2
        Me.optNoRegist.Text = "登録しない"
        '
        'optRegist
        '
        Me.optRegist.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optRegist.Location = New System.Drawing.Point(192, 32)
        Me.optRegist.Name = "optRegist"
        Me.optRegist.Size = New System.Drawing.Size(96, 32)
        Me.optRegist.TabIndex = 1
        Me.optRegist.Text = "登録する"
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(40, 40)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(152, 24)
        Me.JalnorexLabel1.TabIndex = 3
        Me.JalnorexLabel1.Text = "指情報          　："
        '
        'frmCmmUserPasswordSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 15)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexGroupBox3)
        Me.Controls.Add(Me.JalnorexGroupBox2)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmUserPasswordSettei"
        Me.Text = "パスワード設定"
        CType(Me.txtPreviousPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChangePassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
