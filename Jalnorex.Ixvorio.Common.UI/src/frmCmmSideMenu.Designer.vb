<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmSideMenu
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
        Me.components = New System.ComponentModel.Container()
        Me.bgworker = New System.ComponentModel.BackgroundWorker()
        Me.lblInitInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlBanner = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.pnlBannerBorder = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.brwBanner = New Jalnorex.Ixvorio.Framework.UI.JalnorexBrowser()
        Me.btnBannerHide = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnBannerVisible = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.ToolTipBanner = New System.Windows.Forms.ToolTip(Me.components)
        Me.uclHome = New Jalnorex.Ixvorio.Common.UI.CmmSideMenuHome()
        Me.uclHirobaDorveraEntry = New Jalnorex.Ixvorio.Common.UI.CmmSideMenuHirobaDorveraEntryPage()
        Me.uclBrowser = New Jalnorex.Ixvorio.Common.UI.CmmSideMenuBrowserPage()
        Me.pnlBanner.SuspendLayout()
        Me.pnlBannerBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInitInfo
        '
        Me.lblInitInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInitInfo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInitInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInitInfo.Name = "lblInitInfo"
        Me.lblInitInfo.Size = New System.Drawing.Size(318, 696)
        Me.lblInitInfo.TabIndex = 3
        Me.lblInitInfo.Text = vbCrLf + "  ユーザ情報を取得中です..."
        '
        'pnlBanner
        '
        Me.pnlBanner.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlBanner.Controls.Add(Me.pnlBannerBorder)
        Me.pnlBanner.Controls.Add(Me.btnBannerHide)
        Me.pnlBanner.Location = New System.Drawing.Point(43, 557)
        Me.pnlBanner.Name = "pnlBanner"
        Me.pnlBanner.Size = New System.Drawing.Size(232, 139)
        Me.pnlBanner.TabIndex = 4
        Me.pnlBanner.Visible = False
        '
        'pnlBannerBorder
        '
        Me.pnlBannerBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBannerBorder.Controls.Add(Me.brwBanner)
        Me.pnlBannerBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBannerBorder.Location = New System.Drawing.Point(0, 0)
        Me.pnlBannerBorder.MaximumSize = New System.Drawing.Size(232, 118)
        Me.pnlBannerBorder.MinimumSize = New System.Drawing.Size(232, 118)
        Me.pnlBannerBorder.Name = "pnlBannerBorder"
        Me.pnlBannerBorder.Size = New System.Drawing.Size(232, 118)
        Me.pnlBannerBorder.TabIndex = 2
        '
        'brwBanner
        '
        Me.brwBanner.AllowWebBrowserDrop = False
        Me.brwBanner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.brwBanner.IsWebBrowserContextMenuEnabled = False
        Me.brwBanner.Location = New System.Drawing.Point(0, 0)
        Me.brwBanner.MaximumSize = New System.Drawing.Size(230, 116)
        Me.brwBanner.MinimumSize = New System.Drawing.Size(230, 116)
        Me.brwBanner.Name = "brwBanner"
        Me.brwBanner.ScrollBarsEnabled = False
        Me.brwBanner.Size = New System.Drawing.Size(230, 116)
        Me.brwBanner.TabIndex = 1
        Me.brwBanner.TabStop = False
        '
        'btnBannerHide
        '
        Me.btnBannerHide.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnBannerHide.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnBannerHide.ExecuteEnterClick = False
        Me.btnBannerHide.Location = New System.Drawing.Point(0, 118)
        Me.btnBannerHide.MenuHelpEnabled = False
        Me.btnBannerHide.Name = "btnBannerHide"
        Me.btnBannerHide.Size = New System.Drawing.Size(232, 21)
        Me.btnBannerHide.TabIndex = 0
        Me.btnBannerHide.TabStop = False
        Me.btnBannerHide.Text = "▼"
        Me.ToolTipBanner.SetToolTip(Me.btnBannerHide, "バナーを非表示にする")
        Me.btnBannerHide.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnBannerVisible
        '
        Me.btnBannerVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBannerVisible.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnBannerVisible.ExecuteEnterClick = False
        Me.btnBannerVisible.Location = New System.Drawing.Point(0, 675)
        Me.btnBannerVisible.MenuHelpEnabled = False
        Me.btnBannerVisible.Name = "btnBannerVisible"
        Me.btnBannerVisible.Size = New System.Drawing.Size(93, 21)
        Me.btnBannerVisible.TabIndex = 5
        Me.btnBannerVisible.TabStop = False
        Me.btnBannerVisible.Text = "△"
        Me.ToolTipBanner.SetToolTip(Me.btnBannerVisible, "バナーを表示する")
        Me.btnBannerVisible.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnBannerVisible.Visible = False
        '
        'uclHome
        '
        Me.uclHome.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uclHome.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclHome.HeaderVisible = False
        Me.uclHome.HomePageViewButtonVisible = False
        Me.uclHome.Location = New System.Drawing.Point(0, 0)
        Me.uclHome.Margin = New System.Windows.Forms.Padding(4)
        Me.uclHome.Name = "uclHome"
        Me.uclHome.SideMenuInfoData = Nothing
        Me.uclHome.Size = New System.Drawing.Size(318, 696)
        Me.uclHome.TabIndex = 0
        '
        'uclHirobaDorveraEntry
        '
        Me.uclHirobaDorveraEntry.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclHirobaDorveraEntry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uclHirobaDorveraEntry.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclHirobaDorveraEntry.HeaderVisible = True
        Me.uclHirobaDorveraEntry.HomePageViewButtonVisible = True
        Me.uclHirobaDorveraEntry.Location = New System.Drawing.Point(0, 0)
        Me.uclHirobaDorveraEntry.Margin = New System.Windows.Forms.Padding(4)
        Me.uclHirobaDorveraEntry.Name = "uclHirobaDorveraEntry"
        Me.uclHirobaDorveraEntry.SideMenuInfoData = Nothing
        Me.uclHirobaDorveraEntry.Size = New System.Drawing.Size(318, 696)
        Me.uclHirobaDorveraEntry.TabIndex = 2
        Me.uclHirobaDorveraEntry.TsudoiBannerVisible = True
        Me.uclHirobaDorveraEntry.Visible = False
        Me.uclHirobaDorveraEntry.DorveraVisible = True
        '
        'uclBrowser
        '
        Me.uclBrowser.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uclBrowser.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBrowser.HeaderVisible = True
        Me.uclBrowser.HomePageViewButtonVisible = True
        Me.uclBrowser.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.uclBrowser.Location = New System.Drawing.Point(0, 0)
        Me.uclBrowser.Margin = New System.Windows.Forms.Padding(5)
        Me.uclBrowser.Name = "uclBrowser"
        Me.uclBrowser.SelectPanelVisible = True
        Me.uclBrowser.SideMenuInfoData = Nothing
        Me.uclBrowser.Size = New System.Drawing.Size(318, 696)
        Me.uclBrowser.TabIndex = 1
        Me.uclBrowser.Visible = False
        '
        'frmCmmSideMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(318, 696)
        Me.Controls.Add(Me.btnBannerVisible)
        Me.Controls.Add(Me.pnlBanner)
        Me.Controls.Add(Me.uclHome)
        Me.Controls.Add(Me.uclHirobaDorveraEntry)
        Me.Controls.Add(Me.uclBrowser)
        Me.Controls.Add(Me.lblInitInfo)
        Me.DoubleBuffered = True
        Me.MinimumSize = New System.Drawing.Size(248, 582)
        Me.Name = "frmCmmSideMenu"
        Me.Text = "e-PAPサイドメニュー"
        Me.pnlBanner.ResumeLayout(False)
        Me.pnlBannerBorder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uclHome As Common.UI.CmmSideMenuHome
    Friend WithEvents uclBrowser As Common.UI.CmmSideMenuBrowserPage
    Friend WithEvents uclHirobaDorveraEntry As Common.UI.CmmSideMenuHirobaDorveraEntryPage
    Friend WithEvents bgworker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblInitInfo As Framework.UI.JalnorexLabel
    Friend WithEvents pnlBanner As Framework.UI.JalnorexPanel
    Friend WithEvents brwBanner As Framework.UI.JalnorexBrowser
    Friend WithEvents btnBannerHide As Framework.UI.JalnorexButton
    Friend WithEvents btnBannerVisible As Framework.UI.JalnorexButton
    Friend WithEvents pnlBannerBorder As Framework.UI.JalnorexPanel
    Friend WithEvents ToolTipBanner As System.Windows.Forms.ToolTip

End Class
