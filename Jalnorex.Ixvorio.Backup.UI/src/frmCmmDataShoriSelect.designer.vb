<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDataShoriSelect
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

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.gpbBackupSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblDeviceName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblBackupDevice = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.optBackupSaki = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet()
        Me.lblBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnStart = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.gpbShoriSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.chkMyNumber = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.lblHojinKojinSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.optShoriSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet()
        Me.cboHojinKojinSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.gpbMethodSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.pnlSmartStorageDownload = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblSmartStorageDownload2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkSmartStorageDownload = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.lblSmartStorageDownload1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.optMethodSelect = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet()
        Me.btnOption = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblMethod = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.gpbFolder = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnSansho = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton()
        Me.txtSelectFolder = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblFolder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblSelectFolder = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblFolderHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.chkKomonKyotsu = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkKomonsakiLib = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbBackupSelect.SuspendLayout()
        CType(Me.optBackupSaki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbShoriSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbShoriSelect.SuspendLayout()
        CType(Me.chkMyNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optShoriSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHojinKojinSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbMethodSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbMethodSelect.SuspendLayout()
        Me.pnlSmartStorageDownload.SuspendLayout()
        CType(Me.chkSmartStorageDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMethodSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbFolder.SuspendLayout()
        CType(Me.txtSelectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKomonKyotsu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKomonsakiLib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbBackupSelect
        '
        Me.gpbBackupSelect.Controls.Add(Me.lblDeviceName)
        Me.gpbBackupSelect.Controls.Add(Me.lblBackupDevice)
        Me.gpbBackupSelect.Controls.Add(Me.optBackupSaki)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbBackupSelect.HeaderAppearance = Appearance1
        Me.gpbBackupSelect.Location = New System.Drawing.Point(24, 44)
        Me.gpbBackupSelect.Name = "gpbBackupSelect"
        Me.gpbBackupSelect.Size = New System.Drawing.Size(560, 100)
        Me.gpbBackupSelect.TabIndex = 102
        Me.gpbBackupSelect.Text = "バックアップ先の指定"
        '
        'lblDeviceName
        '
        Me.lblDeviceName.Location = New System.Drawing.Point(360, 64)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(168, 16)
        Me.lblDeviceName.TabIndex = 101
        '
        'lblBackupDevice
        '
        Me.lblBackupDevice.Location = New System.Drawing.Point(200, 64)
        Me.lblBackupDevice.Name = "lblBackupDevice"
        Me.lblBackupDevice.Size = New System.Drawing.Size(160, 16)
        Me.lblBackupDevice.TabIndex = 100
        Me.lblBackupDevice.Text = "バックアップ先のドライブ ："
        '
        'optBackupSaki
        '
        Me.optBackupSaki.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "ゆりかごデータお預かり所"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "ドライブ指定"
        Me.optBackupSaki.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optBackupSaki.ItemSpacingVertical = 15
        Me.optBackupSaki.Location = New System.Drawing.Point(24, 24)
        Me.optBackupSaki.Name = "optBackupSaki"
        Me.optBackupSaki.Size = New System.Drawing.Size(384, 56)
        Me.optBackupSaki.TabIndex = 0
        '
        'lblBackup
        '
        Me.lblBackup.Location = New System.Drawing.Point(29, 16)
        Me.lblBackup.Name = "lblBackup"
        Me.lblBackup.Size = New System.Drawing.Size(256, 16)
        Me.lblBackup.TabIndex = 136
        Me.lblBackup.Text = "データのバックアップ先を指定してください。"
        '
        'btnStart
        '
        Me.btnStart.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnStart.ExecuteEnterClick = False
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.Location = New System.Drawing.Point(368, 616)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(96, 28)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "開始"
        Me.btnStart.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(472, 616)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 10
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'gpbShoriSelect
        '
        Me.gpbShoriSelect.Controls.Add(Me.chkMyNumber)
        Me.gpbShoriSelect.Controls.Add(Me.lblHojinKojinSelect)
        Me.gpbShoriSelect.Controls.Add(Me.optShoriSelect)
        Me.gpbShoriSelect.Controls.Add(Me.cboHojinKojinSelect)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbShoriSelect.HeaderAppearance = Appearance2
        Me.gpbShoriSelect.Location = New System.Drawing.Point(24, 264)
        Me.gpbShoriSelect.Name = "gpbShoriSelect"
        Me.gpbShoriSelect.Size = New System.Drawing.Size(560, 160)
        Me.gpbShoriSelect.TabIndex = 141
        Me.gpbShoriSelect.Text = "処理区分"
        '
        'chkMyNumber
        '
        Me.chkMyNumber.Location = New System.Drawing.Point(295, 130)
        Me.chkMyNumber.Name = "chkMyNumber"
        Me.chkMyNumber.Size = New System.Drawing.Size(256, 20)
        Me.chkMyNumber.TabIndex = 4
        Me.chkMyNumber.Text = "マイナンバーはバックアップ対象外とする"
        '
        'lblHojinKojinSelect
        '
        Me.lblHojinKojinSelect.Location = New System.Drawing.Point(48, 128)
        Me.lblHojinKojinSelect.Name = "lblHojinKojinSelect"
        Me.lblHojinKojinSelect.Size = New System.Drawing.Size(80, 16)
        Me.lblHojinKojinSelect.TabIndex = 103
        Me.lblHojinKojinSelect.Text = "法人・個人"
        '
        'optShoriSelect
        '
        Me.optShoriSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.DataValue = "Default Item"
        ValueListItem3.DisplayText = "すべての年度の全顧問先をバックアップします。"
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem4.DisplayText = "最新年度の全顧問先をバックアップします。"
        ValueListItem5.DataValue = "ValueListItem2"
        ValueListItem5.DisplayText = "顧問先指定"
        Me.optShoriSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optShoriSelect.ItemSpacingVertical = 20
        Me.optShoriSelect.Location = New System.Drawing.Point(32, 24)
        Me.optShoriSelect.Name = "optShoriSelect"
        Me.optShoriSelect.Size = New System.Drawing.Size(328, 104)
        Me.optShoriSelect.TabIndex = 2
        '
        'cboHojinKojinSelect
        '
        Me.cboHojinKojinSelect.AutoConvert = False
        Me.cboHojinKojinSelect.AutoSelect = True
        Me.cboHojinKojinSelect.ControlEffect = GrapeCity.Win.Input.ControlEffect.Dark2
        Me.cboHojinKojinSelect.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cboHojinKojinSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHojinKojinSelect.DropDownWidth = 104
        Me.cboHojinKojinSelect.EditMode = GrapeCity.Win.Input.EditMode.Replace
        Me.cboHojinKojinSelect.Enabled = False
        Me.cboHojinKojinSelect.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHojinKojinSelect.HideSelection = False
        Me.cboHojinKojinSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHojinKojinSelect.Items.AddRange(New GrapeCity.Win.Input.ComboItem() {New GrapeCity.Win.Input.ComboItem(0, Nothing, "すべて", Nothing, Nothing, System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "個人", Nothing, Nothing, System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True), New GrapeCity.Win.Input.ComboItem(0, Nothing, "法人", Nothing, Nothing, System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True)})
        Me.cboHojinKojinSelect.Location = New System.Drawing.Point(128, 128)
        Me.cboHojinKojinSelect.MaxDropDownItems = 3
        Me.cboHojinKojinSelect.Name = "cboHojinKojinSelect"
        Me.cboHojinKojinSelect.SelectedItem = New GrapeCity.Win.Input.ComboItem(0, Nothing, "すべて", Nothing, Nothing, System.Drawing.Color.Transparent, True, System.Drawing.Color.Empty, Nothing, True)
        Me.cboHojinKojinSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.cboHojinKojinSelect.Size = New System.Drawing.Size(104, 23)
        Me.cboHojinKojinSelect.TabIndex = 3
        Me.cboHojinKojinSelect.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.cboHojinKojinSelect.Value = "すべて"
        '
        'gpbMethodSelect
        '
        Me.gpbMethodSelect.Controls.Add(Me.pnlSmartStorageDownload)
        Me.gpbMethodSelect.Controls.Add(Me.optMethodSelect)
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Me.gpbMethodSelect.HeaderAppearance = Appearance3
        Me.gpbMethodSelect.Location = New System.Drawing.Point(24, 152)
        Me.gpbMethodSelect.Name = "gpbMethodSelect"
        Me.gpbMethodSelect.Size = New System.Drawing.Size(560, 106)
        Me.gpbMethodSelect.TabIndex = 140
        Me.gpbMethodSelect.Text = "JalnorexGroupBox1"
        '
        'pnlSmartStorageDownload
        '
        Me.pnlSmartStorageDownload.Controls.Add(Me.lblSmartStorageDownload2)
        Me.pnlSmartStorageDownload.Controls.Add(Me.chkSmartStorageDownload)
        Me.pnlSmartStorageDownload.Controls.Add(Me.lblSmartStorageDownload1)
        Me.pnlSmartStorageDownload.Location = New System.Drawing.Point(264, 27)
        Me.pnlSmartStorageDownload.Name = "pnlSmartStorageDownload"
        Me.pnlSmartStorageDownload.Size = New System.Drawing.Size(289, 75)
        Me.pnlSmartStorageDownload.TabIndex = 145
        Me.pnlSmartStorageDownload.Visible = False
        '
        'lblSmartStorageDownload2
        '
        Me.lblSmartStorageDownload2.Location = New System.Drawing.Point(21, 22)
        Me.lblSmartStorageDownload2.Name = "lblSmartStorageDownload2"
        Me.lblSmartStorageDownload2.Size = New System.Drawing.Size(265, 51)
        Me.lblSmartStorageDownload2.TabIndex = 4
        Me.lblSmartStorageDownload2.Text = "『スマート・ストレージ』のアップロード機能でアップロードしたバックアップファイルを使用し" & _
            "て復旧する場合はチェックを入れてください。"
        '
        'chkSmartStorageDownload
        '
        Me.chkSmartStorageDownload.Location = New System.Drawing.Point(3, 3)
        Me.chkSmartStorageDownload.Name = "chkSmartStorageDownload"
        Me.chkSmartStorageDownload.Size = New System.Drawing.Size(235, 20)
        Me.chkSmartStorageDownload.TabIndex = 2
        Me.chkSmartStorageDownload.Text = "スマートストレージからダウンロード"
        '
        'lblSmartStorageDownload1
        '
        Me.lblSmartStorageDownload1.Location = New System.Drawing.Point(4, 22)
        Me.lblSmartStorageDownload1.Name = "lblSmartStorageDownload1"
        Me.lblSmartStorageDownload1.Size = New System.Drawing.Size(29, 24)
        Me.lblSmartStorageDownload1.TabIndex = 3
        Me.lblSmartStorageDownload1.Text = "※"
        '
        'optMethodSelect
        '
        Me.optMethodSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem6.DataValue = "Default Item"
        ValueListItem6.DisplayText = "Default Item"
        ValueListItem7.DataValue = "ValueListItem1"
        Me.optMethodSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7})
        Me.optMethodSelect.ItemSpacingVertical = 15
        Me.optMethodSelect.Location = New System.Drawing.Point(24, 24)
        Me.optMethodSelect.Name = "optMethodSelect"
        Me.optMethodSelect.Size = New System.Drawing.Size(384, 64)
        Me.optMethodSelect.TabIndex = 1
        '
        'btnOption
        '
        Me.btnOption.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOption.ExecuteEnterClick = False
        Me.btnOption.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOption.Location = New System.Drawing.Point(16, 616)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(96, 28)
        Me.btnOption.TabIndex = 8
        Me.btnOption.Text = "オプション>>"
        Me.btnOption.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblMethod
        '
        Me.lblMethod.Location = New System.Drawing.Point(80, 152)
        Me.lblMethod.Name = "lblMethod"
        Me.lblMethod.Size = New System.Drawing.Size(496, 16)
        Me.lblMethod.TabIndex = 142
        Me.lblMethod.Text = "JalnorexLabel1"
        '
        'gpbFolder
        '
        Me.gpbFolder.Controls.Add(Me.btnSansho)
        Me.gpbFolder.Controls.Add(Me.txtSelectFolder)
        Me.gpbFolder.Controls.Add(Me.lblFolder)
        Me.gpbFolder.Controls.Add(Me.lblSelectFolder)
        Me.gpbFolder.Controls.Add(Me.lblFolderHelp)
        Me.gpbFolder.Controls.Add(Me.chkKomonKyotsu)
        Me.gpbFolder.Controls.Add(Me.chkKomonsakiLib)
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.gpbFolder.HeaderAppearance = Appearance4
        Me.gpbFolder.Location = New System.Drawing.Point(24, 432)
        Me.gpbFolder.Name = "gpbFolder"
        Me.gpbFolder.Size = New System.Drawing.Size(560, 176)
        Me.gpbFolder.TabIndex = 142
        Me.gpbFolder.Text = "フォルダ復旧"
        '
        'btnSansho
        '
        Appearance5.TextHAlignAsString = "Center"
        Me.btnSansho.Appearance = Appearance5
        Me.btnSansho.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSansho.ExecuteEnterClick = False
        Me.btnSansho.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSansho.FormID = "frmCmmProgramListSelect"
        Me.btnSansho.Location = New System.Drawing.Point(448, 120)
        Me.btnSansho.MenuNumber = "11"
        Me.btnSansho.Name = "btnSansho"
        Me.btnSansho.Size = New System.Drawing.Size(96, 28)
        Me.btnSansho.TabIndex = 7
        Me.btnSansho.Text = "参照"
        Me.btnSansho.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtSelectFolder
        '
        Me.txtSelectFolder.ControlEffect = GrapeCity.Win.Input.ControlEffect.Dark2
        Me.txtSelectFolder.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtSelectFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSelectFolder.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtSelectFolder.Location = New System.Drawing.Point(64, 120)
        Me.txtSelectFolder.Name = "txtSelectFolder"
        Me.txtSelectFolder.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtSelectFolder.Size = New System.Drawing.Size(376, 24)
        Me.txtSelectFolder.TabIndex = 6
        '
        'lblFolder
        '
        Me.lblFolder.Location = New System.Drawing.Point(32, 152)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(512, 16)
        Me.lblFolder.TabIndex = 106
        Me.lblFolder.Text = "※データ容量によっては復旧に時間がかかる場合があります。"
        '
        'lblSelectFolder
        '
        Me.lblSelectFolder.Location = New System.Drawing.Point(64, 96)
        Me.lblSelectFolder.Name = "lblSelectFolder"
        Me.lblSelectFolder.Size = New System.Drawing.Size(160, 16)
        Me.lblSelectFolder.TabIndex = 105
        Me.lblSelectFolder.Text = "復旧先フォルダ："
        '
        'lblFolderHelp
        '
        Me.lblFolderHelp.Location = New System.Drawing.Point(32, 24)
        Me.lblFolderHelp.Name = "lblFolderHelp"
        Me.lblFolderHelp.Size = New System.Drawing.Size(192, 16)
        Me.lblFolderHelp.TabIndex = 104
        Me.lblFolderHelp.Text = "次のフォルダも復旧します。"
        '
        'chkKomonKyotsu
        '
        Me.chkKomonKyotsu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkKomonKyotsu.Location = New System.Drawing.Point(64, 72)
        Me.chkKomonKyotsu.Name = "chkKomonKyotsu"
        Me.chkKomonKyotsu.Size = New System.Drawing.Size(144, 16)
        Me.chkKomonKyotsu.TabIndex = 5
        Me.chkKomonKyotsu.Text = "事務所共有フォルダ"
        '
        'chkKomonsakiLib
        '
        Me.chkKomonsakiLib.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.chkKomonsakiLib.Location = New System.Drawing.Point(64, 48)
        Me.chkKomonsakiLib.Name = "chkKomonsakiLib"
        Me.chkKomonsakiLib.Size = New System.Drawing.Size(144, 16)
        Me.chkKomonsakiLib.TabIndex = 4
        Me.chkKomonsakiLib.Text = "顧問先ライブラリ"
        '
        'frmCmmDataShoriSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.AutoScroll = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(609, 656)
        Me.Controls.Add(Me.lblMethod)
        Me.Controls.Add(Me.gpbMethodSelect)
        Me.Controls.Add(Me.gpbShoriSelect)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblBackup)
        Me.Controls.Add(Me.gpbBackupSelect)
        Me.Controls.Add(Me.btnOption)
        Me.Controls.Add(Me.gpbFolder)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmAllShoriSelect"
        Me.MaximizeBox = False
        Me.Name = "frmCmmDataShoriSelect"
        Me.Text = "データの処理・選択"
        CType(Me.gpbBackupSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbBackupSelect.ResumeLayout(False)
        CType(Me.optBackupSaki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbShoriSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbShoriSelect.ResumeLayout(False)
        CType(Me.chkMyNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optShoriSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHojinKojinSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbMethodSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbMethodSelect.ResumeLayout(False)
        Me.pnlSmartStorageDownload.ResumeLayout(False)
        CType(Me.chkSmartStorageDownload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMethodSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbFolder.ResumeLayout(False)
        CType(Me.txtSelectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKomonKyotsu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKomonsakiLib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents gpbBackupSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblDeviceName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblBackupDevice As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnStart As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblBackup As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents gpbShoriSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents lblHojinKojinSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optShoriSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents cboHojinKojinSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor
    Friend WithEvents gpbMethodSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents btnOption As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents optMethodSelect As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents lblMethod As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optBackupSaki As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents chkKomonsakiLib As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents gpbFolder As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents chkKomonKyotsu As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblFolderHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblSelectFolder As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblFolder As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtSelectFolder As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents chkMyNumber As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents pnlSmartStorageDownload As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblSmartStorageDownload2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents chkSmartStorageDownload As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblSmartStorageDownload1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnSansho As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
End Class
