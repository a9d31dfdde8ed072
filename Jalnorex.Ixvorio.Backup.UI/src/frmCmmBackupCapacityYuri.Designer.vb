Partial Class frmCmmBackupCapacityYuri
    Inherits Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblYuri1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblYuri2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnOK As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblCapacity As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHiroba As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblYuri1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblYuri2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnOK = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblCapacity = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHiroba = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.SuspendLayout()
        '
        'lblYuri1
        '
        Me.lblYuri1.Location = New System.Drawing.Point(24, 40)
        Me.lblYuri1.Name = "lblYuri1"
        Me.lblYuri1.Size = New System.Drawing.Size(360, 24)
        Me.lblYuri1.TabIndex = 0
        Me.lblYuri1.Text = "バックアップファイルの容量は「　　　　　　　　　　　　　」です。"
        '
        'lblYuri2
        '
        Me.lblYuri2.Location = New System.Drawing.Point(56, 72)
        Me.lblYuri2.Name = "lblYuri2"
        Me.lblYuri2.Size = New System.Drawing.Size(296, 24)
        Me.lblYuri2.TabIndex = 1
        Me.lblYuri2.Text = "ゆりかごデータお預かり所にバックアップしますか？"
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(96, 128)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 28)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(213, 128)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "キャンセル"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblCapacity
        '
        Appearance1.TextVAlignAsString = "Bottom"
        Me.lblCapacity.Appearance = Appearance1
        Me.lblCapacity.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCapacity.Location = New System.Drawing.Point(208, 32)
        Me.lblCapacity.Name = "lblCapacity"
        Me.lblCapacity.Size = New System.Drawing.Size(112, 32)
        Me.lblCapacity.TabIndex = 4
        '
        'lblHiroba
        '
        Me.lblHiroba.Location = New System.Drawing.Point(24, 72)
        Me.lblHiroba.Name = "lblHiroba"
        Me.lblHiroba.Size = New System.Drawing.Size(346, 24)
        Me.lblHiroba.TabIndex = 5
        Me.lblHiroba.Text = "データお預かり所にバックアップしますか？"
        '
        'frmCmmBackupCapacityYuri
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 174)
        Me.Controls.Add(Me.lblHiroba)
        Me.Controls.Add(Me.lblCapacity)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblYuri2)
        Me.Controls.Add(Me.lblYuri1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmDorveraBackupFileCapacityCheck"
        Me.MaximizeBox = False
        Me.Name = "frmCmmBackupCapacityYuri"
        Me.Text = "バックアップファイル容量確認"
        Me.ResumeLayout(False)

    End Sub

End Class
