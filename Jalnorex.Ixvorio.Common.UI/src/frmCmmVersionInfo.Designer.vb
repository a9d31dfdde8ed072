<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmVersionInfo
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

    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents lblClientDatabaseTitle2 As Framework.UI.JalnorexLabel
    Friend WithEvents lblClientDatabase As Framework.UI.JalnorexLabel
    Friend WithEvents lblClientDatabaseTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblDatabase As Framework.UI.JalnorexLabel
    Friend WithEvents lblDatabaseTitle As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexStatusBar1 As Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Framework.UI.JalnorexFunctionControl
    Friend WithEvents lblKoteiGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents shtVersion As Framework.UI.JalnorexMultiRowSheetEx
    Friend WithEvents lblServerDatabaseTitle As Framework.UI.JalnorexLabel
    Friend WithEvents grpDetabase As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnKinoKyokaLicense As Framework.UI.JalnorexButton


    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim configureSheetToolTipDataCollection4 As Framework.Data.SheetToolTipDataCollection = New Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmVersionInfo))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexHeaderControl1 = New Framework.UI.JalnorexHeaderControl
        Me.lblClientDatabaseTitle2 = New Framework.UI.JalnorexLabel
        Me.lblClientDatabase = New Framework.UI.JalnorexLabel
        Me.lblClientDatabaseTitle = New Framework.UI.JalnorexLabel
        Me.lblDatabase = New Framework.UI.JalnorexLabel
        Me.lblDatabaseTitle = New Framework.UI.JalnorexLabel
        Me.shtVersion = New Framework.UI.JalnorexMultiRowSheetEx
        Me.grpDetabase = New Framework.UI.JalnorexGroupBox
        Me.lblServerDatabaseTitle = New Framework.UI.JalnorexLabel
        Me.JalnorexStatusBar1 = New Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl
        Me.lblKoteiGuide = New Framework.UI.JalnorexFixGuide
        Me.btnKinoKyokaLicense = New Framework.UI.JalnorexButton
        CType(Me.shtVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.FormTitle = "バージョン情報"
        Me.JalnorexHeaderControl1.GyomuName = "バージョン情報"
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
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(1016, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.TabIndex = 4
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'lblClientDatabaseTitle2
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblClientDatabaseTitle2.Appearance = Appearance8
        Me.lblClientDatabaseTitle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblClientDatabaseTitle2.Location = New System.Drawing.Point(160, 24)
        Me.lblClientDatabaseTitle2.Name = "lblClientDatabaseTitle2"
        Me.lblClientDatabaseTitle2.Size = New System.Drawing.Size(104, 20)
        Me.lblClientDatabaseTitle2.TabIndex = 21
        Me.lblClientDatabaseTitle2.Text = "（自端末）："
        '
        'lblClientDatabase
        '
        Me.lblClientDatabase.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblClientDatabase.Location = New System.Drawing.Point(272, 24)
        Me.lblClientDatabase.Name = "lblClientDatabase"
        Me.lblClientDatabase.Size = New System.Drawing.Size(508, 17)
        Me.lblClientDatabase.TabIndex = 20
        Me.lblClientDatabase.Text = "SQL Server 2005 Express Edition SP2(9.00.3042.00)"
        '
        'lblClientDatabaseTitle
        '
        Me.lblClientDatabaseTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblClientDatabaseTitle.Location = New System.Drawing.Point(8, 24)
        Me.lblClientDatabaseTitle.Name = "lblClientDatabaseTitle"
        Me.lblClientDatabaseTitle.Size = New System.Drawing.Size(152, 20)
        Me.lblClientDatabaseTitle.TabIndex = 19
        Me.lblClientDatabaseTitle.Text = "使用データベース名"
        '
        'lblDatabase
        '
        Me.lblDatabase.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDatabase.Location = New System.Drawing.Point(272, 48)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(508, 17)
        Me.lblDatabase.TabIndex = 18
        Me.lblDatabase.Text = "SQL Server 2005 Standard Edition SP2(9.00.3042.00)"
        '
        'lblDatabaseTitle
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblDatabaseTitle.Appearance = Appearance9
        Me.lblDatabaseTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDatabaseTitle.Location = New System.Drawing.Point(160, 48)
        Me.lblDatabaseTitle.Name = "lblDatabaseTitle"
        Me.lblDatabaseTitle.Size = New System.Drawing.Size(104, 20)
        Me.lblDatabaseTitle.TabIndex = 17
        Me.lblDatabaseTitle.Text = "（サーバ）："
        '
        'shtVersion
        '
        Me.shtVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.shtVersion.CustomToolTipInfo = configureSheetToolTipDataCollection4
        Me.shtVersion.Data = CType(resources.GetObject("shtVersion.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.shtVersion.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
        Me.shtVersion.ExitOnArrows = True
        Me.shtVersion.HelpKind = Framework.Data.FwkConst.MultiRowSheetHelpKind.ExecuteBtm
        Me.shtVersion.Location = New System.Drawing.Point(48, 136)
        Me.shtVersion.MaxMRows = 1
        Me.shtVersion.Name = "shtVersion"
        Me.shtVersion.RowFooters.MaxMFooters = 1
        Me.shtVersion.RowHeaders.MaxMHeaders = 1
        Me.shtVersion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shtVersion.Size = New System.Drawing.Size(896, 408)
        Me.shtVersion.TabIndex = 22
        Me.shtVersion.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'grpDetabase
        '
        Me.grpDetabase.Controls.Add(Me.lblServerDatabaseTitle)
        Me.grpDetabase.Controls.Add(Me.lblDatabaseTitle)
        Me.grpDetabase.Controls.Add(Me.lblDatabase)
        Me.grpDetabase.Controls.Add(Me.lblClientDatabaseTitle)
        Me.grpDetabase.Controls.Add(Me.lblClientDatabase)
        Me.grpDetabase.Controls.Add(Me.lblClientDatabaseTitle2)
        Me.grpDetabase.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Me.grpDetabase.HeaderAppearance = Appearance10
        Me.grpDetabase.Location = New System.Drawing.Point(48, 48)
        Me.grpDetabase.Name = "grpDetabase"
        Me.grpDetabase.Size = New System.Drawing.Size(784, 80)
        Me.grpDetabase.TabIndex = 23
        Me.grpDetabase.Text = "データベース情報"
        '
        'lblServerDatabaseTitle
        '
        Me.lblServerDatabaseTitle.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblServerDatabaseTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerDatabaseTitle.Location = New System.Drawing.Point(8, 48)
        Me.lblServerDatabaseTitle.Name = "lblServerDatabaseTitle"
        Me.lblServerDatabaseTitle.Size = New System.Drawing.Size(152, 20)
        Me.lblServerDatabaseTitle.TabIndex = 22
        Me.lblServerDatabaseTitle.Text = "使用データベース名"
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 24
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 635)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 25
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblKoteiGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.lblKoteiGuide.FixGuideString = ""
        Me.lblKoteiGuide.Location = New System.Drawing.Point(0, 560)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1016, 75)
        Me.lblKoteiGuide.TabIndex = 26
        Me.lblKoteiGuide.TabStop = False
        Me.lblKoteiGuide.UseConfirmArea = False
        '
        'btnKinoKyokaLicense
        '
        Me.btnKinoKyokaLicense.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKinoKyokaLicense.ExecuteEnterClick = False
        Me.btnKinoKyokaLicense.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKinoKyokaLicense.Location = New System.Drawing.Point(832, 80)
        Me.btnKinoKyokaLicense.MoveShiftEnter = True
        Me.btnKinoKyokaLicense.Name = "btnKinoKyokaLicense"
        Me.btnKinoKyokaLicense.Size = New System.Drawing.Size(112, 48)
        Me.btnKinoKyokaLicense.TabIndex = 27
        Me.btnKinoKyokaLicense.Text = "機能強化" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ライセンス情報"
        Me.btnKinoKyokaLicense.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmVersionInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.btnKinoKyokaLicense)
        Me.Controls.Add(Me.shtVersion)
        Me.Controls.Add(Me.lblKoteiGuide)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.grpDetabase)
        Me.Name = "frmCmmVersionInfo"
        Me.Text = "バージョン情報"
        CType(Me.shtVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetabase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
