Partial Class frmCmmBackupSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexHeaderControl1 As Ixvorio.Framework.UI.JalnorexHeaderControl
    Friend WithEvents JalnorexFunctionControl1 As Ixvorio.Framework.UI.JalnorexFunctionControl
    Friend WithEvents gpbBackupSelect As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblDataCenter As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblDorvera As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents grbConnectSettei As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblKey As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblNumber As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel1 As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents gpbIDPassword As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblPassword As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblFolderID As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optInputSelect As Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents gpbDorveraBackup As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkFileInfo As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkCapacity As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents txtPassword As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtKey As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents llbDorvera As Ixvorio.Framework.UI.JalnorexLinkLabel
    Friend WithEvents staMenu As Ixvorio.Framework.UI.JalnorexStatusBar
    Friend WithEvents cboDeviceSelect As Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents chkDeviceSelect As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkYuri As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblBackupDevice As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexPanel1 As Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexGroupBox1 As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents txtNumber As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtFolderID As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblSampleFile As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblAnnounce As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents chkHiroba As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbHirobaIDPass As Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents txtHirobaKey As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblHirobaKey As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optHirobaInputSelect As Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents lblHirobaID As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHirobaPassword As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtHirobaPassword As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtHirobaID As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents chkKomonsakiLib As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkJimusho As Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblHirobaHelp As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtKomonsakiLib As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtJimusho As Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents btnBackupProgram As Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents lblKakuchoHelp As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents picHiroba As Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents lblChui1 As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblChui2 As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel3 As Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblChui3 As Ixvorio.Framework.UI.JalnorexLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmBackupSettei))
        Appearance1 = New Infragistics.Win.Appearance()
        Appearance4 = New Infragistics.Win.Appearance()
        Appearance5 = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Appearance6 = New Infragistics.Win.Appearance()
        Appearance7 = New Infragistics.Win.Appearance()
        Appearance8 = New Infragistics.Win.Appearance()
        Appearance9 = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Appearance10 = New Infragistics.Win.Appearance()
        Appearance11 = New Infragistics.Win.Appearance()
        Me.JalnorexHeaderControl1 = New Ixvorio.Framework.UI.JalnorexHeaderControl()
        Me.staMenu = New Ixvorio.Framework.UI.JalnorexStatusBar()
        Me.JalnorexFunctionControl1 = New Ixvorio.Framework.UI.JalnorexFunctionControl()
        Me.gpbBackupSelect = New Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.gpbHirobaIDPass = New Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.picHiroba = New Ixvorio.Framework.UI.JalnorexPictureBox()
        Me.lblKakuchoHelp = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnBackupProgram = New Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.txtJimusho = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtKomonsakiLib = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblHirobaHelp = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkJimusho = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkKomonsakiLib = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.txtHirobaPassword = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblHirobaPassword = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHirobaID = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.optHirobaInputSelect = New Ixvorio.Framework.UI.JalnorexOptionSet()
        Me.txtHirobaKey = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtHirobaID = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblHirobaKey = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkHiroba = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.lblAnnounce = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblSampleFile = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.cboDeviceSelect = New Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.chkDeviceSelect = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkYuri = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.lblBackupDevice = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.gpbDorveraBackup = New Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.JalnorexLabel3 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblChui3 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblChui1 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkFileInfo = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkCapacity = New Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.lblChui2 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.gpbIDPassword = New Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.txtFolderID = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtPassword = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblPassword = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblFolderID = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.optInputSelect = New Ixvorio.Framework.UI.JalnorexOptionSet()
        Me.grbConnectSettei = New Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.txtNumber = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtKey = New Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblKey = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblNumber = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblDataCenter = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.llbDorvera = New Ixvorio.Framework.UI.JalnorexLinkLabel()
        Me.lblDorvera = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.JalnorexLabel1 = New Ixvorio.Framework.UI.JalnorexLabel()
        Me.JalnorexPanel1 = New Ixvorio.Framework.UI.JalnorexPanel()
        Me.JalnorexGroupBox1 = New Ixvorio.Framework.UI.JalnorexGroupBox()
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbBackupSelect.SuspendLayout()
        CType(Me.gpbHirobaIDPass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbHirobaIDPass.SuspendLayout()
        CType(Me.txtJimusho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKomonsakiLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJimusho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKomonsakiLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optHirobaInputSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHiroba, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeviceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkYuri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbDorveraBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDorveraBackup.SuspendLayout()
        CType(Me.chkFileInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbIDPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbIDPassword.SuspendLayout()
        CType(Me.txtFolderID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optInputSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbConnectSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbConnectSettei.SuspendLayout()
        CType(Me.txtNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'JalnorexHeaderControl1
        '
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
        Me.JalnorexHeaderControl1.TabIndex = 13
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 667)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 22)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 1
        '
        'JalnorexFunctionControl1
        '
        Me.JalnorexFunctionControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JalnorexFunctionControl1.F12KeyText = "終了"
        Me.JalnorexFunctionControl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexFunctionControl1.Location = New System.Drawing.Point(0, 629)
        Me.JalnorexFunctionControl1.Name = "JalnorexFunctionControl1"
        Me.JalnorexFunctionControl1.Size = New System.Drawing.Size(1016, 38)
        Me.JalnorexFunctionControl1.TabIndex = 12
        Me.JalnorexFunctionControl1.TabStop = False
        '
        'gpbBackupSelect
        '
        Me.gpbBackupSelect.Controls.Add(Me.gpbHirobaIDPass)
        Me.gpbBackupSelect.Controls.Add(Me.chkHiroba)
        Me.gpbBackupSelect.Controls.Add(Me.lblAnnounce)
        Me.gpbBackupSelect.Controls.Add(Me.lblSampleFile)
        Me.gpbBackupSelect.Controls.Add(Me.cboDeviceSelect)
        Me.gpbBackupSelect.Controls.Add(Me.chkDeviceSelect)
        Me.gpbBackupSelect.Controls.Add(Me.chkYuri)
        Me.gpbBackupSelect.Controls.Add(Me.lblBackupDevice)
        Me.gpbBackupSelect.Controls.Add(Me.gpbDorveraBackup)
        Me.gpbBackupSelect.Controls.Add(Me.gpbIDPassword)
        Me.gpbBackupSelect.Controls.Add(Me.grbConnectSettei)
        Me.gpbBackupSelect.Controls.Add(Me.lblDataCenter)
        Me.gpbBackupSelect.Controls.Add(Me.llbDorvera)
        Me.gpbBackupSelect.Controls.Add(Me.lblDorvera)
        Me.gpbBackupSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbBackupSelect.HeaderAppearance = Appearance2
        Me.gpbBackupSelect.Location = New System.Drawing.Point(16, 46)
        Me.gpbBackupSelect.Name = "gpbBackupSelect"
        Me.gpbBackupSelect.Size = New System.Drawing.Size(992, 496)
        Me.gpbBackupSelect.TabIndex = 4
        Me.gpbBackupSelect.Text = "バックアップ先の指定"
        '
        'gpbHirobaIDPass
        '
        Me.gpbHirobaIDPass.Controls.Add(Me.picHiroba)
        Me.gpbHirobaIDPass.Controls.Add(Me.lblKakuchoHelp)
        Me.gpbHirobaIDPass.Controls.Add(Me.btnBackupProgram)
        Me.gpbHirobaIDPass.Controls.Add(Me.txtJimusho)
        Me.gpbHirobaIDPass.Controls.Add(Me.txtKomonsakiLib)
        Me.gpbHirobaIDPass.Controls.Add(Me.lblHirobaHelp)
        Me.gpbHirobaIDPass.Controls.Add(Me.chkJimusho)
        Me.gpbHirobaIDPass.Controls.Add(Me.chkKomonsakiLib)
        Me.gpbHirobaIDPass.Controls.Add(Me.txtHirobaPassword)
        Me.gpbHirobaIDPass.Controls.Add(Me.lblHirobaPassword)
        Me.gpbHirobaIDPass.Controls.Add(Me.lblHirobaID)
        Me.gpbHirobaIDPass.Controls.Add(Me.optHirobaInputSelect)
        Me.gpbHirobaIDPass.Controls.Add(Me.txtHirobaKey)
        Me.gpbHirobaIDPass.Controls.Add(Me.txtHirobaID)
        Me.gpbHirobaIDPass.Controls.Add(Me.lblHirobaKey)
        Me.gpbHirobaIDPass.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbHirobaIDPass.HeaderAppearance = Appearance3
        Me.gpbHirobaIDPass.Location = New System.Drawing.Point(56, 96)
        Me.gpbHirobaIDPass.Name = "gpbHirobaIDPass"
        Me.gpbHirobaIDPass.Size = New System.Drawing.Size(600, 312)
        Me.gpbHirobaIDPass.TabIndex = 7
        Me.gpbHirobaIDPass.Text = "ID/パスワード登録"
        '
        'picHiroba
        '
        Me.picHiroba.BackColor = System.Drawing.Color.Transparent
        Me.picHiroba.BorderShadowColor = System.Drawing.Color.Empty
        Me.picHiroba.Image = resources.GetObject("picHiroba.Image")
        Me.picHiroba.ImageTransparentColor = System.Drawing.Color.White
        Me.picHiroba.Location = New System.Drawing.Point(327, 16)
        Me.picHiroba.Name = "picHiroba"
        Me.picHiroba.Size = New System.Drawing.Size(264, 74)
        Me.picHiroba.TabIndex = 21
        '
        'lblKakuchoHelp
        '
        Me.lblKakuchoHelp.Location = New System.Drawing.Point(16, 288)
        Me.lblKakuchoHelp.Name = "lblKakuchoHelp"
        Me.lblKakuchoHelp.Size = New System.Drawing.Size(520, 16)
        Me.lblKakuchoHelp.TabIndex = 20
        Me.lblKakuchoHelp.Text = "※データ容量によってはバックアップに時間がかかる場合があります。"
        '
        'btnBackupProgram
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.btnBackupProgram.Appearance = Appearance1
        Me.btnBackupProgram.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnBackupProgram.ExecuteEnterClick = False
        Me.btnBackupProgram.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBackupProgram.FormID = "frmCmmProgramListSelect"
        Me.btnBackupProgram.Location = New System.Drawing.Point(512, 254)
        Me.btnBackupProgram.MenuNumber = "11"
        Me.btnBackupProgram.Name = "btnBackupProgram"
        Me.btnBackupProgram.Size = New System.Drawing.Size(72, 28)
        Me.btnBackupProgram.TabIndex = 10
        Me.btnBackupProgram.Text = "参照"
        Me.btnBackupProgram.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtJimusho
        '
        Me.txtJimusho.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtJimusho.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtJimusho.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJimusho.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtJimusho.Location = New System.Drawing.Point(160, 256)
        Me.txtJimusho.MaxLength = 255
        Me.txtJimusho.Name = "txtJimusho"
        Me.txtJimusho.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtJimusho.Size = New System.Drawing.Size(344, 24)
        Me.txtJimusho.TabIndex = 9
        '
        'txtKomonsakiLib
        '
        Me.txtKomonsakiLib.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKomonsakiLib.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtKomonsakiLib.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiLib.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKomonsakiLib.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKomonsakiLib.Location = New System.Drawing.Point(160, 224)
        Me.txtKomonsakiLib.MaxLength = 255
        Me.txtKomonsakiLib.Name = "txtKomonsakiLib"
        Me.txtKomonsakiLib.ReadOnly = True
        Me.txtKomonsakiLib.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtKomonsakiLib.Size = New System.Drawing.Size(424, 24)
        Me.txtKomonsakiLib.TabIndex = 7
        Me.txtKomonsakiLib.TabStop = False
        '
        'lblHirobaHelp
        '
        Me.lblHirobaHelp.Location = New System.Drawing.Point(16, 192)
        Me.lblHirobaHelp.Name = "lblHirobaHelp"
        Me.lblHirobaHelp.Size = New System.Drawing.Size(520, 16)
        Me.lblHirobaHelp.TabIndex = 16
        Me.lblHirobaHelp.Text = """データお預かり所""のユーザＩＤ、パスワードを入力してください。"
        '
        'chkJimusho
        '
        Me.chkJimusho.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkJimusho.Location = New System.Drawing.Point(16, 262)
        Me.chkJimusho.Name = "chkJimusho"
        Me.chkJimusho.Size = New System.Drawing.Size(152, 16)
        Me.chkJimusho.TabIndex = 8
        Me.chkJimusho.Text = "事務所共有フォルダ"
        '
        'chkKomonsakiLib
        '
        Me.chkKomonsakiLib.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkKomonsakiLib.Location = New System.Drawing.Point(16, 228)
        Me.chkKomonsakiLib.Name = "chkKomonsakiLib"
        Me.chkKomonsakiLib.Size = New System.Drawing.Size(144, 16)
        Me.chkKomonsakiLib.TabIndex = 6
        Me.chkKomonsakiLib.Text = "顧問先ライブラリ"
        '
        'txtHirobaPassword
        '
        Me.txtHirobaPassword.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtHirobaPassword.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtHirobaPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHirobaPassword.Format = "Aa9"
        Me.txtHirobaPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaPassword.Location = New System.Drawing.Point(160, 160)
        Me.txtHirobaPassword.MaxLength = 20
        Me.txtHirobaPassword.Name = "txtHirobaPassword"
        Me.txtHirobaPassword.PasswordChar = "*"c
        Me.txtHirobaPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtHirobaPassword.Size = New System.Drawing.Size(168, 24)
        Me.txtHirobaPassword.TabIndex = 5
        '
        'lblHirobaPassword
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblHirobaPassword.Appearance = Appearance4
        Me.lblHirobaPassword.Location = New System.Drawing.Point(80, 164)
        Me.lblHirobaPassword.Name = "lblHirobaPassword"
        Me.lblHirobaPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblHirobaPassword.TabIndex = 12
        Me.lblHirobaPassword.Text = "パスワード ："
        '
        'lblHirobaID
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblHirobaID.Appearance = Appearance5
        Me.lblHirobaID.Location = New System.Drawing.Point(80, 130)
        Me.lblHirobaID.Name = "lblHirobaID"
        Me.lblHirobaID.Size = New System.Drawing.Size(80, 16)
        Me.lblHirobaID.TabIndex = 10
        Me.lblHirobaID.Text = "ユーザID ："
        '
        'optHirobaInputSelect
        '
        Me.optHirobaInputSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHirobaInputSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "ＩＤ/パスワードを毎回入力する"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "ＩＤ/パスワードを事前に登録する"
        Me.optHirobaInputSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optHirobaInputSelect.ItemSpacingVertical = 15
        Me.optHirobaInputSelect.Location = New System.Drawing.Point(16, 56)
        Me.optHirobaInputSelect.Name = "optHirobaInputSelect"
        Me.optHirobaInputSelect.Size = New System.Drawing.Size(216, 64)
        Me.optHirobaInputSelect.TabIndex = 3
        '
        'txtHirobaKey
        '
        Me.txtHirobaKey.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtHirobaKey.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtHirobaKey.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtHirobaKey.Format = "Aa9"
        Me.txtHirobaKey.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaKey.Location = New System.Drawing.Point(112, 24)
        Me.txtHirobaKey.MaxLength = 16
        Me.txtHirobaKey.Name = "txtHirobaKey"
        Me.txtHirobaKey.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtHirobaKey.Size = New System.Drawing.Size(152, 24)
        Me.txtHirobaKey.TabIndex = 2
        '
        'txtHirobaID
        '
        Me.txtHirobaID.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtHirobaID.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtHirobaID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHirobaID.Format = "Aa9#@"
        Me.txtHirobaID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaID.Location = New System.Drawing.Point(160, 128)
        Me.txtHirobaID.MaxLength = 80
        Me.txtHirobaID.Name = "txtHirobaID"
        Me.txtHirobaID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtHirobaID.Size = New System.Drawing.Size(246, 24)
        Me.txtHirobaID.TabIndex = 4
        '
        'lblHirobaKey
        '
        Me.lblHirobaKey.Location = New System.Drawing.Point(16, 28)
        Me.lblHirobaKey.Name = "lblHirobaKey"
        Me.lblHirobaKey.Size = New System.Drawing.Size(96, 16)
        Me.lblHirobaKey.TabIndex = 5
        Me.lblHirobaKey.Text = "暗号化キー ："
        '
        'chkHiroba
        '
        Me.chkHiroba.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkHiroba.Location = New System.Drawing.Point(32, 24)
        Me.chkHiroba.Name = "chkHiroba"
        Me.chkHiroba.Size = New System.Drawing.Size(272, 16)
        Me.chkHiroba.TabIndex = 0
        Me.chkHiroba.Text = "データお預かり所"
        '
        'lblAnnounce
        '
        Me.lblAnnounce.AutoSize = True
        Me.lblAnnounce.Location = New System.Drawing.Point(152, 424)
        Me.lblAnnounce.Name = "lblAnnounce"
        Me.lblAnnounce.Size = New System.Drawing.Size(439, 17)
        Me.lblAnnounce.TabIndex = 34
        Me.lblAnnounce.Text = "※顧問先からは、アクセスできないようにフォルダアクセス権を設定します。"
        '
        'lblSampleFile
        '
        Me.lblSampleFile.AutoSize = True
        Me.lblSampleFile.Location = New System.Drawing.Point(440, 464)
        Me.lblSampleFile.Name = "lblSampleFile"
        Me.lblSampleFile.Size = New System.Drawing.Size(225, 17)
        Me.lblSampleFile.TabIndex = 33
        Me.lblSampleFile.Text = "C：\PAPBACK\ePAPDatabase.zip"
        '
        'cboDeviceSelect
        '
        Me.cboDeviceSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboDeviceSelect.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.cboDeviceSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDeviceSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDeviceSelect.Location = New System.Drawing.Point(216, 460)
        Me.cboDeviceSelect.Name = "cboDeviceSelect"
        Me.cboDeviceSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboDeviceSelect.Size = New System.Drawing.Size(210, 23)
        Me.cboDeviceSelect.TabIndex = 14
        Me.cboDeviceSelect.TextVAlign = CType(2, GrapeCity.Win.Input.AlignVertical)
        Me.cboDeviceSelect.Value = ""
        '
        'chkDeviceSelect
        '
        Me.chkDeviceSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkDeviceSelect.Location = New System.Drawing.Point(32, 424)
        Me.chkDeviceSelect.Name = "chkDeviceSelect"
        Me.chkDeviceSelect.Size = New System.Drawing.Size(104, 16)
        Me.chkDeviceSelect.TabIndex = 13
        Me.chkDeviceSelect.Text = "ドライブ指定"
        '
        'chkYuri
        '
        Me.chkYuri.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkYuri.Location = New System.Drawing.Point(368, 24)
        Me.chkYuri.Name = "chkYuri"
        Me.chkYuri.Size = New System.Drawing.Size(192, 16)
        Me.chkYuri.TabIndex = 1
        Me.chkYuri.Text = "ゆりかご「データお預かり所」"
        Me.chkYuri.Visible = False
        '
        'lblBackupDevice
        '
        Me.lblBackupDevice.Location = New System.Drawing.Point(56, 464)
        Me.lblBackupDevice.Name = "lblBackupDevice"
        Me.lblBackupDevice.Size = New System.Drawing.Size(160, 16)
        Me.lblBackupDevice.TabIndex = 32
        Me.lblBackupDevice.Text = "バックアップ先のドライブ ："
        '
        'gpbDorveraBackup
        '
        Me.gpbDorveraBackup.Controls.Add(Me.JalnorexLabel3)
        Me.gpbDorveraBackup.Controls.Add(Me.lblChui3)
        Me.gpbDorveraBackup.Controls.Add(Me.lblChui1)
        Me.gpbDorveraBackup.Controls.Add(Me.chkFileInfo)
        Me.gpbDorveraBackup.Controls.Add(Me.chkCapacity)
        Me.gpbDorveraBackup.Controls.Add(Me.lblChui2)
        Me.gpbDorveraBackup.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbDorveraBackup.HeaderAppearance = Appearance6
        Me.gpbDorveraBackup.Location = New System.Drawing.Point(664, 96)
        Me.gpbDorveraBackup.Name = "gpbDorveraBackup"
        Me.gpbDorveraBackup.Size = New System.Drawing.Size(320, 224)
        Me.gpbDorveraBackup.TabIndex = 8
        Me.gpbDorveraBackup.Text = "データお預かり所　バックアップ"
        '
        'JalnorexLabel3
        '
        Me.JalnorexLabel3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel3.Location = New System.Drawing.Point(24, 188)
        Me.JalnorexLabel3.Name = "JalnorexLabel3"
        Me.JalnorexLabel3.Size = New System.Drawing.Size(264, 18)
        Me.JalnorexLabel3.TabIndex = 15
        Me.JalnorexLabel3.Text = "ありません。"
        '
        'lblChui3
        '
        Me.lblChui3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChui3.Location = New System.Drawing.Point(8, 168)
        Me.lblChui3.Name = "lblChui3"
        Me.lblChui3.Size = New System.Drawing.Size(304, 24)
        Me.lblChui3.TabIndex = 14
        Me.lblChui3.Text = "※自動バックアップ処理では、こちらの設定は関係"
        '
        'lblChui1
        '
        Me.lblChui1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChui1.Location = New System.Drawing.Point(8, 120)
        Me.lblChui1.Name = "lblChui1"
        Me.lblChui1.Size = New System.Drawing.Size(304, 18)
        Me.lblChui1.TabIndex = 13
        Me.lblChui1.Text = "※トップメニューに戻ると、選択が解除されます。"
        '
        'chkFileInfo
        '
        Me.chkFileInfo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkFileInfo.Location = New System.Drawing.Point(24, 55)
        Me.chkFileInfo.Name = "chkFileInfo"
        Me.chkFileInfo.Size = New System.Drawing.Size(288, 32)
        Me.chkFileInfo.TabIndex = 12
        Me.chkFileInfo.Text = "ゆりかごデータお預かり所で表示できるファイル情報を確認します"
        '
        'chkCapacity
        '
        Me.chkCapacity.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkCapacity.Location = New System.Drawing.Point(24, 30)
        Me.chkCapacity.Name = "chkCapacity"
        Me.chkCapacity.Size = New System.Drawing.Size(288, 16)
        Me.chkCapacity.TabIndex = 11
        Me.chkCapacity.Text = "バックアップ容量のチェック結果を表示します"
        '
        'lblChui2
        '
        Me.lblChui2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChui2.Location = New System.Drawing.Point(22, 141)
        Me.lblChui2.Name = "lblChui2"
        Me.lblChui2.Size = New System.Drawing.Size(264, 18)
        Me.lblChui2.TabIndex = 13
        Me.lblChui2.Text = "バックアップ時に再度設定してください。"
        '
        'gpbIDPassword
        '
        Me.gpbIDPassword.Controls.Add(Me.txtFolderID)
        Me.gpbIDPassword.Controls.Add(Me.txtPassword)
        Me.gpbIDPassword.Controls.Add(Me.lblPassword)
        Me.gpbIDPassword.Controls.Add(Me.lblFolderID)
        Me.gpbIDPassword.Controls.Add(Me.optInputSelect)
        Me.gpbIDPassword.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance7.ForeColor = System.Drawing.Color.Blue
        Me.gpbIDPassword.HeaderAppearance = Appearance7
        Me.gpbIDPassword.Location = New System.Drawing.Point(360, 96)
        Me.gpbIDPassword.Name = "gpbIDPassword"
        Me.gpbIDPassword.Size = New System.Drawing.Size(296, 208)
        Me.gpbIDPassword.TabIndex = 5
        Me.gpbIDPassword.Text = "ＩＤ/パスワード登録"
        '
        'txtFolderID
        '
        Me.txtFolderID.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtFolderID.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtFolderID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtFolderID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderID.Format = "Aa9"
        Me.txtFolderID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFolderID.Location = New System.Drawing.Point(128, 96)
        Me.txtFolderID.MaxLength = 6
        Me.txtFolderID.Name = "txtFolderID"
        Me.txtFolderID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtFolderID.Size = New System.Drawing.Size(152, 24)
        Me.txtFolderID.TabIndex = 6
        '
        'txtPassword
        '
        Me.txtPassword.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.Format = "Aa9"
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(128, 128)
        Me.txtPassword.MaxLength = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPassword.Size = New System.Drawing.Size(152, 24)
        Me.txtPassword.TabIndex = 7
        '
        'lblPassword
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblPassword.Appearance = Appearance8
        Me.lblPassword.Location = New System.Drawing.Point(48, 132)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "パスワード ："
        '
        'lblFolderID
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblFolderID.Appearance = Appearance9
        Me.lblFolderID.Location = New System.Drawing.Point(48, 100)
        Me.lblFolderID.Name = "lblFolderID"
        Me.lblFolderID.Size = New System.Drawing.Size(80, 16)
        Me.lblFolderID.TabIndex = 9
        Me.lblFolderID.Text = "フォルダID ："
        '
        'optInputSelect
        '
        Me.optInputSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optInputSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        ValueListItem3.DataValue = "Default Item"
        ValueListItem3.DisplayText = "ＩＤ/パスワードを毎回入力する"
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem4.DisplayText = "ＩＤ/パスワードを事前に登録する"
        Me.optInputSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optInputSelect.ItemSpacingVertical = 15
        Me.optInputSelect.Location = New System.Drawing.Point(24, 24)
        Me.optInputSelect.Name = "optInputSelect"
        Me.optInputSelect.Size = New System.Drawing.Size(216, 64)
        Me.optInputSelect.TabIndex = 5
        '
        'grbConnectSettei
        '
        Me.grbConnectSettei.Controls.Add(Me.txtNumber)
        Me.grbConnectSettei.Controls.Add(Me.txtKey)
        Me.grbConnectSettei.Controls.Add(Me.lblKey)
        Me.grbConnectSettei.Controls.Add(Me.lblNumber)
        Me.grbConnectSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Me.grbConnectSettei.HeaderAppearance = Appearance10
        Me.grbConnectSettei.Location = New System.Drawing.Point(56, 96)
        Me.grbConnectSettei.Name = "grbConnectSettei"
        Me.grbConnectSettei.Size = New System.Drawing.Size(296, 208)
        Me.grbConnectSettei.TabIndex = 3
        Me.grbConnectSettei.Text = "接続設定"
        '
        'txtNumber
        '
        Me.txtNumber.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtNumber.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtNumber.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtNumber.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtNumber.Format = "a9"
        Me.txtNumber.Location = New System.Drawing.Point(128, 32)
        Me.txtNumber.MaxLength = 4
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtNumber.Size = New System.Drawing.Size(152, 24)
        Me.txtNumber.TabIndex = 3
        '
        'txtKey
        '
        Me.txtKey.AllowSpace = CType(0, GrapeCity.Win.Input.AllowSpace)
        Me.txtKey.ControlEffect = CType(2, GrapeCity.Win.Input.ControlEffect)
        Me.txtKey.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKey.Format = "Aa9"
        Me.txtKey.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKey.Location = New System.Drawing.Point(128, 64)
        Me.txtKey.MaxLength = 16
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtKey.Size = New System.Drawing.Size(152, 24)
        Me.txtKey.TabIndex = 4
        '
        'lblKey
        '
        Me.lblKey.Location = New System.Drawing.Point(32, 68)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(96, 16)
        Me.lblKey.TabIndex = 5
        Me.lblKey.Text = "暗号化キー ："
        '
        'lblNumber
        '
        Me.lblNumber.Location = New System.Drawing.Point(32, 36)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(80, 16)
        Me.lblNumber.TabIndex = 2
        Me.lblNumber.Text = "識別番号 ："
        '
        'lblDataCenter
        '
        Me.lblDataCenter.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataCenter.Location = New System.Drawing.Point(64, 72)
        Me.lblDataCenter.Name = "lblDataCenter"
        Me.lblDataCenter.Size = New System.Drawing.Size(464, 16)
        Me.lblDataCenter.TabIndex = 27
        Me.lblDataCenter.Text = "大切な事務所のデータをセキュリティ万全のデータセンターでお預かりします。"
        '
        'llbDorvera
        '
        Me.llbDorvera.Location = New System.Drawing.Point(528, 72)
        Me.llbDorvera.Name = "llbDorvera"
        Me.llbDorvera.Size = New System.Drawing.Size(192, 24)
        Me.llbDorvera.TabIndex = 2
        Me.llbDorvera.TabStop = True
        Me.llbDorvera.Text = "データお預かり所とは"
        '
        'lblDorvera
        '
        Me.lblDorvera.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDorvera.Location = New System.Drawing.Point(64, 48)
        Me.lblDorvera.Name = "lblDorvera"
        Me.lblDorvera.Size = New System.Drawing.Size(352, 16)
        Me.lblDorvera.TabIndex = 26
        Me.lblDorvera.Text = "災害や盗難時にも安心な「データお預かり所」"
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.Location = New System.Drawing.Point(6, 6)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(1004, 68)
        Me.JalnorexLabel1.TabIndex = 28
        Me.JalnorexLabel1.Text = "データお預かり所を契約している場合に選択すると、インターネットを利用して『ｅ-ＰＡＰ』の各システムのデータをバックアップすることができます。" & vbCrLf & "バックアップ先として、「データお預かり所｣、「ドライブ指定」の両方を選択した場合は、データのバックアップをおこなう時に、どちらにバックアップするか選択します。"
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
        Me.JalnorexPanel1.TabIndex = 29
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        Me.JalnorexGroupBox1.Controls.Add(Me.JalnorexLabel1)
        Me.JalnorexGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance11.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance11
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(1016, 80)
        Me.JalnorexGroupBox1.TabIndex = 0
        '
        'frmCmmBackupSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.gpbBackupSelect)
        Me.Controls.Add(Me.JalnorexFunctionControl1)
        Me.Controls.Add(Me.staMenu)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormID = "frmCmmBackupSettei"
        Me.Name = "frmCmmBackupSettei"
        Me.Text = "バックアップ設定"
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbBackupSelect.ResumeLayout(False)
        Me.gpbBackupSelect.PerformLayout()
        CType(Me.gpbHirobaIDPass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbHirobaIDPass.ResumeLayout(False)
        CType(Me.txtJimusho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKomonsakiLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJimusho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKomonsakiLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optHirobaInputSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHiroba, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDeviceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeviceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkYuri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbDorveraBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDorveraBackup.ResumeLayout(False)
        CType(Me.chkFileInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbIDPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbIDPassword.ResumeLayout(False)
        CType(Me.txtFolderID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optInputSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbConnectSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbConnectSettei.ResumeLayout(False)
        CType(Me.txtNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
