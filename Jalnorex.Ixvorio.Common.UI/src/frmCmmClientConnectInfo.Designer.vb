Partial Class frmCmmClientConnectInfo
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents staMenu As Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents uclBaseHeader As Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents shtConnectInfo As Ixvorio.Framework.UI.JalnorexSheet
    Friend WithEvents dgdConnectInfo As GrapeCity.Win.ElTabelle.WorkBook
    Protected WithEvents pnlBaseFixedArea As Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblKoteiHelp As Ixvorio.Framework.UI.JalnorexLabel
    Protected WithEvents gpbKoteiHelp As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Ixvorio.Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmClientConnectInfo))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.staMenu = New Ixvorio.Framework.UI.JalnorexStatusBar
        Me.uclBaseFunction = New Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.uclBaseHeader = New Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.dgdConnectInfo = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtConnectInfo = New Ixvorio.Framework.UI.JalnorexSheet
        Me.pnlBaseFixedArea = New Ixvorio.Framework.UI.JalnorexPanel
        Me.gpbKoteiHelp = New Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKoteiHelp = New Ixvorio.Framework.UI.JalnorexLabel
        Me.dgdConnectInfo.SuspendLayout()
        CType(Me.shtConnectInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBaseFixedArea.SuspendLayout()
        CType(Me.gpbKoteiHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbKoteiHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 674)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 0
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F8KeyText = "削除"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF12KeyText = "全終了"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 1
        Me.uclBaseFunction.TabStop = False
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.FormTitle = "クライアント接続状況"
        Me.uclBaseHeader.GyomuName = "クライアント接続状況"
        Me.uclBaseHeader.IsDisplayKomonInfo = False
        Me.uclBaseHeader.IsKanendo = False
        Me.uclBaseHeader.KanendoImage = Nothing
        Me.uclBaseHeader.KomonKubun = 1
        Me.uclBaseHeader.KomonName = ""
        Me.uclBaseHeader.KomonNumber = ""
        Me.uclBaseHeader.KubunColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclBaseHeader.Location = New System.Drawing.Point(0, 0)
        Me.uclBaseHeader.Name = "uclBaseHeader"
        Me.uclBaseHeader.NendoFrom = ""
        Me.uclBaseHeader.NendoTo = ""
        Me.uclBaseHeader.Size = New System.Drawing.Size(1016, 36)
        Me.uclBaseHeader.SubSystemColor = System.Drawing.Color.FromArgb(237, 242, 242)
        Me.uclBaseHeader.TabIndex = 2
        Me.uclBaseHeader.TabStop = False
        '
        'dgdConnectInfo
        '
        Me.dgdConnectInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdConnectInfo.Controls.Add(Me.shtConnectInfo)
        Me.dgdConnectInfo.KeepHighlighted = False
        Me.dgdConnectInfo.Location = New System.Drawing.Point(40, 80)
        Me.dgdConnectInfo.Name = "dgdConnectInfo"
        Me.dgdConnectInfo.ShowTabs = False
        Me.dgdConnectInfo.Size = New System.Drawing.Size(936, 424)
        Me.dgdConnectInfo.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdConnectInfo.TabIndex = 3
        Me.dgdConnectInfo.TabStyle = CType(4, GrapeCity.Win.ElTabelle.TabStyle)
        '
        'shtConnectInfo
        '
        Me.shtConnectInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtConnectInfo.AutoScroll = True
        Me.shtConnectInfo.Data = CType(resources.GetObject("shtConnectInfo.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtConnectInfo.EnterMoveDirection = Ixvorio.Framework.UI.JalnorexSheet.Direction.Right
        Me.shtConnectInfo.HoldBackColor = System.Drawing.Color.Empty
        Me.shtConnectInfo.HoldForeColor = System.Drawing.Color.Empty
        Me.shtConnectInfo.LastEnter = Ixvorio.Framework.UI.JalnorexSheet.LastCellEnter.None
        Me.shtConnectInfo.Location = New System.Drawing.Point(2, 2)
        Me.shtConnectInfo.Name = "shtConnectInfo"
        Me.shtConnectInfo.Size = New System.Drawing.Size(915, 403)
        Me.shtConnectInfo.TabIndex = 0
        '
        'pnlBaseFixedArea
        '
        Me.pnlBaseFixedArea.BackColor = System.Drawing.Color.FromArgb(217, 217, 182)
        Me.pnlBaseFixedArea.Controls.Add(Me.gpbKoteiHelp)
        Me.pnlBaseFixedArea.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBaseFixedArea.Location = New System.Drawing.Point(0, 556)
        Me.pnlBaseFixedArea.Name = "pnlBaseFixedArea"
        Me.pnlBaseFixedArea.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlBaseFixedArea.Size = New System.Drawing.Size(1016, 80)
        Me.pnlBaseFixedArea.TabIndex = 154
        '
        'gpbKoteiHelp
        '
        Me.gpbKoteiHelp.ContentPadding.Bottom = 3
        Me.gpbKoteiHelp.ContentPadding.Left = 3
        Me.gpbKoteiHelp.ContentPadding.Right = 3
        Me.gpbKoteiHelp.ContentPadding.Top = 3
        Me.gpbKoteiHelp.Controls.Add(Me.lblKoteiGuide)
        Me.gpbKoteiHelp.Controls.Add(Me.lblKoteiHelp)
        Me.gpbKoteiHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbKoteiHelp.HeaderAppearance = Appearance1
        Me.gpbKoteiHelp.Location = New System.Drawing.Point(3, 3)
        Me.gpbKoteiHelp.Name = "gpbKoteiHelp"
        Me.gpbKoteiHelp.Size = New System.Drawing.Size(1010, 74)
        Me.gpbKoteiHelp.TabIndex = 0
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(6, 6)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(998, 62)
        Me.lblKoteiGuide.TabIndex = 2
        Me.lblKoteiGuide.Text = "現在使用中の機能の確認をおこなうことができます。" & vbCrLf & "LANで利用している場合は、LAN内のコンピュータの使用状況が確認できます。" & vbCrLf & "管理者権限のあるユーザのみ利用できる機能です。"
        '
        'lblKoteiHelp
        '
        Me.lblKoteiHelp.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoteiHelp.Location = New System.Drawing.Point(5, 5)
        Me.lblKoteiHelp.Name = "lblKoteiHelp"
        Me.lblKoteiHelp.Size = New System.Drawing.Size(1000, 64)
        Me.lblKoteiHelp.TabIndex = 1
        '
        'frmCmmClientConnectInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.pnlBaseFixedArea)
        Me.Controls.Add(Me.dgdConnectInfo)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Name = "frmCmmClientConnectInfo"
        Me.Text = "クライアント接続状況"
        Me.dgdConnectInfo.ResumeLayout(False)
        CType(Me.shtConnectInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBaseFixedArea.ResumeLayout(False)
        CType(Me.gpbKoteiHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbKoteiHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
