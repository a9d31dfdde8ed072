<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmSystemModeSettei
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

    Friend WithEvents chkAlwaysReplaceForm2 As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents JalnorexButton1 As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexButton2 As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkAlwaysReplaceForm2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.JalnorexButton1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexButton2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        CType(Me.chkAlwaysReplaceForm2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAlwaysReplaceForm2
        '
        Me.chkAlwaysReplaceForm2.Location = New System.Drawing.Point(248, 104)
        Me.chkAlwaysReplaceForm2.Name = "chkAlwaysReplaceForm2"
        Me.chkAlwaysReplaceForm2.Size = New System.Drawing.Size(232, 32)
        Me.chkAlwaysReplaceForm2.TabIndex = 0
        Me.chkAlwaysReplaceForm2.Text = "常に置き換えて開く"
        '
        'JalnorexButton1
        '
        Me.JalnorexButton1.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.JalnorexButton1.Location = New System.Drawing.Point(184, 192)
        Me.JalnorexButton1.Name = "JalnorexButton1"
        Me.JalnorexButton1.Size = New System.Drawing.Size(104, 40)
        Me.JalnorexButton1.TabIndex = 2
        Me.JalnorexButton1.Text = "OK"
        Me.JalnorexButton1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexButton2
        '
        Me.JalnorexButton2.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.JalnorexButton2.Location = New System.Drawing.Point(368, 192)
        Me.JalnorexButton2.Name = "JalnorexButton2"
        Me.JalnorexButton2.Size = New System.Drawing.Size(104, 40)
        Me.JalnorexButton2.TabIndex = 3
        Me.JalnorexButton2.Text = "キャンセル"
        Me.JalnorexButton2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.EnableBtnChangeKomon = False
        Me.JalnorexHeaderControl1.GyomuName = "動作設定"
        Me.JalnorexHeaderControl1.IsDisplayKomonInfo = False
        Me.JalnorexHeaderControl1.IsKanendo = False
        Me.JalnorexHeaderControl1.KanendoImage = Nothing
        Me.JalnorexHeaderControl1.KomonKubun = 1
        Me.JalnorexHeaderControl1.KomonName = ""
        Me.JalnorexHeaderControl1.KomonNumber = ""
        Me.JalnorexHeaderControl1.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexHeaderControl1.Name = "JalnorexHeaderControl1"
        Me.JalnorexHeaderControl1.NendoFrom = ""
        Me.JalnorexHeaderControl1.NendoTo = ""
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(674, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.TabIndex = 4
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'frmCmmSystemModeSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 15)
        Me.ClientSize = New System.Drawing.Size(674, 332)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexButton2)
        Me.Controls.Add(Me.JalnorexButton1)
        Me.Controls.Add(Me.chkAlwaysReplaceForm2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(688, 368)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(688, 368)
        Me.Name = "frmCmmSystemModeSettei"
        Me.Text = "動作設定"
        CType(Me.chkAlwaysReplaceForm2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
