<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmFuncPermission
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmFuncPermission))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.Sheet1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.gpbKengenKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnAllAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnUserKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnUserAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnAllClear = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnAllCheck = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblKoteiGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.grpUserGroup = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.optGrpKomonsaki = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optGrpJimusho = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optGrpAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbKengenKobetu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbKengenKobetu.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.grpUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUserGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F10KeyText = Nothing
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
        Me.JalnorexFunctionControl1.TabIndex = 3
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'JalnorexStatusBar1
        '
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 673)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 2
        '
        'Sheet1
        '
        Me.Sheet1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sheet1.Data = CType(resources.GetObject("Sheet1.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.Sheet1.HoldBackColor = System.Drawing.Color.Empty
        Me.Sheet1.HoldForeColor = System.Drawing.Color.Empty
        Me.Sheet1.Location = New System.Drawing.Point(16, 168)
        Me.Sheet1.Name = "Sheet1"
        Me.Sheet1.Size = New System.Drawing.Size(976, 340)
        Me.Sheet1.TabIndex = 0
        '
        'gpbKengenKobetu
        '
        Me.gpbKengenKobetu.Controls.Add(Me.btnAllAll)
        Me.gpbKengenKobetu.Controls.Add(Me.btnUserKobetu)
        Me.gpbKengenKobetu.Controls.Add(Me.btnUserAll)
        Me.gpbKengenKobetu.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbKengenKobetu.HeaderAppearance = Appearance1
        Me.gpbKengenKobetu.Location = New System.Drawing.Point(16, 40)
        Me.gpbKengenKobetu.Name = "gpbKengenKobetu"
        Me.gpbKengenKobetu.Size = New System.Drawing.Size(392, 64)
        Me.gpbKengenKobetu.TabIndex = 3
        Me.gpbKengenKobetu.Text = "全使用権限付与・個別設定"
        '
        'btnAllAll
        '
        Me.btnAllAll.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllAll.Location = New System.Drawing.Point(16, 24)
        Me.btnAllAll.Name = "btnAllAll"
        Me.btnAllAll.Size = New System.Drawing.Size(0, 0)
        Me.btnAllAll.TabIndex = 12
        Me.btnAllAll.Text = "全ユーザ全使用権限付与"
        Me.btnAllAll.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnUserKobetu
        '
        Me.btnUserKobetu.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnUserKobetu.Location = New System.Drawing.Point(200, 24)
        Me.btnUserKobetu.Name = "btnUserKobetu"
        Me.btnUserKobetu.Size = New System.Drawing.Size(176, 24)
        Me.btnUserKobetu.TabIndex = 15
        Me.btnUserKobetu.Text = "指定ユーザ個別設定"
        Me.btnUserKobetu.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnUserAll
        '
        Me.btnUserAll.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnUserAll.Location = New System.Drawing.Point(16, 24)
        Me.btnUserAll.Name = "btnUserAll"
        Me.btnUserAll.Size = New System.Drawing.Size(176, 24)
        Me.btnUserAll.TabIndex = 14
        Me.btnUserAll.Text = "指定ユーザ全使用権限付与"
        Me.btnUserAll.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllClear.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnAllClear.Location = New System.Drawing.Point(160, 128)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(128, 24)
        Me.btnAllClear.TabIndex = 2
        Me.btnAllClear.Text = "範囲内すべてクリア"
        Me.btnAllClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllCheck.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnAllCheck.Location = New System.Drawing.Point(24, 128)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(128, 24)
        Me.btnAllCheck.TabIndex = 1
        Me.btnAllCheck.Text = "範囲内すべてチェック"
        Me.btnAllCheck.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.GyomuName = "機能使用権限設定"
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
        Me.JalnorexHeaderControl1.TabIndex = 25
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.lblKoteiGuide)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexGroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance2
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 561)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 74)
        Me.JalnorexGroupBox1.TabIndex = 28
        '
        'lblKoteiGuide
        '
        Me.lblKoteiGuide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoteiGuide.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.lblKoteiGuide.Location = New System.Drawing.Point(3, 3)
        Me.lblKoteiGuide.Name = "lblKoteiGuide"
        Me.lblKoteiGuide.Size = New System.Drawing.Size(1010, 68)
        Me.lblKoteiGuide.TabIndex = 0
        Me.lblKoteiGuide.Text = "各ユーザが使用できる機能を設定することができます。" & vbCrLf & "一覧のユーザ名を選択することで、各ユーザに対して、全使用権限付与・個別設定をおこなえます。" & vbCrLf & "管理者権限のあるユーザのみ利用できる機能です。" & vbCrLf & vbCrLf
        '
        'grpUserGroup
        '
        Me.grpUserGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUserGroup.Controls.Add(Me.optGrpKomonsaki)
        Me.grpUserGroup.Controls.Add(Me.optGrpJimusho)
        Me.grpUserGroup.Controls.Add(Me.optGrpAll)
        Me.grpUserGroup.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.grpUserGroup.HeaderAppearance = Appearance3
        Me.grpUserGroup.Location = New System.Drawing.Point(597, 112)
        Me.grpUserGroup.Name = "grpUserGroup"
        Me.grpUserGroup.Size = New System.Drawing.Size(400, 48)
        Me.grpUserGroup.TabIndex = 0
        Me.grpUserGroup.Text = "ユーザ種別"
        '
        'optGrpKomonsaki
        '
        Me.optGrpKomonsaki.Location = New System.Drawing.Point(272, 18)
        Me.optGrpKomonsaki.Name = "optGrpKomonsaki"
        Me.optGrpKomonsaki.Size = New System.Drawing.Size(112, 24)
        Me.optGrpKomonsaki.TabIndex = 2
        Me.optGrpKomonsaki.Text = "顧問先ユーザ"
        '
        'optGrpJimusho
        '
        Me.optGrpJimusho.Location = New System.Drawing.Point(130, 18)
        Me.optGrpJimusho.Name = "optGrpJimusho"
        Me.optGrpJimusho.Size = New System.Drawing.Size(128, 24)
        Me.optGrpJimusho.TabIndex = 1
        Me.optGrpJimusho.Text = "事務所ユーザ"
        '
        'optGrpAll
        '
        Me.optGrpAll.Location = New System.Drawing.Point(32, 18)
        Me.optGrpAll.Name = "optGrpAll"
        Me.optGrpAll.Size = New System.Drawing.Size(80, 24)
        Me.optGrpAll.TabIndex = 0
        Me.optGrpAll.Text = "すべて"
        '
        'frmCmmFuncPermission
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.Sheet1)
        Me.Controls.Add(Me.grpUserGroup)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.gpbKengenKobetu)
        Me.Controls.Add(Me.btnAllClear)
        Me.Controls.Add(Me.btnAllCheck)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Name = "frmCmmFuncPermission"
        Me.Text = "機能使用権限設定"
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbKengenKobetu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbKengenKobetu.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.grpUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUserGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents JalnorexFunctionControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents JalnorexStatusBar1 As Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents gpbKengenKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnAllAll As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnUserKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnUserAll As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnAllClear As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnAllCheck As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents JalnorexHeaderControl1 As Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents Sheet1 As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
    Protected WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKoteiGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents grpUserGroup As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents optGrpKomonsaki As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optGrpJimusho As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optGrpAll As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
End Class
