Partial Class frmCmmInfoMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCliSetup As Framework.UI.JalnorexMenuButton
    Friend WithEvents pnlstripe As Framework.UI.JalnorexPanel
    Friend WithEvents picLogo As Framework.UI.JalnorexPictureBox
    Friend WithEvents lblTitle As Framework.UI.JalnorexTransparentLabel

    ''' <summary>
    ''' Windows フォーム デザイナーで必要です。
    ''' </summary>
    ''' <remarks></remarks>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gpbInfo As Framework.UI.JalnorexGroupBox
    Friend WithEvents lblInfo As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexQuickHelp1 As Framework.UI.JalnorexQuickHelp
    Friend WithEvents btnNetNavi As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnMylink As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnVersionInfo As Framework.UI.JalnorexMenuButton
    Friend WithEvents chkNetNavi As Framework.UI.JalnorexCheckEditor

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmInfoMenu))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnlstripe = New Framework.UI.JalnorexPanel
        Me.picLogo = New Framework.UI.JalnorexPictureBox
        Me.lblTitle = New Framework.UI.JalnorexTransparentLabel
        Me.gpbInfo = New Framework.UI.JalnorexGroupBox
        Me.btnCliSetup = New Framework.UI.JalnorexMenuButton
        Me.btnVersionInfo = New Framework.UI.JalnorexMenuButton
        Me.btnMylink = New Framework.UI.JalnorexMenuButton
        Me.btnNetNavi = New Framework.UI.JalnorexMenuButton
        Me.lblInfo = New Framework.UI.JalnorexLabel
        Me.JalnorexQuickHelp1 = New Framework.UI.JalnorexQuickHelp
        Me.chkNetNavi = New Framework.UI.JalnorexCheckEditor
        Me.pnlstripe.SuspendLayout()
        CType(Me.gpbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbInfo.SuspendLayout()
        CType(Me.chkNetNavi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        Me.uclBaseHeader.IsDisplayKomonInfo = False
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
        Me.pnlstripe.TabIndex = 8
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), Object)
        Me.picLogo.ImageTransparentColor = System.Drawing.Color.White
        Me.picLogo.Location = New System.Drawing.Point(20, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(130, 43)
        Me.picLogo.TabIndex = 8
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("HGS創英角ｺﾞｼｯｸUB", 32.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(280, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(456, 48)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.TabStop = False
        Me.lblTitle.Text = "お知らせ情報メニュー"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'gpbInfo
        '
        Me.gpbInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.gpbInfo.ContentAreaAppearance = Appearance3
        Me.gpbInfo.Controls.Add(Me.btnCliSetup)
        Me.gpbInfo.Controls.Add(Me.btnVersionInfo)
        Me.gpbInfo.Controls.Add(Me.btnMylink)
        Me.gpbInfo.Controls.Add(Me.btnNetNavi)
        Me.gpbInfo.Controls.Add(Me.lblInfo)
        Appearance9.ForeColor = System.Drawing.Color.Blue
        Me.gpbInfo.HeaderAppearance = Appearance9
        Me.gpbInfo.Location = New System.Drawing.Point(368, 135)
        Me.gpbInfo.Name = "gpbInfo"
        Me.gpbInfo.Size = New System.Drawing.Size(280, 380)
        Me.gpbInfo.TabIndex = 1
        '
        'btnCliSetup
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.btnCliSetup.Appearance = Appearance7
        Me.btnCliSetup.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCliSetup.ExecuteEnterClick = False
        Me.btnCliSetup.Location = New System.Drawing.Point(8, 310)
        Me.btnCliSetup.MenuNumber = "08"
        Me.btnCliSetup.Name = "btnCliSetup"
        Me.btnCliSetup.Size = New System.Drawing.Size(264, 28)
        Me.btnCliSetup.TabIndex = 3
        Me.btnCliSetup.Text = "08　クライアントダウンロード分　セットアップ"
        Me.btnCliSetup.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnCliSetup.Visible = False
        '
        'btnVersionInfo
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.btnVersionInfo.Appearance = Appearance1
        Me.btnVersionInfo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnVersionInfo.ExecuteEnterClick = False
        Me.btnVersionInfo.FormID = "frmCmmVersionInfo"
        Me.btnVersionInfo.FunctionID = "CmmVersionInfo"
        Me.btnVersionInfo.IsCloudEnabled = False
        Me.btnVersionInfo.Location = New System.Drawing.Point(8, 344)
        Me.btnVersionInfo.MenuNumber = "09"
        Me.btnVersionInfo.Name = "btnVersionInfo"
        Me.btnVersionInfo.Size = New System.Drawing.Size(264, 28)
        Me.btnVersionInfo.TabIndex = 4
        Me.btnVersionInfo.Text = "09　バージョン情報"
        Me.btnVersionInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnMylink
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.btnMylink.Appearance = Appearance4
        Me.btnMylink.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMylink.ExecuteEnterClick = False
        Me.btnMylink.FormID = "frmCmmMylink"
        Me.btnMylink.FunctionID = "CmmMylink"
        Me.btnMylink.Location = New System.Drawing.Point(8, 80)
        Me.btnMylink.MenuNumber = "02"
        Me.btnMylink.Name = "btnMylink"
        Me.btnMylink.Size = New System.Drawing.Size(264, 28)
        Me.btnMylink.TabIndex = 2
        Me.btnMylink.Text = "02　マイリンク"
        Me.btnMylink.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnNetNavi
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.btnNetNavi.Appearance = Appearance5
        Me.btnNetNavi.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNetNavi.ExecuteEnterClick = False
        Me.btnNetNavi.Location = New System.Drawing.Point(8, 48)
        Me.btnNetNavi.MenuNumber = "01"
        Me.btnNetNavi.Name = "btnNetNavi"
        Me.btnNetNavi.Size = New System.Drawing.Size(264, 28)
        Me.btnNetNavi.TabIndex = 1
        Me.btnNetNavi.Text = "01　スマートアップデート"
        Me.btnNetNavi.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblInfo
        '
        Appearance6.ImageBackground = CType(resources.GetObject("Appearance6.ImageBackground"), System.Drawing.Image)
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblInfo.Appearance = Appearance6
        Me.lblInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(280, 38)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "お知らせ情報"
        '
        'JalnorexQuickHelp1
        '
        Me.JalnorexQuickHelp1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexQuickHelp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexQuickHelp1.Location = New System.Drawing.Point(165, 546)
        Me.JalnorexQuickHelp1.Name = "JalnorexQuickHelp1"
        Me.JalnorexQuickHelp1.Q1Text = "ｽﾏｰﾄｱｯﾌﾟﾃﾞｰﾄとは"
        Me.JalnorexQuickHelp1.Q2Text = "マイリンクとは"
        Me.JalnorexQuickHelp1.Q3Enabled = False
        Me.JalnorexQuickHelp1.Q4Enabled = True
        Me.JalnorexQuickHelp1.Q4Text = "Ｑ＆Ａ"
        Me.JalnorexQuickHelp1.Size = New System.Drawing.Size(658, 72)
        Me.JalnorexQuickHelp1.TabIndex = 2
        '
        'chkNetNavi
        '
        Me.chkNetNavi.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkNetNavi.Location = New System.Drawing.Point(672, 184)
        Me.chkNetNavi.Name = "chkNetNavi"
        Me.chkNetNavi.Size = New System.Drawing.Size(200, 32)
        Me.chkNetNavi.TabIndex = 1
        Me.chkNetNavi.Text = "旧ソフト（ネットナビ）を起動する"
        '
        'frmCmmInfoMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.chkNetNavi)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.gpbInfo)
        Me.Controls.Add(Me.pnlstripe)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.Name = "frmCmmInfoMenu"
        Me.Text = "お知らせ情報メニュー"
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        Me.Controls.SetChildIndex(Me.pnlstripe, 0)
        Me.Controls.SetChildIndex(Me.gpbInfo, 0)
        Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
        Me.Controls.SetChildIndex(Me.chkNetNavi, 0)
        Me.pnlstripe.ResumeLayout(False)
        CType(Me.gpbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbInfo.ResumeLayout(False)
        CType(Me.chkNetNavi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
