<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.0.0")> _
Partial Class frmCmmKanryoSettei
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

    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Protected WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents staUserSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents optComp As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents JalnorexGroupBox2 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance
        Dim valueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        appearance3 = New Infragistics.Win.Appearance
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.staUserSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.optComp = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.optComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.EnableBtnChangeKomon = False
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.GyomuName = "完了チェック利用設定"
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
        Me.JalnorexHeaderControl1.Size = New System.Drawing.Size(1016, 36)
        Me.JalnorexHeaderControl1.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexHeaderControl1.TabIndex = 3
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 561)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.TabIndex = 8
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "個人申告システムメニュー、法人申告システムメニュー、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "支払調書・年末調整システ" & _
            "ムメニューで完了チェックを表示するかの設定をおこなえます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "システムメニューに表示される完了チェックは、事" & _
            "務所の運用に合わせ、自由に使ってください。（例：担当者入力が終わったのでチェック）"
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10KeyText = Nothing
        Me.JalnorexFunctionControl1.F10ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F11KeyText = Nothing
        Me.JalnorexFunctionControl1.F11ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F12ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F1ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F2ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F3ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F4ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F5KeyText = Nothing
        Me.JalnorexFunctionControl1.F5ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F6ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F7ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F8ToolTipText = Nothing
        Me.JalnorexFunctionControl1.F9KeyText = Nothing
        Me.JalnorexFunctionControl1.F9ToolTipText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 635)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF10KeyText = Nothing
        Me.JalnorexFunctionControl1.SF11KeyText = Nothing
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.SF2KeyText = Nothing
        Me.JalnorexFunctionControl1.SF3KeyText = Nothing
        Me.JalnorexFunctionControl1.SF4KeyText = Nothing
        Me.JalnorexFunctionControl1.SF5KeyText = Nothing
        Me.JalnorexFunctionControl1.SF6KeyText = Nothing
        Me.JalnorexFunctionControl1.SF7KeyText = Nothing
        Me.JalnorexFunctionControl1.SF8KeyText = Nothing
        Me.JalnorexFunctionControl1.SF9KeyText = Nothing
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 7
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'staUserSettei
        '
        Me.staUserSettei.Location = New System.Drawing.Point(0, 673)
        Me.staUserSettei.Name = "staUserSettei"
        Me.staUserSettei.Size = New System.Drawing.Size(1016, 23)
        Me.staUserSettei.StatusPanelLoad = ""
        Me.staUserSettei.TabIndex = 6
        '
        'optComp
        '
        Me.optComp.AllowDrop = True
        appearance2.FontData.SizeInPoints = 10.0!
        Me.optComp.Appearance = appearance2
        Me.optComp.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        valueListItem1.DataValue = "Default Item"
        valueListItem1.DisplayText = "表示　　　　　"
        valueListItem2.DataValue = "ValueListItem1"
        valueListItem2.DisplayText = "非表示"
        Me.optComp.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem1, valueListItem2})
        Me.optComp.ItemSpacingHorizontal = 100
        Me.optComp.Location = New System.Drawing.Point(48, 40)
        Me.optComp.Name = "optComp"
        Me.optComp.Size = New System.Drawing.Size(232, 24)
        Me.optComp.TabIndex = 11
        '
        'JalnorexGroupBox2
        '
        Me.JalnorexGroupBox2.Controls.Add(Me.optComp)
        Me.JalnorexGroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        appearance3.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = appearance3
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(64, 80)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(320, 88)
        Me.JalnorexGroupBox2.TabIndex = 12
        Me.JalnorexGroupBox2.Text = "完了表示の切替"
        '
        'frmCmmKanryoSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexGroupBox2)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.staUserSettei)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Name = "frmCmmKanryoSettei"
        Me.Text = "完了チェック利用設定"
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.optComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
