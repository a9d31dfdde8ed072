Partial Class frmCmmDataAutoBackupSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.gpbAutoBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblHiroba = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.pnlEvery = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optEveryDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optEveryYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlSat = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optSatDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optSatYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlFri = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optFriDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optFriYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlThu = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optThuDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optThuYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlWed = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optWedDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optWedYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlTue = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optTueDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optTueYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlMon = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optMonDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optMonYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.pnlSun = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.optSunDrv = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optSunYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.lblDeviceSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.txtEveryday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.lblYuri = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.chkEveryday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.txtSaturday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtFriday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtThursday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtWednesday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtTuesday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtMonday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.txtSunday = New Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor
        Me.chkSaturday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkFriday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkThursday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkWednesday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkTuesday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkMonday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkSunday = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.lblSun = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblMon = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblTue = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblWed = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblThu = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblFri = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblSat = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblEvery = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblOazukari = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.gpbAutoOff = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.chkForcedEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkNormalEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkAutoBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.gpbRange = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.lblNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.optNendoSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.JalnorexHeaderControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.JalnorexStatusBar1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.JalnorexFunctionControl1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.gpbHiroba = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.chkAutoService = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        Me.chkMyNymber = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
        CType(Me.gpbAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAutoBackup.SuspendLayout()
        Me.pnlEvery.SuspendLayout()
        Me.pnlSat.SuspendLayout()
        Me.pnlFri.SuspendLayout()
        Me.pnlThu.SuspendLayout()
        Me.pnlWed.SuspendLayout()
        Me.pnlTue.SuspendLayout()
        Me.pnlMon.SuspendLayout()
        Me.pnlSun.SuspendLayout()
        CType(Me.txtEveryday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEveryday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaturday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFriday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtThursday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWednesday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTuesday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSunday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaturday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuesday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbAutoOff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAutoOff.SuspendLayout()
        CType(Me.chkForcedEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNormalEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRange.SuspendLayout()
        CType(Me.optNendoSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.gpbHiroba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbHiroba.SuspendLayout()
        CType(Me.chkAutoService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMyNymber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'gpbAutoBackup
        Me.gpbAutoBackup.Controls.Add(Me.lblHiroba)
        Me.gpbAutoBackup.Controls.Add(Me.pnlEvery)
        Me.gpbAutoBackup.Controls.Add(Me.pnlSat)
        Me.gpbAutoBackup.Controls.Add(Me.pnlFri)
        Me.gpbAutoBackup.Controls.Add(Me.pnlThu)
        Me.gpbAutoBackup.Controls.Add(Me.pnlWed)
        Me.gpbAutoBackup.Controls.Add(Me.pnlTue)
        Me.gpbAutoBackup.Controls.Add(Me.pnlMon)
        Me.gpbAutoBackup.Controls.Add(Me.pnlSun)
        Me.gpbAutoBackup.Controls.Add(Me.lblDeviceSelect)
        Me.gpbAutoBackup.Controls.Add(Me.txtEveryday)
        Me.gpbAutoBackup.Controls.Add(Me.lblYuri)
        Me.gpbAutoBackup.Controls.Add(Me.chkEveryday)
        Me.gpbAutoBackup.Controls.Add(Me.txtSaturday)
        Me.gpbAutoBackup.Controls.Add(Me.txtFriday)
        Me.gpbAutoBackup.Controls.Add(Me.txtThursday)
        Me.gpbAutoBackup.Controls.Add(Me.txtWednesday)
        Me.gpbAutoBackup.Controls.Add(Me.txtTuesday)
        Me.gpbAutoBackup.Controls.Add(Me.txtMonday)
        Me.gpbAutoBackup.Controls.Add(Me.txtSunday)
        Me.gpbAutoBackup.Controls.Add(Me.chkSaturday)
        Me.gpbAutoBackup.Controls.Add(Me.chkFriday)
        Me.gpbAutoBackup.Controls.Add(Me.chkThursday)
        Me.gpbAutoBackup.Controls.Add(Me.chkWednesday)
        Me.gpbAutoBackup.Controls.Add(Me.chkTuesday)
        Me.gpbAutoBackup.Controls.Add(Me.chkMonday)
        Me.gpbAutoBackup.Controls.Add(Me.chkSunday)
        Me.gpbAutoBackup.Controls.Add(Me.lblSun)
        Me.gpbAutoBackup.Controls.Add(Me.lblMon)
        Me.gpbAutoBackup.Controls.Add(Me.lblTue)
        Me.gpbAutoBackup.Controls.Add(Me.lblWed)
        Me.gpbAutoBackup.Controls.Add(Me.lblThu)
        Me.gpbAutoBackup.Controls.Add(Me.lblFri)
        Me.gpbAutoBackup.Controls.Add(Me.lblSat)
        Me.gpbAutoBackup.Controls.Add(Me.lblEvery)
        Me.gpbAutoBackup.Controls.Add(Me.lblOazukari)
        Me.gpbAutoBackup.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbAutoBackup.HeaderAppearance = Appearance1
        Me.gpbAutoBackup.Location = New System.Drawing.Point(64, 104)
        Me.gpbAutoBackup.Name = "gpbAutoBackup"
        Me.gpbAutoBackup.Size = New System.Drawing.Size(520, 392)
        Me.gpbAutoBackup.TabIndex = 2
        Me.gpbAutoBackup.Text = "自動バックアップ日時"
        'lblHiroba
        Me.lblHiroba.Location = New System.Drawing.Point(130, 32)
        Me.lblHiroba.Name = "lblHiroba"
        Me.lblHiroba.Size = New System.Drawing.Size(128, 16)
        Me.lblHiroba.TabIndex = 41
        'pnlEvery
        Me.pnlEvery.BackColor = System.Drawing.Color.LightGray
        Me.pnlEvery.Controls.Add(Me.optEveryDrv)
        Me.pnlEvery.Controls.Add(Me.optEveryYuri)
        Me.pnlEvery.Location = New System.Drawing.Point(304, 344)
        Me.pnlEvery.Name = "pnlEvery"
        Me.pnlEvery.Size = New System.Drawing.Size(160, 32)
        Me.pnlEvery.TabIndex = 31
        'optEveryDrv
        Me.optEveryDrv.BackColor = System.Drawing.Color.LightGray
        Me.optEveryDrv.Location = New System.Drawing.Point(130, 8)
        Me.optEveryDrv.Name = "optEveryDrv"
        Me.optEveryDrv.Size = New System.Drawing.Size(16, 16)
        Me.optEveryDrv.TabIndex = 1
        Me.optEveryDrv.UseVisualStyleBackColor = False
        'optEveryYuri
        Me.optEveryYuri.BackColor = System.Drawing.Color.LightGray
        Me.optEveryYuri.Location = New System.Drawing.Point(8, 8)
        Me.optEveryYuri.Name = "optEveryYuri"
        Me.optEveryYuri.Size = New System.Drawing.Size(16, 16)
        Me.optEveryYuri.TabIndex = 0
        Me.optEveryYuri.UseVisualStyleBackColor = False
        'pnlSat
        Me.pnlSat.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlSat.Controls.Add(Me.optSatDrv)
        Me.pnlSat.Controls.Add(Me.optSatYuri)
        Me.pnlSat.Location = New System.Drawing.Point(304, 304)
        Me.pnlSat.Name = "pnlSat"
        Me.pnlSat.Size = New System.Drawing.Size(160, 32)
        Me.pnlSat.TabIndex = 27
        'optSatDrv
        Me.optSatDrv.BackColor = System.Drawing.Color.LightSteelBlue
        Me.optSatDrv.Location = New System.Drawing.Point(130, 8)
        Me.optSatDrv.Name = "optSatDrv"
        Me.optSatDrv.Size = New System.Drawing.Size(16, 16)
        Me.optSatDrv.TabIndex = 1
        Me.optSatDrv.UseVisualStyleBackColor = False
        'optSatYuri
        Me.optSatYuri.BackColor = System.Drawing.Color.LightSteelBlue
        Me.optSatYuri.Location = New System.Drawing.Point(8, 8)
        Me.optSatYuri.Name = "optSatYuri"
        Me.optSatYuri.Size = New System.Drawing.Size(16, 16)
        Me.optSatYuri.TabIndex = 0
        Me.optSatYuri.UseVisualStyleBackColor = False
        'pnlFri
        Me.pnlFri.BackColor = System.Drawing.Color.LightGray
        Me.pnlFri.Controls.Add(Me.optFriDrv)
        Me.pnlFri.Controls.Add(Me.optFriYuri)
        Me.pnlFri.Location = New System.Drawing.Point(304, 264)
        Me.pnlFri.Name = "pnlFri"
        Me.pnlFri.Size = New System.Drawing.Size(160, 32)
        Me.pnlFri.TabIndex = 23
        'optFriDrv
        Me.optFriDrv.BackColor = System.Drawing.Color.LightGray
        Me.optFriDrv.Location = New System.Drawing.Point(130, 8)
        Me.optFriDrv.Name = "optFriDrv"
        Me.optFriDrv.Size = New System.Drawing.Size(16, 16)
        Me.optFriDrv.TabIndex = 1
        Me.optFriDrv.UseVisualStyleBackColor = False
        'optFriYuri
        Me.optFriYuri.BackColor = System.Drawing.Color.LightGray
        Me.optFriYuri.Location = New System.Drawing.Point(8, 8)
        Me.optFriYuri.Name = "optFriYuri"
        Me.optFriYuri.Size = New System.Drawing.Size(16, 16)
        Me.optFriYuri.TabIndex = 0
        Me.optFriYuri.UseVisualStyleBackColor = False
        'pnlThu
        Me.pnlThu.BackColor = System.Drawing.Color.LightGray
        Me.pnlThu.Controls.Add(Me.optThuDrv)
        Me.pnlThu.Controls.Add(Me.optThuYuri)
        Me.pnlThu.Location = New System.Drawing.Point(304, 224)
        Me.pnlThu.Name = "pnlThu"
        Me.pnlThu.Size = New System.Drawing.Size(160, 32)
        Me.pnlThu.TabIndex = 19
        'optThuDrv
        Me.optThuDrv.BackColor = System.Drawing.Color.LightGray
        Me.optThuDrv.Location = New System.Drawing.Point(130, 8)
        Me.optThuDrv.Name = "optThuDrv"
        Me.optThuDrv.Size = New System.Drawing.Size(16, 16)
        Me.optThuDrv.TabIndex = 1
        Me.optThuDrv.UseVisualStyleBackColor = False
        'optThuYuri
        Me.optThuYuri.BackColor = System.Drawing.Color.LightGray
        Me.optThuYuri.Location = New System.Drawing.Point(8, 8)
        Me.optThuYuri.Name = "optThuYuri"
        Me.optThuYuri.Size = New System.Drawing.Size(16, 16)
        Me.optThuYuri.TabIndex = 0
        Me.optThuYuri.UseVisualStyleBackColor = False
        'pnlWed
        Me.pnlWed.BackColor = System.Drawing.Color.LightGray
        Me.pnlWed.Controls.Add(Me.optWedDrv)
        Me.pnlWed.Controls.Add(Me.optWedYuri)
        Me.pnlWed.Location = New System.Drawing.Point(304, 184)
        Me.pnlWed.Name = "pnlWed"
        Me.pnlWed.Size = New System.Drawing.Size(160, 32)
        Me.pnlWed.TabIndex = 15
        'optWedDrv
        Me.optWedDrv.BackColor = System.Drawing.Color.LightGray
        Me.optWedDrv.Location = New System.Drawing.Point(130, 8)
        Me.optWedDrv.Name = "optWedDrv"
        Me.optWedDrv.Size = New System.Drawing.Size(16, 16)
        Me.optWedDrv.TabIndex = 1
        Me.optWedDrv.UseVisualStyleBackColor = False
        'optWedYuri
        Me.optWedYuri.BackColor = System.Drawing.Color.LightGray
        Me.optWedYuri.Location = New System.Drawing.Point(8, 8)
        Me.optWedYuri.Name = "optWedYuri"
        Me.optWedYuri.Size = New System.Drawing.Size(16, 16)
        Me.optWedYuri.TabIndex = 0
        Me.optWedYuri.UseVisualStyleBackColor = False
        'pnlTue
        Me.pnlTue.BackColor = System.Drawing.Color.LightGray
        Me.pnlTue.Controls.Add(Me.optTueDrv)
        Me.pnlTue.Controls.Add(Me.optTueYuri)
        Me.pnlTue.Location = New System.Drawing.Point(304, 144)
        Me.pnlTue.Name = "pnlTue"
        Me.pnlTue.Size = New System.Drawing.Size(160, 32)
        Me.pnlTue.TabIndex = 11
        'optTueDrv
        Me.optTueDrv.BackColor = System.Drawing.Color.LightGray
        Me.optTueDrv.Location = New System.Drawing.Point(130, 8)
        Me.optTueDrv.Name = "optTueDrv"
        Me.optTueDrv.Size = New System.Drawing.Size(16, 16)
        Me.optTueDrv.TabIndex = 1
        Me.optTueDrv.UseVisualStyleBackColor = False
        'optTueYuri
        Me.optTueYuri.BackColor = System.Drawing.Color.LightGray
        Me.optTueYuri.Location = New System.Drawing.Point(8, 8)
        Me.optTueYuri.Name = "optTueYuri"
        Me.optTueYuri.Size = New System.Drawing.Size(16, 16)
        Me.optTueYuri.TabIndex = 0
        Me.optTueYuri.UseVisualStyleBackColor = False
        'pnlMon
        Me.pnlMon.BackColor = System.Drawing.Color.LightGray
        Me.pnlMon.Controls.Add(Me.optMonDrv)
        Me.pnlMon.Controls.Add(Me.optMonYuri)
        Me.pnlMon.Location = New System.Drawing.Point(304, 104)
        Me.pnlMon.Name = "pnlMon"
        Me.pnlMon.Size = New System.Drawing.Size(160, 32)
        Me.pnlMon.TabIndex = 7
        'optMonDrv
        Me.optMonDrv.BackColor = System.Drawing.Color.LightGray
        Me.optMonDrv.Location = New System.Drawing.Point(130, 8)
        Me.optMonDrv.Name = "optMonDrv"
        Me.optMonDrv.Size = New System.Drawing.Size(16, 16)
        Me.optMonDrv.TabIndex = 1
        Me.optMonDrv.UseVisualStyleBackColor = False
        'optMonYuri
        Me.optMonYuri.BackColor = System.Drawing.Color.LightGray
        Me.optMonYuri.Location = New System.Drawing.Point(8, 8)
        Me.optMonYuri.Name = "optMonYuri"
        Me.optMonYuri.Size = New System.Drawing.Size(16, 16)
        Me.optMonYuri.TabIndex = 0
        Me.optMonYuri.UseVisualStyleBackColor = False
        'pnlSun
        Me.pnlSun.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSun.Controls.Add(Me.optSunDrv)
        Me.pnlSun.Controls.Add(Me.optSunYuri)
        Me.pnlSun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlSun.Location = New System.Drawing.Point(304, 64)
        Me.pnlSun.Name = "pnlSun"
        Me.pnlSun.Size = New System.Drawing.Size(160, 32)
        Me.pnlSun.TabIndex = 3
        'optSunDrv
        Me.optSunDrv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optSunDrv.Location = New System.Drawing.Point(130, 8)
        Me.optSunDrv.Name = "optSunDrv"
        Me.optSunDrv.Size = New System.Drawing.Size(16, 16)
        Me.optSunDrv.TabIndex = 1
        Me.optSunDrv.UseVisualStyleBackColor = False
        'optSunYuri
        Me.optSunYuri.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optSunYuri.Location = New System.Drawing.Point(8, 8)
        Me.optSunYuri.Name = "optSunYuri"
        Me.optSunYuri.Size = New System.Drawing.Size(16, 16)
        Me.optSunYuri.TabIndex = 0
        Me.optSunYuri.UseVisualStyleBackColor = False
        'lblDeviceSelect
        Me.lblDeviceSelect.Location = New System.Drawing.Point(402, 33)
        Me.lblDeviceSelect.Name = "lblDeviceSelect"
        Me.lblDeviceSelect.Size = New System.Drawing.Size(88, 16)
        Me.lblDeviceSelect.TabIndex = 40
        Me.lblDeviceSelect.Text = "ドライブ選択"
        'txtEveryday
        Me.txtEveryday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtEveryday.DefaultValue = New GrapeCity.Win.Input.DateTimeEx(New Date(2005, 11, 30, 12, 0, 0, 0))
        Me.txtEveryday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtEveryday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtEveryday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtEveryday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtEveryday.DropDownCalendar.UseHeaderFormat = True
        Me.txtEveryday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEveryday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtEveryday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEveryday.Location = New System.Drawing.Point(128, 348)
        Me.txtEveryday.Name = "txtEveryday"
        Me.txtEveryday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtEveryday.Size = New System.Drawing.Size(144, 24)
        Me.txtEveryday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtEveryday.TabIndex = 30
        Me.txtEveryday.Value = Nothing
        'lblYuri
        Me.lblYuri.Location = New System.Drawing.Point(162, 33)
        Me.lblYuri.Name = "lblYuri"
        Me.lblYuri.Size = New System.Drawing.Size(96, 16)
        Me.lblYuri.TabIndex = 30
        Me.lblYuri.Text = "ゆりかご"
        'chkEveryday
        Me.chkEveryday.BackColor = System.Drawing.Color.LightGray
        Me.chkEveryday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkEveryday.Location = New System.Drawing.Point(24, 348)
        Me.chkEveryday.Name = "chkEveryday"
        Me.chkEveryday.Size = New System.Drawing.Size(72, 24)
        Me.chkEveryday.TabIndex = 29
        Me.chkEveryday.Text = "毎日"
        'txtSaturday
        Me.txtSaturday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtSaturday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtSaturday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtSaturday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtSaturday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtSaturday.DropDownCalendar.UseHeaderFormat = True
        Me.txtSaturday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSaturday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtSaturday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSaturday.Location = New System.Drawing.Point(128, 308)
        Me.txtSaturday.Name = "txtSaturday"
        Me.txtSaturday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtSaturday.Size = New System.Drawing.Size(144, 24)
        Me.txtSaturday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtSaturday.TabIndex = 26
        Me.txtSaturday.Value = Nothing
        'txtFriday
        Me.txtFriday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtFriday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtFriday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFriday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtFriday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtFriday.DropDownCalendar.UseHeaderFormat = True
        Me.txtFriday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFriday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtFriday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFriday.Location = New System.Drawing.Point(128, 268)
        Me.txtFriday.Name = "txtFriday"
        Me.txtFriday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtFriday.Size = New System.Drawing.Size(144, 24)
        Me.txtFriday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtFriday.TabIndex = 22
        Me.txtFriday.Value = Nothing
        'txtThursday
        Me.txtThursday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtThursday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtThursday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtThursday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtThursday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtThursday.DropDownCalendar.UseHeaderFormat = True
        Me.txtThursday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtThursday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtThursday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtThursday.Location = New System.Drawing.Point(128, 228)
        Me.txtThursday.Name = "txtThursday"
        Me.txtThursday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtThursday.Size = New System.Drawing.Size(144, 24)
        Me.txtThursday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtThursday.TabIndex = 18
        Me.txtThursday.Value = Nothing
        'txtWednesday
        Me.txtWednesday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtWednesday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtWednesday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtWednesday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtWednesday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtWednesday.DropDownCalendar.UseHeaderFormat = True
        Me.txtWednesday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtWednesday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtWednesday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtWednesday.Location = New System.Drawing.Point(128, 184)
        Me.txtWednesday.Name = "txtWednesday"
        Me.txtWednesday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtWednesday.Size = New System.Drawing.Size(144, 24)
        Me.txtWednesday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtWednesday.TabIndex = 14
        Me.txtWednesday.Value = Nothing
        'txtTuesday
        Me.txtTuesday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtTuesday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtTuesday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtTuesday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtTuesday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtTuesday.DropDownCalendar.UseHeaderFormat = True
        Me.txtTuesday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTuesday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtTuesday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTuesday.Location = New System.Drawing.Point(128, 148)
        Me.txtTuesday.Name = "txtTuesday"
        Me.txtTuesday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtTuesday.Size = New System.Drawing.Size(144, 24)
        Me.txtTuesday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtTuesday.TabIndex = 10
        Me.txtTuesday.Value = Nothing
        'txtMonday
        Me.txtMonday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtMonday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtMonday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtMonday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtMonday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtMonday.DropDownCalendar.UseHeaderFormat = True
        Me.txtMonday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtMonday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonday.Location = New System.Drawing.Point(128, 108)
        Me.txtMonday.Name = "txtMonday"
        Me.txtMonday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtMonday.Size = New System.Drawing.Size(144, 24)
        Me.txtMonday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.System)
        Me.txtMonday.TabIndex = 6
        Me.txtMonday.Value = Nothing
        'txtSunday
        Me.txtSunday.ControlEffect = GrapeCity.Win.Input.ControlEffect.Black
        Me.txtSunday.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("H:mm:ss", "", "")
        Me.txtSunday.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtSunday.DropDownCalendar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.txtSunday.DropDownCalendar.HeaderFormat = "ggg e年 M月"
        Me.txtSunday.DropDownCalendar.Size = New System.Drawing.Size(186, 189)
        Me.txtSunday.DropDownCalendar.UseHeaderFormat = True
        Me.txtSunday.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSunday.Format = New GrapeCity.Win.Input.DateFormat("HH時mm分ss秒", "", "")
        Me.txtSunday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSunday.Location = New System.Drawing.Point(128, 68)
        Me.txtSunday.Name = "txtSunday"
        Me.txtSunday.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtSunday.ShowContextMenu = False
        Me.txtSunday.Size = New System.Drawing.Size(144, 24)
        Me.txtSunday.Spin = New GrapeCity.Win.Input.Spin(0, 1, True, True, GrapeCity.Win.Input.ButtonPosition.Right, True, GrapeCity.Win.Input.Visibility.ShowAlways, System.Windows.Forms.FlatStyle.Standard)
        Me.txtSunday.TabIndex = 2
        Me.txtSunday.Value = Nothing
        'chkSaturday
        Me.chkSaturday.BackColor = System.Drawing.Color.LightSteelBlue
        Me.chkSaturday.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.chkSaturday.Location = New System.Drawing.Point(24, 308)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(72, 24)
        Me.chkSaturday.TabIndex = 25
        Me.chkSaturday.Text = "土曜日"
        'chkFriday
        Me.chkFriday.BackColor = System.Drawing.Color.LightGray
        Me.chkFriday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkFriday.Location = New System.Drawing.Point(24, 268)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(72, 24)
        Me.chkFriday.TabIndex = 21
        Me.chkFriday.Text = "金曜日"
        'chkThursday
        Me.chkThursday.BackColor = System.Drawing.Color.LightGray
        Me.chkThursday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkThursday.Location = New System.Drawing.Point(24, 228)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(72, 24)
        Me.chkThursday.TabIndex = 17
        Me.chkThursday.Text = "木曜日"
        'chkWednesday
        Me.chkWednesday.BackColor = System.Drawing.Color.LightGray
        Me.chkWednesday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkWednesday.Location = New System.Drawing.Point(24, 188)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(72, 24)
        Me.chkWednesday.TabIndex = 13
        Me.chkWednesday.Text = "水曜日"
        'chkTuesday
        Me.chkTuesday.BackColor = System.Drawing.Color.LightGray
        Me.chkTuesday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkTuesday.Location = New System.Drawing.Point(24, 148)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(72, 24)
        Me.chkTuesday.TabIndex = 9
        Me.chkTuesday.Text = "火曜日"
        'chkMonday
        Me.chkMonday.BackColor = System.Drawing.Color.LightGray
        Me.chkMonday.BackColorInternal = System.Drawing.Color.LightGray
        Me.chkMonday.Location = New System.Drawing.Point(24, 108)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(72, 24)
        Me.chkMonday.TabIndex = 5
        Me.chkMonday.Text = "月曜日"
        'chkSunday
        Me.chkSunday.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSunday.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSunday.Location = New System.Drawing.Point(24, 68)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(72, 24)
        Me.chkSunday.TabIndex = 1
        Me.chkSunday.Text = "日曜日"
        'lblSun
        Me.lblSun.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSun.Location = New System.Drawing.Point(16, 64)
        Me.lblSun.Name = "lblSun"
        Me.lblSun.Size = New System.Drawing.Size(488, 32)
        Me.lblSun.TabIndex = 0
        'lblMon
        Me.lblMon.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblMon.Location = New System.Drawing.Point(16, 104)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(488, 32)
        Me.lblMon.TabIndex = 4
        'lblTue
        Me.lblTue.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblTue.Location = New System.Drawing.Point(16, 144)
        Me.lblTue.Name = "lblTue"
        Me.lblTue.Size = New System.Drawing.Size(488, 32)
        Me.lblTue.TabIndex = 8
        'lblWed
        Me.lblWed.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblWed.Location = New System.Drawing.Point(16, 184)
        Me.lblWed.Name = "lblWed"
        Me.lblWed.Size = New System.Drawing.Size(488, 32)
        Me.lblWed.TabIndex = 12
        'lblThu
        Me.lblThu.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblThu.Location = New System.Drawing.Point(16, 224)
        Me.lblThu.Name = "lblThu"
        Me.lblThu.Size = New System.Drawing.Size(488, 32)
        Me.lblThu.TabIndex = 16
        'lblFri
        Me.lblFri.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblFri.Location = New System.Drawing.Point(16, 264)
        Me.lblFri.Name = "lblFri"
        Me.lblFri.Size = New System.Drawing.Size(488, 32)
        Me.lblFri.TabIndex = 20
        'lblSat
        Me.lblSat.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.lblSat.Location = New System.Drawing.Point(16, 304)
        Me.lblSat.Name = "lblSat"
        Me.lblSat.Size = New System.Drawing.Size(488, 32)
        Me.lblSat.TabIndex = 24
        'lblEvery
        Me.lblEvery.BackColorInternal = System.Drawing.Color.LightGray
        Me.lblEvery.Location = New System.Drawing.Point(16, 344)
        Me.lblEvery.Name = "lblEvery"
        Me.lblEvery.Size = New System.Drawing.Size(488, 32)
        Me.lblEvery.TabIndex = 28
        'lblOazukari
        Me.lblOazukari.Location = New System.Drawing.Point(264, 33)
        Me.lblOazukari.Name = "lblOazukari"
        Me.lblOazukari.Size = New System.Drawing.Size(128, 16)
        Me.lblOazukari.TabIndex = 42
        Me.lblOazukari.Text = "「データお預かり所」"
        'gpbAutoOff
        Me.gpbAutoOff.Controls.Add(Me.chkForcedEnd)
        Me.gpbAutoOff.Controls.Add(Me.chkNormalEnd)
        Me.gpbAutoOff.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbAutoOff.HeaderAppearance = Appearance3
        Me.gpbAutoOff.Location = New System.Drawing.Point(632, 192)
        Me.gpbAutoOff.Name = "gpbAutoOff"
        Me.gpbAutoOff.Size = New System.Drawing.Size(344, 88)
        Me.gpbAutoOff.TabIndex = 4
        Me.gpbAutoOff.Text = "自動電源遮断"
        'chkForcedEnd
        Me.chkForcedEnd.Location = New System.Drawing.Point(56, 56)
        Me.chkForcedEnd.Name = "chkForcedEnd"
        Me.chkForcedEnd.Size = New System.Drawing.Size(88, 24)
        Me.chkForcedEnd.TabIndex = 34
        Me.chkForcedEnd.Text = "強制終了"
        'chkNormalEnd
        Me.chkNormalEnd.Location = New System.Drawing.Point(24, 24)
        Me.chkNormalEnd.Name = "chkNormalEnd"
        Me.chkNormalEnd.Size = New System.Drawing.Size(136, 24)
        Me.chkNormalEnd.TabIndex = 33
        Me.chkNormalEnd.Text = "シャットダウンを行う"
        'chkAutoBackup
        Me.chkAutoBackup.Location = New System.Drawing.Point(40, 56)
        Me.chkAutoBackup.Name = "chkAutoBackup"
        Me.chkAutoBackup.Size = New System.Drawing.Size(232, 24)
        Me.chkAutoBackup.TabIndex = 0
        Me.chkAutoBackup.Text = "データのバックアップ自動起動する"
        'gpbRange
        Me.gpbRange.Controls.Add(Me.lblNendoSelect)
        Me.gpbRange.Controls.Add(Me.optNendoSelect)
        Me.gpbRange.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbRange.HeaderAppearance = Appearance2
        Me.gpbRange.Location = New System.Drawing.Point(648, 432)
        Me.gpbRange.Name = "gpbRange"
        Me.gpbRange.Size = New System.Drawing.Size(320, 120)
        Me.gpbRange.TabIndex = 3
        Me.gpbRange.Text = "範囲設定"
        Me.gpbRange.Visible = False
        'lblNendoSelect
        Me.lblNendoSelect.Location = New System.Drawing.Point(24, 37)
        Me.lblNendoSelect.Name = "lblNendoSelect"
        Me.lblNendoSelect.Size = New System.Drawing.Size(88, 24)
        Me.lblNendoSelect.TabIndex = 0
        Me.lblNendoSelect.Text = "処理年度 ："
        'optNendoSelect
        Me.optNendoSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "すべて"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "最新年度"
        Me.optNendoSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optNendoSelect.ItemSpacingVertical = 25
        Me.optNendoSelect.Location = New System.Drawing.Point(112, 24)
        Me.optNendoSelect.Name = "optNendoSelect"
        Me.optNendoSelect.Size = New System.Drawing.Size(104, 80)
        Me.optNendoSelect.TabIndex = 1
        'JalnorexHeaderControl1
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexHeaderControl1.IsDisplayBtnTodokede = False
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
        Me.JalnorexHeaderControl1.TabIndex = 29
        Me.JalnorexHeaderControl1.TabStop = False
        'JalnorexStatusBar1
        Me.JalnorexStatusBar1.Location = New System.Drawing.Point(0, 683)
        Me.JalnorexStatusBar1.Name = "JalnorexStatusBar1"
        Me.JalnorexStatusBar1.Size = New System.Drawing.Size(1016, 23)
        Me.JalnorexStatusBar1.StatusPanelLoad = ""
        Me.JalnorexStatusBar1.TabIndex = 21
        'JalnorexFunctionControl1
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 645)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 28
        Me.JalnorexFunctionControl1.TabStop = False
        'JalnorexPanel1
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexGroupBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 565)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexPanel1.TabIndex = 30
        'JalnorexGroupBox1
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.JalnorexLabel1)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance4
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        'JalnorexLabel1
        Me.JalnorexLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(8, 8)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(1004, 69)
        Me.JalnorexLabel1.TabIndex = 0
        Me.JalnorexLabel1.Text = "バックアップする日時を設定しておき、自動的に決まった日時にバックアップすることができます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リムーバブルディスクを選択した場合は、リムーバブルディスクをセットしておいてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "自動電源遮断  「シャットダウンを行う」…………バックアップ終了後、コンピュータの電源を自動的に切断します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " 「強" & _
            "制終了」をチェックした場合…他に起動中のソフトがあった場合でも、強制的に電源が切断されます。"
        'gpbHiroba
        Me.gpbHiroba.Controls.Add(Me.chkAutoService)
        Me.gpbHiroba.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbHiroba.HeaderAppearance = Appearance6
        Me.gpbHiroba.Location = New System.Drawing.Point(632, 112)
        Me.gpbHiroba.Name = "gpbHiroba"
        Me.gpbHiroba.Size = New System.Drawing.Size(344, 64)
        Me.gpbHiroba.TabIndex = 3
        Me.gpbHiroba.Text = "データお預かり所"
        'chkAutoService
        Me.chkAutoService.Enabled = False
        Me.chkAutoService.Location = New System.Drawing.Point(24, 24)
        Me.chkAutoService.Name = "chkAutoService"
        Me.chkAutoService.Size = New System.Drawing.Size(304, 32)
        Me.chkAutoService.TabIndex = 32
        Me.chkAutoService.Text = "サーバがログオフ中でも自動バックアップを実行"
        'chkMyNymber
        Me.chkMyNymber.Location = New System.Drawing.Point(333, 76)
        Me.chkMyNymber.Name = "chkMyNymber"
        Me.chkMyNymber.Size = New System.Drawing.Size(245, 24)
        Me.chkMyNymber.TabIndex = 1
        Me.chkMyNymber.Text = "マイナンバーもバックアップ対象とする"
        'frmCmmDataAutoBackupSettei
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 706)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.chkMyNymber)
        Me.Controls.Add(Me.chkAutoBackup)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.JalnorexStatusBar1)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.gpbRange)
        Me.Controls.Add(Me.gpbAutoOff)
        Me.Controls.Add(Me.gpbAutoBackup)
        Me.Controls.Add(Me.gpbHiroba)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.FormID = "frmCmmDataAutoBackupSettei"
        Me.Name = "frmCmmDataAutoBackupSettei"
        Me.Text = "データの自動バックアップ設定"
        CType(Me.gpbAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAutoBackup.ResumeLayout(False)
        Me.pnlEvery.ResumeLayout(False)
        Me.pnlSat.ResumeLayout(False)
        Me.pnlFri.ResumeLayout(False)
        Me.pnlThu.ResumeLayout(False)
        Me.pnlWed.ResumeLayout(False)
        Me.pnlTue.ResumeLayout(False)
        Me.pnlMon.ResumeLayout(False)
        Me.pnlSun.ResumeLayout(False)
        CType(Me.txtEveryday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEveryday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaturday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFriday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtThursday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWednesday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTuesday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSunday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaturday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuesday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbAutoOff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAutoOff.ResumeLayout(False)
        CType(Me.chkForcedEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNormalEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRange.ResumeLayout(False)
        CType(Me.optNendoSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.gpbHiroba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbHiroba.ResumeLayout(False)
        CType(Me.chkAutoService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMyNymber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
