Partial Class frmCmmHistoryShoriSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnProgram = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnData = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(233, 128)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(88, 28)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnProgram
        '
        Me.btnProgram.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnProgram.ExecuteEnterClick = False
        Me.btnProgram.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnProgram.Location = New System.Drawing.Point(21, 26)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(253, 28)
        Me.btnProgram.TabIndex = 1
        Me.btnProgram.Text = "プログラムの履歴"
        Me.btnProgram.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnData
        '
        Me.btnData.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnData.ExecuteEnterClick = False
        Me.btnData.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnData.Location = New System.Drawing.Point(21, 66)
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(253, 28)
        Me.btnData.TabIndex = 2
        Me.btnData.Text = "データの履歴"
        Me.btnData.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.btnProgram)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnData)
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(23, 13)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(297, 110)
        Me.JalnorexGroupBox1.TabIndex = 4
        Me.JalnorexGroupBox1.Text = "履歴の処理を選択してください"
        '
        'frmCmmHistoryShoriSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(236, 242, 242)
        Me.ClientSize = New System.Drawing.Size(344, 166)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmHistoryShoriSelect"
        Me.MaximizeBox = False
        Me.Name = "frmCmmHistoryShoriSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "履歴の処理・選択"
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnData As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnProgram As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
End Class
