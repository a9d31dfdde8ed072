<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmInfoSettei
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
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblInfo = New Framework.UI.JalnorexLabel()
        Me.lblInfoSetsumei = New Framework.UI.JalnorexLabel()
        Me.lblInfoDoNotice = New Framework.UI.JalnorexLabel()
        Me.lblInfoNotNotice = New Framework.UI.JalnorexLabel()
        Me.optDoNotice = New Framework.UI.JalnorexRadioButton()
        Me.optNotNotice = New Framework.UI.JalnorexRadioButton()
        Me.btnOK = New Framework.UI.JalnorexButton()
        Me.btnCancel = New Framework.UI.JalnorexButton()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Appearance49.TextVAlignAsString = "Middle"
        Me.lblInfo.Appearance = Appearance49
        Me.lblInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(15, 14)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(220, 20)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "ログイン時のお知らせ通知設定"
        '
        'lblInfoSetsumei
        '
        Appearance48.TextVAlignAsString = "Middle"
        Me.lblInfoSetsumei.Appearance = Appearance48
        Me.lblInfoSetsumei.Location = New System.Drawing.Point(35, 40)
        Me.lblInfoSetsumei.Name = "lblInfoSetsumei"
        Me.lblInfoSetsumei.Size = New System.Drawing.Size(570, 20)
        Me.lblInfoSetsumei.TabIndex = 0
        Me.lblInfoSetsumei.Text = "新しいお知らせ情報があった場合、e-PAPログイン時に通知する機能の設定をおこないます。"
        '
        'lblInfoDoNotice
        '
        Appearance47.TextVAlignAsString = "Middle"
        Me.lblInfoDoNotice.Appearance = Appearance47
        Me.lblInfoDoNotice.Location = New System.Drawing.Point(83, 107)
        Me.lblInfoDoNotice.Name = "lblInfoDoNotice"
        Me.lblInfoDoNotice.Size = New System.Drawing.Size(494, 20)
        Me.lblInfoDoNotice.TabIndex = 0
        Me.lblInfoDoNotice.Text = "e-PAPログイン時にお知らせ情報を通知する。"
        '
        'lblInfoNotNotice
        '
        Appearance68.TextVAlignAsString = "Middle"
        Me.lblInfoNotNotice.Appearance = Appearance68
        Me.lblInfoNotNotice.Location = New System.Drawing.Point(83, 177)
        Me.lblInfoNotNotice.Name = "lblInfoNotNotice"
        Me.lblInfoNotNotice.Size = New System.Drawing.Size(494, 40)
        Me.lblInfoNotNotice.TabIndex = 0
        Me.lblInfoNotNotice.Text = "e-PAPログイン時にお知らせ情報を通知しない。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ただし、サーバーメンテナンスなどの重要な内容については、必ず通知されます。"
        '
        'optDoNotice
        '
        Me.optDoNotice.AutoSize = True
        Me.optDoNotice.Location = New System.Drawing.Point(49, 82)
        Me.optDoNotice.Name = "optDoNotice"
        Me.optDoNotice.Size = New System.Drawing.Size(79, 19)
        Me.optDoNotice.TabIndex = 0
        Me.optDoNotice.TabStop = True
        Me.optDoNotice.Text = "通知する"
        Me.optDoNotice.UseVisualStyleBackColor = True
        '
        'optNotNotice
        '
        Me.optNotNotice.AutoSize = True
        Me.optNotNotice.Location = New System.Drawing.Point(49, 152)
        Me.optNotNotice.Name = "optNotNotice"
        Me.optNotNotice.Size = New System.Drawing.Size(91, 19)
        Me.optNotNotice.TabIndex = 1
        Me.optNotNotice.TabStop = True
        Me.optNotNotice.Text = "通知しない"
        Me.optNotNotice.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Location = New System.Drawing.Point(370, 237)
        Me.btnOK.MoveShiftEnter = True
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(114, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "ＯＫ"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Location = New System.Drawing.Point(493, 237)
        Me.btnCancel.MoveShiftEnter = True
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(114, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmInfoSettei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(626, 286)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.optNotNotice)
        Me.Controls.Add(Me.optDoNotice)
        Me.Controls.Add(Me.lblInfoNotNotice)
        Me.Controls.Add(Me.lblInfoDoNotice)
        Me.Controls.Add(Me.lblInfoSetsumei)
        Me.Controls.Add(Me.lblInfo)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmInfoSettei"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As Framework.UI.JalnorexLabel
    Friend WithEvents lblInfoSetsumei As Framework.UI.JalnorexLabel
    Friend WithEvents lblInfoDoNotice As Framework.UI.JalnorexLabel
    Friend WithEvents lblInfoNotNotice As Framework.UI.JalnorexLabel
    Friend WithEvents optDoNotice As Framework.UI.JalnorexRadioButton
    Friend WithEvents optNotNotice As Framework.UI.JalnorexRadioButton
    Friend WithEvents btnOK As Framework.UI.JalnorexButton
    Friend WithEvents btnCancel As Framework.UI.JalnorexButton
End Class
