Partial Class frmCmmSystemSetteiMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

#Region " Windows フォーム デザイナで生成されたコード "

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnUserSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnUserPasswordSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexGroupBox1 As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnSubSystemPermission As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents JalnorexGroupBox2 As Framework.UI.JalnorexGroupBox
    Friend WithEvents JalnorexGroupBox3 As Framework.UI.JalnorexGroupBox
    Friend WithEvents btnKomonsakiPermission As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnFuncPermission As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents btnFolderSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
    Friend WithEvents JalnorexPanel1 As Framework.UI.JalnorexPanel
    Friend WithEvents JalnorexPictureBox1 As Framework.UI.JalnorexPictureBox
    Friend WithEvents JalnorexLabel2 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel3 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexPictureBox2 As Framework.UI.JalnorexPictureBox
    Friend WithEvents JalnorexQuickHelp1 As Framework.UI.JalnorexQuickHelp
    Friend WithEvents btnSplnkr As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnClient As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnControl As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKanryoSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnDorveraSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnOutputInitChkSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnMachineSetting As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnProblem As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnSupplyOrderRenkei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnTsAdmin As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnEnvironmentalList As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKomonsakiRelationOutput As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnMiniCopyControlTool As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnKeyboardSettei As Framework.UI.JalnorexMenuButton
    Friend WithEvents btnLoginHistory As Framework.UI.JalnorexMenuButton
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmSystemSetteiMenu))
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnUserSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnSubSystemPermission = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKanryoSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnUserPasswordSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.JalnorexLabel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnKeyboardSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnSupplyOrderRenkei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnMachineSetting = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnOutputInitChkSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnDorveraSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnFolderSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.JalnorexGroupBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnFuncPermission = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKomonsakiPermission = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.JalnorexLabel2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexGroupBox3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.btnMiniCopyControlTool = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnLoginHistory = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnKomonsakiRelationOutput = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnEnvironmentalList = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnTsAdmin = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnProblem = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.JalnorexLabel3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnSplnkr = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnControl = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.btnClient = New Jalnorex.Ixvorio.Framework.UI.JalnorexMenuButton
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.JalnorexPictureBox2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.JalnorexPictureBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.JalnorexQuickHelp1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexQuickHelp
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox2.SuspendLayout()
        CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox3.SuspendLayout()
        Me.JalnorexPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        '
        'btnUserSettei
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.btnUserSettei.Appearance = Appearance1
        Me.btnUserSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnUserSettei.ExecuteEnterClick = False
        Me.btnUserSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUserSettei.FormID = "frmCmmUserSettei"
        Me.btnUserSettei.FunctionID = "Kanri"
        Me.btnUserSettei.Location = New System.Drawing.Point(8, 48)
        Me.btnUserSettei.MenuNumber = "01"
        Me.btnUserSettei.Name = "btnUserSettei"
        Me.btnUserSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnUserSettei.TabIndex = 5
        Me.btnUserSettei.Text = " 01 ユーザID / パスワード設定(管理者用)"
        Me.btnUserSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnUserSettei.UseKomonsakiUser = False
        '
        'btnSubSystemPermission
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.btnSubSystemPermission.Appearance = Appearance2
        Me.btnSubSystemPermission.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSubSystemPermission.ExecuteEnterClick = False
        Me.btnSubSystemPermission.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubSystemPermission.FormID = "frmCmmSubSystemPermission"
        Me.btnSubSystemPermission.FunctionID = "Kanri"
        Me.btnSubSystemPermission.Location = New System.Drawing.Point(8, 48)
        Me.btnSubSystemPermission.MenuNumber = "11"
        Me.btnSubSystemPermission.Name = "btnSubSystemPermission"
        Me.btnSubSystemPermission.Size = New System.Drawing.Size(264, 28)
        Me.btnSubSystemPermission.TabIndex = 11
        Me.btnSubSystemPermission.Text = " 11 サブシステム使用権限設定"
        Me.btnSubSystemPermission.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSubSystemPermission.UseKomonsakiUser = False
        '
        'btnKanryoSettei
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.btnKanryoSettei.Appearance = Appearance3
        Me.btnKanryoSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKanryoSettei.ExecuteEnterClick = False
        Me.btnKanryoSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKanryoSettei.FormID = "frmCmmKanryoSettei"
        Me.btnKanryoSettei.Location = New System.Drawing.Point(8, 150)
        Me.btnKanryoSettei.MenuNumber = "04"
        Me.btnKanryoSettei.Name = "btnKanryoSettei"
        Me.btnKanryoSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnKanryoSettei.TabIndex = 8
        Me.btnKanryoSettei.Text = " 04 完了チェック利用設定"
        Me.btnKanryoSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKanryoSettei.UseKomonsakiUser = False
        '
        'btnUserPasswordSettei
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.btnUserPasswordSettei.Appearance = Appearance4
        Me.btnUserPasswordSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnUserPasswordSettei.ExecuteEnterClick = False
        Me.btnUserPasswordSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUserPasswordSettei.FormID = "frmCmmUserPasswordSettei"
        Me.btnUserPasswordSettei.IsCloudEnabled = False
        Me.btnUserPasswordSettei.Location = New System.Drawing.Point(8, 82)
        Me.btnUserPasswordSettei.MenuNumber = "02"
        Me.btnUserPasswordSettei.Name = "btnUserPasswordSettei"
        Me.btnUserPasswordSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnUserPasswordSettei.TabIndex = 6
        Me.btnUserPasswordSettei.Text = " 02 パスワード設定・静紋設定"
        Me.btnUserPasswordSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexLabel1
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ImageBackground = CType(resources.GetObject("Appearance5.ImageBackground"), System.Drawing.Image)
        Appearance5.TextHAlignAsString = "Center"
        Appearance5.TextVAlignAsString = "Middle"
        Me.JalnorexLabel1.Appearance = Appearance5
        Me.JalnorexLabel1.BackColorInternal = System.Drawing.SystemColors.ControlLightLight
        Me.JalnorexLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.ImageSize = New System.Drawing.Size(40, 40)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(280, 38)
        Me.JalnorexLabel1.TabIndex = 18
        Me.JalnorexLabel1.Text = "システム設定"
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.JalnorexGroupBox1.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.JalnorexGroupBox1.Controls.Add(Me.btnKeyboardSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnSupplyOrderRenkei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnMachineSetting)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnOutputInitChkSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnDorveraSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnUserSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnKanryoSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnUserPasswordSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnFolderSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.JalnorexLabel1)
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance27
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(68, 135)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(280, 384)
        Me.JalnorexGroupBox1.TabIndex = 19
        '
        'btnKeyboardSettei
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.btnKeyboardSettei.Appearance = Appearance6
        Me.btnKeyboardSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKeyboardSettei.ExecuteEnterClick = False
        Me.btnKeyboardSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKeyboardSettei.FormID = "frmCmmKeyboardSettei"
        Me.btnKeyboardSettei.Location = New System.Drawing.Point(8, 312)
        Me.btnKeyboardSettei.MenuNumber = "09"
        Me.btnKeyboardSettei.Name = "btnKeyboardSettei"
        Me.btnKeyboardSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnKeyboardSettei.TabIndex = 25
        Me.btnKeyboardSettei.Text = " 09 キーボード設定"
        Me.btnKeyboardSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnSupplyOrderRenkei
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.btnSupplyOrderRenkei.Appearance = Appearance7
        Me.btnSupplyOrderRenkei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSupplyOrderRenkei.ExecuteEnterClick = False
        Me.btnSupplyOrderRenkei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSupplyOrderRenkei.FormID = "frmCmmSupplyOrderRenkei"
        Me.btnSupplyOrderRenkei.Location = New System.Drawing.Point(8, 280)
        Me.btnSupplyOrderRenkei.MenuNumber = "08"
        Me.btnSupplyOrderRenkei.Name = "btnSupplyOrderRenkei"
        Me.btnSupplyOrderRenkei.Size = New System.Drawing.Size(264, 28)
        Me.btnSupplyOrderRenkei.TabIndex = 24
        Me.btnSupplyOrderRenkei.Text = " 08 用品・サプライ注文連携設定"
        Me.btnSupplyOrderRenkei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSupplyOrderRenkei.UseKomonsakiUser = False
        '
        'btnMachineSetting
        '
        Appearance8.TextHAlignAsString = "Left"
        Me.btnMachineSetting.Appearance = Appearance8
        Me.btnMachineSetting.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMachineSetting.ExecuteEnterClick = False
        Me.btnMachineSetting.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMachineSetting.FormID = "frmCmmMachineSetting"
        Me.btnMachineSetting.Location = New System.Drawing.Point(8, 248)
        Me.btnMachineSetting.MenuNumber = "07"
        Me.btnMachineSetting.Name = "btnMachineSetting"
        Me.btnMachineSetting.Size = New System.Drawing.Size(264, 28)
        Me.btnMachineSetting.TabIndex = 21
        Me.btnMachineSetting.Text = " 07 環境設定"
        Me.btnMachineSetting.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnOutputInitChkSettei
        '
        Appearance9.TextHAlignAsString = "Left"
        Me.btnOutputInitChkSettei.Appearance = Appearance9
        Me.btnOutputInitChkSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOutputInitChkSettei.ExecuteEnterClick = False
        Me.btnOutputInitChkSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutputInitChkSettei.FormID = "frmCmmOutputInitChkSettei"
        Me.btnOutputInitChkSettei.Location = New System.Drawing.Point(8, 216)
        Me.btnOutputInitChkSettei.MenuNumber = "06"
        Me.btnOutputInitChkSettei.Name = "btnOutputInitChkSettei"
        Me.btnOutputInitChkSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnOutputInitChkSettei.TabIndex = 10
        Me.btnOutputInitChkSettei.Text = " 06 出力方法初期値設定"
        Me.btnOutputInitChkSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnDorveraSettei
        '
        Appearance10.TextHAlignAsString = "Left"
        Me.btnDorveraSettei.Appearance = Appearance10
        Me.btnDorveraSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDorveraSettei.ExecuteEnterClick = False
        Me.btnDorveraSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDorveraSettei.FormID = "frmCmmAutoLoginSetting"
        Me.btnDorveraSettei.Location = New System.Drawing.Point(8, 184)
        Me.btnDorveraSettei.MenuNumber = "05"
        Me.btnDorveraSettei.Name = "btnDorveraSettei"
        Me.btnDorveraSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnDorveraSettei.TabIndex = 9
        Me.btnDorveraSettei.Text = " 05 サービス連携設定"
        Me.btnDorveraSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnFolderSettei
        '
        Appearance11.TextHAlignAsString = "Left"
        Me.btnFolderSettei.Appearance = Appearance11
        Me.btnFolderSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnFolderSettei.ExecuteEnterClick = False
        Me.btnFolderSettei.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFolderSettei.FormID = "frmCmmFolderSetting"
        Me.btnFolderSettei.Location = New System.Drawing.Point(8, 116)
        Me.btnFolderSettei.MenuNumber = "03"
        Me.btnFolderSettei.Name = "btnFolderSettei"
        Me.btnFolderSettei.Size = New System.Drawing.Size(264, 28)
        Me.btnFolderSettei.TabIndex = 7
        Me.btnFolderSettei.Text = " 03 エクスポート・フォルダ設定"
        Me.btnFolderSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexGroupBox2
        '
        Me.JalnorexGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.JalnorexGroupBox2.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.JalnorexGroupBox2.Controls.Add(Me.btnFuncPermission)
        Me.JalnorexGroupBox2.Controls.Add(Me.btnKomonsakiPermission)
        Me.JalnorexGroupBox2.Controls.Add(Me.btnSubSystemPermission)
        Me.JalnorexGroupBox2.Controls.Add(Me.JalnorexLabel2)
        Appearance12.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox2.HeaderAppearance = Appearance12
        Me.JalnorexGroupBox2.Location = New System.Drawing.Point(372, 135)
        Me.JalnorexGroupBox2.Name = "JalnorexGroupBox2"
        Me.JalnorexGroupBox2.Size = New System.Drawing.Size(280, 384)
        Me.JalnorexGroupBox2.TabIndex = 20
        '
        'btnFuncPermission
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.btnFuncPermission.Appearance = Appearance13
        Me.btnFuncPermission.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnFuncPermission.ExecuteEnterClick = False
        Me.btnFuncPermission.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFuncPermission.FormID = "frmCmmFuncPermission"
        Me.btnFuncPermission.FunctionID = "Kanri"
        Me.btnFuncPermission.Location = New System.Drawing.Point(8, 116)
        Me.btnFuncPermission.MenuNumber = "13"
        Me.btnFuncPermission.Name = "btnFuncPermission"
        Me.btnFuncPermission.Size = New System.Drawing.Size(264, 28)
        Me.btnFuncPermission.TabIndex = 13
        Me.btnFuncPermission.Text = " 13 機能使用権限設定"
        Me.btnFuncPermission.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnFuncPermission.UseKomonsakiUser = False
        '
        'btnKomonsakiPermission
        '
        Appearance14.TextHAlignAsString = "Left"
        Me.btnKomonsakiPermission.Appearance = Appearance14
        Me.btnKomonsakiPermission.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiPermission.ExecuteEnterClick = False
        Me.btnKomonsakiPermission.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKomonsakiPermission.FormID = "frmCmmKomonsakiPermission"
        Me.btnKomonsakiPermission.FunctionID = "Kanri"
        Me.btnKomonsakiPermission.Location = New System.Drawing.Point(8, 82)
        Me.btnKomonsakiPermission.MenuNumber = "12"
        Me.btnKomonsakiPermission.Name = "btnKomonsakiPermission"
        Me.btnKomonsakiPermission.Size = New System.Drawing.Size(264, 28)
        Me.btnKomonsakiPermission.TabIndex = 12
        Me.btnKomonsakiPermission.Text = " 12 顧問先使用権限設定"
        Me.btnKomonsakiPermission.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiPermission.UseKomonsakiUser = False
        '
        'JalnorexLabel2
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ImageBackground = CType(resources.GetObject("Appearance15.ImageBackground"), System.Drawing.Image)
        Appearance15.TextHAlignAsString = "Center"
        Appearance15.TextVAlignAsString = "Middle"
        Me.JalnorexLabel2.Appearance = Appearance15
        Me.JalnorexLabel2.BackColorInternal = System.Drawing.SystemColors.ControlLightLight
        Me.JalnorexLabel2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel2.ImageSize = New System.Drawing.Size(40, 40)
        Me.JalnorexLabel2.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexLabel2.Name = "JalnorexLabel2"
        Me.JalnorexLabel2.Size = New System.Drawing.Size(280, 38)
        Me.JalnorexLabel2.TabIndex = 21
        Me.JalnorexLabel2.Text = "権限設定"
        '
        'JalnorexGroupBox3
        '
        Me.JalnorexGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.JalnorexGroupBox3.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.JalnorexGroupBox3.Controls.Add(Me.btnMiniCopyControlTool)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnLoginHistory)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnKomonsakiRelationOutput)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnEnvironmentalList)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnTsAdmin)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnProblem)
        Me.JalnorexGroupBox3.Controls.Add(Me.JalnorexLabel3)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnSplnkr)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnControl)
        Me.JalnorexGroupBox3.Controls.Add(Me.btnClient)
        Appearance16.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox3.HeaderAppearance = Appearance16
        Me.JalnorexGroupBox3.Location = New System.Drawing.Point(676, 135)
        Me.JalnorexGroupBox3.Name = "JalnorexGroupBox3"
        Me.JalnorexGroupBox3.Size = New System.Drawing.Size(280, 384)
        Me.JalnorexGroupBox3.TabIndex = 21
        '
        'btnMiniCopyControlTool
        '
        Appearance17.TextHAlignAsString = "Left"
        Me.btnMiniCopyControlTool.Appearance = Appearance17
        Me.btnMiniCopyControlTool.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnMiniCopyControlTool.ExecuteEnterClick = False
        Me.btnMiniCopyControlTool.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMiniCopyControlTool.IsRemoteEnabled = False
        Me.btnMiniCopyControlTool.Location = New System.Drawing.Point(8, 312)
        Me.btnMiniCopyControlTool.MenuNumber = "29"
        Me.btnMiniCopyControlTool.Name = "btnMiniCopyControlTool"
        Me.btnMiniCopyControlTool.Size = New System.Drawing.Size(264, 28)
        Me.btnMiniCopyControlTool.TabIndex = 29
        Me.btnMiniCopyControlTool.Text = " 29 画面ハードコピーツール"
        Me.btnMiniCopyControlTool.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnLoginHistory
        '
        Appearance18.TextHAlignAsString = "Left"
        Me.btnLoginHistory.Appearance = Appearance18
        Me.btnLoginHistory.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnLoginHistory.ExecuteEnterClick = False
        Me.btnLoginHistory.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnLoginHistory.FunctionID = "Kanri"
        Me.btnLoginHistory.Location = New System.Drawing.Point(8, 280)
        Me.btnLoginHistory.MenuNumber = "28"
        Me.btnLoginHistory.Name = "btnLoginHistory"
        Me.btnLoginHistory.Size = New System.Drawing.Size(264, 28)
        Me.btnLoginHistory.TabIndex = 28
        Me.btnLoginHistory.Text = " 28 ログイン履歴・処理履歴エクセル出力"
        Me.btnLoginHistory.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnLoginHistory.UseKomonsakiUser = False
        '
        'btnKomonsakiRelationOutput
        '
        Appearance19.TextHAlignAsString = "Left"
        Me.btnKomonsakiRelationOutput.Appearance = Appearance19
        Me.btnKomonsakiRelationOutput.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKomonsakiRelationOutput.ExecuteEnterClick = False
        Me.btnKomonsakiRelationOutput.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKomonsakiRelationOutput.Location = New System.Drawing.Point(8, 248)
        Me.btnKomonsakiRelationOutput.MenuNumber = "27"
        Me.btnKomonsakiRelationOutput.Name = "btnKomonsakiRelationOutput"
        Me.btnKomonsakiRelationOutput.Size = New System.Drawing.Size(264, 28)
        Me.btnKomonsakiRelationOutput.TabIndex = 26
        Me.btnKomonsakiRelationOutput.Text = " 27 顧問先・ｻﾌﾞｼｽﾃﾑ関連情報の出力"
        Me.btnKomonsakiRelationOutput.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnKomonsakiRelationOutput.UseKomonsakiUser = False
        '
        'btnEnvironmentalList
        '
        Appearance20.TextHAlignAsString = "Left"
        Me.btnEnvironmentalList.Appearance = Appearance20
        Me.btnEnvironmentalList.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnvironmentalList.ExecuteEnterClick = False
        Me.btnEnvironmentalList.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnvironmentalList.Location = New System.Drawing.Point(8, 216)
        Me.btnEnvironmentalList.MenuNumber = "26"
        Me.btnEnvironmentalList.Name = "btnEnvironmentalList"
        Me.btnEnvironmentalList.Size = New System.Drawing.Size(264, 28)
        Me.btnEnvironmentalList.TabIndex = 25
        Me.btnEnvironmentalList.Text = " 26 環境一覧リスト作成"
        Me.btnEnvironmentalList.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnTsAdmin
        '
        Appearance21.TextHAlignAsString = "Left"
        Me.btnTsAdmin.Appearance = Appearance21
        Me.btnTsAdmin.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnTsAdmin.ExecuteEnterClick = False
        Me.btnTsAdmin.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTsAdmin.Location = New System.Drawing.Point(8, 184)
        Me.btnTsAdmin.MenuNumber = "25"
        Me.btnTsAdmin.Name = "btnTsAdmin"
        Me.btnTsAdmin.Size = New System.Drawing.Size(264, 28)
        Me.btnTsAdmin.TabIndex = 24
        Me.btnTsAdmin.Text = " 25 リモート接続状況"
        Me.btnTsAdmin.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnTsAdmin.UseKomonsakiUser = False
        '
        'btnProblem
        '
        Appearance22.TextHAlignAsString = "Left"
        Me.btnProblem.Appearance = Appearance22
        Me.btnProblem.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnProblem.ExecuteEnterClick = False
        Me.btnProblem.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnProblem.Location = New System.Drawing.Point(8, 150)
        Me.btnProblem.MenuNumber = "24"
        Me.btnProblem.Name = "btnProblem"
        Me.btnProblem.Size = New System.Drawing.Size(264, 28)
        Me.btnProblem.TabIndex = 23
        Me.btnProblem.Text = " 24 問題ステップ記録"
        Me.btnProblem.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexLabel3
        '
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.ImageBackground = CType(resources.GetObject("Appearance23.ImageBackground"), System.Drawing.Image)
        Appearance23.TextHAlignAsString = "Center"
        Appearance23.TextVAlignAsString = "Middle"
        Me.JalnorexLabel3.Appearance = Appearance23
        Me.JalnorexLabel3.BackColorInternal = System.Drawing.SystemColors.ControlLightLight
        Me.JalnorexLabel3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel3.ImageSize = New System.Drawing.Size(40, 40)
        Me.JalnorexLabel3.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexLabel3.Name = "JalnorexLabel3"
        Me.JalnorexLabel3.Size = New System.Drawing.Size(280, 38)
        Me.JalnorexLabel3.TabIndex = 22
        Me.JalnorexLabel3.Text = "サポートツール"
        '
        'btnSplnkr
        '
        Appearance24.TextHAlignAsString = "Left"
        Me.btnSplnkr.Appearance = Appearance24
        Me.btnSplnkr.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSplnkr.ExecuteEnterClick = False
        Me.btnSplnkr.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSplnkr.IsCloudEnabled = False
        Me.btnSplnkr.Location = New System.Drawing.Point(8, 48)
        Me.btnSplnkr.MenuNumber = "21"
        Me.btnSplnkr.Name = "btnSplnkr"
        Me.btnSplnkr.Size = New System.Drawing.Size(264, 28)
        Me.btnSplnkr.TabIndex = 14
        Me.btnSplnkr.Text = " 21 ネットワークの接続確認"
        Me.btnSplnkr.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSplnkr.UseKomonsakiUser = False
        '
        'btnControl
        '
        Appearance25.TextHAlignAsString = "Left"
        Me.btnControl.Appearance = Appearance25
        Me.btnControl.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnControl.ExecuteEnterClick = False
        Me.btnControl.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnControl.Location = New System.Drawing.Point(8, 82)
        Me.btnControl.MenuNumber = "22"
        Me.btnControl.Name = "btnControl"
        Me.btnControl.Size = New System.Drawing.Size(264, 28)
        Me.btnControl.TabIndex = 15
        Me.btnControl.Text = " 22 リモートコントロール"
        Me.btnControl.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnControl.UseKomonsakiUser = False
        '
        'btnClient
        '
        Appearance26.TextHAlignAsString = "Left"
        Me.btnClient.Appearance = Appearance26
        Me.btnClient.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnClient.ExecuteEnterClick = False
        Me.btnClient.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClient.FormID = "frmCmmClientConnectInfo"
        Me.btnClient.FunctionID = "Kanri"
        Me.btnClient.Location = New System.Drawing.Point(8, 116)
        Me.btnClient.MenuNumber = "23"
        Me.btnClient.Name = "btnClient"
        Me.btnClient.Size = New System.Drawing.Size(264, 28)
        Me.btnClient.TabIndex = 16
        Me.btnClient.Text = " 23 クライアント接続状況"
        Me.btnClient.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnClient.UseKomonsakiUser = False
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexPanel1.BackgroundImage = CType(resources.GetObject("JalnorexPanel1.BackgroundImage"), System.Drawing.Image)
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexPictureBox2)
        Me.JalnorexPanel1.Controls.Add(Me.JalnorexPictureBox1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 37)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(1016, 64)
        Me.JalnorexPanel1.TabIndex = 22
        '
        'JalnorexPictureBox2
        '
        Me.JalnorexPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.JalnorexPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.JalnorexPictureBox2.Image = CType(resources.GetObject("JalnorexPictureBox2.Image"), Object)
        Me.JalnorexPictureBox2.ImageTransparentColor = System.Drawing.Color.White
        Me.JalnorexPictureBox2.Location = New System.Drawing.Point(372, 12)
        Me.JalnorexPictureBox2.Name = "JalnorexPictureBox2"
        Me.JalnorexPictureBox2.Size = New System.Drawing.Size(272, 45)
        Me.JalnorexPictureBox2.TabIndex = 1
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
        'JalnorexQuickHelp1
        '
        Me.JalnorexQuickHelp1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexQuickHelp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.JalnorexQuickHelp1.Location = New System.Drawing.Point(165, 546)
        Me.JalnorexQuickHelp1.Name = "JalnorexQuickHelp1"
        Me.JalnorexQuickHelp1.Q1Text = "システム設定とは"
        Me.JalnorexQuickHelp1.Q2Text = "権限設定とは"
        Me.JalnorexQuickHelp1.Q3Enabled = False
        Me.JalnorexQuickHelp1.Q4Enabled = True
        Me.JalnorexQuickHelp1.Q4Text = "Ｑ＆Ａ"
        Me.JalnorexQuickHelp1.Size = New System.Drawing.Size(658, 72)
        Me.JalnorexQuickHelp1.TabIndex = 23
        '
        'frmCmmSystemSetteiMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = False
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexQuickHelp1)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.JalnorexGroupBox3)
        Me.Controls.Add(Me.JalnorexGroupBox2)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Name = "frmCmmSystemSetteiMenu"
        Me.Text = "システム設定メニュー"
        Me.Controls.SetChildIndex(Me.staMenu, 0)
        Me.Controls.SetChildIndex(Me.uclBaseFunction, 0)
        Me.Controls.SetChildIndex(Me.uclBaseHeader, 0)
        Me.Controls.SetChildIndex(Me.JalnorexGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.JalnorexGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.JalnorexGroupBox3, 0)
        Me.Controls.SetChildIndex(Me.JalnorexPanel1, 0)
        Me.Controls.SetChildIndex(Me.JalnorexQuickHelp1, 0)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.JalnorexGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox2.ResumeLayout(False)
        CType(Me.JalnorexGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox3.ResumeLayout(False)
        Me.JalnorexPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
