<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmePAPJohmonMaintenance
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

    Friend WithEvents btnStart As Framework.UI.JalnorexButton
    Friend WithEvents btnTest As Framework.UI.JalnorexButton
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents lblUserName As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameHyoji As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDHyoji As Framework.UI.JalnorexLabel
    Friend WithEvents TitleNo1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSelect1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblComment1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblRegist1 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo1 As Framework.UI.JalnorexLabel
    Friend WithEvents grpFingerInfo As Framework.UI.JalnorexGroupBox
    Friend WithEvents txtFingerInfo10 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo9 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo8 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo7 As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblSumi10 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo10 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi9 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo9 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi8 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo8 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi7 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo7 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi6 As Framework.UI.JalnorexLabel
    Friend WithEvents txtFingerInfo6 As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblSelect2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo6 As Framework.UI.JalnorexLabel
    Friend WithEvents TitleNo2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblRegist2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblComment2 As Framework.UI.JalnorexLabel
    Friend WithEvents txtFingerInfo5 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo4 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo3 As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFingerInfo2 As Framework.UI.JalnorexTextEditor
    Friend WithEvents lblSumi5 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo5 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi4 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo4 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi3 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo3 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblNo2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblSumi1 As Framework.UI.JalnorexLabel
    Friend WithEvents txtFingerInfo1 As Framework.UI.JalnorexTextEditor
    Friend WithEvents grpUser As Framework.UI.JalnorexGroupBox
    Friend WithEvents optSelect10 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect9 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect8 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect7 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect6 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect5 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect4 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect3 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect2 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optSelect1 As Framework.UI.JalnorexRadioButton
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnStart = New Framework.UI.JalnorexButton
        Me.btnTest = New Framework.UI.JalnorexButton
        Me.JalnorexHeaderControl1 = New Framework.UI.JalnorexHeaderControl
        Me.lblKoteiGuide = New Framework.UI.JalnorexLabel
        Me.JalnorexStatusBar1 = New Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl
        Me.TitleNo1 = New Framework.UI.JalnorexLabel
        Me.lblSelect1 = New Framework.UI.JalnorexLabel
        Me.lblComment1 = New Framework.UI.JalnorexLabel
        Me.lblRegist1 = New Framework.UI.JalnorexLabel
        Me.lblNo1 = New Framework.UI.JalnorexLabel
        Me.grpFingerInfo = New Framework.UI.JalnorexGroupBox
        Me.txtFingerInfo10 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo9 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo8 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo7 = New Framework.UI.JalnorexTextEditor
        Me.lblSumi10 = New Framework.UI.JalnorexLabel
        Me.optSelect10 = New Framework.UI.JalnorexRadioButton
        Me.lblNo10 = New Framework.UI.JalnorexLabel
        Me.lblSumi9 = New Framework.UI.JalnorexLabel
        Me.optSelect9 = New Framework.UI.JalnorexRadioButton
        Me.lblNo9 = New Framework.UI.JalnorexLabel
        Me.lblSumi8 = New Framework.UI.JalnorexLabel
        Me.optSelect8 = New Framework.UI.JalnorexRadioButton
        Me.lblNo8 = New Framework.UI.JalnorexLabel
        Me.lblSumi7 = New Framework.UI.JalnorexLabel
        Me.optSelect7 = New Framework.UI.JalnorexRadioButton
        Me.lblNo7 = New Framework.UI.JalnorexLabel
        Me.lblSumi6 = New Framework.UI.JalnorexLabel
        Me.txtFingerInfo6 = New Framework.UI.JalnorexTextEditor
        Me.optSelect6 = New Framework.UI.JalnorexRadioButton
        Me.lblSelect2 = New Framework.UI.JalnorexLabel
        Me.lblNo6 = New Framework.UI.JalnorexLabel
        Me.TitleNo2 = New Framework.UI.JalnorexLabel
        Me.lblRegist2 = New Framework.UI.JalnorexLabel
        Me.lblComment2 = New Framework.UI.JalnorexLabel
        Me.txtFingerInfo5 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo4 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo3 = New Framework.UI.JalnorexTextEditor
        Me.txtFingerInfo2 = New Framework.UI.JalnorexTextEditor
        Me.lblSumi5 = New Framework.UI.JalnorexLabel
        Me.optSelect5 = New Framework.UI.JalnorexRadioButton
        Me.lblNo5 = New Framework.UI.JalnorexLabel
        Me.lblSumi4 = New Framework.UI.JalnorexLabel
        Me.optSelect4 = New Framework.UI.JalnorexRadioButton
        Me.lblNo4 = New Framework.UI.JalnorexLabel
        Me.lblSumi3 = New Framework.UI.JalnorexLabel
        Me.optSelect3 = New Framework.UI.JalnorexRadioButton
        Me.lblNo3 = New Framework.UI.JalnorexLabel
        Me.lblSumi2 = New Framework.UI.JalnorexLabel
        Me.optSelect2 = New Framework.UI.JalnorexRadioButton
        Me.lblNo2 = New Framework.UI.JalnorexLabel
        Me.lblSumi1 = New Framework.UI.JalnorexLabel
        Me.txtFingerInfo1 = New Framework.UI.JalnorexTextEditor
        Me.optSelect1 = New Framework.UI.JalnorexRadioButton
        Me.grpUser = New Framework.UI.JalnorexGroupBox
        Me.lblUserNameHyoji = New Framework.UI.JalnorexLabel
        Me.lblUserIDHyoji = New Framework.UI.JalnorexLabel
        Me.lblUserName = New Framework.UI.JalnorexLabel
        Me.lblUserID = New Framework.UI.JalnorexLabel
        CType(Me.grpFingerInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFingerInfo.SuspendLayout()
        CType(Me.txtFingerInfo10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFingerInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnStart.Location = New System.Drawing.Point(880, 372)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(96, 80)
        Me.btnStart.TabIndex = 11
        Me.btnStart.TabStop = False
        Me.btnStart.Text = "撮影開始"
        Me.btnStart.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnTest
        '
        Me.btnTest.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTest.Location = New System.Drawing.Point(880, 476)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(96, 48)
        Me.btnTest.TabIndex = 12
        Me.btnTest.TabStop = False
        Me.btnTest.Text = "テスト"
        Me.btnTest.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.GyomuName = "e-PAP静紋メンテナンス"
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
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(1018, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.TabIndex = 9
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(2, 568)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 69)
        Me.lblKoteiGuide.TabIndex = 15
        Me.lblKoteiGuide.Text = "指情報の設定をおこないます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "撮影する番号を選択し、撮影開始ボタン" & _
            "を押して認証装置に指を置いてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "コメントに指情報の説明を登録できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 676)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1018, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 16
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F3KeyText = "撮影開始"
        Me.JalnorexFunctionControl1.F4Enabled = True
        Me.JalnorexFunctionControl1.F4KeyText = "テスト"
        Me.JalnorexFunctionControl1.F8KeyText = "削除"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 638)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1018, 38)
        Me.JalnorexFunctionControl1.TabIndex = 17
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'TitleNo1
        '
        Me.TitleNo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleNo1.Location = New System.Drawing.Point(23, 48)
        Me.TitleNo1.Name = "TitleNo1"
        Me.TitleNo1.Size = New System.Drawing.Size(24, 16)
        Me.TitleNo1.TabIndex = 18
        Me.TitleNo1.Text = "No."
        '
        'lblSelect1
        '
        Me.lblSelect1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect1.Location = New System.Drawing.Point(48, 48)
        Me.lblSelect1.Name = "lblSelect1"
        Me.lblSelect1.Size = New System.Drawing.Size(32, 16)
        Me.lblSelect1.TabIndex = 19
        Me.lblSelect1.Text = "選択"
        '
        'lblComment1
        '
        Me.lblComment1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblComment1.Location = New System.Drawing.Point(184, 48)
        Me.lblComment1.Name = "lblComment1"
        Me.lblComment1.Size = New System.Drawing.Size(88, 16)
        Me.lblComment1.TabIndex = 20
        Me.lblComment1.Text = "コメント"
        '
        'lblRegist1
        '
        Me.lblRegist1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRegist1.Location = New System.Drawing.Point(344, 48)
        Me.lblRegist1.Name = "lblRegist1"
        Me.lblRegist1.Size = New System.Drawing.Size(32, 16)
        Me.lblRegist1.TabIndex = 21
        Me.lblRegist1.Text = "登録"
        '
        'lblNo1
        '
        Me.lblNo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo1.Location = New System.Drawing.Point(24, 75)
        Me.lblNo1.Name = "lblNo1"
        Me.lblNo1.Size = New System.Drawing.Size(24, 16)
        Me.lblNo1.TabIndex = 22
        Me.lblNo1.Text = "01"
        '
        'grpFingerInfo
        '
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo10)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo9)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo8)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo7)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi10)
        Me.grpFingerInfo.Controls.Add(Me.optSelect10)
        Me.grpFingerInfo.Controls.Add(Me.lblNo10)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi9)
        Me.grpFingerInfo.Controls.Add(Me.optSelect9)
        Me.grpFingerInfo.Controls.Add(Me.lblNo9)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi8)
        Me.grpFingerInfo.Controls.Add(Me.optSelect8)
        Me.grpFingerInfo.Controls.Add(Me.lblNo8)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi7)
        Me.grpFingerInfo.Controls.Add(Me.optSelect7)
        Me.grpFingerInfo.Controls.Add(Me.lblNo7)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi6)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo6)
        Me.grpFingerInfo.Controls.Add(Me.optSelect6)
        Me.grpFingerInfo.Controls.Add(Me.lblSelect2)
        Me.grpFingerInfo.Controls.Add(Me.lblNo6)
        Me.grpFingerInfo.Controls.Add(Me.TitleNo2)
        Me.grpFingerInfo.Controls.Add(Me.lblRegist2)
        Me.grpFingerInfo.Controls.Add(Me.lblComment2)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo5)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo4)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo3)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo2)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi5)
        Me.grpFingerInfo.Controls.Add(Me.optSelect5)
        Me.grpFingerInfo.Controls.Add(Me.lblNo5)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi4)
        Me.grpFingerInfo.Controls.Add(Me.optSelect4)
        Me.grpFingerInfo.Controls.Add(Me.lblNo4)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi3)
        Me.grpFingerInfo.Controls.Add(Me.optSelect3)
        Me.grpFingerInfo.Controls.Add(Me.lblNo3)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi2)
        Me.grpFingerInfo.Controls.Add(Me.optSelect2)
        Me.grpFingerInfo.Controls.Add(Me.lblNo2)
        Me.grpFingerInfo.Controls.Add(Me.lblSumi1)
        Me.grpFingerInfo.Controls.Add(Me.txtFingerInfo1)
        Me.grpFingerInfo.Controls.Add(Me.optSelect1)
        Me.grpFingerInfo.Controls.Add(Me.lblSelect1)
        Me.grpFingerInfo.Controls.Add(Me.lblNo1)
        Me.grpFingerInfo.Controls.Add(Me.TitleNo1)
        Me.grpFingerInfo.Controls.Add(Me.lblRegist1)
        Me.grpFingerInfo.Controls.Add(Me.lblComment1)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.grpFingerInfo.HeaderAppearance = Appearance1
        Me.grpFingerInfo.Location = New System.Drawing.Point(56, 304)
        Me.grpFingerInfo.Name = "grpFingerInfo"
        Me.grpFingerInfo.Size = New System.Drawing.Size(800, 224)
        Me.grpFingerInfo.TabIndex = 1
        Me.grpFingerInfo.Text = "指情報"
        '
        'txtFingerInfo10
        '
        Me.txtFingerInfo10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo10.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo10.Location = New System.Drawing.Point(480, 177)
        Me.txtFingerInfo10.MaxLength = 30
        Me.txtFingerInfo10.Name = "txtFingerInfo10"
        Me.txtFingerInfo10.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo10.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo10.TabIndex = 10
        '
        'txtFingerInfo9
        '
        Me.txtFingerInfo9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo9.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo9.Location = New System.Drawing.Point(480, 150)
        Me.txtFingerInfo9.MaxLength = 30
        Me.txtFingerInfo9.Name = "txtFingerInfo9"
        Me.txtFingerInfo9.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo9.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo9.TabIndex = 9
        '
        'txtFingerInfo8
        '
        Me.txtFingerInfo8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo8.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo8.Location = New System.Drawing.Point(480, 123)
        Me.txtFingerInfo8.MaxLength = 30
        Me.txtFingerInfo8.Name = "txtFingerInfo8"
        Me.txtFingerInfo8.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo8.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo8.TabIndex = 8
        '
        'txtFingerInfo7
        '
        Me.txtFingerInfo7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo7.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo7.Location = New System.Drawing.Point(480, 96)
        Me.txtFingerInfo7.MaxLength = 30
        Me.txtFingerInfo7.Name = "txtFingerInfo7"
        Me.txtFingerInfo7.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo7.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo7.TabIndex = 7
        '
        'lblSumi10
        '
        Me.lblSumi10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi10.Location = New System.Drawing.Point(744, 182)
        Me.lblSumi10.Name = "lblSumi10"
        Me.lblSumi10.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi10.TabIndex = 89
        Me.lblSumi10.Text = "済"
        '
        'optSelect10
        '
        Me.optSelect10.Location = New System.Drawing.Point(448, 178)
        Me.optSelect10.Name = "optSelect10"
        Me.optSelect10.Size = New System.Drawing.Size(24, 24)
        Me.optSelect10.TabIndex = 88
        '
        'lblNo10
        '
        Me.lblNo10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo10.Location = New System.Drawing.Point(416, 182)
        Me.lblNo10.Name = "lblNo10"
        Me.lblNo10.Size = New System.Drawing.Size(24, 16)
        Me.lblNo10.TabIndex = 87
        Me.lblNo10.Text = "10"
        '
        'lblSumi9
        '
        Me.lblSumi9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi9.Location = New System.Drawing.Point(744, 156)
        Me.lblSumi9.Name = "lblSumi9"
        Me.lblSumi9.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi9.TabIndex = 86
        Me.lblSumi9.Text = "済"
        '
        'optSelect9
        '
        Me.optSelect9.Location = New System.Drawing.Point(448, 152)
        Me.optSelect9.Name = "optSelect9"
        Me.optSelect9.Size = New System.Drawing.Size(24, 24)
        Me.optSelect9.TabIndex = 85
        '
        'lblNo9
        '
        Me.lblNo9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo9.Location = New System.Drawing.Point(416, 157)
        Me.lblNo9.Name = "lblNo9"
        Me.lblNo9.Size = New System.Drawing.Size(24, 16)
        Me.lblNo9.TabIndex = 84
        Me.lblNo9.Text = "09"
        '
        'lblSumi8
        '
        Me.lblSumi8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi8.Location = New System.Drawing.Point(744, 129)
        Me.lblSumi8.Name = "lblSumi8"
        Me.lblSumi8.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi8.TabIndex = 83
        Me.lblSumi8.Text = "済"
        '
        'optSelect8
        '
        Me.optSelect8.Location = New System.Drawing.Point(448, 126)
        Me.optSelect8.Name = "optSelect8"
        Me.optSelect8.Size = New System.Drawing.Size(24, 24)
        Me.optSelect8.TabIndex = 82
        '
        'lblNo8
        '
        Me.lblNo8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo8.Location = New System.Drawing.Point(416, 130)
        Me.lblNo8.Name = "lblNo8"
        Me.lblNo8.Size = New System.Drawing.Size(24, 16)
        Me.lblNo8.TabIndex = 81
        Me.lblNo8.Text = "08"
        '
        'lblSumi7
        '
        Me.lblSumi7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi7.Location = New System.Drawing.Point(744, 101)
        Me.lblSumi7.Name = "lblSumi7"
        Me.lblSumi7.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi7.TabIndex = 80
        Me.lblSumi7.Text = "済"
        '
        'optSelect7
        '
        Me.optSelect7.Location = New System.Drawing.Point(448, 99)
        Me.optSelect7.Name = "optSelect7"
        Me.optSelect7.Size = New System.Drawing.Size(24, 24)
        Me.optSelect7.TabIndex = 79
        '
        'lblNo7
        '
        Me.lblNo7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo7.Location = New System.Drawing.Point(416, 104)
        Me.lblNo7.Name = "lblNo7"
        Me.lblNo7.Size = New System.Drawing.Size(24, 16)
        Me.lblNo7.TabIndex = 78
        Me.lblNo7.Text = "07"
        '
        'lblSumi6
        '
        Me.lblSumi6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi6.Location = New System.Drawing.Point(744, 74)
        Me.lblSumi6.Name = "lblSumi6"
        Me.lblSumi6.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi6.TabIndex = 77
        Me.lblSumi6.Text = "済"
        '
        'txtFingerInfo6
        '
        Me.txtFingerInfo6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo6.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo6.Location = New System.Drawing.Point(480, 70)
        Me.txtFingerInfo6.MaxLength = 30
        Me.txtFingerInfo6.Name = "txtFingerInfo6"
        Me.txtFingerInfo6.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo6.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo6.TabIndex = 6
        '
        'optSelect6
        '
        Me.optSelect6.Location = New System.Drawing.Point(448, 72)
        Me.optSelect6.Name = "optSelect6"
        Me.optSelect6.Size = New System.Drawing.Size(24, 24)
        Me.optSelect6.TabIndex = 75
        '
        'lblSelect2
        '
        Me.lblSelect2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect2.Location = New System.Drawing.Point(440, 47)
        Me.lblSelect2.Name = "lblSelect2"
        Me.lblSelect2.Size = New System.Drawing.Size(32, 16)
        Me.lblSelect2.TabIndex = 71
        Me.lblSelect2.Text = "選択"
        '
        'lblNo6
        '
        Me.lblNo6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo6.Location = New System.Drawing.Point(416, 76)
        Me.lblNo6.Name = "lblNo6"
        Me.lblNo6.Size = New System.Drawing.Size(24, 16)
        Me.lblNo6.TabIndex = 74
        Me.lblNo6.Text = "06"
        '
        'TitleNo2
        '
        Me.TitleNo2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleNo2.Location = New System.Drawing.Point(416, 47)
        Me.TitleNo2.Name = "TitleNo2"
        Me.TitleNo2.Size = New System.Drawing.Size(24, 16)
        Me.TitleNo2.TabIndex = 70
        Me.TitleNo2.Text = "No."
        '
        'lblRegist2
        '
        Me.lblRegist2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRegist2.Location = New System.Drawing.Point(736, 47)
        Me.lblRegist2.Name = "lblRegist2"
        Me.lblRegist2.Size = New System.Drawing.Size(32, 16)
        Me.lblRegist2.TabIndex = 73
        Me.lblRegist2.Text = "登録"
        '
        'lblComment2
        '
        Me.lblComment2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblComment2.Location = New System.Drawing.Point(576, 47)
        Me.lblComment2.Name = "lblComment2"
        Me.lblComment2.Size = New System.Drawing.Size(88, 16)
        Me.lblComment2.TabIndex = 72
        Me.lblComment2.Text = "コメント"
        '
        'txtFingerInfo5
        '
        Me.txtFingerInfo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo5.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo5.Location = New System.Drawing.Point(88, 176)
        Me.txtFingerInfo5.MaxLength = 30
        Me.txtFingerInfo5.Name = "txtFingerInfo5"
        Me.txtFingerInfo5.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo5.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo5.TabIndex = 5
        '
        'txtFingerInfo4
        '
        Me.txtFingerInfo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo4.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo4.Location = New System.Drawing.Point(88, 150)
        Me.txtFingerInfo4.MaxLength = 30
        Me.txtFingerInfo4.Name = "txtFingerInfo4"
        Me.txtFingerInfo4.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo4.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo4.TabIndex = 4
        '
        'txtFingerInfo3
        '
        Me.txtFingerInfo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo3.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo3.Location = New System.Drawing.Point(88, 123)
        Me.txtFingerInfo3.MaxLength = 30
        Me.txtFingerInfo3.Name = "txtFingerInfo3"
        Me.txtFingerInfo3.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo3.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo3.TabIndex = 3
        '
        'txtFingerInfo2
        '
        Me.txtFingerInfo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo2.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo2.Location = New System.Drawing.Point(88, 96)
        Me.txtFingerInfo2.MaxLength = 30
        Me.txtFingerInfo2.Name = "txtFingerInfo2"
        Me.txtFingerInfo2.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo2.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo2.TabIndex = 2
        '
        'lblSumi5
        '
        Me.lblSumi5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi5.Location = New System.Drawing.Point(352, 181)
        Me.lblSumi5.Name = "lblSumi5"
        Me.lblSumi5.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi5.TabIndex = 41
        Me.lblSumi5.Text = "済"
        '
        'optSelect5
        '
        Me.optSelect5.Location = New System.Drawing.Point(56, 180)
        Me.optSelect5.Name = "optSelect5"
        Me.optSelect5.Size = New System.Drawing.Size(24, 24)
        Me.optSelect5.TabIndex = 39
        '
        'lblNo5
        '
        Me.lblNo5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo5.Location = New System.Drawing.Point(23, 184)
        Me.lblNo5.Name = "lblNo5"
        Me.lblNo5.Size = New System.Drawing.Size(24, 16)
        Me.lblNo5.TabIndex = 38
        Me.lblNo5.Text = "05"
        '
        'lblSumi4
        '
        Me.lblSumi4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi4.Location = New System.Drawing.Point(352, 157)
        Me.lblSumi4.Name = "lblSumi4"
        Me.lblSumi4.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi4.TabIndex = 37
        Me.lblSumi4.Text = "済"
        '
        'optSelect4
        '
        Me.optSelect4.Location = New System.Drawing.Point(56, 153)
        Me.optSelect4.Name = "optSelect4"
        Me.optSelect4.Size = New System.Drawing.Size(24, 24)
        Me.optSelect4.TabIndex = 35
        '
        'lblNo4
        '
        Me.lblNo4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo4.Location = New System.Drawing.Point(23, 157)
        Me.lblNo4.Name = "lblNo4"
        Me.lblNo4.Size = New System.Drawing.Size(24, 16)
        Me.lblNo4.TabIndex = 34
        Me.lblNo4.Text = "04"
        '
        'lblSumi3
        '
        Me.lblSumi3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi3.Location = New System.Drawing.Point(352, 130)
        Me.lblSumi3.Name = "lblSumi3"
        Me.lblSumi3.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi3.TabIndex = 33
        Me.lblSumi3.Text = "済"
        '
        'optSelect3
        '
        Me.optSelect3.Location = New System.Drawing.Point(56, 126)
        Me.optSelect3.Name = "optSelect3"
        Me.optSelect3.Size = New System.Drawing.Size(24, 24)
        Me.optSelect3.TabIndex = 31
        '
        'lblNo3
        '
        Me.lblNo3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo3.Location = New System.Drawing.Point(23, 130)
        Me.lblNo3.Name = "lblNo3"
        Me.lblNo3.Size = New System.Drawing.Size(24, 16)
        Me.lblNo3.TabIndex = 30
        Me.lblNo3.Text = "03"
        '
        'lblSumi2
        '
        Me.lblSumi2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi2.Location = New System.Drawing.Point(352, 102)
        Me.lblSumi2.Name = "lblSumi2"
        Me.lblSumi2.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi2.TabIndex = 29
        Me.lblSumi2.Text = "済"
        '
        'optSelect2
        '
        Me.optSelect2.Location = New System.Drawing.Point(56, 99)
        Me.optSelect2.Name = "optSelect2"
        Me.optSelect2.Size = New System.Drawing.Size(24, 24)
        Me.optSelect2.TabIndex = 27
        '
        'lblNo2
        '
        Me.lblNo2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNo2.Location = New System.Drawing.Point(23, 103)
        Me.lblNo2.Name = "lblNo2"
        Me.lblNo2.Size = New System.Drawing.Size(24, 16)
        Me.lblNo2.TabIndex = 26
        Me.lblNo2.Text = "02"
        '
        'lblSumi1
        '
        Me.lblSumi1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumi1.Location = New System.Drawing.Point(352, 75)
        Me.lblSumi1.Name = "lblSumi1"
        Me.lblSumi1.Size = New System.Drawing.Size(24, 16)
        Me.lblSumi1.TabIndex = 25
        Me.lblSumi1.Text = "済"
        '
        'txtFingerInfo1
        '
        Me.txtFingerInfo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFingerInfo1.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFingerInfo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFingerInfo1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFingerInfo1.Location = New System.Drawing.Point(88, 70)
        Me.txtFingerInfo1.MaxLength = 30
        Me.txtFingerInfo1.Name = "txtFingerInfo1"
        Me.txtFingerInfo1.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, GrapeCity.Win.Input.KeyActions), CType(2, GrapeCity.Win.Input.KeyActions)})
        Me.txtFingerInfo1.Size = New System.Drawing.Size(256, 24)
        Me.txtFingerInfo1.TabIndex = 1
        '
        'optSelect1
        '
        Me.optSelect1.Location = New System.Drawing.Point(57, 71)
        Me.optSelect1.Name = "optSelect1"
        Me.optSelect1.Size = New System.Drawing.Size(24, 24)
        Me.optSelect1.TabIndex = 23
        '
        'grpUser
        '
        Me.grpUser.Controls.Add(Me.lblUserNameHyoji)
        Me.grpUser.Controls.Add(Me.lblUserIDHyoji)
        Me.grpUser.Controls.Add(Me.lblUserName)
        Me.grpUser.Controls.Add(Me.lblUserID)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.grpUser.HeaderAppearance = Appearance2
        Me.grpUser.Location = New System.Drawing.Point(56, 88)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(648, 144)
        Me.grpUser.TabIndex = 9
        Me.grpUser.Text = "ユーザ情報"
        '
        'lblUserNameHyoji
        '
        Me.lblUserNameHyoji.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameHyoji.Location = New System.Drawing.Point(184, 88)
        Me.lblUserNameHyoji.Name = "lblUserNameHyoji"
        Me.lblUserNameHyoji.Size = New System.Drawing.Size(264, 24)
        Me.lblUserNameHyoji.TabIndex = 8
        Me.lblUserNameHyoji.Text = "名前"
        '
        'lblUserIDHyoji
        '
        Me.lblUserIDHyoji.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserIDHyoji.Location = New System.Drawing.Point(184, 40)
        Me.lblUserIDHyoji.Name = "lblUserIDHyoji"
        Me.lblUserIDHyoji.Size = New System.Drawing.Size(264, 24)
        Me.lblUserIDHyoji.TabIndex = 7
        Me.lblUserIDHyoji.Text = "ID"
        '
        'lblUserName
        '
        Me.lblUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblUserName.Location = New System.Drawing.Point(24, 88)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(152, 24)
        Me.lblUserName.TabIndex = 4
        Me.lblUserName.Text = "ユーザ名        　："
        '
        'lblUserID
        '
        Me.lblUserID.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.lblUserID.Location = New System.Drawing.Point(24, 40)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(152, 24)
        Me.lblUserID.TabIndex = 3
        Me.lblUserID.Text = "ユーザID        　："
        '
        'frmCmmePAPJohmonMaintenance
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 15)
        Me.AutoScroll = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1018, 698)
        Me.Controls.Add(Me.grpUser)
        Me.Controls.Add(Me.grpFingerInfo)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.lblKoteiGuide)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnTest)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmCmmePAPJohmonMaintenance"
        Me.Text = "e-PAP静紋メンテナンス"
        CType(Me.grpFingerInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFingerInfo.ResumeLayout(False)
        CType(Me.txtFingerInfo10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFingerInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
