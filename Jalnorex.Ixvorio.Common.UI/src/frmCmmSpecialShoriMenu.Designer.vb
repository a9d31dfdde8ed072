<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmSpecialShoriMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmSpecialShoriMenu))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnDateIko = New Framework.UI.JalnorexMenuButton()
        Me.pnlstripe = New Framework.UI.JalnorexPanel()
        Me.picLogo = New Framework.UI.JalnorexPictureBox()
        Me.lblTitle = New Framework.UI.JalnorexTransparentLabel()
        Me.gpbSpecialShori = New Framework.UI.JalnorexGroupBox()
        Me.btnDssDataIko = New Framework.UI.JalnorexMenuButton()
        Me.btnKomonsakiDataInOut = New Framework.UI.JalnorexMenuButton()
        Me.lblSpecialShori = New Framework.UI.JalnorexLabel()
        Me.JalnorexQuickHelp1 = New Framework.UI.JalnorexQuickHelp()
        Me.gpbPCkaikei = New Framework.UI.JalnorexGroupBox()
        Me.btnPckaikeiGenponInputOutput = New Framework.UI.JalnorexMenuButton()
        Me.btnfrmPckaikeiShiwakeMapping = New Framework.UI.JalnorexMenuButton()
        Me.btnPckaikeiSelectMasterPackage = New Framework.UI.JalnorexMenuButton()
        Me.lblPCkaikei = New Framework.UI.JalnorexLabel()
        Me.btnPckaikeiEditPackage = New Framework.UI.JalnorexMenuButton()
        Me.pnlstripe.SuspendLayout()
        CType(Me.gpbSpecialShori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSpecialShori.SuspendLayout()
        CType(Me.gpbPCkaikei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbPCkaikei.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.F12KeyText = "閉じる"
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        Me.uclBaseHeader.IsDisplayKomonInfo = False
        Me.uclBaseHeader.TabIndex = 0
        '
        'btnDateIko
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.btnDateIko.Appearance = Appearance1
        Me.btnDateIko.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDateIko.ExecuteEnterClick = False
        Me.btnDateIko.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnDateIko.FormID = "frmCmmIkoMenu"
        Me.btnDateIko.FunctionID = "IkoF"
        Me.btnDateIko.IsCloudEnabled = False
        Me.btnDateIko.Location = New System.Drawing.Point(8, 48)
        Me.btnDateIko.MenuNumber = "01"
        Me.btnDateIko.Name = "btnDateIko"
        Me.btnDateIko.Size = New System.Drawing.Size(264, 28)
        Me.btnDateIko.TabIndex = 0
        Me.btnDateIko.Text = " 01　PAPWinデータ移行"
        Me.btnDateIko.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'pnlstripe
        '
        Me.pnlstripe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlstripe.BackgroundImage = CType(resources.GetObject("pnlstripe.BackgroundImage"), System.Drawing.Image)
        Me.pnlstripe.Controls.Add(Me.picLogo)
        Me.pnlstripe.Controls.Add(Me.lblTitle)
        Me.pnlstripe.Location = New System.Drawing.Point(0, 37)
        Me.pnlstripe.Name = "pnlstripe"
        Me.pnlstripe.Size = New System.Drawing.Size(1016, 64)
        Me.pnlstripe.TabIndex = 1
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.picLogo.Image = resources.GetObject("picLogo.Image")
        Me.picLogo.ImageTransparentColor = System.Drawing.Color.White
        Me.picLogo.Location = New System.Drawing.Point(20, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(130, 43)
        Me.picLogo.TabIndex = 8
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("HGS創英角ｺﾞｼｯｸUB", 32.0!)
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(320, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(376, 48)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.TabStop = False
        Me.lblTitle.Text = "特別処理メニュー"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'gpbSpecialShori
        '
        Me.gpbSpecialShori.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gpbSpecialShori.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.gpbSpecialShori.Controls.Add(Me.btnDssDataIko)
        Me.gpbSpecialShori.Controls.Add(Me.btnKomonsakiDataInOut)
        Me.gpbSpecialShori.Controls.Add(Me.lblSpecialShori)
        Me.gpbSpecialShori.Controls.Add(Me.btnDateIko)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbSpecialShori.HeaderAppearance = Appearance2
        Me.gpbSpecialShori.Location = New System.Drawing.Point(192, 135)
        Me.gpbSpecialShori.Name = "gpbSpecialShori"
        Me.gpbSpecialShori.Size = New System.Drawing.Size(280, 380)
        Me.gpbSpecialShori.TabIndex = 1
        '
        'btnDssDataIko
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.btnDssDataIko.Appearance = Appearance3
        Me.btnDssDataIko.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDssDataIko.ExecuteEnterClick = False
        Me.btnDssDataIko.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDssDataIko.IsCloudEnabled = False
        Me.btnDssDataIko.Location = New System.Drawing.Point(8, 144)
        Me.btnDssDataIko.MenuNumber = "04"
        Me.btnDssDataIko.Name = "btnDssDataIko"
        Me.btnDssDataIko.Size = New System.Drawing.Size(264, 28)
        Me.btnDssDataIko.TabIndex = 3
        Me.btnDssDataIko.Text = " 04　電子申告データ移行"
        Me.btnDssDataIko.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnDssDataIko.UseKomonsakiUser = False
        '
        'btnKomonsakiDataInOut
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.btnKomonsakiDataInOut.Appearance = Appearance5
        Me.btnKomonsakiDataInOut.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiDataInOut.ExecuteEnterClick = False
        Me.btnKomonsakiDataInOut.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKomonsakiDataInOut.FormID = "frmCmmKomonsakiCopy"
        Me.btnKomonsakiDataInOut.FunctionID = "DioF"
        Me.btnKomonsakiDataInOut.IsCloudEnabled = False
        Me.btnKomonsakiDataInOut.IsRemoteEnabled = False
        Me.btnKomonsakiDataInOut.Location = New System.Drawing.Point(8, 112)
        Me.btnKomonsakiDataInOut.MenuNumber = "03"
        Me.btnKomonsakiDataInOut.Name = "btnKomonsakiDataInOut"
        Me.btnKomonsakiDataInOut.Size = New System.Drawing.Size(264, 28)
        Me.btnKomonsakiDataInOut.TabIndex = 2
        Me.btnKomonsakiDataInOut.Text = " 03　顧問先CSVデータ出力・取込"
        Me.btnKomonsakiDataInOut.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblSpecialShori
        '
        Appearance4.ImageBackground = CType(resources.GetObject("Appearance4.ImageBackground"), System.Drawing.Image)
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblSpecialShori.Appearance = Appearance4
        Me.lblSpecialShori.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblSpecialShori.Location = New System.Drawing.Point(0, 0)
        Me.lblSpecialShori.Name = "lblSpecialShori"
        Me.lblSpecialShori.Size = New System.Drawing.Size(280, 38)
        Me.lblSpecialShori.TabIndex = 0
        Me.lblSpecialShori.Text = "特別処理"
        '
        'JalnorexQuickHelp1
        '
        Me.JalnorexQuickHelp1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexQuickHelp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexQuickHelp1.Location = New System.Drawing.Point(165, 546)
        Me.JalnorexQuickHelp1.Name = "JalnorexQuickHelp1"
        Me.JalnorexQuickHelp1.Q1Text = "特別処理とは"
        Me.JalnorexQuickHelp1.Q2Enabled = False
        Me.JalnorexQuickHelp1.Q3Enabled = False
        Me.JalnorexQuickHelp1.Q4Enabled = True
        Me.JalnorexQuickHelp1.Q4Text = "Ｑ＆Ａ"
        Me.JalnorexQuickHelp1.Size = New System.Drawing.Size(658, 72)
        Me.JalnorexQuickHelp1.TabIndex = 4
        '
        'gpbPCkaikei
        '
        Me.gpbPCkaikei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.gpbPCkaikei.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.gpbPCkaikei.Controls.Add(Me.btnPckaikeiGenponInputOutput)
        Me.gpbPCkaikei.Controls.Add(Me.btnfrmPckaikeiShiwakeMapping)
        Me.gpbPCkaikei.Controls.Add(Me.btnPckaikeiSelectMasterPackage)
        Me.gpbPCkaikei.Controls.Add(Me.lblPCkaikei)
        Me.gpbPCkaikei.Controls.Add(Me.btnPckaikeiEditPackage)
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbPCkaikei.HeaderAppearance = Appearance6
        Me.gpbPCkaikei.Location = New System.Drawing.Point(520, 136)
        Me.gpbPCkaikei.Name = "gpbPCkaikei"
        Me.gpbPCkaikei.Size = New System.Drawing.Size(280, 380)
        Me.gpbPCkaikei.TabIndex = 2
        '
        'btnPckaikeiGenponInputOutput
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.btnPckaikeiGenponInputOutput.Appearance = Appearance7
        Me.btnPckaikeiGenponInputOutput.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPckaikeiGenponInputOutput.ExecuteEnterClick = False
        Me.btnPckaikeiGenponInputOutput.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPckaikeiGenponInputOutput.FormID = "frmPckaikeiGenponInputOutput"
        Me.btnPckaikeiGenponInputOutput.Location = New System.Drawing.Point(8, 176)
        Me.btnPckaikeiGenponInputOutput.MenuNumber = "15"
        Me.btnPckaikeiGenponInputOutput.Name = "btnPckaikeiGenponInputOutput"
        Me.btnPckaikeiGenponInputOutput.Size = New System.Drawing.Size(264, 28)
        Me.btnPckaikeiGenponInputOutput.TabIndex = 7
        Me.btnPckaikeiGenponInputOutput.Text = " 15　PC会計データ取込情報原本出力・取込"
        Me.btnPckaikeiGenponInputOutput.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnfrmPckaikeiShiwakeMapping
        '
        Appearance8.TextHAlignAsString = "Left"
        Me.btnfrmPckaikeiShiwakeMapping.Appearance = Appearance8
        Me.btnfrmPckaikeiShiwakeMapping.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnfrmPckaikeiShiwakeMapping.ExecuteEnterClick = False
        Me.btnfrmPckaikeiShiwakeMapping.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnfrmPckaikeiShiwakeMapping.FormID = "frmPckaikeiShiwakeMapping"
        Me.btnfrmPckaikeiShiwakeMapping.Location = New System.Drawing.Point(8, 112)
        Me.btnfrmPckaikeiShiwakeMapping.MenuNumber = "13"
        Me.btnfrmPckaikeiShiwakeMapping.Name = "btnfrmPckaikeiShiwakeMapping"
        Me.btnfrmPckaikeiShiwakeMapping.Size = New System.Drawing.Size(264, 28)
        Me.btnfrmPckaikeiShiwakeMapping.TabIndex = 5
        Me.btnfrmPckaikeiShiwakeMapping.Text = " 13　仕訳情報原本作成"
        Me.btnfrmPckaikeiShiwakeMapping.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnPckaikeiSelectMasterPackage
        '
        Appearance10.TextHAlignAsString = "Left"
        Me.btnPckaikeiSelectMasterPackage.Appearance = Appearance10
        Me.btnPckaikeiSelectMasterPackage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPckaikeiSelectMasterPackage.ExecuteEnterClick = False
        Me.btnPckaikeiSelectMasterPackage.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPckaikeiSelectMasterPackage.FormID = "frmPckaikeiSelectMasterPackage"
        Me.btnPckaikeiSelectMasterPackage.Location = New System.Drawing.Point(8, 80)
        Me.btnPckaikeiSelectMasterPackage.MenuNumber = "12"
        Me.btnPckaikeiSelectMasterPackage.Name = "btnPckaikeiSelectMasterPackage"
        Me.btnPckaikeiSelectMasterPackage.Size = New System.Drawing.Size(264, 28)
        Me.btnPckaikeiSelectMasterPackage.TabIndex = 4
        Me.btnPckaikeiSelectMasterPackage.Text = " 12　マスタ取込情報原本作成"
        Me.btnPckaikeiSelectMasterPackage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblPCkaikei
        '
        Appearance9.ImageBackground = CType(resources.GetObject("Appearance9.ImageBackground"), System.Drawing.Image)
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblPCkaikei.Appearance = Appearance9
        Me.lblPCkaikei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblPCkaikei.Location = New System.Drawing.Point(0, 0)
        Me.lblPCkaikei.Name = "lblPCkaikei"
        Me.lblPCkaikei.Size = New System.Drawing.Size(280, 38)
        Me.lblPCkaikei.TabIndex = 0
        Me.lblPCkaikei.Text = "ＰＣ会計データ取込処理"
        '
        'btnPckaikeiEditPackage
        '
        Appearance11.TextHAlignAsString = "Left"
        Me.btnPckaikeiEditPackage.Appearance = Appearance11
        Me.btnPckaikeiEditPackage.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPckaikeiEditPackage.ExecuteEnterClick = False
        Me.btnPckaikeiEditPackage.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnPckaikeiEditPackage.FormID = "frmPckaikeiEditPackage"
        Me.btnPckaikeiEditPackage.Location = New System.Drawing.Point(8, 48)
        Me.btnPckaikeiEditPackage.MenuNumber = "11"
        Me.btnPckaikeiEditPackage.Name = "btnPckaikeiEditPackage"
        Me.btnPckaikeiEditPackage.Size = New System.Drawing.Size(264, 28)
        Me.btnPckaikeiEditPackage.TabIndex = 3
        Me.btnPckaikeiEditPackage.Text = " 11　会計パッケージ仕訳情報原本作成"
        Me.btnPckaikeiEditPackage.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmSpecialShoriMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.gpbPCkaikei)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.gpbSpecialShori)
        Me.Controls.Add(Me.pnlstripe)
        Me.Name = "frmCmmSpecialShoriMenu"
        Me.Text = "特別処理メニュー"
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        Me.Controls.SetChildIndex(Me.pnlstripe, 0)
        Me.Controls.SetChildIndex(Me.gpbSpecialShori, 0)
        Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
        Me.Controls.SetChildIndex(Me.gpbPCkaikei, 0)
        Me.pnlstripe.ResumeLayout(False)
        CType(Me.gpbSpecialShori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSpecialShori.ResumeLayout(False)
        CType(Me.gpbPCkaikei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbPCkaikei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDateIko As Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlstripe As Framework.UI.JalnorexPanel
    Friend WithEvents picLogo As Framework.UI.JalnorexPictureBox
    Friend WithEvents gpbSpecialShori As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblTitle As Framework.UI.JalnorexTransparentLabel
    Friend WithEvents lblSpecialShori As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexQuickHelp1 As Framework.UI.JalnorexQuickHelp
    Friend WithEvents btnKomonsakiDataInOut As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnPckaikeiSelectMasterPackage As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnPckaikeiEditPackage As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnfrmPckaikeiShiwakeMapping As Framework.UI.JalnorexMenuButton
    Friend WithEvents gpbPCkaikei As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblPCkaikei As Framework.UI.JalnorexLabel
    Friend WithEvents btnDssDataIko As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnPckaikeiGenponInputOutput As Framework.UI.JalnorexMenuButton
End Class
