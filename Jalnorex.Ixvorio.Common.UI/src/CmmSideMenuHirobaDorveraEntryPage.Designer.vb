<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CmmSideMenuHirobaDorveraEntryPage
    Inherits Jalnorex.Ixvorio.Common.UI.CmmSideMenuPageBase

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
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CmmSideMenuHirobaDorveraEntryPage))
        Me.lblHirobaMitoroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHirobaToroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnRenkeiSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.picKaikeiHirobaPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.lblShoriName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHirobaDescription = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlDorvera = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblDorveraDescription = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblDorveraMitoroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblDorveraToroku = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.picDorveraTopPage = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.picMeeting = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.pnlTop.SuspendLayout()
        Me.pnlDorvera.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHirobaMitoroku
        '
        Me.lblHirobaMitoroku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHirobaMitoroku.Location = New System.Drawing.Point(7, 139)
        Me.lblHirobaMitoroku.Margin = New System.Windows.Forms.Padding(4)
        Me.lblHirobaMitoroku.Name = "lblHirobaMitoroku"
        Me.lblHirobaMitoroku.Size = New System.Drawing.Size(301, 51)
        Me.lblHirobaMitoroku.TabIndex = 7
        Me.lblHirobaMitoroku.Text = "○未入会の方" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   こちらより入会手続きをおこなってください。"
        '
        'lblHirobaToroku
        '
        Me.lblHirobaToroku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHirobaToroku.Location = New System.Drawing.Point(7, 266)
        Me.lblHirobaToroku.Margin = New System.Windows.Forms.Padding(4)
        Me.lblHirobaToroku.Name = "lblHirobaToroku"
        Me.lblHirobaToroku.Size = New System.Drawing.Size(303, 74)
        Me.lblHirobaToroku.TabIndex = 9
        Me.lblHirobaToroku.Text = "○入会済みの方" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   「サービス連携設定」で『アクメID（会計事務所の広場／集い）』のユーザID・パスワード" & _
            "を登録してください。"
        '
        'btnRenkeiSettei
        '
        appearance1.BackColor = System.Drawing.Color.WhiteSmoke
        appearance1.BackColorDisabled = System.Drawing.Color.Gainsboro
        appearance1.ForeColorDisabled = System.Drawing.Color.DarkGray
        Me.btnRenkeiSettei.Appearance = appearance1
        Me.btnRenkeiSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnRenkeiSettei.ButtonStyle = CType(3, Infragistics.Win.UIElementButtonStyle)
        Me.btnRenkeiSettei.ExecuteEnterClick = False
        appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.btnRenkeiSettei.HotTrackAppearance = appearance3
        Me.btnRenkeiSettei.Location = New System.Drawing.Point(38, 347)
        Me.btnRenkeiSettei.MenuHelpEnabled = False
        Me.btnRenkeiSettei.MoveShiftEnter = True
        Me.btnRenkeiSettei.Name = "btnRenkeiSettei"
        Me.btnRenkeiSettei.Size = New System.Drawing.Size(136, 45)
        Me.btnRenkeiSettei.TabIndex = 1
        Me.btnRenkeiSettei.Text = "サービス連携設定"
        Me.btnRenkeiSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnRenkeiSettei.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'picKaikeiHirobaPage
        '
        Me.picKaikeiHirobaPage.BackColor = System.Drawing.Color.Transparent
        Me.picKaikeiHirobaPage.BorderShadowColor = System.Drawing.Color.Empty
        Me.picKaikeiHirobaPage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picKaikeiHirobaPage.Image = CType(resources.GetObject("picKaikeiHirobaPage.Image"), Object)
        Me.picKaikeiHirobaPage.ImageTransparentColor = System.Drawing.Color.White
        Me.picKaikeiHirobaPage.Location = New System.Drawing.Point(42, 190)
        Me.picKaikeiHirobaPage.Name = "picKaikeiHirobaPage"
        Me.picKaikeiHirobaPage.Size = New System.Drawing.Size(180, 48)
        Me.picKaikeiHirobaPage.TabIndex = 12
        '
        'lblShoriName
        '
        Me.lblShoriName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShoriName.Location = New System.Drawing.Point(7, 43)
        Me.lblShoriName.Margin = New System.Windows.Forms.Padding(4)
        Me.lblShoriName.Name = "lblShoriName"
        Me.lblShoriName.Size = New System.Drawing.Size(308, 21)
        Me.lblShoriName.TabIndex = 20
        Me.lblShoriName.Text = "『スケジュール』"
        Me.lblShoriName.WrapText = False
        '
        'lblHirobaDescription
        '
        Me.lblHirobaDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHirobaDescription.Location = New System.Drawing.Point(7, 67)
        Me.lblHirobaDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.lblHirobaDescription.Name = "lblHirobaDescription"
        Me.lblHirobaDescription.Size = New System.Drawing.Size(303, 63)
        Me.lblHirobaDescription.TabIndex = 19
        Me.lblHirobaDescription.Text = "のご利用は、『会計事務所の広場／集い』への入会が必要となります。"
        '
        'pnlDorvera
        '
        Me.pnlDorvera.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDorvera.Controls.Add(Me.lblDorveraDescription)
        Me.pnlDorvera.Controls.Add(Me.lblDorveraMitoroku)
        Me.pnlDorvera.Controls.Add(Me.lblDorveraToroku)
        Me.pnlDorvera.Controls.Add(Me.picDorveraTopPage)
        Me.pnlDorvera.Location = New System.Drawing.Point(7, 67)
        Me.pnlDorvera.Name = "pnlDorvera"
        Me.pnlDorvera.Size = New System.Drawing.Size(303, 273)
        Me.pnlDorvera.TabIndex = 21
        '
        'lblDorveraDescription
        '
        Me.lblDorveraDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDorveraDescription.Location = New System.Drawing.Point(0, 0)
        Me.lblDorveraDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.lblDorveraDescription.Name = "lblDorveraDescription"
        Me.lblDorveraDescription.Size = New System.Drawing.Size(303, 63)
        Me.lblDorveraDescription.TabIndex = 18
        Me.lblDorveraDescription.Text = "のご利用は、『ゆりかご倶楽部』への入会が必要となります。"
        '
        'lblDorveraMitoroku
        '
        Me.lblDorveraMitoroku.Location = New System.Drawing.Point(0, 72)
        Me.lblDorveraMitoroku.Margin = New System.Windows.Forms.Padding(4)
        Me.lblDorveraMitoroku.Name = "lblDorveraMitoroku"
        Me.lblDorveraMitoroku.Size = New System.Drawing.Size(299, 51)
        Me.lblDorveraMitoroku.TabIndex = 19
        Me.lblDorveraMitoroku.Text = "○未入会の方" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   こちらより入会手続きをおこなってください。"
        '
        'lblDorveraToroku
        '
        Me.lblDorveraToroku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDorveraToroku.Location = New System.Drawing.Point(0, 199)
        Me.lblDorveraToroku.Margin = New System.Windows.Forms.Padding(4)
        Me.lblDorveraToroku.Name = "lblDorveraToroku"
        Me.lblDorveraToroku.Size = New System.Drawing.Size(303, 74)
        Me.lblDorveraToroku.TabIndex = 20
        Me.lblDorveraToroku.Text = "○入会済みの方" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   「サービス連携設定」でゆりかご倶楽部のユーザID・パスワードを登録してください。"
        '
        'picDorveraTopPage
        '
        Me.picDorveraTopPage.BackColor = System.Drawing.Color.Transparent
        Me.picDorveraTopPage.BorderShadowColor = System.Drawing.Color.Empty
        Me.picDorveraTopPage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDorveraTopPage.Image = CType(resources.GetObject("picDorveraTopPage.Image"), Object)
        Me.picDorveraTopPage.ImageTransparentColor = System.Drawing.Color.White
        Me.picDorveraTopPage.Location = New System.Drawing.Point(35, 122)
        Me.picDorveraTopPage.Name = "picDorveraTopPage"
        Me.picDorveraTopPage.Size = New System.Drawing.Size(132, 48)
        Me.picDorveraTopPage.TabIndex = 21
        '
        'picMeeting
        '
        Me.picMeeting.BackColor = System.Drawing.SystemColors.Control
        Me.picMeeting.BorderShadowColor = System.Drawing.Color.Empty
        Me.picMeeting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMeeting.Image = CType(resources.GetObject("picMeeting.Image"), Object)
        Me.picMeeting.ImageTransparentColor = System.Drawing.Color.WhiteSmoke
        Me.picMeeting.Location = New System.Drawing.Point(44, 189)
        Me.picMeeting.Margin = New System.Windows.Forms.Padding(0)
        Me.picMeeting.Name = "picMeeting"
        Me.picMeeting.Size = New System.Drawing.Size(142, 52)
        Me.picMeeting.TabIndex = 104
        '
        'CmmSideMenuHirobaDorveraEntryPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.pnlDorvera)
        Me.Controls.Add(Me.lblShoriName)
        Me.Controls.Add(Me.lblHirobaDescription)
        Me.Controls.Add(Me.btnRenkeiSettei)
        Me.Controls.Add(Me.lblHirobaMitoroku)
        Me.Controls.Add(Me.lblHirobaToroku)
        Me.Controls.Add(Me.picMeeting)
        Me.Controls.Add(Me.picKaikeiHirobaPage)
        Me.Name = "CmmSideMenuHirobaDorveraEntryPage"
        Me.Controls.SetChildIndex(Me.picKaikeiHirobaPage, 0)
        Me.Controls.SetChildIndex(Me.picMeeting, 0)
        Me.Controls.SetChildIndex(Me.lblHirobaToroku, 0)
        Me.Controls.SetChildIndex(Me.lblHirobaMitoroku, 0)
        Me.Controls.SetChildIndex(Me.btnRenkeiSettei, 0)
        Me.Controls.SetChildIndex(Me.lblHirobaDescription, 0)
        Me.Controls.SetChildIndex(Me.lblShoriName, 0)
        Me.Controls.SetChildIndex(Me.pnlTop, 0)
        Me.Controls.SetChildIndex(Me.pnlDorvera, 0)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlDorvera.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHirobaMitoroku As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHirobaToroku As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnRenkeiSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents picKaikeiHirobaPage As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents lblShoriName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHirobaDescription As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents pnlDorvera As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents picDorveraTopPage As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents lblDorveraDescription As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblDorveraMitoroku As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblDorveraToroku As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents picMeeting As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
End Class
