Imports Jalnorex.Ixvorio.Framework.UI

Partial Class frmCmmDorveraGuide
    Inherits FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnEnd As JalnorexButton
    Friend WithEvents JalnorexLabel3 As JalnorexLabel
    Friend WithEvents JalnorexLabel4 As JalnorexLabel
    Friend WithEvents JalnorexLabel5 As JalnorexLabel
    Friend WithEvents JalnorexLabel6 As JalnorexLabel
    Friend WithEvents linklblDorvera As JalnorexLinkLabel
    Friend WithEvents lblDataCenter As JalnorexLabel
    Friend WithEvents lblYuri As JalnorexLabel
    Friend WithEvents lblAvail As JalnorexLabel
    Friend WithEvents lblEntry As JalnorexLabel
    Friend WithEvents lblInternet As JalnorexLabel
    Friend WithEvents lblPay As JalnorexLabel
    Friend WithEvents lblHP As JalnorexLabel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.lblDataCenter = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblAvail = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel4 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel5 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel6 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblEntry = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblInternet = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblPay = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblHP = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.linklblDorvera = New Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(156, 362)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblDataCenter
        '
        Me.lblDataCenter.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataCenter.Location = New System.Drawing.Point(32, 48)
        Me.lblDataCenter.Name = "lblDataCenter"
        Me.lblDataCenter.Size = New System.Drawing.Size(344, 80)
        Me.lblDataCenter.TabIndex = 10
        Me.lblDataCenter.Text = "　事務所のデータをセキュリティ万全のデータセンターでお預かりします。財務、税務データのバッ" & _
            "クアップや自計化データ等の顧問先とのデータ変換、事務所内データの共有化、自宅や顧問先" & _
            "での利用データ保存などにご利用いただけます。"
        '
        'lblYuri
        '
        Me.lblYuri.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYuri.Location = New System.Drawing.Point(28, 16)
        Me.lblYuri.Name = "lblYuri"
        Me.lblYuri.Size = New System.Drawing.Size(272, 24)
        Me.lblYuri.TabIndex = 11
        Me.lblYuri.Text = "「ゆりかごデータお預かり所」とは？"
        '
        'lblAvail
        '
        Me.lblAvail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAvail.Location = New System.Drawing.Point(32, 139)
        Me.lblAvail.Name = "lblAvail"
        Me.lblAvail.Size = New System.Drawing.Size(120, 16)
        Me.lblAvail.TabIndex = 12
        Me.lblAvail.Text = "＜ご利用方法＞"
        '
        'JalnorexLabel3
        '
        Me.JalnorexLabel3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel3.Location = New System.Drawing.Point(40, 165)
        Me.JalnorexLabel3.Name = "JalnorexLabel3"
        Me.JalnorexLabel3.Size = New System.Drawing.Size(16, 16)
        Me.JalnorexLabel3.TabIndex = 13
        Me.JalnorexLabel3.Text = "①"
        '
        'JalnorexLabel4
        '
        Me.JalnorexLabel4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel4.Location = New System.Drawing.Point(40, 206)
        Me.JalnorexLabel4.Name = "JalnorexLabel4"
        Me.JalnorexLabel4.Size = New System.Drawing.Size(16, 16)
        Me.JalnorexLabel4.TabIndex = 14
        Me.JalnorexLabel4.Text = "②"
        '
        'JalnorexLabel5
        '
        Me.JalnorexLabel5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel5.Location = New System.Drawing.Point(40, 247)
        Me.JalnorexLabel5.Name = "JalnorexLabel5"
        Me.JalnorexLabel5.Size = New System.Drawing.Size(16, 16)
        Me.JalnorexLabel5.TabIndex = 15
        Me.JalnorexLabel5.Text = "③"
        '
        'JalnorexLabel6
        '
        Me.JalnorexLabel6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel6.Location = New System.Drawing.Point(40, 288)
        Me.JalnorexLabel6.Name = "JalnorexLabel6"
        Me.JalnorexLabel6.Size = New System.Drawing.Size(16, 16)
        Me.JalnorexLabel6.TabIndex = 16
        Me.JalnorexLabel6.Text = "④"
        '
        'lblEntry
        '
        Me.lblEntry.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEntry.Location = New System.Drawing.Point(56, 165)
        Me.lblEntry.Name = "lblEntry"
        Me.lblEntry.Size = New System.Drawing.Size(336, 32)
        Me.lblEntry.TabIndex = 17
        Me.lblEntry.Text = "「ゆりかごデータお預かり所」をご利用いただくためには「ゆりかご倶楽部」へのご入会が必要で" & _
            "す。"
        '
        'lblInternet
        '
        Me.lblInternet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInternet.Location = New System.Drawing.Point(56, 206)
        Me.lblInternet.Name = "lblInternet"
        Me.lblInternet.Size = New System.Drawing.Size(344, 32)
        Me.lblInternet.TabIndex = 18
        Me.lblInternet.Text = "「ゆりかごデータお預かり所」のご利用にはインターネット（できれば常時接続）環境が必要で" & _
            "す。"
        '
        'lblPay
        '
        Me.lblPay.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPay.Location = New System.Drawing.Point(56, 247)
        Me.lblPay.Name = "lblPay"
        Me.lblPay.Size = New System.Drawing.Size(312, 32)
        Me.lblPay.TabIndex = 19
        Me.lblPay.Text = "「ゆりかごデータお預かり所」は「ゆりかご倶楽部」の有料オプションサービスです。"
        '
        'lblHP
        '
        Me.lblHP.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHP.Location = New System.Drawing.Point(56, 288)
        Me.lblHP.Name = "lblHP"
        Me.lblHP.Size = New System.Drawing.Size(304, 32)
        Me.lblHP.TabIndex = 20
        Me.lblHP.Text = "詳しくは、最寄の営業所、または、「ゆりかご倶楽部」のホームページをご覧ください。"
        '
        'linklblDorvera
        '
        Me.linklblDorvera.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.linklblDorvera.Location = New System.Drawing.Point(168, 328)
        Me.linklblDorvera.Name = "linklblDorvera"
        Me.linklblDorvera.Size = New System.Drawing.Size(180, 16)
        Me.linklblDorvera.TabIndex = 1
        '
        'frmCmmDorveraGuide
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 406)
        Me.Controls.Add(Me.linklblDorvera)
        Me.Controls.Add(Me.lblHP)
        Me.Controls.Add(Me.lblPay)
        Me.Controls.Add(Me.lblInternet)
        Me.Controls.Add(Me.lblEntry)
        Me.Controls.Add(Me.JalnorexLabel6)
        Me.Controls.Add(Me.JalnorexLabel5)
        Me.Controls.Add(Me.JalnorexLabel4)
        Me.Controls.Add(Me.JalnorexLabel3)
        Me.Controls.Add(Me.lblAvail)
        Me.Controls.Add(Me.lblYuri)
        Me.Controls.Add(Me.lblDataCenter)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmDorveraGuide"
        Me.MaximizeBox = False
        Me.Name = "frmCmmDorveraGuide"
        Me.Text = "ゆりかごデータお預かり所案内"
        Me.ResumeLayout(False)

    End Sub

End Class
