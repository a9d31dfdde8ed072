<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmZeirishihoDialogue
    Inherits Framework.UI.FormBase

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

    Friend WithEvents btnZeirishiho1 As Framework.UI.JalnorexButton
    Friend WithEvents btnZeirishiho2 As Framework.UI.JalnorexButton
    Friend WithEvents gpbZeirishiho As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnClose As Framework.UI.JalnorexButton
    Friend WithEvents gpbZeirishihoDss As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnZeirishiho2Dss As Framework.UI.JalnorexButton
    Friend WithEvents btnZeirishiho1Dss As Framework.UI.JalnorexButton
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnZeirishiho1 = New Framework.UI.JalnorexButton()
        Me.btnZeirishiho2 = New Framework.UI.JalnorexButton()
        Me.gpbZeirishiho = New Framework.UI.JalnorexGroupBox()
        Me.btnClose = New Framework.UI.JalnorexButton()
        Me.gpbZeirishihoDss = New Framework.UI.JalnorexGroupBox()
        Me.btnZeirishiho2Dss = New Framework.UI.JalnorexButton()
        Me.btnZeirishiho1Dss = New Framework.UI.JalnorexButton()
        CType(Me.gpbZeirishiho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbZeirishiho.SuspendLayout()
        CType(Me.gpbZeirishihoDss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbZeirishihoDss.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnZeirishiho1
        '
        Me.btnZeirishiho1.ExecuteEnterClick = False
        Me.btnZeirishiho1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZeirishiho1.Location = New System.Drawing.Point(16, 27)
        Me.btnZeirishiho1.Name = "btnZeirishiho1"
        Me.btnZeirishiho1.Size = New System.Drawing.Size(344, 27)
        Me.btnZeirishiho1.TabIndex = 4
        Me.btnZeirishiho1.Text = "税理士法第３３条の２第１項に規定する添付書面"
        '
        'btnZeirishiho2
        '
        Me.btnZeirishiho2.ExecuteEnterClick = False
        Me.btnZeirishiho2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZeirishiho2.Location = New System.Drawing.Point(16, 63)
        Me.btnZeirishiho2.Name = "btnZeirishiho2"
        Me.btnZeirishiho2.Size = New System.Drawing.Size(344, 27)
        Me.btnZeirishiho2.TabIndex = 5
        Me.btnZeirishiho2.Text = "税理士法第３３条の２第２項に規定する添付書面"
        '
        'gpbZeirishiho
        '
        Me.gpbZeirishiho.Controls.Add(Me.btnZeirishiho2)
        Me.gpbZeirishiho.Controls.Add(Me.btnZeirishiho1)
        Me.gpbZeirishiho.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbZeirishiho.HeaderAppearance = Appearance2
        Me.gpbZeirishiho.Location = New System.Drawing.Point(8, 176)
        Me.gpbZeirishiho.Name = "gpbZeirishiho"
        Me.gpbZeirishiho.Size = New System.Drawing.Size(376, 104)
        Me.gpbZeirishiho.SupportThemes = False
        Me.gpbZeirishiho.TabIndex = 3
        Me.gpbZeirishiho.Text = "Word形式"
        '
        'btnClose
        '
        Me.btnClose.ExecuteEnterClick = False
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(312, 312)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "閉じる"
        '
        'gpbZeirishihoDss
        '
        Me.gpbZeirishihoDss.Controls.Add(Me.btnZeirishiho2Dss)
        Me.gpbZeirishihoDss.Controls.Add(Me.btnZeirishiho1Dss)
        Me.gpbZeirishihoDss.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbZeirishihoDss.HeaderAppearance = Appearance3
        Me.gpbZeirishihoDss.Location = New System.Drawing.Point(8, 40)
        Me.gpbZeirishihoDss.Name = "gpbZeirishihoDss"
        Me.gpbZeirishihoDss.Size = New System.Drawing.Size(376, 104)
        Me.gpbZeirishihoDss.SupportThemes = False
        Me.gpbZeirishihoDss.TabIndex = 0
        Me.gpbZeirishihoDss.Text = "入力画面形式（電子申告対応）"
        '
        'btnZeirishiho2Dss
        '
        Me.btnZeirishiho2Dss.ExecuteEnterClick = False
        Me.btnZeirishiho2Dss.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZeirishiho2Dss.Location = New System.Drawing.Point(16, 63)
        Me.btnZeirishiho2Dss.Name = "btnZeirishiho2Dss"
        Me.btnZeirishiho2Dss.Size = New System.Drawing.Size(344, 27)
        Me.btnZeirishiho2Dss.TabIndex = 2
        Me.btnZeirishiho2Dss.Text = "税理士法第３３条の２第２項に規定する添付書面"
        '
        'btnZeirishiho1Dss
        '
        Me.btnZeirishiho1Dss.ExecuteEnterClick = False
        Me.btnZeirishiho1Dss.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZeirishiho1Dss.Location = New System.Drawing.Point(16, 27)
        Me.btnZeirishiho1Dss.Name = "btnZeirishiho1Dss"
        Me.btnZeirishiho1Dss.Size = New System.Drawing.Size(344, 27)
        Me.btnZeirishiho1Dss.TabIndex = 1
        Me.btnZeirishiho1Dss.Text = "税理士法第３３条の２第１項に規定する添付書面"
        '
        'frmCmmZeirishihoDialogue
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 360)
        Me.Controls.Add(Me.gpbZeirishihoDss)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.gpbZeirishiho)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmCmmZeirishihoDialogue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "税理士法第33条の2 添付書面"
        CType(Me.gpbZeirishiho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbZeirishiho.ResumeLayout(False)
        CType(Me.gpbZeirishihoDss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbZeirishihoDss.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
