Imports Jalnorex.Ixvorio.Framework.UI

Partial Class frmCmmBackupRestoreMenu

	''' <summary>
	''' フォーム コピーを使用して、（コンポーネント一覧を表示する）Dispose をオーバーライドし、クリーンアップ コードを追加します。
	''' </summary>
	Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not (components Is Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	''' <summary>
	''' 必要なデザイナ変数です。
	''' </summary>
	Private components As System.ComponentModel.IContainer

	Friend WithEvents lblBackupShori As JalnorexLabel
	Friend WithEvents btnBackupAll As JalnorexMenuButton
	Friend WithEvents btnBackupData As JalnorexMenuButton
	Friend WithEvents btnBackupSettei As JalnorexMenuButton
	Friend WithEvents btnRestoreAll As JalnorexMenuButton
	Friend WithEvents btnRestoreData As JalnorexMenuButton
	Friend WithEvents btnDelAll As JalnorexMenuButton
	Friend WithEvents btnDelData As JalnorexMenuButton
	Friend WithEvents btnBackupHistory As JalnorexMenuButton
	Friend WithEvents btnRestoreDelSelect As JalnorexMenuButton
	Friend WithEvents btnRestoreHistory As JalnorexMenuButton
	Friend WithEvents btnDelHistory As JalnorexMenuButton
	Friend WithEvents lblRestoreDelShori As JalnorexLabel
	Friend WithEvents btnDataAutoBackupSettei As JalnorexMenuButton
	Friend WithEvents lblPreShori As JalnorexLabel
	Friend WithEvents btnBackupProgram As JalnorexMenuButton
	Friend WithEvents btnRestoreProgram As JalnorexMenuButton
	Friend WithEvents btnDelProgram As JalnorexMenuButton
	Friend WithEvents JalnorexPanel1 As JalnorexPanel
	Friend WithEvents JalnorexPictureBox1 As JalnorexPictureBox
	Friend WithEvents JalnorexLabel1 As JalnorexLabel
	Friend WithEvents JalnorexGroupBox1 As JalnorexGroupBox
	Friend WithEvents JalnorexGroupBox2 As JalnorexGroupBox
	Friend WithEvents JalnorexGroupBox3 As JalnorexGroupBox
	Friend WithEvents JalnorexQuickHelp1 As JalnorexQuickHelp
	Friend WithEvents btnDataOazukari As JalnorexMenuButton

	''' <summary>
	''' デザイナ サポートに必要なメソッドです。このメソッドの内容を、
	''' コード エディタで変更しないでください。
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmBackupRestoreMenu))
		Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.lblBackupShori = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
		Me.btnBackupAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnBackupData = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnBackupProgram = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnDataAutoBackupSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnBackupSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnBackupHistory = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnRestoreAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnRestoreData = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnRestoreProgram = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnRestoreHistory = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnDelAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnDelData = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnDelProgram = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnDelHistory = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.btnRestoreDelSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.lblRestoreDelShori = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
		Me.lblPreShori = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
		Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
		Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
		Me.JalnorexPictureBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
		Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
		Me.btnDataOazukari = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
		Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
		Me.JalnorexGroupBox3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
		Me.JalnorexQuickHelp1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp
		Me.JalnorexPanel1.SuspendLayout()
		CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.JalnorexGroupBox1.SuspendLayout()
		CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.JalnorexGroupBox2.SuspendLayout()
		CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.JalnorexGroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'uclBaseFunction
		'
		Me.uclBaseFunction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.None
		Me.uclBaseFunction.F12KeyText = "閉じる"
		Me.uclBaseFunction.TabIndex = 20
		'
		'uclBaseHeader
		'
		Me.uclBaseHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.None
		Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.uclBaseHeader.IsDisplayBtnTodokede = True
		Me.uclBaseHeader.IsDisplayKomonInfo = False
		Me.uclBaseHeader.TabIndex = 21
		'
		'lblBackupShori
		'
		Appearance1.ImageBackground = CType(resources.GetObject("Appearance1.ImageBackground"), System.Drawing.Image)
		Appearance1.TextHAlignAsString = "Center"
		Appearance1.TextVAlignAsString = "Middle"
		Me.lblBackupShori.Appearance = Appearance1
		Me.lblBackupShori.BackColorInternal = System.Drawing.Color.LightSteelBlue
		Me.lblBackupShori.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblBackupShori.Location = New System.Drawing.Point(372, 135)
		Me.lblBackupShori.Name = "lblBackupShori"
		Me.lblBackupShori.Size = New System.Drawing.Size(280, 38)
		Me.lblBackupShori.TabIndex = 47
		Me.lblBackupShori.Text = "バックアップ処理"
		'
		'btnBackupAll
		'
		Appearance26.TextHAlignAsString = "Left"
		Me.btnBackupAll.Appearance = Appearance26
		Me.btnBackupAll.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnBackupAll.ExecuteEnterClick = False
		Me.btnBackupAll.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnBackupAll.FormID = "frmCmmAllShoriSelect"
		Me.btnBackupAll.Location = New System.Drawing.Point(9, 112)
		Me.btnBackupAll.MenuNumber = "13"
		Me.btnBackupAll.Name = "btnBackupAll"
		Me.btnBackupAll.Size = New System.Drawing.Size(264, 28)
		Me.btnBackupAll.TabIndex = 5
		Me.btnBackupAll.Text = " 13 プログラム・データの一括バックアップ"
		Me.btnBackupAll.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnBackupData
		'
		Appearance4.TextHAlignAsString = "Left"
		Me.btnBackupData.Appearance = Appearance4
		Me.btnBackupData.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnBackupData.ExecuteEnterClick = False
		Me.btnBackupData.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnBackupData.FormID = "frmCmmDataShoriSelect"
		Me.btnBackupData.Location = New System.Drawing.Point(9, 80)
		Me.btnBackupData.MenuNumber = "12"
		Me.btnBackupData.Name = "btnBackupData"
		Me.btnBackupData.Size = New System.Drawing.Size(264, 28)
		Me.btnBackupData.TabIndex = 4
		Me.btnBackupData.Text = " 12 データのバックアップ"
		Me.btnBackupData.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnBackupProgram
		'
		Appearance5.TextHAlignAsString = "Left"
		Me.btnBackupProgram.Appearance = Appearance5
		Me.btnBackupProgram.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnBackupProgram.ExecuteEnterClick = False
		Me.btnBackupProgram.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnBackupProgram.FormID = "frmCmmProgramListSelect"
		Me.btnBackupProgram.Location = New System.Drawing.Point(9, 48)
		Me.btnBackupProgram.MenuNumber = "11"
		Me.btnBackupProgram.Name = "btnBackupProgram"
		Me.btnBackupProgram.Size = New System.Drawing.Size(264, 28)
		Me.btnBackupProgram.TabIndex = 3
		Me.btnBackupProgram.Text = " 11 プログラムのバックアップ"
		Me.btnBackupProgram.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnDataAutoBackupSettei
		'
		Appearance11.TextHAlignAsString = "Left"
		Me.btnDataAutoBackupSettei.Appearance = Appearance11
		Me.btnDataAutoBackupSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDataAutoBackupSettei.ExecuteEnterClick = False
		Me.btnDataAutoBackupSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnDataAutoBackupSettei.FormID = "frmCmmDataAutoBackupSettei"
		Me.btnDataAutoBackupSettei.Location = New System.Drawing.Point(9, 80)
		Me.btnDataAutoBackupSettei.MenuNumber = "02"
		Me.btnDataAutoBackupSettei.Name = "btnDataAutoBackupSettei"
		Me.btnDataAutoBackupSettei.Size = New System.Drawing.Size(264, 28)
		Me.btnDataAutoBackupSettei.TabIndex = 2
		Me.btnDataAutoBackupSettei.Text = " 02 自動バックアップ設定"
		Me.btnDataAutoBackupSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnBackupSettei
		'
		Appearance12.TextHAlignAsString = "Left"
		Me.btnBackupSettei.Appearance = Appearance12
		Me.btnBackupSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnBackupSettei.ExecuteEnterClick = False
		Me.btnBackupSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnBackupSettei.FormID = "frmCmmBackupSettei"
		Me.btnBackupSettei.Location = New System.Drawing.Point(9, 48)
		Me.btnBackupSettei.MenuNumber = "01"
		Me.btnBackupSettei.Name = "btnBackupSettei"
		Me.btnBackupSettei.Size = New System.Drawing.Size(264, 28)
		Me.btnBackupSettei.TabIndex = 1
		Me.btnBackupSettei.Text = " 01 バックアップ設定　　　　　　　　　　　"
		Me.btnBackupSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnBackupHistory
		'
		Appearance13.TextHAlignAsString = "Left"
		Me.btnBackupHistory.Appearance = Appearance13
		Me.btnBackupHistory.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnBackupHistory.ExecuteEnterClick = False
		Me.btnBackupHistory.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnBackupHistory.FormID = "frmCmmHistoryShoriSelect"
		Me.btnBackupHistory.Location = New System.Drawing.Point(9, 144)
		Me.btnBackupHistory.MenuNumber = "14"
		Me.btnBackupHistory.Name = "btnBackupHistory"
		Me.btnBackupHistory.Size = New System.Drawing.Size(264, 28)
		Me.btnBackupHistory.TabIndex = 6
		Me.btnBackupHistory.Text = " 14 バックアップ履歴表示"
		Me.btnBackupHistory.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnRestoreAll
		'
		Appearance14.TextHAlignAsString = "Left"
		Me.btnRestoreAll.Appearance = Appearance14
		Me.btnRestoreAll.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnRestoreAll.ExecuteEnterClick = False
		Me.btnRestoreAll.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnRestoreAll.FormID = "frmCmmAllShoriSelect"
		Me.btnRestoreAll.Location = New System.Drawing.Point(9, 144)
		Me.btnRestoreAll.MenuNumber = "24"
		Me.btnRestoreAll.Name = "btnRestoreAll"
		Me.btnRestoreAll.Size = New System.Drawing.Size(264, 28)
		Me.btnRestoreAll.TabIndex = 10
		Me.btnRestoreAll.Text = " 24 プログラム・データの一括復旧"
		Me.btnRestoreAll.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnRestoreData
		'
		Appearance6.TextHAlignAsString = "Left"
		Me.btnRestoreData.Appearance = Appearance6
		Me.btnRestoreData.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnRestoreData.ExecuteEnterClick = False
		Me.btnRestoreData.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnRestoreData.FormID = "frmCmmDataShoriSelect"
		Me.btnRestoreData.Location = New System.Drawing.Point(9, 112)
		Me.btnRestoreData.MenuNumber = "23"
		Me.btnRestoreData.Name = "btnRestoreData"
		Me.btnRestoreData.Size = New System.Drawing.Size(264, 28)
		Me.btnRestoreData.TabIndex = 9
		Me.btnRestoreData.Text = " 23 データの復旧"
		Me.btnRestoreData.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnRestoreProgram
		'
		Appearance2.TextHAlignAsString = "Left"
		Me.btnRestoreProgram.Appearance = Appearance2
		Me.btnRestoreProgram.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnRestoreProgram.ExecuteEnterClick = False
		Me.btnRestoreProgram.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnRestoreProgram.FormID = "frmCmmProgramListSelect"
		Me.btnRestoreProgram.Location = New System.Drawing.Point(9, 80)
		Me.btnRestoreProgram.MenuNumber = "22"
		Me.btnRestoreProgram.Name = "btnRestoreProgram"
		Me.btnRestoreProgram.Size = New System.Drawing.Size(264, 28)
		Me.btnRestoreProgram.TabIndex = 8
		Me.btnRestoreProgram.Text = " 22 プログラムの復旧"
		Me.btnRestoreProgram.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnRestoreHistory
		'
		Appearance3.TextHAlignAsString = "Left"
		Me.btnRestoreHistory.Appearance = Appearance3
		Me.btnRestoreHistory.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnRestoreHistory.ExecuteEnterClick = False
		Me.btnRestoreHistory.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnRestoreHistory.FormID = "frmCmmHistoryShoriSelect"
		Me.btnRestoreHistory.Location = New System.Drawing.Point(9, 176)
		Me.btnRestoreHistory.MenuNumber = "25"
		Me.btnRestoreHistory.Name = "btnRestoreHistory"
		Me.btnRestoreHistory.Size = New System.Drawing.Size(264, 28)
		Me.btnRestoreHistory.TabIndex = 11
		Me.btnRestoreHistory.Text = " 25 復旧履歴表示"
		Me.btnRestoreHistory.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnDelAll
		'
		Appearance7.TextHAlignAsString = "Left"
		Me.btnDelAll.Appearance = Appearance7
		Me.btnDelAll.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDelAll.ExecuteEnterClick = False
		Me.btnDelAll.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnDelAll.FormID = "frmCmmAllShoriSelect"
		Me.btnDelAll.Location = New System.Drawing.Point(9, 272)
		Me.btnDelAll.MenuNumber = "28"
		Me.btnDelAll.Name = "btnDelAll"
		Me.btnDelAll.Size = New System.Drawing.Size(264, 28)
		Me.btnDelAll.TabIndex = 14
		Me.btnDelAll.Text = " 28 プログラム・データの一括削除"
		Me.btnDelAll.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnDelData
		'
		Appearance8.TextHAlignAsString = "Left"
		Me.btnDelData.Appearance = Appearance8
		Me.btnDelData.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDelData.ExecuteEnterClick = False
		Me.btnDelData.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnDelData.FormID = "frmCmmDataShoriSelect"
		Me.btnDelData.Location = New System.Drawing.Point(9, 240)
		Me.btnDelData.MenuNumber = "27"
		Me.btnDelData.Name = "btnDelData"
		Me.btnDelData.Size = New System.Drawing.Size(264, 28)
		Me.btnDelData.TabIndex = 13
		Me.btnDelData.Text = " 27 データの削除"
		Me.btnDelData.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnDelProgram
		'
		Appearance9.TextHAlignAsString = "Left"
		Me.btnDelProgram.Appearance = Appearance9
		Me.btnDelProgram.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDelProgram.ExecuteEnterClick = False
		Me.btnDelProgram.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnDelProgram.FormID = "frmCmmProgramListSelect"
		Me.btnDelProgram.Location = New System.Drawing.Point(9, 208)
		Me.btnDelProgram.MenuNumber = "26"
		Me.btnDelProgram.Name = "btnDelProgram"
		Me.btnDelProgram.Size = New System.Drawing.Size(264, 28)
		Me.btnDelProgram.TabIndex = 12
		Me.btnDelProgram.Text = " 26 プログラムの削除"
		Me.btnDelProgram.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnDelHistory
		'
		Appearance10.TextHAlignAsString = "Left"
		Me.btnDelHistory.Appearance = Appearance10
		Me.btnDelHistory.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDelHistory.ExecuteEnterClick = False
		Me.btnDelHistory.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnDelHistory.FormID = "frmCmmHistoryShoriSelect"
		Me.btnDelHistory.Location = New System.Drawing.Point(9, 304)
		Me.btnDelHistory.MenuNumber = "29"
		Me.btnDelHistory.Name = "btnDelHistory"
		Me.btnDelHistory.Size = New System.Drawing.Size(264, 28)
		Me.btnDelHistory.TabIndex = 15
		Me.btnDelHistory.Text = " 29 削除履歴表示"
		Me.btnDelHistory.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'btnRestoreDelSelect
		'
		Appearance15.TextHAlignAsString = "Left"
		Me.btnRestoreDelSelect.Appearance = Appearance15
		Me.btnRestoreDelSelect.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnRestoreDelSelect.ExecuteEnterClick = False
		Me.btnRestoreDelSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnRestoreDelSelect.FormID = "frmCmmRestoreDeleteUseChange"
		Me.btnRestoreDelSelect.Location = New System.Drawing.Point(9, 48)
		Me.btnRestoreDelSelect.MenuNumber = "21"
		Me.btnRestoreDelSelect.Name = "btnRestoreDelSelect"
		Me.btnRestoreDelSelect.Size = New System.Drawing.Size(264, 28)
		Me.btnRestoreDelSelect.TabIndex = 7
		Me.btnRestoreDelSelect.Text = " 21 復旧・削除使用切替"
		Me.btnRestoreDelSelect.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'lblRestoreDelShori
		'
		Appearance17.ImageBackground = CType(resources.GetObject("Appearance17.ImageBackground"), System.Drawing.Image)
		Appearance17.TextHAlignAsString = "Center"
		Appearance17.TextVAlignAsString = "Middle"
		Me.lblRestoreDelShori.Appearance = Appearance17
		Me.lblRestoreDelShori.BackColorInternal = System.Drawing.Color.LightSteelBlue
		Me.lblRestoreDelShori.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblRestoreDelShori.Location = New System.Drawing.Point(676, 135)
		Me.lblRestoreDelShori.Name = "lblRestoreDelShori"
		Me.lblRestoreDelShori.Size = New System.Drawing.Size(280, 38)
		Me.lblRestoreDelShori.TabIndex = 78
		Me.lblRestoreDelShori.Text = "復旧・削除処理"
		'
		'lblPreShori
		'
		Appearance18.ImageBackground = CType(resources.GetObject("Appearance18.ImageBackground"), System.Drawing.Image)
		Appearance18.TextHAlignAsString = "Center"
		Appearance18.TextVAlignAsString = "Middle"
		Me.lblPreShori.Appearance = Appearance18
		Me.lblPreShori.BackColorInternal = System.Drawing.Color.LightSteelBlue
		Me.lblPreShori.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblPreShori.Location = New System.Drawing.Point(68, 135)
		Me.lblPreShori.Name = "lblPreShori"
		Me.lblPreShori.Size = New System.Drawing.Size(280, 38)
		Me.lblPreShori.TabIndex = 82
		Me.lblPreShori.Text = "事前処理"
		'
		'JalnorexPanel1
		'
		Me.JalnorexPanel1.BackgroundImage = CType(resources.GetObject("JalnorexPanel1.BackgroundImage"), System.Drawing.Image)
		Me.JalnorexPanel1.Controls.Add(Me.JalnorexLabel1)
		Me.JalnorexPanel1.Controls.Add(Me.JalnorexPictureBox1)
		Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 37)
		Me.JalnorexPanel1.Name = "JalnorexPanel1"
		Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 64)
		Me.JalnorexPanel1.TabIndex = 83
		'
		'JalnorexLabel1
		'
		Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(6, Byte), Integer))
		Appearance19.TextHAlignAsString = "Center"
		Me.JalnorexLabel1.Appearance = Appearance19
		Me.JalnorexLabel1.BackColorInternal = System.Drawing.Color.Transparent
		Me.JalnorexLabel1.Font = New System.Drawing.Font("HG創英角ｺﾞｼｯｸUB", 32.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.JalnorexLabel1.Location = New System.Drawing.Point(264, 10)
		Me.JalnorexLabel1.Name = "JalnorexLabel1"
		Me.JalnorexLabel1.Size = New System.Drawing.Size(488, 45)
		Me.JalnorexLabel1.TabIndex = 1
		Me.JalnorexLabel1.Text = "バックアップ・復旧"
		'
		'JalnorexPictureBox1
		'
		Me.JalnorexPictureBox1.BackColor = System.Drawing.Color.Transparent
		Me.JalnorexPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
		Me.JalnorexPictureBox1.Image = CType(resources.GetObject("JalnorexPictureBox1.Image"), Object)
		Me.JalnorexPictureBox1.ImageTransparentColor = System.Drawing.Color.White
		Me.JalnorexPictureBox1.Location = New System.Drawing.Point(20, 10)
		Me.JalnorexPictureBox1.Name = "JalnorexPictureBox1"
		Me.JalnorexPictureBox1.Size = New System.Drawing.Size(130, 43)
		Me.JalnorexPictureBox1.TabIndex = 0
		'
		'JalnorexGroupBox1
		'
		Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.JalnorexGroupBox1.Controls.Add(Me.btnDataOazukari)
		Me.JalnorexGroupBox1.Controls.Add(Me.btnBackupSettei)
		Me.JalnorexGroupBox1.Controls.Add(Me.btnDataAutoBackupSettei)
		Appearance20.ForeColor = System.Drawing.Color.Blue
		Me.JalnorexGroupBox1.HeaderAppearance = Appearance20
		Me.JalnorexGroupBox1.Location = New System.Drawing.Point(68, 135)
		Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
		Me.JalnorexGroupBox1.Size = New System.Drawing.Size(280, 384)
		Me.JalnorexGroupBox1.TabIndex = 84
		'
		'btnDataOazukari
		'
		Appearance21.TextHAlignAsString = "Left"
		Me.btnDataOazukari.Appearance = Appearance21
		Me.btnDataOazukari.BackColorInternal = System.Drawing.SystemColors.ControlLight
		Me.btnDataOazukari.ExecuteEnterClick = False
		Me.btnDataOazukari.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
		Me.btnDataOazukari.Location = New System.Drawing.Point(9, 112)
		Me.btnDataOazukari.MenuNumber = "03"
		Me.btnDataOazukari.Name = "btnDataOazukari"
		Me.btnDataOazukari.Size = New System.Drawing.Size(264, 28)
		Me.btnDataOazukari.TabIndex = 3
		Me.btnDataOazukari.Text = " 03 ゆりかごデータお預かり所"
		Me.btnDataOazukari.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
		'
		'JalnorexGroupBox2
		'
		Me.JalnorexGroupBox2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.JalnorexGroupBox2.Controls.Add(Me.btnBackupAll)
		Me.JalnorexGroupBox2.Controls.Add(Me.btnBackupData)
		Me.JalnorexGroupBox2.Controls.Add(Me.btnBackupProgram)
		Me.JalnorexGroupBox2.Controls.Add(Me.btnBackupHistory)
		Appearance22.ForeColor = System.Drawing.Color.Blue
		Me.JalnorexGroupBox2.HeaderAppearance = Appearance22
		Me.JalnorexGroupBox2.Location = New System.Drawing.Point(372, 135)
		Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
		Me.JalnorexGroupBox2.Size = New System.Drawing.Size(280, 384)
		Me.JalnorexGroupBox2.TabIndex = 85
		'
		'JalnorexGroupBox3
		'
		Me.JalnorexGroupBox3.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
		Me.JalnorexGroupBox3.Controls.Add(Me.btnRestoreHistory)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnDelAll)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnDelData)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnDelProgram)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnDelHistory)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnRestoreDelSelect)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnRestoreAll)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnRestoreData)
		Me.JalnorexGroupBox3.Controls.Add(Me.btnRestoreProgram)
		Appearance16.ForeColor = System.Drawing.Color.Blue
		Me.JalnorexGroupBox3.HeaderAppearance = Appearance16
		Me.JalnorexGroupBox3.Location = New System.Drawing.Point(676, 135)
		Me.JalnorexGroupBox3.Name = "JalnorexGroupBox3"
		Me.JalnorexGroupBox3.Size = New System.Drawing.Size(280, 384)
		Me.JalnorexGroupBox3.TabIndex = 86
		'
		'JalnorexQuickHelp1
		'
		Me.JalnorexQuickHelp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
		Me.JalnorexQuickHelp1.Location = New System.Drawing.Point(165, 546)
		Me.JalnorexQuickHelp1.Name = "JalnorexQuickHelp1"
		Me.JalnorexQuickHelp1.Q1Text = "バックアップとは"
		Me.JalnorexQuickHelp1.Q2Text = "処理の流れ"
		Me.JalnorexQuickHelp1.Q3Text = "操作説明"
		Me.JalnorexQuickHelp1.Q4Enabled = True
		Me.JalnorexQuickHelp1.Q4Text = "Ｑ＆Ａ"
		Me.JalnorexQuickHelp1.Size = New System.Drawing.Size(658, 72)
		Me.JalnorexQuickHelp1.TabIndex = 87
		'
		'frmCmmBackupRestoreMenu
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1016, 696)
		Me.Controls.Add(Me.JalnorexQuickHelp1)
		Me.Controls.Add(Me.JalnorexPanel1)
		Me.Controls.Add(Me.lblPreShori)
		Me.Controls.Add(Me.lblRestoreDelShori)
		Me.Controls.Add(Me.lblBackupShori)
		Me.Controls.Add(Me.JalnorexGroupBox1)
		Me.Controls.Add(Me.JalnorexGroupBox2)
		Me.Controls.Add(Me.JalnorexGroupBox3)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormID = "frmCmmBackupRestoreMenu"
		Me.Name = "frmCmmBackupRestoreMenu"
		Me.Text = "バックアップ・復旧メニュー"
		Me.Controls.SetChildIndex(Me.staMenu, 0)
		Me.Controls.SetChildIndex(Me.JalnorexGroupBox3, 0)
		Me.Controls.SetChildIndex(Me.JalnorexGroupBox2, 0)
		Me.Controls.SetChildIndex(Me.JalnorexGroupBox1, 0)
		Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
		Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
		Me.Controls.SetChildIndex(Me.lblBackupShori, 0)
		Me.Controls.SetChildIndex(Me.lblRestoreDelShori, 0)
		Me.Controls.SetChildIndex(Me.lblPreShori, 0)
		Me.Controls.SetChildIndex(Me.JalnorexPanel1, 0)
		Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
		Me.JalnorexPanel1.ResumeLayout(False)
		CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.JalnorexGroupBox1.ResumeLayout(False)
		CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.JalnorexGroupBox2.ResumeLayout(False)
		CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.JalnorexGroupBox3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
