<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmProgramListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents staMenu As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents dgdProgramList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents lblProgramInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtProgramList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents JalnorexPanel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmProgramListProgress))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.staMenu = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.dgdProgramList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtProgramList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.lblProgramInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.dgdProgramList.SuspendLayout()
        CType(Me.shtProgramList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 667)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 0
        '
        'dgdProgramList
        '
        Me.dgdProgramList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdProgramList.Controls.Add(Me.shtProgramList)
        Me.dgdProgramList.KeepHighlighted = False
        Me.dgdProgramList.Location = New System.Drawing.Point(144, 40)
        Me.dgdProgramList.Name = "dgdProgramList"
        Me.dgdProgramList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdProgramList.ShowTabs = False
        Me.dgdProgramList.Size = New System.Drawing.Size(720, 496)
        Me.dgdProgramList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdProgramList.TabIndex = 127
        Me.dgdProgramList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.Office2007
        '
        'shtProgramList
        '
        Me.shtProgramList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtProgramList.Data = CType(resources.GetObject("shtProgramList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtProgramList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtProgramList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtProgramList.Location = New System.Drawing.Point(2, 2)
        Me.shtProgramList.Name = "shtProgramList"
        Me.shtProgramList.Size = New System.Drawing.Size(699, 492)
        Me.shtProgramList.TabIndex = 0
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 140
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'lblProgramInfo
        '
        Me.lblProgramInfo.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lblProgramInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgramInfo.Location = New System.Drawing.Point(144, 16)
        Me.lblProgramInfo.Name = "lblProgramInfo"
        Me.lblProgramInfo.Size = New System.Drawing.Size(96, 16)
        Me.lblProgramInfo.TabIndex = 147
        Me.lblProgramInfo.Text = "プログラム情報"
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexGroupBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 549)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexPanel1.TabIndex = 148
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'frmCmmProgramListProgress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.lblProgramInfo)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.dgdProgramList)
        Me.Controls.Add(Me.staMenu)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormID = "frmCmmProgramListProgress"
        Me.Name = "frmCmmProgramListProgress"
        Me.Text = "プログラムの一覧・進捗"
        Me.dgdProgramList.ResumeLayout(False)
        CType(Me.shtProgramList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
