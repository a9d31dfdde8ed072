<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CmmSideMenuBrowserPage
    Inherits Common.UI.CmmSideMenuPageBase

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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnGoBack = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnGoForward = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnRefresh = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.webBrowser = New Jalnorex.Ixvorio.Framework.UI.JalnorexBrowser()
        Me.mnuZeimuDB = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuItemKoyoHoken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemKaigoHoken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemRosaiHoken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemKenpo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemKoseiNenkin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemNenrei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemZeihoLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBrowser = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.txtAddress = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.mnuTsudoiFreeTools = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuItemTsudoiFreeToolsSozoku = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemTsudoiFreeToolsLoancalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemTsudoiFreeToolsNenrei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItemTsudoiFreeToolsInshizei = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        Me.mnuZeimuDB.SuspendLayout()
        Me.pnlBrowser.SuspendLayout()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuTsudoiFreeTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtAddress)
        Me.pnlTop.Controls.Add(Me.btnRefresh)
        Me.pnlTop.Controls.Add(Me.btnGoForward)
        Me.pnlTop.Controls.Add(Me.btnGoBack)
        Me.pnlTop.Size = New System.Drawing.Size(315, 52)
        Me.pnlTop.TabIndex = 0
        Me.pnlTop.Controls.SetChildIndex(Me.btnHomeView, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.btnGoBack, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.btnGoForward, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.btnRefresh, 0)
        Me.pnlTop.Controls.SetChildIndex(Me.txtAddress, 0)
        '
        'btnHomeView
        '
        Me.btnHomeView.Location = New System.Drawing.Point(241, 25)
        Me.btnHomeView.TabIndex = 4
        '
        'btnGoBack
        '
        Appearance13.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance13.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance13.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnGoBack.Appearance = Appearance13
        Me.btnGoBack.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGoBack.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnGoBack.ExecuteEnterClick = False
        Me.btnGoBack.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnGoBack.HotTrackAppearance = Appearance14
        Me.btnGoBack.Location = New System.Drawing.Point(3, 25)
        Me.btnGoBack.MenuHelpEnabled = False
        Me.btnGoBack.MoveShiftEnter = True
        Me.btnGoBack.Name = "btnGoBack"
        Me.btnGoBack.Size = New System.Drawing.Size(42, 24)
        Me.btnGoBack.TabIndex = 1
        Me.btnGoBack.Text = "←"
        Me.btnGoBack.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnGoBack.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnGoForward
        '
        Appearance11.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance11.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance11.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnGoForward.Appearance = Appearance11
        Me.btnGoForward.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGoForward.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnGoForward.ExecuteEnterClick = False
        Me.btnGoForward.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnGoForward.HotTrackAppearance = Appearance12
        Me.btnGoForward.Location = New System.Drawing.Point(47, 25)
        Me.btnGoForward.MenuHelpEnabled = False
        Me.btnGoForward.MoveShiftEnter = True
        Me.btnGoForward.Name = "btnGoForward"
        Me.btnGoForward.Size = New System.Drawing.Size(42, 24)
        Me.btnGoForward.TabIndex = 2
        Me.btnGoForward.Text = "→"
        Me.btnGoForward.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnGoForward.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnRefresh
        '
        Appearance17.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance17.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnRefresh.Appearance = Appearance17
        Me.btnRefresh.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnRefresh.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnRefresh.ExecuteEnterClick = False
        Me.btnRefresh.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnRefresh.HotTrackAppearance = Appearance18
        Me.btnRefresh.Location = New System.Drawing.Point(91, 25)
        Me.btnRefresh.MenuHelpEnabled = False
        Me.btnRefresh.MoveShiftEnter = True
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(49, 24)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.Text = "更新"
        Me.btnRefresh.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnRefresh.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSelect
        '
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance15.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance15.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnSelect.Appearance = Appearance15
        Me.btnSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSelect.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnSelect.ExecuteEnterClick = False
        Me.btnSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnSelect.HotTrackAppearance = Appearance16
        Me.btnSelect.Location = New System.Drawing.Point(3, 0)
        Me.btnSelect.MenuHelpEnabled = False
        Me.btnSelect.MoveShiftEnter = True
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(51, 24)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "選択"
        Me.btnSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSelect.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlSelect
        '
        Me.pnlSelect.Controls.Add(Me.btnSelect)
        Me.pnlSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelect.Location = New System.Drawing.Point(0, 52)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(315, 27)
        Me.pnlSelect.TabIndex = 1
        '
        'webBrowser
        '
        Me.webBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webBrowser.Location = New System.Drawing.Point(0, 0)
        Me.webBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowser.Name = "webBrowser"
        Me.webBrowser.ScriptErrorsSuppressed = True
        Me.webBrowser.Size = New System.Drawing.Size(315, 616)
        Me.webBrowser.TabIndex = 0
        '
        'mnuZeimuDB
        '
        Me.mnuZeimuDB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemKoyoHoken, Me.mnuItemKaigoHoken, Me.mnuItemRosaiHoken, Me.mnuItemKenpo, Me.mnuItemKoseiNenkin, Me.mnuItemNenrei, Me.mnuItemZeihoLink})
        Me.mnuZeimuDB.Name = "mnuZeimuDB"
        Me.mnuZeimuDB.Size = New System.Drawing.Size(189, 158)
        '
        'mnuItemKoyoHoken
        '
        Me.mnuItemKoyoHoken.Name = "mnuItemKoyoHoken"
        Me.mnuItemKoyoHoken.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemKoyoHoken.Text = "雇用保険料率表"
        '
        'mnuItemKaigoHoken
        '
        Me.mnuItemKaigoHoken.Name = "mnuItemKaigoHoken"
        Me.mnuItemKaigoHoken.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemKaigoHoken.Text = "介護保険料率表"
        '
        'mnuItemRosaiHoken
        '
        Me.mnuItemRosaiHoken.Name = "mnuItemRosaiHoken"
        Me.mnuItemRosaiHoken.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemRosaiHoken.Text = "労災保険率表"
        '
        'mnuItemKenpo
        '
        Me.mnuItemKenpo.Name = "mnuItemKenpo"
        Me.mnuItemKenpo.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemKenpo.Text = "全国協会けんぽ料率表"
        '
        'mnuItemKoseiNenkin
        '
        Me.mnuItemKoseiNenkin.Name = "mnuItemKoseiNenkin"
        Me.mnuItemKoseiNenkin.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemKoseiNenkin.Text = "厚生年金料率表"
        '
        'mnuItemNenrei
        '
        Me.mnuItemNenrei.Name = "mnuItemNenrei"
        Me.mnuItemNenrei.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemNenrei.Text = "西暦和暦・年齢早見表"
        '
        'mnuItemZeihoLink
        '
        Me.mnuItemZeihoLink.Name = "mnuItemZeihoLink"
        Me.mnuItemZeihoLink.Size = New System.Drawing.Size(188, 22)
        Me.mnuItemZeihoLink.Text = "税法・法令リンク集"
        '
        'pnlBrowser
        '
        Me.pnlBrowser.Controls.Add(Me.webBrowser)
        Me.pnlBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBrowser.Location = New System.Drawing.Point(0, 79)
        Me.pnlBrowser.Name = "pnlBrowser"
        Me.pnlBrowser.Size = New System.Drawing.Size(315, 616)
        Me.pnlBrowser.TabIndex = 2
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.ControlEffect = GrapeCity.Win.Input.ControlEffect.None
        Me.txtAddress.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.InsideRight, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtAddress.Location = New System.Drawing.Point(3, 3)
        Me.txtAddress.MenuHelpEnabled = False
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ReadOnly = True
        Me.txtAddress.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Confirm, GrapeCity.Win.Input.KeyActions.Insert})
        Me.txtAddress.SingleBorderColor = System.Drawing.Color.DimGray
        Me.txtAddress.Size = New System.Drawing.Size(309, 20)
        Me.txtAddress.TabIndex = 0
        Me.txtAddress.TabStop = False
        '
        'mnuTsudoiFreeTools
        '
        Me.mnuTsudoiFreeTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuItemTsudoiFreeToolsSozoku, Me.mnuItemTsudoiFreeToolsLoancalc, Me.mnuItemTsudoiFreeToolsNenrei, Me.mnuItemTsudoiFreeToolsInshizei})
        Me.mnuTsudoiFreeTools.Name = "mnuTsudoiFreeTools"
        Me.mnuTsudoiFreeTools.Size = New System.Drawing.Size(204, 114)
        '
        'mnuItemTsudoiFreeToolsSozoku
        '
        Me.mnuItemTsudoiFreeToolsSozoku.Name = "mnuItemTsudoiFreeToolsSozoku"
        Me.mnuItemTsudoiFreeToolsSozoku.Size = New System.Drawing.Size(203, 22)
        Me.mnuItemTsudoiFreeToolsSozoku.Text = "相続税簡易シミュレーション"
        '
        'mnuItemTsudoiFreeToolsLoancalc
        '
        Me.mnuItemTsudoiFreeToolsLoancalc.Name = "mnuItemTsudoiFreeToolsLoancalc"
        Me.mnuItemTsudoiFreeToolsLoancalc.Size = New System.Drawing.Size(203, 22)
        Me.mnuItemTsudoiFreeToolsLoancalc.Text = "ローン返済シミュレーション"
        '
        'mnuItemTsudoiFreeToolsNenrei
        '
        Me.mnuItemTsudoiFreeToolsNenrei.Name = "mnuItemTsudoiFreeToolsNenrei"
        Me.mnuItemTsudoiFreeToolsNenrei.Size = New System.Drawing.Size(203, 22)
        Me.mnuItemTsudoiFreeToolsNenrei.Text = "年齢計算"
        '
        'mnuItemTsudoiFreeToolsInshizei
        '
        Me.mnuItemTsudoiFreeToolsInshizei.Name = "mnuItemTsudoiFreeToolsInshizei"
        Me.mnuItemTsudoiFreeToolsInshizei.Size = New System.Drawing.Size(203, 22)
        Me.mnuItemTsudoiFreeToolsInshizei.Text = "印紙税額一覧"
        '
        'CmmSideMenuBrowserPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.pnlBrowser)
        Me.Controls.Add(Me.pnlSelect)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "CmmSideMenuBrowserPage"
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.pnlSelect, 0)
        Me.Controls.SetChildIndex(Me.pnlBrowser, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlSelect.ResumeLayout(False)
        Me.mnuZeimuDB.ResumeLayout(False)
        Me.pnlBrowser.ResumeLayout(False)
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuTsudoiFreeTools.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnGoBack As Framework.UI.JalnorexButton
    Friend WithEvents btnRefresh As Framework.UI.JalnorexButton
    Friend WithEvents btnGoForward As Framework.UI.JalnorexButton
    Friend WithEvents btnSelect As Framework.UI.JalnorexButton
    Friend WithEvents pnlSelect As Framework.UI.JalnorexPanel
    Friend WithEvents webBrowser As Framework.UI.JalnorexBrowser
    Friend WithEvents mnuZeimuDB As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuItemKoyoHoken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemKaigoHoken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemRosaiHoken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemKenpo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemKoseiNenkin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemNenrei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemZeihoLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlBrowser As Framework.UI.JalnorexPanel
    Friend WithEvents txtAddress As Framework.UI.JalnorexTextEditor
    Friend WithEvents mnuTsudoiFreeTools As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuItemTsudoiFreeToolsSozoku As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemTsudoiFreeToolsLoancalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemTsudoiFreeToolsNenrei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuItemTsudoiFreeToolsInshizei As System.Windows.Forms.ToolStripMenuItem

End Class
