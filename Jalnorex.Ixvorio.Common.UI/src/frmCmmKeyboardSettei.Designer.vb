<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.5")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmKeyboardSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmKeyboardSettei))
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.staKeyboardSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.uclFixGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide()
        Me.uclKeyboardSetteiHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.gpbNumLockKeySettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblNumLockOkikaeSettei2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblNumLockOkikaeSettei1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkNumLockOkikaeSettei0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbNumLockSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.gpbOnOffTsuchi = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optOnOffTsuchi2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optOnOffTsuchi0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optOnOffTsuchi1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.gpbOnOffDisable = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optOnOffDisable1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optOnOffDisable0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optNumLockSettei2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optNumLockSettei1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optNumLockSettei0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.gpbAllSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.chkAllSettei0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.gpbZaiShiwakeInputTenKeySettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optZaiShiwakeInputTenKeySettei2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optZaiShiwakeInputTenKeySettei1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optZaiShiwakeInputTenKeySettei0 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        CType(Me.gpbNumLockKeySettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbNumLockKeySettei.SuspendLayout()
        CType(Me.chkNumLockOkikaeSettei0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbNumLockSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbNumLockSettei.SuspendLayout()
        CType(Me.gpbOnOffTsuchi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOnOffTsuchi.SuspendLayout()
        CType(Me.gpbOnOffDisable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOnOffDisable.SuspendLayout()
        CType(Me.gpbAllSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAllSettei.SuspendLayout()
        CType(Me.chkAllSettei0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbZaiShiwakeInputTenKeySettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbZaiShiwakeInputTenKeySettei.SuspendLayout()
        Me.SuspendLayout()
        '
        'staKeyboardSettei
        '
        Me.staKeyboardSettei.Location = New System.Drawing.Point(0, 672)
        Me.staKeyboardSettei.Name = "staKeyboardSettei"
        Me.staKeyboardSettei.Size = New System.Drawing.Size(1016, 24)
        Me.staKeyboardSettei.StatusPanelLoad = ""
        Me.staKeyboardSettei.TabIndex = 5
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F2Enabled = False
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 634)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF12KeyText = "全終了"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 6
        Me.uclBaseFunction.TabStop = False
        '
        'uclFixGuide
        '
        Me.uclFixGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.uclFixGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.uclFixGuide.FixGuideString = resources.GetString("uclFixGuide.FixGuideString")
        Me.uclFixGuide.Location = New System.Drawing.Point(0, 559)
        Me.uclFixGuide.Name = "uclFixGuide"
        Me.uclFixGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.uclFixGuide.Size = New System.Drawing.Size(1016, 75)
        Me.uclFixGuide.TabIndex = 443
        Me.uclFixGuide.TabStop = False
        Me.uclFixGuide.UseConfirmArea = False
        '
        'uclKeyboardSetteiHeader
        '
        Me.uclKeyboardSetteiHeader.ActiveSubSystem = ""
        Me.uclKeyboardSetteiHeader.BackColor = System.Drawing.Color.White
        Me.uclKeyboardSetteiHeader.ColumnColor = System.Drawing.Color.White
        Me.uclKeyboardSetteiHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclKeyboardSetteiHeader.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclKeyboardSetteiHeader.GyomuName = "キーボード設定"
        Me.uclKeyboardSetteiHeader.IsDisplayKomonInfo = False
        Me.uclKeyboardSetteiHeader.IsKanendo = False
        Me.uclKeyboardSetteiHeader.KanendoImage = Nothing
        Me.uclKeyboardSetteiHeader.KomonKubun = CType(1, Short)
        Me.uclKeyboardSetteiHeader.KomonName = ""
        Me.uclKeyboardSetteiHeader.KomonNumber = ""
        Me.uclKeyboardSetteiHeader.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclKeyboardSetteiHeader.Location = New System.Drawing.Point(0, 0)
        Me.uclKeyboardSetteiHeader.Name = "uclKeyboardSetteiHeader"
        Me.uclKeyboardSetteiHeader.NendoFrom = ""
        Me.uclKeyboardSetteiHeader.NendoTo = ""
        Me.uclKeyboardSetteiHeader.Size = New System.Drawing.Size(1016, 36)
        Me.uclKeyboardSetteiHeader.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclKeyboardSetteiHeader.TabIndex = 444
        Me.uclKeyboardSetteiHeader.TabStop = False
        '
        'gpbNumLockKeySettei
        '
        Me.gpbNumLockKeySettei.Controls.Add(Me.lblNumLockOkikaeSettei2)
        Me.gpbNumLockKeySettei.Controls.Add(Me.lblNumLockOkikaeSettei1)
        Me.gpbNumLockKeySettei.Controls.Add(Me.chkNumLockOkikaeSettei0)
        Me.gpbNumLockKeySettei.Controls.Add(Me.gpbNumLockSettei)
        Me.gpbNumLockKeySettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance37.ForeColor = System.Drawing.Color.Blue
        Me.gpbNumLockKeySettei.HeaderAppearance = Appearance37
        Me.gpbNumLockKeySettei.Location = New System.Drawing.Point(16, 48)
        Me.gpbNumLockKeySettei.Name = "gpbNumLockKeySettei"
        Me.gpbNumLockKeySettei.Size = New System.Drawing.Size(484, 356)
        Me.gpbNumLockKeySettei.TabIndex = 0
        Me.gpbNumLockKeySettei.Text = "NumLockキー設定（マシン単位）    ※Windowsソフト全般で有効"
        '
        'lblNumLockOkikaeSettei2
        '
        Appearance2.TextVAlignAsString = "Top"
        Me.lblNumLockOkikaeSettei2.Appearance = Appearance2
        Me.lblNumLockOkikaeSettei2.Location = New System.Drawing.Point(63, 321)
        Me.lblNumLockOkikaeSettei2.Name = "lblNumLockOkikaeSettei2"
        Me.lblNumLockOkikaeSettei2.Size = New System.Drawing.Size(179, 19)
        Me.lblNumLockOkikaeSettei2.TabIndex = 449
        Me.lblNumLockOkikaeSettei2.Text = "設定の時のみ利用できます"
        '
        'lblNumLockOkikaeSettei1
        '
        Appearance3.TextVAlignAsString = "Top"
        Me.lblNumLockOkikaeSettei1.Appearance = Appearance3
        Me.lblNumLockOkikaeSettei1.Location = New System.Drawing.Point(48, 303)
        Me.lblNumLockOkikaeSettei1.Name = "lblNumLockOkikaeSettei1"
        Me.lblNumLockOkikaeSettei1.Size = New System.Drawing.Size(420, 19)
        Me.lblNumLockOkikaeSettei1.TabIndex = 448
        Me.lblNumLockOkikaeSettei1.Text = "※NumLockの動作設定で「オン／オフ状態の変更を無効にする」"
        '
        'chkNumLockOkikaeSettei0
        '
        Appearance4.FontData.BoldAsString = "False"
        Appearance4.FontData.ItalicAsString = "False"
        Appearance4.FontData.Name = "MS UI Gothic"
        Appearance4.FontData.SizeInPoints = 11.25!
        Appearance4.FontData.StrikeoutAsString = "False"
        Appearance4.FontData.UnderlineAsString = "False"
        Me.chkNumLockOkikaeSettei0.Appearance = Appearance4
        Me.chkNumLockOkikaeSettei0.AutoSize = True
        Me.chkNumLockOkikaeSettei0.Location = New System.Drawing.Point(32, 284)
        Me.chkNumLockOkikaeSettei0.Name = "chkNumLockOkikaeSettei0"
        Me.chkNumLockOkikaeSettei0.Size = New System.Drawing.Size(332, 20)
        Me.chkNumLockOkikaeSettei0.TabIndex = 2
        Me.chkNumLockOkikaeSettei0.Text = "NumLockを[Shift+Tab]（前項目戻り）に置き換える"
        '
        'gpbNumLockSettei
        '
        Me.gpbNumLockSettei.Controls.Add(Me.gpbOnOffTsuchi)
        Me.gpbNumLockSettei.Controls.Add(Me.gpbOnOffDisable)
        Me.gpbNumLockSettei.Controls.Add(Me.optNumLockSettei2)
        Me.gpbNumLockSettei.Controls.Add(Me.optNumLockSettei1)
        Me.gpbNumLockSettei.Controls.Add(Me.optNumLockSettei0)
        Me.gpbNumLockSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbNumLockSettei.HeaderAppearance = Appearance1
        Me.gpbNumLockSettei.Location = New System.Drawing.Point(16, 32)
        Me.gpbNumLockSettei.Name = "gpbNumLockSettei"
        Me.gpbNumLockSettei.Size = New System.Drawing.Size(452, 251)
        Me.gpbNumLockSettei.TabIndex = 1
        Me.gpbNumLockSettei.Text = "NumLockの動作設定"
        '
        'gpbOnOffTsuchi
        '
        Me.gpbOnOffTsuchi.Controls.Add(Me.optOnOffTsuchi2)
        Me.gpbOnOffTsuchi.Controls.Add(Me.optOnOffTsuchi0)
        Me.gpbOnOffTsuchi.Controls.Add(Me.optOnOffTsuchi1)
        Me.gpbOnOffTsuchi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.gpbOnOffTsuchi.HeaderAppearance = Appearance5
        Me.gpbOnOffTsuchi.Location = New System.Drawing.Point(32, 168)
        Me.gpbOnOffTsuchi.Name = "gpbOnOffTsuchi"
        Me.gpbOnOffTsuchi.Size = New System.Drawing.Size(232, 69)
        Me.gpbOnOffTsuchi.TabIndex = 4
        '
        'optOnOffTsuchi2
        '
        Me.optOnOffTsuchi2.AutoSize = True
        Me.optOnOffTsuchi2.Location = New System.Drawing.Point(8, 45)
        Me.optOnOffTsuchi2.Name = "optOnOffTsuchi2"
        Me.optOnOffTsuchi2.Size = New System.Drawing.Size(167, 19)
        Me.optOnOffTsuchi2.TabIndex = 2
        Me.optOnOffTsuchi2.TabStop = True
        Me.optOnOffTsuchi2.Text = "オン／オフ両方通知する"
        Me.optOnOffTsuchi2.UseVisualStyleBackColor = True
        '
        'optOnOffTsuchi0
        '
        Me.optOnOffTsuchi0.AutoSize = True
        Me.optOnOffTsuchi0.Location = New System.Drawing.Point(8, 3)
        Me.optOnOffTsuchi0.Name = "optOnOffTsuchi0"
        Me.optOnOffTsuchi0.Size = New System.Drawing.Size(157, 19)
        Me.optOnOffTsuchi0.TabIndex = 0
        Me.optOnOffTsuchi0.TabStop = True
        Me.optOnOffTsuchi0.Text = "オンになったら通知する"
        Me.optOnOffTsuchi0.UseVisualStyleBackColor = True
        '
        'optOnOffTsuchi1
        '
        Me.optOnOffTsuchi1.AutoSize = True
        Me.optOnOffTsuchi1.Location = New System.Drawing.Point(8, 24)
        Me.optOnOffTsuchi1.Name = "optOnOffTsuchi1"
        Me.optOnOffTsuchi1.Size = New System.Drawing.Size(156, 19)
        Me.optOnOffTsuchi1.TabIndex = 1
        Me.optOnOffTsuchi1.TabStop = True
        Me.optOnOffTsuchi1.Text = "オフになったら通知する"
        Me.optOnOffTsuchi1.UseVisualStyleBackColor = True
        '
        'gpbOnOffDisable
        '
        Me.gpbOnOffDisable.Controls.Add(Me.optOnOffDisable1)
        Me.gpbOnOffDisable.Controls.Add(Me.optOnOffDisable0)
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbOnOffDisable.HeaderAppearance = Appearance6
        Me.gpbOnOffDisable.Location = New System.Drawing.Point(32, 88)
        Me.gpbOnOffDisable.Name = "gpbOnOffDisable"
        Me.gpbOnOffDisable.Size = New System.Drawing.Size(232, 48)
        Me.gpbOnOffDisable.TabIndex = 2
        '
        'optOnOffDisable1
        '
        Me.optOnOffDisable1.AutoSize = True
        Me.optOnOffDisable1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optOnOffDisable1.Location = New System.Drawing.Point(8, 24)
        Me.optOnOffDisable1.Name = "optOnOffDisable1"
        Me.optOnOffDisable1.Size = New System.Drawing.Size(168, 19)
        Me.optOnOffDisable1.TabIndex = 1
        Me.optOnOffDisable1.TabStop = True
        Me.optOnOffDisable1.Text = "常時オフ(ノートＰＣ向け)"
        Me.optOnOffDisable1.UseVisualStyleBackColor = True
        '
        'optOnOffDisable0
        '
        Me.optOnOffDisable0.AutoSize = True
        Me.optOnOffDisable0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optOnOffDisable0.Location = New System.Drawing.Point(8, 3)
        Me.optOnOffDisable0.Name = "optOnOffDisable0"
        Me.optOnOffDisable0.Size = New System.Drawing.Size(200, 19)
        Me.optOnOffDisable0.TabIndex = 0
        Me.optOnOffDisable0.TabStop = True
        Me.optOnOffDisable0.Text = "常時オン(デスクトップＰＣ向け)"
        Me.optOnOffDisable0.UseVisualStyleBackColor = True
        '
        'optNumLockSettei2
        '
        Me.optNumLockSettei2.AutoSize = True
        Me.optNumLockSettei2.Location = New System.Drawing.Point(16, 144)
        Me.optNumLockSettei2.Name = "optNumLockSettei2"
        Me.optNumLockSettei2.Size = New System.Drawing.Size(236, 19)
        Me.optNumLockSettei2.TabIndex = 3
        Me.optNumLockSettei2.TabStop = True
        Me.optNumLockSettei2.Text = "オン／オフ状態の変更時に通知する"
        Me.optNumLockSettei2.UseVisualStyleBackColor = True
        '
        'optNumLockSettei1
        '
        Me.optNumLockSettei1.AutoSize = True
        Me.optNumLockSettei1.Location = New System.Drawing.Point(16, 64)
        Me.optNumLockSettei1.Name = "optNumLockSettei1"
        Me.optNumLockSettei1.Size = New System.Drawing.Size(232, 19)
        Me.optNumLockSettei1.TabIndex = 1
        Me.optNumLockSettei1.TabStop = True
        Me.optNumLockSettei1.Text = "オン／オフ状態の変更を無効にする"
        Me.optNumLockSettei1.UseVisualStyleBackColor = True
        '
        'optNumLockSettei0
        '
        Me.optNumLockSettei0.AutoSize = True
        Me.optNumLockSettei0.Location = New System.Drawing.Point(16, 32)
        Me.optNumLockSettei0.Name = "optNumLockSettei0"
        Me.optNumLockSettei0.Size = New System.Drawing.Size(187, 19)
        Me.optNumLockSettei0.TabIndex = 0
        Me.optNumLockSettei0.TabStop = True
        Me.optNumLockSettei0.Text = "Windows標準の動作にする"
        Me.optNumLockSettei0.UseVisualStyleBackColor = True
        '
        'gpbAllSettei
        '
        Me.gpbAllSettei.Controls.Add(Me.chkAllSettei0)
        Me.gpbAllSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance7.ForeColor = System.Drawing.Color.Blue
        Me.gpbAllSettei.HeaderAppearance = Appearance7
        Me.gpbAllSettei.Location = New System.Drawing.Point(516, 48)
        Me.gpbAllSettei.Name = "gpbAllSettei"
        Me.gpbAllSettei.Size = New System.Drawing.Size(484, 56)
        Me.gpbAllSettei.TabIndex = 1
        Me.gpbAllSettei.Text = "全般設定（マシン単位）    ※e-PAPで有効"
        '
        'chkAllSettei0
        '
        Appearance9.FontData.BoldAsString = "False"
        Appearance9.FontData.ItalicAsString = "False"
        Appearance9.FontData.Name = "MS UI Gothic"
        Appearance9.FontData.SizeInPoints = 11.25!
        Appearance9.FontData.StrikeoutAsString = "False"
        Appearance9.FontData.UnderlineAsString = "False"
        Me.chkAllSettei0.Appearance = Appearance9
        Me.chkAllSettei0.AutoSize = True
        Me.chkAllSettei0.Location = New System.Drawing.Point(24, 24)
        Me.chkAllSettei0.Name = "chkAllSettei0"
        Me.chkAllSettei0.Size = New System.Drawing.Size(287, 20)
        Me.chkAllSettei0.TabIndex = 0
        Me.chkAllSettei0.Text = "キーボードの右側[Ctrl]を[F10]に置き換える"
        '
        'gpbZaiShiwakeInputTenKeySettei
        '
        Me.gpbZaiShiwakeInputTenKeySettei.Controls.Add(Me.optZaiShiwakeInputTenKeySettei2)
        Me.gpbZaiShiwakeInputTenKeySettei.Controls.Add(Me.optZaiShiwakeInputTenKeySettei1)
        Me.gpbZaiShiwakeInputTenKeySettei.Controls.Add(Me.optZaiShiwakeInputTenKeySettei0)
        Me.gpbZaiShiwakeInputTenKeySettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Me.gpbZaiShiwakeInputTenKeySettei.HeaderAppearance = Appearance8
        Me.gpbZaiShiwakeInputTenKeySettei.Location = New System.Drawing.Point(516, 120)
        Me.gpbZaiShiwakeInputTenKeySettei.Name = "gpbZaiShiwakeInputTenKeySettei"
        Me.gpbZaiShiwakeInputTenKeySettei.Size = New System.Drawing.Size(484, 115)
        Me.gpbZaiShiwakeInputTenKeySettei.TabIndex = 2
        Me.gpbZaiShiwakeInputTenKeySettei.Text = "財務会計 仕訳入力テンキー[ . ] 設定（マシン単位）"
        '
        'optZaiShiwakeInputTenKeySettei2
        '
        Me.optZaiShiwakeInputTenKeySettei2.AutoSize = True
        Me.optZaiShiwakeInputTenKeySettei2.Location = New System.Drawing.Point(24, 80)
        Me.optZaiShiwakeInputTenKeySettei2.Name = "optZaiShiwakeInputTenKeySettei2"
        Me.optZaiShiwakeInputTenKeySettei2.Size = New System.Drawing.Size(273, 19)
        Me.optZaiShiwakeInputTenKeySettei2.TabIndex = 2
        Me.optZaiShiwakeInputTenKeySettei2.TabStop = True
        Me.optZaiShiwakeInputTenKeySettei2.Text = "テンキー[ . ]（ピリオド）を[000]に置き換える"
        Me.optZaiShiwakeInputTenKeySettei2.UseVisualStyleBackColor = True
        '
        'optZaiShiwakeInputTenKeySettei1
        '
        Me.optZaiShiwakeInputTenKeySettei1.AutoSize = True
        Me.optZaiShiwakeInputTenKeySettei1.Location = New System.Drawing.Point(24, 56)
        Me.optZaiShiwakeInputTenKeySettei1.Name = "optZaiShiwakeInputTenKeySettei1"
        Me.optZaiShiwakeInputTenKeySettei1.Size = New System.Drawing.Size(265, 19)
        Me.optZaiShiwakeInputTenKeySettei1.TabIndex = 1
        Me.optZaiShiwakeInputTenKeySettei1.TabStop = True
        Me.optZaiShiwakeInputTenKeySettei1.Text = "テンキー[ . ]（ピリオド）を[00]に置き換える"
        Me.optZaiShiwakeInputTenKeySettei1.UseVisualStyleBackColor = True
        '
        'optZaiShiwakeInputTenKeySettei0
        '
        Me.optZaiShiwakeInputTenKeySettei0.AutoSize = True
        Me.optZaiShiwakeInputTenKeySettei0.Location = New System.Drawing.Point(24, 32)
        Me.optZaiShiwakeInputTenKeySettei0.Name = "optZaiShiwakeInputTenKeySettei0"
        Me.optZaiShiwakeInputTenKeySettei0.Size = New System.Drawing.Size(187, 19)
        Me.optZaiShiwakeInputTenKeySettei0.TabIndex = 0
        Me.optZaiShiwakeInputTenKeySettei0.TabStop = True
        Me.optZaiShiwakeInputTenKeySettei0.Text = "Windows標準の動作にする"
        Me.optZaiShiwakeInputTenKeySettei0.UseVisualStyleBackColor = True
        '
        'frmCmmKeyboardSettei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbZaiShiwakeInputTenKeySettei)
        Me.Controls.Add(Me.gpbAllSettei)
        Me.Controls.Add(Me.gpbNumLockKeySettei)
        Me.Controls.Add(Me.uclKeyboardSetteiHeader)
        Me.Controls.Add(Me.uclFixGuide)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staKeyboardSettei)
        Me.Name = "frmCmmKeyboardSettei"
        Me.Text = "キーボード設定"
        CType(Me.gpbNumLockKeySettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbNumLockKeySettei.ResumeLayout(False)
        Me.gpbNumLockKeySettei.PerformLayout()
        CType(Me.chkNumLockOkikaeSettei0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbNumLockSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbNumLockSettei.ResumeLayout(False)
        Me.gpbNumLockSettei.PerformLayout()
        CType(Me.gpbOnOffTsuchi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOnOffTsuchi.ResumeLayout(False)
        Me.gpbOnOffTsuchi.PerformLayout()
        CType(Me.gpbOnOffDisable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOnOffDisable.ResumeLayout(False)
        Me.gpbOnOffDisable.PerformLayout()
        CType(Me.gpbAllSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAllSettei.ResumeLayout(False)
        Me.gpbAllSettei.PerformLayout()
        CType(Me.chkAllSettei0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbZaiShiwakeInputTenKeySettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbZaiShiwakeInputTenKeySettei.ResumeLayout(False)
        Me.gpbZaiShiwakeInputTenKeySettei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents staKeyboardSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents uclFixGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
    Friend WithEvents uclKeyboardSetteiHeader As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents gpbNumLockKeySettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optOnOffDisable0 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optNumLockSettei0 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbAllSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbNumLockSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkNumLockOkikaeSettei0 As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkAllSettei0 As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbZaiShiwakeInputTenKeySettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optOnOffDisable1 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optNumLockSettei1 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optNumLockSettei2 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblNumLockOkikaeSettei1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optOnOffTsuchi1 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optOnOffTsuchi0 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optOnOffTsuchi2 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblNumLockOkikaeSettei2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optZaiShiwakeInputTenKeySettei2 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optZaiShiwakeInputTenKeySettei1 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optZaiShiwakeInputTenKeySettei0 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbOnOffTsuchi As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbOnOffDisable As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
End Class
