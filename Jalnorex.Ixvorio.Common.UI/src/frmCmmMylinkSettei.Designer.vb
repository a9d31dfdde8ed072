<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmMylinkSettei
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmMylinkSettei))
        Me.uclBaseHeaderControl = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.uclBaseStatusBar = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.uclBaseFunctionControl = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.pnlKoteiHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.gpbKoteiHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblKoteiHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.wkbMylink = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.shtMylink = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.pnlKoteiHelp.SuspendLayout()
        CType(Me.gpbKoteiHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbKoteiHelp.SuspendLayout()
        Me.wkbMylink.SuspendLayout()
        CType(Me.shtMylink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseHeaderControl
        '
        Me.uclBaseHeaderControl.ActiveSubSystem = ""
        Me.uclBaseHeaderControl.BackColor = System.Drawing.Color.White
        Me.uclBaseHeaderControl.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeaderControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeaderControl.FormTitle = "マイリンク設定"
        Me.uclBaseHeaderControl.GyomuName = "マイリンク設定"
        Me.uclBaseHeaderControl.IsDisplayKomonInfo = False
        Me.uclBaseHeaderControl.IsKanendo = False
        Me.uclBaseHeaderControl.KanendoImage = Nothing
        Me.uclBaseHeaderControl.KomonKubun = 1
        Me.uclBaseHeaderControl.KomonName = ""
        Me.uclBaseHeaderControl.KomonNumber = ""
        Me.uclBaseHeaderControl.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeaderControl.Location = New System.Drawing.Point(0, 0)
        Me.uclBaseHeaderControl.Name = "uclBaseHeaderControl"
        Me.uclBaseHeaderControl.NendoFrom = ""
        Me.uclBaseHeaderControl.NendoTo = ""
        Me.uclBaseHeaderControl.Size = New System.Drawing.Size(1016, 36)
        Me.uclBaseHeaderControl.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeaderControl.TabIndex = 0
        Me.uclBaseHeaderControl.TabStop = False
        '
        'uclBaseStatusBar
        '
        Me.uclBaseStatusBar.Location = New System.Drawing.Point(0, 674)
        Me.uclBaseStatusBar.Name = "uclBaseStatusBar"
        Me.uclBaseStatusBar.Size = New System.Drawing.Size(1016, 22)
        Me.uclBaseStatusBar.StatusPanelLoad = ""
        Me.uclBaseStatusBar.TabIndex = 1
        '
        'uclBaseFunctionControl
        '
        Me.uclBaseFunctionControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunctionControl.F12KeyText = "終了"
        Me.uclBaseFunctionControl.F6KeyText = "行追加"
        Me.uclBaseFunctionControl.F7KeyText = "行挿入"
        Me.uclBaseFunctionControl.F8KeyText = "行削除"
        Me.uclBaseFunctionControl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunctionControl.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunctionControl.Name = "uclBaseFunctionControl"
        Me.uclBaseFunctionControl.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunctionControl.TabIndex = 2
        Me.uclBaseFunctionControl.TabStop = False
        '
        'pnlKoteiHelp
        '
        Me.pnlKoteiHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.pnlKoteiHelp.Controls.Add(Me.gpbKoteiHelp)
        Me.pnlKoteiHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlKoteiHelp.Location = New System.Drawing.Point(0, 556)
        Me.pnlKoteiHelp.Name = "pnlKoteiHelp"
        Me.pnlKoteiHelp.Size = New System.Drawing.Size(1016, 80)
        Me.pnlKoteiHelp.TabIndex = 3
        '
        'gpbKoteiHelp
        '
        Me.gpbKoteiHelp.ContentPadding.Bottom = 3
        Me.gpbKoteiHelp.ContentPadding.Left = 3
        Me.gpbKoteiHelp.ContentPadding.Right = 3
        Me.gpbKoteiHelp.ContentPadding.Top = 3
        Me.gpbKoteiHelp.Controls.Add(Me.lblKoteiHelp)
        Me.gpbKoteiHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbKoteiHelp.HeaderAppearance = Appearance1
        Me.gpbKoteiHelp.Location = New System.Drawing.Point(0, 0)
        Me.gpbKoteiHelp.Name = "gpbKoteiHelp"
        Me.gpbKoteiHelp.Size = New System.Drawing.Size(1016, 80)
        Me.gpbKoteiHelp.TabIndex = 0
        '
        'lblKoteiHelp
        '
        Me.lblKoteiHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiHelp.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoteiHelp.Location = New System.Drawing.Point(6, 6)
        Me.lblKoteiHelp.Name = "lblKoteiHelp"
        Me.lblKoteiHelp.Size = New System.Drawing.Size(1004, 68)
        Me.lblKoteiHelp.TabIndex = 0
        Me.lblKoteiHelp.Text = "マイリンク画面でインターネットのサイトやネットワーク上の共有ファイル・フォルダを表示するための設定をおこないます。" & vbCrLf & "タイトルやＵＲＬはリンク先からコピー＆貼り付けで設定することができます。"
        '
        'wkbMylink
        '
        Me.wkbMylink.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wkbMylink.Controls.Add(Me.shtMylink)
        Me.wkbMylink.Location = New System.Drawing.Point(48, 88)
        Me.wkbMylink.Name = "wkbMylink"
        Me.wkbMylink.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.wkbMylink.ShowTabs = False
        Me.wkbMylink.Size = New System.Drawing.Size(921, 423)
        Me.wkbMylink.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.wkbMylink.TabIndex = 4
        '
        'shtMylink
        '
        Me.shtMylink.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtMylink.Cursor = System.Windows.Forms.Cursors.Default
        Me.shtMylink.Data = CType(resources.GetObject("shtMylink.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtMylink.HoldBackColor = System.Drawing.Color.Empty
        Me.shtMylink.HoldForeColor = System.Drawing.Color.Empty
        Me.shtMylink.Location = New System.Drawing.Point(2, 2)
        Me.shtMylink.Name = "shtMylink"
        Me.shtMylink.Size = New System.Drawing.Size(900, 419)
        Me.shtMylink.TabIndex = 0
        '
        'frmCmmMylinkSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.wkbMylink)
        Me.Controls.Add(Me.pnlKoteiHelp)
        Me.Controls.Add(Me.uclBaseFunctionControl)
        Me.Controls.Add(Me.uclBaseStatusBar)
        Me.Controls.Add(Me.uclBaseHeaderControl)
        Me.Name = "frmCmmMylinkSettei"
        Me.Text = "マイリンク設定"
        Me.pnlKoteiHelp.ResumeLayout(False)
        CType(Me.gpbKoteiHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbKoteiHelp.ResumeLayout(False)
        Me.wkbMylink.ResumeLayout(False)
        CType(Me.shtMylink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uclBaseHeaderControl As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents uclBaseStatusBar As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunctionControl As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents wkbMylink As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents shtMylink As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents pnlKoteiHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents gpbKoteiHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
End Class
