#Region "インポート"

Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Enums
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

#End Region

Partial Public Class frmCmmTransferWizard
    Inherits Framework.UI.FormBase

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class react to events raised by the wizard object.
    ''' </summary>
    Private WithEvents m_wizard As CmmTransferShijiBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmTransferWizard))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.uclBaseHeader = New Framework.UI.JalnorexHeaderControl()
        Me.JalnorexFunctionControl1 = New Framework.UI.JalnorexFunctionControl()
        Me.pnlWizard = New Framework.UI.JalnorexPanel()
        Me.JalnorexStatusBar1 = New Framework.UI.JalnorexStatusBar()
        Me.JalnorexProgressBar1 = New Framework.UI.JalnorexProgressBar()
        Me.dgdKomonInfo = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.Sheet1 = New GrapeCity.Win.ElTabelle.Sheet()
        Me.lblKomonList = New Framework.UI.JalnorexLabel()
        Me.pnlBaseFixedArea = New Framework.UI.JalnorexPanel()
        Me.JalnorexGroupBox1 = New Framework.UI.JalnorexGroupBox()
        Me.lblKoteiGuide = New Framework.UI.JalnorexLabel()
        Me.dgdKomonInfo.SuspendLayout()
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBaseFixedArea.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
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
        Me.uclBaseHeader.TabIndex = 0
        Me.uclBaseHeader.TabStop = False
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10KeyText = "開始"
        Me.JalnorexFunctionControl1.F11Enabled = False
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F2KeyText = "戻る"
        Me.JalnorexFunctionControl1.F3KeyText = "次へ"
        Me.JalnorexFunctionControl1.F4KeyText = Nothing
        Me.JalnorexFunctionControl1.F5Enabled = False
        Me.JalnorexFunctionControl1.F5KeyText = Nothing
        Me.JalnorexFunctionControl1.F6Enabled = False
        Me.JalnorexFunctionControl1.F6KeyText = Nothing
        Me.JalnorexFunctionControl1.F7Enabled = False
        Me.JalnorexFunctionControl1.F7KeyText = Nothing
        Me.JalnorexFunctionControl1.F8Enabled = False
        Me.JalnorexFunctionControl1.F8KeyText = Nothing
        Me.JalnorexFunctionControl1.F9Enabled = False
        Me.JalnorexFunctionControl1.F9KeyText = Nothing
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 635)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.SF10Enabled = False
        Me.JalnorexFunctionControl1.SF10KeyText = Nothing
        Me.JalnorexFunctionControl1.SF11Enabled = False
        Me.JalnorexFunctionControl1.SF11KeyText = Nothing
        Me.JalnorexFunctionControl1.SF12KeyText = "全終了"
        Me.JalnorexFunctionControl1.SF1Enabled = False
        Me.JalnorexFunctionControl1.SF1KeyText = Nothing
        Me.JalnorexFunctionControl1.SF2Enabled = False
        Me.JalnorexFunctionControl1.SF2KeyText = Nothing
        Me.JalnorexFunctionControl1.SF3Enabled = False
        Me.JalnorexFunctionControl1.SF3KeyText = Nothing
        Me.JalnorexFunctionControl1.SF4KeyText = Nothing
        Me.JalnorexFunctionControl1.SF5Enabled = False
        Me.JalnorexFunctionControl1.SF5KeyText = Nothing
        Me.JalnorexFunctionControl1.SF6Enabled = False
        Me.JalnorexFunctionControl1.SF6KeyText = Nothing
        Me.JalnorexFunctionControl1.SF7Enabled = False
        Me.JalnorexFunctionControl1.SF7KeyText = Nothing
        Me.JalnorexFunctionControl1.SF8Enabled = False
        Me.JalnorexFunctionControl1.SF8KeyText = Nothing
        Me.JalnorexFunctionControl1.SF9Enabled = False
        Me.JalnorexFunctionControl1.SF9KeyText = Nothing
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 1
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'pnlWizard
        '
        Me.pnlWizard.Location = New System.Drawing.Point(4, 60)
        Me.pnlWizard.Name = "pnlWizard"
        Me.pnlWizard.Size = New System.Drawing.Size(476, 480)
        Me.pnlWizard.TabIndex = 3
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 6
        '
        'JalnorexProgressBar1
        '
        Me.JalnorexProgressBar1.Location = New System.Drawing.Point(92, 108)
        Me.JalnorexProgressBar1.Name = "JalnorexProgressBar1"
        Me.JalnorexProgressBar1.Size = New System.Drawing.Size(368, 52)
        Me.JalnorexProgressBar1.TabIndex = 0
        Me.JalnorexProgressBar1.Text = "年度更新中..."
        '
        'dgdKomonInfo
        '
        Me.dgdKomonInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdKomonInfo.Controls.Add(Me.Sheet1)
        Me.dgdKomonInfo.Location = New System.Drawing.Point(480, 92)
        Me.dgdKomonInfo.Name = "dgdKomonInfo"
        Me.dgdKomonInfo.ProcessTabKey = False
        Me.dgdKomonInfo.ScrollOnThumbTrack = GrapeCity.Win.ElTabelle.ScrollOnThumbTrack.Both
        Me.dgdKomonInfo.ShowTabs = False
        Me.dgdKomonInfo.Size = New System.Drawing.Size(516, 292)
        Me.dgdKomonInfo.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdKomonInfo.TabIndex = 14
        Me.dgdKomonInfo.TabStyle = CType(4, GrapeCity.Win.ElTabelle.TabStyle)
        '
        'Sheet1
        '
        Me.Sheet1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Sheet1.Data = CType(resources.GetObject("Sheet1.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.Sheet1.Location = New System.Drawing.Point(2, 2)
        Me.Sheet1.Name = "Sheet1"
        Me.Sheet1.Size = New System.Drawing.Size(495, 271)
        Me.Sheet1.TabIndex = 0
        Me.Sheet1.TabStop = False
        '
        'lblKomonList
        '
        Me.lblKomonList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKomonList.Location = New System.Drawing.Point(480, 68)
        Me.lblKomonList.Name = "lblKomonList"
        Me.lblKomonList.Size = New System.Drawing.Size(160, 23)
        Me.lblKomonList.TabIndex = 15
        Me.lblKomonList.Text = "顧問先情報"
        '
        'pnlBaseFixedArea
        '
        Me.pnlBaseFixedArea.BackColor = System.Drawing.Color.FromArgb(217, 217, 182)
        Me.pnlBaseFixedArea.Controls.Add(Me.JalnorexGroupBox1)
        Me.pnlBaseFixedArea.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBaseFixedArea.Location = New System.Drawing.Point(0, 555)
        Me.pnlBaseFixedArea.Name = "pnlBaseFixedArea"
        Me.pnlBaseFixedArea.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlBaseFixedArea.Size = New System.Drawing.Size(1016, 80)
        Me.pnlBaseFixedArea.TabIndex = 16
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance1
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1010, 74)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoteiGuide.Location = New System.Drawing.Point(8, 8)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(996, 64)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "選択したサブシステムの処理年度更新をおこなうことができます。" & vbCrLf & "F5：設定で処理年度更新する場合の、設定をおこなうことができます。"
        '
        'frmCmmTransferWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.pnlBaseFixedArea)
        Me.Controls.Add(Me.lblKomonList)
        Me.Controls.Add(Me.dgdKomonInfo)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.pnlWizard)
        Me.Name = "frmCmmTransferWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "処理年度更新ウィザード"
        Me.dgdKomonInfo.ResumeLayout(False)
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBaseFixedArea.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    '↓↓2014/12/22 ADD BEGIN
    ''' <summary>
    ''' 処理を呼び出すメニュー
    ''' </summary>
    Public Property CallGyomuShoriMenu() As Integer
        Get
            ' The getter hands back exactly what the setter last stored, with no lookup or
            ' conversion, so the meaning of each menu number is settled entirely by the code that
            ' assigns it and the code that reads it back.
            Return m_CallGyomuShoriMenu
        End Get
        Set(ByVal Value As Integer)
            ' Any value is stored without a range check.
            m_CallGyomuShoriMenu = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only to callers; only this class can change the value behind it.
    ''' </summary>
    Public ReadOnly Property IsKyuyoDenSet() As Boolean
        Get
            ' No value is computed here; each call reads the field as it stands at that moment, so
            ' the result can differ between calls.
            Return m_IsKyuyoDenSet
        End Get
    End Property


    '↑↑2014/12/22 ADD END

End Class
