Partial Class frmCmmUserEntryWizardKomonsakiPage
    Inherits Jalnorex.Ixvorio.Framework.UI.TreePageBase2

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' 破棄処理(詳しくは「Disposeパターン」等でネット検索して下さい)
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim sheetToolTipDataCollection1 As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmUserEntryWizardKomonsakiPage))
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.guiKamokuGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
        Me.gpbAkasatana = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optAkasatana11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.btnAllClear = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnAllCheck = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.lblTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.dgdKomonsakiList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtKomonsakiList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
        Me.pnlUser = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserIDLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblUserNameLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.gpbSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblSetteiKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optSetteiAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optSetteiKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        CType(Me.gpbAkasatana, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAkasatana.SuspendLayout()
        Me.dgdKomonsakiList.SuspendLayout()
        CType(Me.shtKomonsakiList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSettei.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAffirmation
        '
        Me.btnAffirmation.ExecuteEnterClick = False
        Me.btnAffirmation.TabIndex = 5
        '
        'guiKamokuGuide
        '
        Me.guiKamokuGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.guiKamokuGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.guiKamokuGuide.FixGuideString = ""
        Me.guiKamokuGuide.Location = New System.Drawing.Point(0, 523)
        Me.guiKamokuGuide.Name = "guiKamokuGuide"
        Me.guiKamokuGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.guiKamokuGuide.Size = New System.Drawing.Size(850, 72)
        Me.guiKamokuGuide.TabIndex = 79
        Me.guiKamokuGuide.TabStop = False
        '
        'gpbAkasatana
        '
        Me.gpbAkasatana.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangle
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana11)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana10)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana09)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana08)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana07)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana06)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana05)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana04)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana03)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana02)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana01)
        Me.gpbAkasatana.Controls.Add(Me.optAkasatana00)
        Me.gpbAkasatana.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbAkasatana.HeaderAppearance = appearance2
        Me.gpbAkasatana.Location = New System.Drawing.Point(44, 80)
        Me.gpbAkasatana.Name = "gpbAkasatana"
        Me.gpbAkasatana.Size = New System.Drawing.Size(448, 39)
        Me.gpbAkasatana.TabIndex = 2
        '
        'optAkasatana11
        '
        Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana11.Location = New System.Drawing.Point(389, 8)
        Me.optAkasatana11.Name = "optAkasatana11"
        Me.optAkasatana11.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana11.TabIndex = 11
        Me.optAkasatana11.TabStop = True
        Me.optAkasatana11.Text = "他"
        Me.optAkasatana11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana11.UseVisualStyleBackColor = False
        '
        'optAkasatana10
        '
        Me.optAkasatana10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana10.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana10.Location = New System.Drawing.Point(358, 8)
        Me.optAkasatana10.Name = "optAkasatana10"
        Me.optAkasatana10.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana10.TabIndex = 10
        Me.optAkasatana10.TabStop = True
        Me.optAkasatana10.Text = "わ"
        Me.optAkasatana10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana10.UseVisualStyleBackColor = False
        '
        'optAkasatana09
        '
        Me.optAkasatana09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana09.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana09.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana09.Location = New System.Drawing.Point(327, 8)
        Me.optAkasatana09.Name = "optAkasatana09"
        Me.optAkasatana09.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana09.TabIndex = 9
        Me.optAkasatana09.TabStop = True
        Me.optAkasatana09.Text = "ら"
        Me.optAkasatana09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana09.UseVisualStyleBackColor = False
        '
        'optAkasatana08
        '
        Me.optAkasatana08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana08.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana08.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana08.Location = New System.Drawing.Point(296, 8)
        Me.optAkasatana08.Name = "optAkasatana08"
        Me.optAkasatana08.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana08.TabIndex = 8
        Me.optAkasatana08.TabStop = True
        Me.optAkasatana08.Text = "や"
        Me.optAkasatana08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana08.UseVisualStyleBackColor = False
        '
        'optAkasatana07
        '
        Me.optAkasatana07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana07.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana07.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana07.Location = New System.Drawing.Point(265, 8)
        Me.optAkasatana07.Name = "optAkasatana07"
        Me.optAkasatana07.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana07.TabIndex = 7
        Me.optAkasatana07.TabStop = True
        Me.optAkasatana07.Text = "ま"
        Me.optAkasatana07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana07.UseVisualStyleBackColor = False
        '
        'optAkasatana06
        '
        Me.optAkasatana06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana06.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana06.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana06.Location = New System.Drawing.Point(234, 8)
        Me.optAkasatana06.Name = "optAkasatana06"
        Me.optAkasatana06.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana06.TabIndex = 6
        Me.optAkasatana06.TabStop = True
        Me.optAkasatana06.Text = "は"
        Me.optAkasatana06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana06.UseVisualStyleBackColor = False
        '
        'optAkasatana05
        '
        Me.optAkasatana05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana05.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana05.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana05.Location = New System.Drawing.Point(203, 8)
        Me.optAkasatana05.Name = "optAkasatana05"
        Me.optAkasatana05.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana05.TabIndex = 5
        Me.optAkasatana05.TabStop = True
        Me.optAkasatana05.Text = "な"
        Me.optAkasatana05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana05.UseVisualStyleBackColor = False
        '
        'optAkasatana04
        '
        Me.optAkasatana04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana04.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana04.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana04.Location = New System.Drawing.Point(172, 8)
        Me.optAkasatana04.Name = "optAkasatana04"
        Me.optAkasatana04.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana04.TabIndex = 4
        Me.optAkasatana04.TabStop = True
        Me.optAkasatana04.Text = "た"
        Me.optAkasatana04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana04.UseVisualStyleBackColor = False
        '
        'optAkasatana03
        '
        Me.optAkasatana03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana03.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana03.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana03.Location = New System.Drawing.Point(141, 8)
        Me.optAkasatana03.Name = "optAkasatana03"
        Me.optAkasatana03.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana03.TabIndex = 3
        Me.optAkasatana03.TabStop = True
        Me.optAkasatana03.Text = "さ"
        Me.optAkasatana03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana03.UseVisualStyleBackColor = False
        '
        'optAkasatana02
        '
        Me.optAkasatana02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana02.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana02.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana02.Location = New System.Drawing.Point(110, 8)
        Me.optAkasatana02.Name = "optAkasatana02"
        Me.optAkasatana02.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana02.TabIndex = 2
        Me.optAkasatana02.TabStop = True
        Me.optAkasatana02.Text = "か"
        Me.optAkasatana02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana02.UseVisualStyleBackColor = False
        '
        'optAkasatana01
        '
        Me.optAkasatana01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana01.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana01.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana01.Location = New System.Drawing.Point(79, 8)
        Me.optAkasatana01.Name = "optAkasatana01"
        Me.optAkasatana01.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana01.TabIndex = 1
        Me.optAkasatana01.TabStop = True
        Me.optAkasatana01.Text = "あ"
        Me.optAkasatana01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana01.UseVisualStyleBackColor = False
        '
        'optAkasatana00
        '
        Me.optAkasatana00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana00.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana00.Checked = True
        Me.optAkasatana00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana00.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optAkasatana00.Location = New System.Drawing.Point(12, 8)
        Me.optAkasatana00.Name = "optAkasatana00"
        Me.optAkasatana00.Size = New System.Drawing.Size(68, 24)
        Me.optAkasatana00.TabIndex = 0
        Me.optAkasatana00.TabStop = True
        Me.optAkasatana00.Text = "すべて"
        Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana00.UseVisualStyleBackColor = False
        '
        'btnAllClear
        '
        Me.btnAllClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllClear.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllClear.ExecuteEnterClick = False
        Me.btnAllClear.Location = New System.Drawing.Point(659, 82)
        Me.btnAllClear.MoveShiftEnter = True
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(120, 24)
        Me.btnAllClear.TabIndex = 1
        Me.btnAllClear.Text = "範囲内すべてクリア"
        Me.btnAllClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAllCheck
        '
        Me.btnAllCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllCheck.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllCheck.ExecuteEnterClick = False
        Me.btnAllCheck.Location = New System.Drawing.Point(531, 82)
        Me.btnAllCheck.MoveShiftEnter = True
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(120, 24)
        Me.btnAllCheck.TabIndex = 0
        Me.btnAllCheck.Text = "範囲内すべてチェック"
        Me.btnAllCheck.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitle
        '
        appearance4.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = appearance4
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(16, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(184, 23)
        Me.lblTitle.TabIndex = 85
        Me.lblTitle.Text = "顧問先使用権限"
        '
        'dgdKomonsakiList
        '
        Me.dgdKomonsakiList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdKomonsakiList.Controls.Add(Me.shtKomonsakiList)
        Me.dgdKomonsakiList.Location = New System.Drawing.Point(56, 112)
        Me.dgdKomonsakiList.Name = "dgdKomonsakiList"
        Me.dgdKomonsakiList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdKomonsakiList.ShowTabs = False
        Me.dgdKomonsakiList.Size = New System.Drawing.Size(722, 320)
        Me.dgdKomonsakiList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdKomonsakiList.TabIndex = 3
        '
        'shtKomonsakiList
        '
        Me.shtKomonsakiList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtKomonsakiList.CustomToolTipInfo = sheetToolTipDataCollection1
        Me.shtKomonsakiList.Data = CType(resources.GetObject("shtKomonsakiList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtKomonsakiList.EnterMoveDirection = Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtKomonsakiList.HelpKind = Jalnorex.Ixvorio.Framework.Data.FwkConst.SheetHelpKind.F9
        Me.shtKomonsakiList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtKomonsakiList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtKomonsakiList.Location = New System.Drawing.Point(2, 2)
        Me.shtKomonsakiList.Name = "shtKomonsakiList"
        Me.shtKomonsakiList.Size = New System.Drawing.Size(701, 316)
        Me.shtKomonsakiList.TabIndex = 0
        Me.shtKomonsakiList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'pnlUser
        '
        Me.pnlUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUser.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlUser.Controls.Add(Me.lblUserName)
        Me.pnlUser.Controls.Add(Me.lblUserID)
        Me.pnlUser.Controls.Add(Me.lblUserIDLbl)
        Me.pnlUser.Controls.Add(Me.lblUserNameLbl)
        Me.pnlUser.Location = New System.Drawing.Point(0, 0)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(850, 48)
        Me.pnlUser.TabIndex = 89
        '
        'lblUserName
        '
        appearance1.TextVAlignAsString = "Middle"
        Me.lblUserName.Appearance = appearance1
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(104, 23)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(731, 23)
        Me.lblUserName.TabIndex = 85
        Me.lblUserName.WrapText = False
        '
        'lblUserID
        '
        appearance3.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = appearance3
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(104, 2)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(731, 23)
        Me.lblUserID.TabIndex = 84
        Me.lblUserID.WrapText = False
        '
        'lblUserIDLbl
        '
        appearance5.TextVAlignAsString = "Middle"
        Me.lblUserIDLbl.Appearance = appearance5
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
        appearance7.TextVAlignAsString = "Middle"
        Me.lblUserNameLbl.Appearance = appearance7
        Me.lblUserNameLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameLbl.JustifyFull = True
        Me.lblUserNameLbl.Location = New System.Drawing.Point(32, 23)
        Me.lblUserNameLbl.Name = "lblUserNameLbl"
        Me.lblUserNameLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserNameLbl.TabIndex = 85
        Me.lblUserNameLbl.Text = "ユーザ名："
        '
        'gpbSettei
        '
        Me.gpbSettei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gpbSettei.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangle
        Me.gpbSettei.Controls.Add(Me.lblSetteiKobetu)
        Me.gpbSettei.Controls.Add(Me.optSetteiAll)
        Me.gpbSettei.Controls.Add(Me.optSetteiKobetu)
        Me.gpbSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbSettei.HeaderAppearance = appearance6
        Me.gpbSettei.Location = New System.Drawing.Point(16, 448)
        Me.gpbSettei.Name = "gpbSettei"
        Me.gpbSettei.Size = New System.Drawing.Size(704, 72)
        Me.gpbSettei.TabIndex = 4
        Me.gpbSettei.Text = "選択したユーザに顧問先を使用する権限を設定してください。"
        '
        'lblSetteiKobetu
        '
        appearance8.TextVAlignAsString = "Middle"
        Me.lblSetteiKobetu.Appearance = appearance8
        Me.lblSetteiKobetu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetteiKobetu.Location = New System.Drawing.Point(280, 48)
        Me.lblSetteiKobetu.Name = "lblSetteiKobetu"
        Me.lblSetteiKobetu.Size = New System.Drawing.Size(376, 24)
        Me.lblSetteiKobetu.TabIndex = 2
        Me.lblSetteiKobetu.Text = "※こちらを選択すると<<一覧>>がチェックできるようになります。"
        '
        'optSetteiAll
        '
        Me.optSetteiAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSetteiAll.Location = New System.Drawing.Point(24, 24)
        Me.optSetteiAll.Name = "optSetteiAll"
        Me.optSetteiAll.Size = New System.Drawing.Size(304, 24)
        Me.optSetteiAll.TabIndex = 0
        Me.optSetteiAll.Text = "すべての顧問先が使用できるように設定する"
        '
        'optSetteiKobetu
        '
        Me.optSetteiKobetu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSetteiKobetu.Location = New System.Drawing.Point(24, 48)
        Me.optSetteiKobetu.Name = "optSetteiKobetu"
        Me.optSetteiKobetu.Size = New System.Drawing.Size(248, 24)
        Me.optSetteiKobetu.TabIndex = 1
        Me.optSetteiKobetu.Text = "使用できる顧問先を個別に設定する"
        '
        'frmCmmUserEntryWizardKomonsakiPage
        '
        Me.Controls.Add(Me.gpbSettei)
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.dgdKomonsakiList)
        Me.Controls.Add(Me.btnAllClear)
        Me.Controls.Add(Me.btnAllCheck)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.gpbAkasatana)
        Me.Controls.Add(Me.guiKamokuGuide)
        Me.Name = "frmCmmUserEntryWizardKomonsakiPage"
        Me.Controls.SetChildIndex(Me.guiKamokuGuide, 0)
        Me.Controls.SetChildIndex(Me.btnAffirmation, 0)
        Me.Controls.SetChildIndex(Me.gpbAkasatana, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.btnAllCheck, 0)
        Me.Controls.SetChildIndex(Me.btnAllClear, 0)
        Me.Controls.SetChildIndex(Me.dgdKomonsakiList, 0)
        Me.Controls.SetChildIndex(Me.pnlUser, 0)
        Me.Controls.SetChildIndex(Me.gpbSettei, 0)
        CType(Me.gpbAkasatana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAkasatana.ResumeLayout(False)
        Me.dgdKomonsakiList.ResumeLayout(False)
        CType(Me.shtKomonsakiList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSettei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents guiKamokuGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
    Friend WithEvents optAkasatana11 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana10 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana09 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana08 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana07 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana06 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana05 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana04 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana03 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana02 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana01 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana00 As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents btnAllClear As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnAllCheck As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents pnlUser As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblUserName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDLbl As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameLbl As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents dgdKomonsakiList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents optSetteiAll As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optSetteiKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblSetteiKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtKomonsakiList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
    Friend WithEvents gpbAkasatana As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents gpbSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
End Class
