<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmKomonsakiNewDialogue
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnNewSakusei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnCopySakusei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnCancel = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnNewSakusei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnCopySakusei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(240, 130)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnNewSakusei
        '
        Me.btnNewSakusei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNewSakusei.ExecuteEnterClick = False
        Me.btnNewSakusei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNewSakusei.Location = New System.Drawing.Point(23, 29)
        Me.btnNewSakusei.Name = "btnNewSakusei"
        Me.btnNewSakusei.Size = New System.Drawing.Size(264, 28)
        Me.btnNewSakusei.TabIndex = 0
        Me.btnNewSakusei.Text = "顧問先を新規に作成する"
        Me.btnNewSakusei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnCopySakusei
        '
        Me.btnCopySakusei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCopySakusei.ExecuteEnterClick = False
        Me.btnCopySakusei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCopySakusei.Location = New System.Drawing.Point(23, 69)
        Me.btnCopySakusei.Name = "btnCopySakusei"
        Me.btnCopySakusei.Size = New System.Drawing.Size(264, 28)
        Me.btnCopySakusei.TabIndex = 1
        Me.btnCopySakusei.Text = "顧問先を複写して作成する"
        Me.btnCopySakusei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.btnCopySakusei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnNewSakusei)
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance2
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(16, 11)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(312, 112)
        Me.JalnorexGroupBox1.TabIndex = 2
        Me.JalnorexGroupBox1.Text = "顧問先作成方法を選択してください"
        '
        'frmCmmKomonsakiNewDialogue
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(344, 166)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCmmKomonsakiNewDialogue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "顧問先新規作成"
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
