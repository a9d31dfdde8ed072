<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmSubSystemPermission
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents Sheet1 As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Protected WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexLabel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents grpUserGroup As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optGrpAll As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optGrpJimusho As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblLicenseInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optGrpKomonsaki As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmSubSystemPermission))
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.Sheet1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.grpUserGroup = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optGrpKomonsaki = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optGrpJimusho = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optGrpAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.lblLicenseInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.grpUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUserGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 3
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F11KeyText = Nothing
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.F2KeyText = Nothing
        Me.JalnorexFunctionControl1.F3KeyText = Nothing
        Me.JalnorexFunctionControl1.F4KeyText = Nothing
        Me.JalnorexFunctionControl1.F5KeyText = Nothing
        Me.JalnorexFunctionControl1.F6KeyText = Nothing
        Me.JalnorexFunctionControl1.F7KeyText = Nothing
        Me.JalnorexFunctionControl1.F8KeyText = Nothing
        Me.JalnorexFunctionControl1.F9KeyText = Nothing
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
        Me.JalnorexFunctionControl1.TabIndex = 4
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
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
        Me.JalnorexHeaderControl1.TabIndex = 5
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'Sheet1
        '
        Me.Sheet1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sheet1.Data = CType(resources.GetObject("Sheet1.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.Sheet1.HoldBackColor = System.Drawing.Color.Empty
        Me.Sheet1.HoldForeColor = System.Drawing.Color.Empty
        Me.Sheet1.Location = New System.Drawing.Point(16, 96)
        Me.Sheet1.Name = "Sheet1"
        Me.Sheet1.Size = New System.Drawing.Size(959, 396)
        Me.Sheet1.TabIndex = 0
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance19.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance19
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 561)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.TabIndex = 22
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "各ユーザが使用できるサブシステムを設定することができます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ライセンス数の範囲内" & _
            "でチェックをつけることにより、サブシステムの使用権限を割り当てることができます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "管理者権限" & _
            "のあるユーザのみ利用できる機能です。"
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(16, 72)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(184, 23)
        Me.JalnorexLabel1.TabIndex = 23
        Me.JalnorexLabel1.Text = "サブシステム使用権限一覧"
        '
        'grpUserGroup
        '
        Me.grpUserGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUserGroup.Controls.Add(Me.optGrpKomonsaki)
        Me.grpUserGroup.Controls.Add(Me.optGrpJimusho)
        Me.grpUserGroup.Controls.Add(Me.optGrpAll)
        Me.grpUserGroup.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance20.ForeColor = System.Drawing.Color.Blue
        Me.grpUserGroup.HeaderAppearance = Appearance20
        Me.grpUserGroup.Location = New System.Drawing.Point(661, 42)
        Me.grpUserGroup.Name = "grpUserGroup"
        Me.grpUserGroup.Size = New System.Drawing.Size(315, 48)
        Me.grpUserGroup.TabIndex = 1
        Me.grpUserGroup.Text = "ユーザ種別"
        '
        'optGrpKomonsaki
        '
        Me.optGrpKomonsaki.Location = New System.Drawing.Point(205, 18)
        Me.optGrpKomonsaki.Name = "optGrpKomonsaki"
        Me.optGrpKomonsaki.Size = New System.Drawing.Size(99, 24)
        Me.optGrpKomonsaki.TabIndex = 2
        Me.optGrpKomonsaki.Text = "顧問先ユーザ"
        '
        'optGrpJimusho
        '
        Me.optGrpJimusho.Location = New System.Drawing.Point(94, 18)
        Me.optGrpJimusho.Name = "optGrpJimusho"
        Me.optGrpJimusho.Size = New System.Drawing.Size(102, 24)
        Me.optGrpJimusho.TabIndex = 1
        Me.optGrpJimusho.Text = "事務所ユーザ"
        '
        'optGrpAll
        '
        Me.optGrpAll.Location = New System.Drawing.Point(19, 18)
        Me.optGrpAll.Name = "optGrpAll"
        Me.optGrpAll.Size = New System.Drawing.Size(61, 24)
        Me.optGrpAll.TabIndex = 0
        Me.optGrpAll.Text = "すべて"
        '
        'lblLicenseInfo
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblLicenseInfo.Appearance = Appearance3
        Me.lblLicenseInfo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseInfo.Location = New System.Drawing.Point(435, 58)
        Me.lblLicenseInfo.Name = "lblLicenseInfo"
        Me.lblLicenseInfo.Size = New System.Drawing.Size(224, 30)
        Me.lblLicenseInfo.TabIndex = 25
        Me.lblLicenseInfo.Text = "顧問先ユーザにサブシステムを設定しても" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "事務所ライセンスは減りません。"
        Me.lblLicenseInfo.Visible = False
        '
        'frmCmmSubSystemPermission
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.lblLicenseInfo)
        Me.Controls.Add(Me.Sheet1)
        Me.Controls.Add(Me.grpUserGroup)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Name = "frmCmmSubSystemPermission"
        Me.Text = "サブシステム使用権限設定"
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.grpUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUserGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
