Imports Jalnorex.Ixvorio.Framework.UI

Partial Class CmmSideMenuPageBase
    Inherits System.Windows.Forms.UserControl

#Region "Dispose"
    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
#End Region

#Region "コンポーネント デザイナで必要です。"
    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    ' コンポーネント デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pnlTop = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnHomeView = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnHomeView)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(315, 30)
        Me.pnlTop.TabIndex = 1
        '
        'btnHomeView
        '
        Me.btnHomeView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance1.BackColorDisabled = System.Drawing.Color.Gainsboro
        Appearance1.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnHomeView.Appearance = Appearance1
        Me.btnHomeView.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHomeView.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnHomeView.ExecuteEnterClick = False
        Me.btnHomeView.MenuHelpEnabled = False
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnHomeView.HotTrackAppearance = Appearance4
        Me.btnHomeView.Location = New System.Drawing.Point(241, 3)
        Me.btnHomeView.MoveShiftEnter = True
        Me.btnHomeView.Name = "btnHomeView"
        Me.btnHomeView.Size = New System.Drawing.Size(71, 24)
        Me.btnHomeView.TabIndex = 0
        Me.btnHomeView.Text = "ホームへ"
        Me.btnHomeView.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnHomeView.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CmmSideMenuPageBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "CmmSideMenuPageBase"
        Me.Size = New System.Drawing.Size(315, 695)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

#Region "コントロール"
    Protected Friend WithEvents pnlTop As JalnorexPanel
    Protected Friend WithEvents btnHomeView As JalnorexButton
#End Region

End Class
