Partial Class frmCmmUpdateHistory
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnclose As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblSystemName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtHistory As Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ShtHistoryToolTip As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmUpdateHistory))
        Me.lblTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnclose = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblSystemName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.shtHistory = New Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx()
        CType(Me.shtHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(88, 24)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "システム名： "
        '
        'btnclose
        '
        Me.btnclose.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnclose.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnclose.Location = New System.Drawing.Point(568, 424)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(104, 32)
        Me.btnclose.TabIndex = 2
        Me.btnclose.Text = "閉じる"
        Me.btnclose.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblSystemName
        '
        Me.lblSystemName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSystemName.Location = New System.Drawing.Point(96, 8)
        Me.lblSystemName.Name = "lblSystemName"
        Me.lblSystemName.Size = New System.Drawing.Size(560, 24)
        Me.lblSystemName.TabIndex = 1
        '
        'shtHistory
        '
        Me.shtHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.shtHistory.CustomToolTipInfo = ShtHistoryToolTip
        Me.shtHistory.Data = CType(resources.GetObject("shtHistory.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.shtHistory.EditType = GrapeCity.Win.ElTabelle.EditType.Hidden
        Me.shtHistory.ExitOnArrows = True
        Me.shtHistory.FocusBackColor = System.Drawing.Color.Empty
        Me.shtHistory.HelpKind = Jalnorex.Ixvorio.Framework.Data.FwkConst.MultiRowSheetHelpKind.Add
        Me.shtHistory.Location = New System.Drawing.Point(8, 32)
        Me.shtHistory.MaxMRows = 1
        Me.shtHistory.Name = "shtHistory"
        Me.shtHistory.RowFooters.MaxMFooters = 1
        Me.shtHistory.RowHeaders.MaxMHeaders = 1
        Me.shtHistory.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.shtHistory.Size = New System.Drawing.Size(664, 384)
        Me.shtHistory.TabIndex = 1
        Me.shtHistory.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'frmCmmUpdateHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(680, 470)
        Me.Controls.Add(Me.shtHistory)
        Me.Controls.Add(Me.lblSystemName)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.lblTitle)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmUpdateHistory"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更新履歴"
        CType(Me.shtHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
