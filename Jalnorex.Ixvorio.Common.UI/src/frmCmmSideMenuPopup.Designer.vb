Partial Class frmCmmSideMenuPopup
    Inherits Framework.UI.FormBase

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.txtAddress = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.btnRefresh = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnGoForward = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnGoBack = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.webBrowser = New Jalnorex.Ixvorio.Framework.UI.JalnorexBrowser
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.pnlTop.SuspendLayout()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtAddress)
        Me.pnlTop.Controls.Add(Me.btnRefresh)
        Me.pnlTop.Controls.Add(Me.btnGoForward)
        Me.pnlTop.Controls.Add(Me.btnGoBack)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(584, 49)
        Me.pnlTop.TabIndex = 0
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.ControlEffect = GrapeCity.Win.Input.ControlEffect.None
        Me.txtAddress.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtAddress.Location = New System.Drawing.Point(3, 2)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAddress.MenuHelpEnabled = False
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ReadOnly = True
        Me.txtAddress.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.GotoNextControl, GrapeCity.Win.Input.KeyActions.GotoPreviousControl})
        Me.txtAddress.SingleBorderColor = System.Drawing.Color.DimGray
        Me.txtAddress.Size = New System.Drawing.Size(578, 20)
        Me.txtAddress.TabIndex = 0
        Me.txtAddress.TabStop = False
        '
        'btnRefresh
        '
        Appearance4.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance4.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance4.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnRefresh.Appearance = Appearance4
        Me.btnRefresh.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnRefresh.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnRefresh.ExecuteEnterClick = False
        Me.btnRefresh.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnRefresh.HotTrackAppearance = Appearance13
        Me.btnRefresh.Location = New System.Drawing.Point(91, 23)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRefresh.MenuHelpEnabled = False
        Me.btnRefresh.MoveShiftEnter = True
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(49, 24)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.Text = "更新"
        Me.btnRefresh.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        Me.btnRefresh.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnGoForward
        '
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance9.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance9.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnGoForward.Appearance = Appearance9
        Me.btnGoForward.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGoForward.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnGoForward.ExecuteEnterClick = False
        Me.btnGoForward.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnGoForward.HotTrackAppearance = Appearance5
        Me.btnGoForward.Location = New System.Drawing.Point(47, 23)
        Me.btnGoForward.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGoForward.MenuHelpEnabled = False
        Me.btnGoForward.MoveShiftEnter = True
        Me.btnGoForward.Name = "btnGoForward"
        Me.btnGoForward.Size = New System.Drawing.Size(42, 24)
        Me.btnGoForward.TabIndex = 2
        Me.btnGoForward.Text = "→"
        Me.btnGoForward.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        Me.btnGoForward.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnGoBack
        '
        Appearance6.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance6.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance6.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnGoBack.Appearance = Appearance6
        Me.btnGoBack.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnGoBack.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnGoBack.ExecuteEnterClick = False
        Me.btnGoBack.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnGoBack.HotTrackAppearance = Appearance7
        Me.btnGoBack.Location = New System.Drawing.Point(3, 23)
        Me.btnGoBack.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGoBack.MenuHelpEnabled = False
        Me.btnGoBack.MoveShiftEnter = True
        Me.btnGoBack.Name = "btnGoBack"
        Me.btnGoBack.Size = New System.Drawing.Size(42, 24)
        Me.btnGoBack.TabIndex = 1
        Me.btnGoBack.Text = "←"
        Me.btnGoBack.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        Me.btnGoBack.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'webBrowser
        '
        Me.webBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webBrowser.Location = New System.Drawing.Point(0, 49)
        Me.webBrowser.Margin = New System.Windows.Forms.Padding(4)
        Me.webBrowser.MinimumSize = New System.Drawing.Size(27, 25)
        Me.webBrowser.Name = "webBrowser"
        Me.webBrowser.ScriptErrorsSuppressed = True
        Me.webBrowser.Size = New System.Drawing.Size(584, 512)
        Me.webBrowser.TabIndex = 1
        '
        'bgWorker
        '
        Me.bgWorker.WorkerSupportsCancellation = True
        '
        'frmCmmSideMenuPopup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 561)
        Me.Controls.Add(Me.webBrowser)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmCmmSideMenuPopup"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.pnlTop.ResumeLayout(False)
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As Framework.UI.JalnorexButton
    Friend WithEvents btnGoForward As Framework.UI.JalnorexButton
    Friend WithEvents btnGoBack As Framework.UI.JalnorexButton
    Friend WithEvents webBrowser As Framework.UI.JalnorexBrowser
    Friend WithEvents txtAddress As Framework.UI.JalnorexTextEditor
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker


End Class
