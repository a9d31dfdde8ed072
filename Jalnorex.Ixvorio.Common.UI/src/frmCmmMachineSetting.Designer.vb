Partial Class frmCmmMachineSetting
    Inherits Framework.UI.FormBase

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
    Friend WithEvents uclHeaderControl As Framework.UI.JalnorexHeaderControl
    Friend WithEvents uclFunctionControl As Framework.UI.JalnorexFunctionControl
    Friend WithEvents gpbUseBeep As Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbFormSize As Framework.UI.JalnorexGroupBox
    Friend WithEvents uclFixGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents optUseBeep As Framework.UI.JalnorexRadioButton
    Friend WithEvents optNotUseBeep As Framework.UI.JalnorexRadioButton
    Friend WithEvents optMiddle As Framework.UI.JalnorexRadioButton
    Friend WithEvents optStandard As Framework.UI.JalnorexRadioButton
    Friend WithEvents optLarge As Framework.UI.JalnorexRadioButton
    Friend WithEvents grpMouseSetting As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnMouseSetting As Framework.UI.JalnorexButton
    Friend WithEvents btnScreenSetting As Framework.UI.JalnorexButton
    Friend WithEvents gpbKamokuIMEMode As Framework.UI.JalnorexGroupBox
    Friend WithEvents optIMEOff As Framework.UI.JalnorexRadioButton
    Friend WithEvents optIMEKatakanaHalf As Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbFormSizeSet As Framework.UI.JalnorexGroupBox
    Friend WithEvents optPreviousFormSize As Framework.UI.JalnorexRadioButton
    Friend WithEvents optLastClosedSize As Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbShiwakeColor As Framework.UI.JalnorexGroupBox
    Friend WithEvents optMidorikuro As Framework.UI.JalnorexRadioButton
    Friend WithEvents optShirokuro As Framework.UI.JalnorexRadioButton
    Friend WithEvents optHyojun As Framework.UI.JalnorexRadioButton
    Friend WithEvents btnDefaultSize As Framework.UI.JalnorexButton
    Friend WithEvents gpbShiwakeKingakuZeroInput As Framework.UI.JalnorexGroupBox
    Friend WithEvents optShiwakeKingakuZeroInputKbn1 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optShiwakeKingakuZeroInputKbn0 As Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbShiwakeKingakuMinusInput As Framework.UI.JalnorexGroupBox
    Friend WithEvents optShiwakeKingakuMinusInputKbn1 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optShiwakeKingakuMinusInputKbn0 As Framework.UI.JalnorexRadioButton
    Friend WithEvents btnWindowSetting As Framework.UI.JalnorexButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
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
        Me.uclHeaderControl = New Framework.UI.JalnorexHeaderControl()
        Me.JalnorexStatusBar1 = New Framework.UI.JalnorexStatusBar()
        Me.uclFunctionControl = New Framework.UI.JalnorexFunctionControl()
        Me.gpbUseBeep = New Framework.UI.JalnorexGroupBox()
        Me.optNotUseBeep = New Framework.UI.JalnorexRadioButton()
        Me.optUseBeep = New Framework.UI.JalnorexRadioButton()
        Me.gpbFormSize = New Framework.UI.JalnorexGroupBox()
        Me.optLarge = New Framework.UI.JalnorexRadioButton()
        Me.optMiddle = New Framework.UI.JalnorexRadioButton()
        Me.optStandard = New Framework.UI.JalnorexRadioButton()
        Me.grpMouseSetting = New Framework.UI.JalnorexGroupBox()
        Me.btnMouseSetting = New Framework.UI.JalnorexButton()
        Me.btnScreenSetting = New Framework.UI.JalnorexButton()
        Me.btnWindowSetting = New Framework.UI.JalnorexButton()
        Me.gpbKamokuIMEMode = New Framework.UI.JalnorexGroupBox()
        Me.optIMEOff = New Framework.UI.JalnorexRadioButton()
        Me.optIMEKatakanaHalf = New Framework.UI.JalnorexRadioButton()
        Me.gpbFormSizeSet = New Framework.UI.JalnorexGroupBox()
        Me.btnDefaultSize = New Framework.UI.JalnorexButton()
        Me.optPreviousFormSize = New Framework.UI.JalnorexRadioButton()
        Me.optLastClosedSize = New Framework.UI.JalnorexRadioButton()
        Me.gpbShiwakeColor = New Framework.UI.JalnorexGroupBox()
        Me.optMidorikuro = New Framework.UI.JalnorexRadioButton()
        Me.optShirokuro = New Framework.UI.JalnorexRadioButton()
        Me.optHyojun = New Framework.UI.JalnorexRadioButton()
        Me.gpbShiwakeKingakuZeroInput = New Framework.UI.JalnorexGroupBox()
        Me.optShiwakeKingakuZeroInputKbn1 = New Framework.UI.JalnorexRadioButton()
        Me.optShiwakeKingakuZeroInputKbn0 = New Framework.UI.JalnorexRadioButton()
        Me.gpbShiwakeKingakuMinusInput = New Framework.UI.JalnorexGroupBox()
        Me.optShiwakeKingakuMinusInputKbn1 = New Framework.UI.JalnorexRadioButton()
        Me.optShiwakeKingakuMinusInputKbn0 = New Framework.UI.JalnorexRadioButton()
        CType(Me.gpbUseBeep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbUseBeep.SuspendLayout()
        CType(Me.gpbFormSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbFormSize.SuspendLayout()
        CType(Me.grpMouseSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMouseSetting.SuspendLayout()
        CType(Me.gpbKamokuIMEMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbKamokuIMEMode.SuspendLayout()
        CType(Me.gpbFormSizeSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbFormSizeSet.SuspendLayout()
        CType(Me.gpbShiwakeColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbShiwakeColor.SuspendLayout()
        CType(Me.gpbShiwakeKingakuZeroInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbShiwakeKingakuZeroInput.SuspendLayout()
        CType(Me.gpbShiwakeKingakuMinusInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbShiwakeKingakuMinusInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclHeaderControl
        '
        Me.uclHeaderControl.ActiveSubSystem = ""
        Me.uclHeaderControl.BackColor = System.Drawing.Color.White
        Me.uclHeaderControl.ColumnColor = System.Drawing.Color.White
        Me.uclHeaderControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclHeaderControl.FormTitle = "環境設定"
        Me.uclHeaderControl.GyomuName = "環境設定"
        Me.uclHeaderControl.IsDisplayBtnTodokede = False
        Me.uclHeaderControl.IsDisplayKomonInfo = False
        Me.uclHeaderControl.IsKanendo = False
        Me.uclHeaderControl.KanendoImage = Nothing
        Me.uclHeaderControl.KomonKubun = 1
        Me.uclHeaderControl.KomonName = ""
        Me.uclHeaderControl.KomonNumber = ""
        Me.uclHeaderControl.KubunColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclHeaderControl.Location = New System.Drawing.Point(0, 0)
        Me.uclHeaderControl.Name = "uclHeaderControl"
        Me.uclHeaderControl.NendoFrom = ""
        Me.uclHeaderControl.NendoTo = ""
        Me.uclHeaderControl.Size = New System.Drawing.Size(1016, 36)
        Me.uclHeaderControl.SubSystemColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclHeaderControl.TabIndex = 10
        Me.uclHeaderControl.TabStop = False
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 674)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 22)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 7
        '
        'uclFunctionControl
        '
        Me.uclFunctionControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclFunctionControl.F12KeyText = "終了"
        Me.uclFunctionControl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclFunctionControl.Location = New System.Drawing.Point(0, 636)
        Me.uclFunctionControl.Name = "uclFunctionControl"
        Me.uclFunctionControl.SF12KeyText = "全終了"
        Me.uclFunctionControl.Size = New System.Drawing.Size(1016, 38)
        Me.uclFunctionControl.TabIndex = 11
        Me.uclFunctionControl.TabStop = False
        '
        'gpbUseBeep
        '
        Me.gpbUseBeep.Controls.Add(Me.optNotUseBeep)
        Me.gpbUseBeep.Controls.Add(Me.optUseBeep)
        Me.gpbUseBeep.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbUseBeep.ForeColor = System.Drawing.Color.Blue
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbUseBeep.HeaderAppearance = Appearance1
        Me.gpbUseBeep.Location = New System.Drawing.Point(16, 48)
        Me.gpbUseBeep.Name = "gpbUseBeep"
        Me.gpbUseBeep.Size = New System.Drawing.Size(484, 80)
        Me.gpbUseBeep.TabIndex = 0
        Me.gpbUseBeep.Text = "ビープ音の使用有無（Windowsユーザ単位）"
        '
        'optNotUseBeep
        '
        Me.optNotUseBeep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNotUseBeep.Location = New System.Drawing.Point(192, 36)
        Me.optNotUseBeep.Name = "optNotUseBeep"
        Me.optNotUseBeep.Size = New System.Drawing.Size(120, 24)
        Me.optNotUseBeep.TabIndex = 1
        Me.optNotUseBeep.Text = "無し"
        '
        'optUseBeep
        '
        Me.optUseBeep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseBeep.Location = New System.Drawing.Point(52, 36)
        Me.optUseBeep.Name = "optUseBeep"
        Me.optUseBeep.Size = New System.Drawing.Size(120, 24)
        Me.optUseBeep.TabIndex = 0
        Me.optUseBeep.Text = "有り"
        '
        'gpbFormSize
        '
        Me.gpbFormSize.Controls.Add(Me.optLarge)
        Me.gpbFormSize.Controls.Add(Me.optMiddle)
        Me.gpbFormSize.Controls.Add(Me.optStandard)
        Me.gpbFormSize.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbFormSize.ForeColor = System.Drawing.Color.Blue
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbFormSize.HeaderAppearance = Appearance2
        Me.gpbFormSize.Location = New System.Drawing.Point(16, 148)
        Me.gpbFormSize.Name = "gpbFormSize"
        Me.gpbFormSize.Size = New System.Drawing.Size(484, 80)
        Me.gpbFormSize.TabIndex = 1
        Me.gpbFormSize.Text = "画面の拡大機能の使用有無（Windowsユーザ単位）"
        '
        'optLarge
        '
        Me.optLarge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLarge.Location = New System.Drawing.Point(332, 36)
        Me.optLarge.Name = "optLarge"
        Me.optLarge.Size = New System.Drawing.Size(100, 24)
        Me.optLarge.TabIndex = 2
        Me.optLarge.Text = "最大"
        '
        'optMiddle
        '
        Me.optMiddle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMiddle.Location = New System.Drawing.Point(192, 36)
        Me.optMiddle.Name = "optMiddle"
        Me.optMiddle.Size = New System.Drawing.Size(100, 24)
        Me.optMiddle.TabIndex = 1
        Me.optMiddle.Text = "大"
        '
        'optStandard
        '
        Me.optStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStandard.Location = New System.Drawing.Point(52, 36)
        Me.optStandard.Name = "optStandard"
        Me.optStandard.Size = New System.Drawing.Size(100, 24)
        Me.optStandard.TabIndex = 0
        Me.optStandard.Text = "標準"
        '
        'grpMouseSetting
        '
        Me.grpMouseSetting.Controls.Add(Me.btnMouseSetting)
        Me.grpMouseSetting.Controls.Add(Me.btnScreenSetting)
        Me.grpMouseSetting.Controls.Add(Me.btnWindowSetting)
        Me.grpMouseSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpMouseSetting.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.grpMouseSetting.HeaderAppearance = Appearance3
        Me.grpMouseSetting.Location = New System.Drawing.Point(16, 248)
        Me.grpMouseSetting.Name = "grpMouseSetting"
        Me.grpMouseSetting.Size = New System.Drawing.Size(484, 80)
        Me.grpMouseSetting.TabIndex = 2
        Me.grpMouseSetting.Text = "マウスと画面の設定（Windowsユーザ単位）"
        '
        'btnMouseSetting
        '
        Me.btnMouseSetting.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMouseSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMouseSetting.Location = New System.Drawing.Point(25, 28)
        Me.btnMouseSetting.Name = "btnMouseSetting"
        Me.btnMouseSetting.Size = New System.Drawing.Size(128, 36)
        Me.btnMouseSetting.TabIndex = 0
        Me.btnMouseSetting.Text = "マウス設定"
        Me.btnMouseSetting.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnScreenSetting
        '
        Me.btnScreenSetting.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnScreenSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnScreenSetting.Location = New System.Drawing.Point(178, 28)
        Me.btnScreenSetting.Name = "btnScreenSetting"
        Me.btnScreenSetting.Size = New System.Drawing.Size(128, 36)
        Me.btnScreenSetting.TabIndex = 1
        Me.btnScreenSetting.Text = "画面設定"
        Me.btnScreenSetting.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnWindowSetting
        '
        Me.btnWindowSetting.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnWindowSetting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnWindowSetting.Location = New System.Drawing.Point(331, 28)
        Me.btnWindowSetting.Name = "btnWindowSetting"
        Me.btnWindowSetting.Size = New System.Drawing.Size(128, 36)
        Me.btnWindowSetting.TabIndex = 2
        Me.btnWindowSetting.Text = "ウィンドウ設定"
        Me.btnWindowSetting.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gpbKamokuIMEMode
        '
        Me.gpbKamokuIMEMode.Controls.Add(Me.optIMEOff)
        Me.gpbKamokuIMEMode.Controls.Add(Me.optIMEKatakanaHalf)
        Me.gpbKamokuIMEMode.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbKamokuIMEMode.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.gpbKamokuIMEMode.HeaderAppearance = Appearance4
        Me.gpbKamokuIMEMode.Location = New System.Drawing.Point(516, 48)
        Me.gpbKamokuIMEMode.Name = "gpbKamokuIMEMode"
        Me.gpbKamokuIMEMode.Size = New System.Drawing.Size(484, 80)
        Me.gpbKamokuIMEMode.TabIndex = 4
        Me.gpbKamokuIMEMode.Text = "財務会計 科目コード欄の初期IMEモード（Windowsユーザ単位）"
        '
        'optIMEOff
        '
        Me.optIMEOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIMEOff.Location = New System.Drawing.Point(52, 50)
        Me.optIMEOff.Name = "optIMEOff"
        Me.optIMEOff.Size = New System.Drawing.Size(412, 24)
        Me.optIMEOff.TabIndex = 1
        Me.optIMEOff.Text = "数字のみ入力できるモード（テンキーのないキーボードで推奨）"
        '
        'optIMEKatakanaHalf
        '
        Me.optIMEKatakanaHalf.Checked = True
        Me.optIMEKatakanaHalf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIMEKatakanaHalf.Location = New System.Drawing.Point(52, 24)
        Me.optIMEKatakanaHalf.Name = "optIMEKatakanaHalf"
        Me.optIMEKatakanaHalf.Size = New System.Drawing.Size(412, 24)
        Me.optIMEKatakanaHalf.TabIndex = 0
        Me.optIMEKatakanaHalf.TabStop = True
        Me.optIMEKatakanaHalf.Text = "カナ検索をおこなえるモード（テンキーのあるキーボードで推奨）"
        '
        'gpbFormSizeSet
        '
        Me.gpbFormSizeSet.Controls.Add(Me.btnDefaultSize)
        Me.gpbFormSizeSet.Controls.Add(Me.optPreviousFormSize)
        Me.gpbFormSizeSet.Controls.Add(Me.optLastClosedSize)
        Me.gpbFormSizeSet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbFormSizeSet.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Me.gpbFormSizeSet.HeaderAppearance = Appearance5
        Me.gpbFormSizeSet.Location = New System.Drawing.Point(16, 348)
        Me.gpbFormSizeSet.Name = "gpbFormSizeSet"
        Me.gpbFormSizeSet.Size = New System.Drawing.Size(484, 80)
        Me.gpbFormSizeSet.TabIndex = 3
        Me.gpbFormSizeSet.Text = "画面サイズの設定（Windowsユーザ単位）"
        '
        'btnDefaultSize
        '
        Me.btnDefaultSize.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDefaultSize.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDefaultSize.Location = New System.Drawing.Point(331, 27)
        Me.btnDefaultSize.Name = "btnDefaultSize"
        Me.btnDefaultSize.Size = New System.Drawing.Size(128, 36)
        Me.btnDefaultSize.TabIndex = 3
        Me.btnDefaultSize.Text = "全画面初期化"
        Me.btnDefaultSize.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optPreviousFormSize
        '
        Me.optPreviousFormSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPreviousFormSize.Location = New System.Drawing.Point(52, 50)
        Me.optPreviousFormSize.Name = "optPreviousFormSize"
        Me.optPreviousFormSize.Size = New System.Drawing.Size(412, 24)
        Me.optPreviousFormSize.TabIndex = 1
        Me.optPreviousFormSize.Text = "一つ前の画面のサイズを引き継ぐ"
        '
        'optLastClosedSize
        '
        Me.optLastClosedSize.Checked = True
        Me.optLastClosedSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLastClosedSize.Location = New System.Drawing.Point(52, 24)
        Me.optLastClosedSize.Name = "optLastClosedSize"
        Me.optLastClosedSize.Size = New System.Drawing.Size(412, 24)
        Me.optLastClosedSize.TabIndex = 0
        Me.optLastClosedSize.TabStop = True
        Me.optLastClosedSize.Text = "画面毎にサイズを保存する"
        '
        'gpbShiwakeColor
        '
        Me.gpbShiwakeColor.Controls.Add(Me.optMidorikuro)
        Me.gpbShiwakeColor.Controls.Add(Me.optShirokuro)
        Me.gpbShiwakeColor.Controls.Add(Me.optHyojun)
        Me.gpbShiwakeColor.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbShiwakeColor.ForeColor = System.Drawing.Color.Blue
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbShiwakeColor.HeaderAppearance = Appearance6
        Me.gpbShiwakeColor.Location = New System.Drawing.Point(516, 148)
        Me.gpbShiwakeColor.Name = "gpbShiwakeColor"
        Me.gpbShiwakeColor.Size = New System.Drawing.Size(484, 80)
        Me.gpbShiwakeColor.TabIndex = 5
        Me.gpbShiwakeColor.Text = "財務会計 仕訳伝票入力画面の色の設定（Windowsユーザ単位）"
        '
        'optMidorikuro
        '
        Me.optMidorikuro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMidorikuro.Location = New System.Drawing.Point(332, 36)
        Me.optMidorikuro.Name = "optMidorikuro"
        Me.optMidorikuro.Size = New System.Drawing.Size(100, 24)
        Me.optMidorikuro.TabIndex = 2
        Me.optMidorikuro.Text = "緑黒"
        '
        'optShirokuro
        '
        Me.optShirokuro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShirokuro.Location = New System.Drawing.Point(192, 36)
        Me.optShirokuro.Name = "optShirokuro"
        Me.optShirokuro.Size = New System.Drawing.Size(100, 24)
        Me.optShirokuro.TabIndex = 1
        Me.optShirokuro.Text = "白黒"
        '
        'optHyojun
        '
        Me.optHyojun.Checked = True
        Me.optHyojun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optHyojun.Location = New System.Drawing.Point(52, 36)
        Me.optHyojun.Name = "optHyojun"
        Me.optHyojun.Size = New System.Drawing.Size(100, 24)
        Me.optHyojun.TabIndex = 0
        Me.optHyojun.TabStop = True
        Me.optHyojun.Text = "標準"
        '
        'gpbShiwakeKingakuZeroInput
        '
        Me.gpbShiwakeKingakuZeroInput.Controls.Add(Me.optShiwakeKingakuZeroInputKbn1)
        Me.gpbShiwakeKingakuZeroInput.Controls.Add(Me.optShiwakeKingakuZeroInputKbn0)
        Me.gpbShiwakeKingakuZeroInput.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbShiwakeKingakuZeroInput.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColor = System.Drawing.Color.Blue
        Me.gpbShiwakeKingakuZeroInput.HeaderAppearance = Appearance7
        Me.gpbShiwakeKingakuZeroInput.Location = New System.Drawing.Point(516, 248)
        Me.gpbShiwakeKingakuZeroInput.Name = "gpbShiwakeKingakuZeroInput"
        Me.gpbShiwakeKingakuZeroInput.Size = New System.Drawing.Size(484, 80)
        Me.gpbShiwakeKingakuZeroInput.TabIndex = 6
        Me.gpbShiwakeKingakuZeroInput.Text = "財務会計 仕訳伝票入力画面の金額への０円入力(事務所単位)"
        '
        'optShiwakeKingakuZeroInputKbn1
        '
        Me.optShiwakeKingakuZeroInputKbn1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShiwakeKingakuZeroInputKbn1.Location = New System.Drawing.Point(52, 50)
        Me.optShiwakeKingakuZeroInputKbn1.Name = "optShiwakeKingakuZeroInputKbn1"
        Me.optShiwakeKingakuZeroInputKbn1.Size = New System.Drawing.Size(412, 24)
        Me.optShiwakeKingakuZeroInputKbn1.TabIndex = 1
        Me.optShiwakeKingakuZeroInputKbn1.Text = "伝票の金額に０円の入力を許可する"
        '
        'optShiwakeKingakuZeroInputKbn0
        '
        Me.optShiwakeKingakuZeroInputKbn0.Checked = True
        Me.optShiwakeKingakuZeroInputKbn0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShiwakeKingakuZeroInputKbn0.Location = New System.Drawing.Point(52, 24)
        Me.optShiwakeKingakuZeroInputKbn0.Name = "optShiwakeKingakuZeroInputKbn0"
        Me.optShiwakeKingakuZeroInputKbn0.Size = New System.Drawing.Size(412, 24)
        Me.optShiwakeKingakuZeroInputKbn0.TabIndex = 0
        Me.optShiwakeKingakuZeroInputKbn0.TabStop = True
        Me.optShiwakeKingakuZeroInputKbn0.Text = "伝票の金額に０円の入力を許可しない"
        '
        'gpbShiwakeKingakuMinusInput
        '
        Me.gpbShiwakeKingakuMinusInput.Controls.Add(Me.optShiwakeKingakuMinusInputKbn1)
        Me.gpbShiwakeKingakuMinusInput.Controls.Add(Me.optShiwakeKingakuMinusInputKbn0)
        Me.gpbShiwakeKingakuMinusInput.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbShiwakeKingakuMinusInput.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Me.gpbShiwakeKingakuMinusInput.HeaderAppearance = Appearance8
        Me.gpbShiwakeKingakuMinusInput.Location = New System.Drawing.Point(516, 348)
        Me.gpbShiwakeKingakuMinusInput.Name = "gpbShiwakeKingakuMinusInput"
        Me.gpbShiwakeKingakuMinusInput.Size = New System.Drawing.Size(484, 80)
        Me.gpbShiwakeKingakuMinusInput.TabIndex = 7
        Me.gpbShiwakeKingakuMinusInput.Text = "財務会計 仕訳伝票入力画面の金額へのマイナス金額入力(事務所単位)"
        '
        'optShiwakeKingakuMinusInputKbn1
        '
        Me.optShiwakeKingakuMinusInputKbn1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShiwakeKingakuMinusInputKbn1.Location = New System.Drawing.Point(52, 50)
        Me.optShiwakeKingakuMinusInputKbn1.Name = "optShiwakeKingakuMinusInputKbn1"
        Me.optShiwakeKingakuMinusInputKbn1.Size = New System.Drawing.Size(412, 24)
        Me.optShiwakeKingakuMinusInputKbn1.TabIndex = 1
        Me.optShiwakeKingakuMinusInputKbn1.Text = "伝票の金額にマイナス金額の入力を許可する"
        '
        'optShiwakeKingakuMinusInputKbn0
        '
        Me.optShiwakeKingakuMinusInputKbn0.Checked = True
        Me.optShiwakeKingakuMinusInputKbn0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShiwakeKingakuMinusInputKbn0.Location = New System.Drawing.Point(52, 24)
        Me.optShiwakeKingakuMinusInputKbn0.Name = "optShiwakeKingakuMinusInputKbn0"
        Me.optShiwakeKingakuMinusInputKbn0.Size = New System.Drawing.Size(412, 24)
        Me.optShiwakeKingakuMinusInputKbn0.TabIndex = 0
        Me.optShiwakeKingakuMinusInputKbn0.TabStop = True
        Me.optShiwakeKingakuMinusInputKbn0.Text = "伝票の金額にマイナス金額の入力を許可しない"
        '
        'frmCmmMachineSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbShiwakeKingakuMinusInput)
        Me.Controls.Add(Me.gpbShiwakeKingakuZeroInput)
        Me.Controls.Add(Me.gpbShiwakeColor)
        Me.Controls.Add(Me.gpbFormSizeSet)
        Me.Controls.Add(Me.gpbKamokuIMEMode)
        Me.Controls.Add(Me.uclHeaderControl)
        Me.Controls.Add(Me.uclFunctionControl)
        Me.Controls.Add(Me.grpMouseSetting)
        Me.Controls.Add(Me.gpbFormSize)
        Me.Controls.Add(Me.gpbUseBeep)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Name = "frmCmmMachineSetting"
        Me.Text = "環境設定"
        CType(Me.gpbUseBeep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbUseBeep.ResumeLayout(False)
        CType(Me.gpbFormSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbFormSize.ResumeLayout(False)
        CType(Me.grpMouseSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMouseSetting.ResumeLayout(False)
        CType(Me.gpbKamokuIMEMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbKamokuIMEMode.ResumeLayout(False)
        CType(Me.gpbFormSizeSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbFormSizeSet.ResumeLayout(False)
        CType(Me.gpbShiwakeColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbShiwakeColor.ResumeLayout(False)
        CType(Me.gpbShiwakeKingakuZeroInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbShiwakeKingakuZeroInput.ResumeLayout(False)
        CType(Me.gpbShiwakeKingakuMinusInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbShiwakeKingakuMinusInput.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
