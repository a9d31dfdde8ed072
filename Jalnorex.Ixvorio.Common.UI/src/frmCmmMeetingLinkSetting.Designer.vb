Partial Class frmCmmMeetingLinkSetting
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents staCmmHtsTreePageOrder As Framework.UI.JalnorexStatusBar
    Friend WithEvents uclBaseFunction As Framework.UI.JalnorexFunctionControl
    Friend WithEvents lblMeetingUserInfo As Framework.UI.JalnorexLabel
    Friend WithEvents dgdMeetingUserInfoList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents shtMeetingUserInfoList As Framework.UI.JalnorexSheetEx
    Friend WithEvents btnSettei As Framework.UI.JalnorexButton
    Friend WithEvents dgdLinkSetteiList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents shtLinkSetteiList As Framework.UI.JalnorexSheetEx
    Friend WithEvents grpAkasatana As Framework.UI.JalnorexGroupBox
    Friend WithEvents optAkasatana11 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana10 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana09 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana08 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana07 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana06 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana05 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana04 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana03 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana02 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana01 As Framework.UI.JalnorexRadioButton
    Friend WithEvents optAkasatana00 As Framework.UI.JalnorexRadioButton
    Friend WithEvents gpbOutputKbn As Framework.UI.JalnorexGroupBox
    Friend WithEvents optHojinKojinKbn As Framework.UI.JalnorexOptionSet
    Friend WithEvents btnDelete As Framework.UI.JalnorexButton
    Friend WithEvents picArrow As Framework.UI.JalnorexPictureBox
    Friend WithEvents GidFixGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents uclBaseHeader As Framework.UI.JalnorexHeaderControl
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _MeetingLinkSheetToolTip As Framework.Data.SheetToolTipDataCollection = New Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmMeetingLinkSetting))
        Dim _LinkSetteiListToolTip As Framework.Data.SheetToolTipDataCollection = New Framework.Data.SheetToolTipDataCollection
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.staCmmHtsTreePageOrder = New Jalnorex.Ixvorio.Framework.UI.JalnorexStatusBar
        Me.uclBaseFunction = New Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl
        Me.lblMeetingUserInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.dgdMeetingUserInfoList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtMeetingUserInfoList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
        Me.btnSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.dgdLinkSetteiList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtLinkSetteiList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
        Me.grpAkasatana = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optAkasatana11 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana10 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana09 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana08 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana07 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana06 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana05 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana04 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana03 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana02 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana01 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.optAkasatana00 = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
        Me.gpbOutputKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.optHojinKojinKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
        Me.btnDelete = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.uclBaseHeader = New Jalnorex.Ixvorio.Framework.UI.JalnorexHeaderControl
        Me.picArrow = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.GidFixGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
        Me.dgdMeetingUserInfoList.SuspendLayout()
        CType(Me.shtMeetingUserInfoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dgdLinkSetteiList.SuspendLayout()
        CType(Me.shtLinkSetteiList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAkasatana.SuspendLayout()
        CType(Me.gpbOutputKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOutputKbn.SuspendLayout()
        CType(Me.optHojinKojinKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'staCmmHtsTreePageOrder
        '
        Me.staCmmHtsTreePageOrder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.staCmmHtsTreePageOrder.Location = New System.Drawing.Point(0, 674)
        Me.staCmmHtsTreePageOrder.Name = "staCmmHtsTreePageOrder"
        Me.staCmmHtsTreePageOrder.Size = New System.Drawing.Size(1016, 22)
        Me.staCmmHtsTreePageOrder.StatusPanelLoad = ""
        Me.staCmmHtsTreePageOrder.TabIndex = 384
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.BackColor = System.Drawing.Color.White
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F5KeyText = "設定"
        Me.uclBaseFunction.F8KeyText = "解除"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 636)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 385
        Me.uclBaseFunction.TabStop = False
        '
        'lblMeetingUserInfo
        '
        appearance1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblMeetingUserInfo.Appearance = appearance1
        Me.lblMeetingUserInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMeetingUserInfo.Location = New System.Drawing.Point(28, 96)
        Me.lblMeetingUserInfo.Name = "lblMeetingUserInfo"
        Me.lblMeetingUserInfo.Size = New System.Drawing.Size(224, 20)
        Me.lblMeetingUserInfo.TabIndex = 386
        Me.lblMeetingUserInfo.Text = "集い企業情報"
        '
        'dgdMeetingUserInfoList
        '
        Me.dgdMeetingUserInfoList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgdMeetingUserInfoList.Controls.Add(Me.shtMeetingUserInfoList)
        Me.dgdMeetingUserInfoList.Location = New System.Drawing.Point(24, 120)
        Me.dgdMeetingUserInfoList.Name = "dgdMeetingUserInfoList"
        Me.dgdMeetingUserInfoList.ShowTabs = False
        Me.dgdMeetingUserInfoList.Size = New System.Drawing.Size(262, 392)
        Me.dgdMeetingUserInfoList.TabFont = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdMeetingUserInfoList.TabIndex = 1
        '
        'shtMeetingUserInfoList
        '
        Me.shtMeetingUserInfoList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtMeetingUserInfoList.CustomToolTipInfo = _MeetingLinkSheetToolTip
        Me.shtMeetingUserInfoList.Data = CType(resources.GetObject("shtMeetingUserInfoList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtMeetingUserInfoList.EnterMoveDirection = Framework.UI.JalnorexSheetEx.Direction.Down
        Me.shtMeetingUserInfoList.EvenBackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.shtMeetingUserInfoList.HelpKind = Framework.Data.FwkConst.SheetHelpKind.Cell
        Me.shtMeetingUserInfoList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtMeetingUserInfoList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtMeetingUserInfoList.Location = New System.Drawing.Point(2, 2)
        Me.shtMeetingUserInfoList.Name = "shtMeetingUserInfoList"
        Me.shtMeetingUserInfoList.Size = New System.Drawing.Size(241, 371)
        Me.shtMeetingUserInfoList.TabIndex = 0
        Me.shtMeetingUserInfoList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnSettei
        '
        Me.btnSettei.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSettei.ExecuteEnterClick = False
        Me.btnSettei.Location = New System.Drawing.Point(295, 292)
        Me.btnSettei.Name = "btnSettei"
        Me.btnSettei.Size = New System.Drawing.Size(64, 32)
        Me.btnSettei.TabIndex = 2
        Me.btnSettei.Text = "設定"
        Me.btnSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dgdLinkSetteiList
        '
        Me.dgdLinkSetteiList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdLinkSetteiList.Controls.Add(Me.shtLinkSetteiList)
        Me.dgdLinkSetteiList.Location = New System.Drawing.Point(400, 120)
        Me.dgdLinkSetteiList.Name = "dgdLinkSetteiList"
        Me.dgdLinkSetteiList.ShowTabs = False
        Me.dgdLinkSetteiList.Size = New System.Drawing.Size(504, 416)
        Me.dgdLinkSetteiList.TabFont = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdLinkSetteiList.TabIndex = 6
        '
        'shtLinkSetteiList
        '
        Me.shtLinkSetteiList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtLinkSetteiList.CustomToolTipInfo = _LinkSetteiListToolTip
        Me.shtLinkSetteiList.Data = CType(resources.GetObject("shtLinkSetteiList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtLinkSetteiList.EnterMoveDirection = Framework.UI.JalnorexSheetEx.Direction.Down
        Me.shtLinkSetteiList.HelpKind = Framework.Data.FwkConst.SheetHelpKind.Cell
        Me.shtLinkSetteiList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtLinkSetteiList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtLinkSetteiList.Location = New System.Drawing.Point(2, 2)
        Me.shtLinkSetteiList.Name = "shtLinkSetteiList"
        Me.shtLinkSetteiList.Size = New System.Drawing.Size(483, 395)
        Me.shtLinkSetteiList.TabIndex = 5
        Me.shtLinkSetteiList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'grpAkasatana
        '
        Me.grpAkasatana.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.grpAkasatana.Controls.Add(Me.optAkasatana11)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana10)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana09)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana08)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana07)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana06)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana05)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana04)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana03)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana02)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana01)
        Me.grpAkasatana.Controls.Add(Me.optAkasatana00)
        Me.grpAkasatana.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance4.ForeColor = System.Drawing.Color.Blue
        Me.grpAkasatana.HeaderAppearance = Appearance4
        Me.grpAkasatana.Location = New System.Drawing.Point(390, 88)
        Me.grpAkasatana.Name = "grpAkasatana"
        Me.grpAkasatana.Size = New System.Drawing.Size(446, 32)
        Me.grpAkasatana.TabIndex = 4
        '
        'optAkasatana11
        '
        Me.optAkasatana11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana11.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana11.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana11.Location = New System.Drawing.Point(389, 8)
        Me.optAkasatana11.Name = "optAkasatana11"
        Me.optAkasatana11.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana11.TabIndex = 11
        Me.optAkasatana11.TabStop = True
        Me.optAkasatana11.Text = "他"
        Me.optAkasatana11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana11.UseVisualStyleBackColor = False
        '
        'optAkasatana10
        '
        Me.optAkasatana10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana10.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana10.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana10.Location = New System.Drawing.Point(358, 8)
        Me.optAkasatana10.Name = "optAkasatana10"
        Me.optAkasatana10.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana10.TabIndex = 10
        Me.optAkasatana10.TabStop = True
        Me.optAkasatana10.Text = "わ"
        Me.optAkasatana10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana10.UseVisualStyleBackColor = False
        '
        'optAkasatana09
        '
        Me.optAkasatana09.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana09.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana09.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana09.Location = New System.Drawing.Point(327, 8)
        Me.optAkasatana09.Name = "optAkasatana09"
        Me.optAkasatana09.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana09.TabIndex = 9
        Me.optAkasatana09.TabStop = True
        Me.optAkasatana09.Text = "ら"
        Me.optAkasatana09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana09.UseVisualStyleBackColor = False
        '
        'optAkasatana08
        '
        Me.optAkasatana08.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana08.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana08.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana08.Location = New System.Drawing.Point(296, 8)
        Me.optAkasatana08.Name = "optAkasatana08"
        Me.optAkasatana08.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana08.TabIndex = 8
        Me.optAkasatana08.TabStop = True
        Me.optAkasatana08.Text = "や"
        Me.optAkasatana08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana08.UseVisualStyleBackColor = False
        '
        'optAkasatana07
        '
        Me.optAkasatana07.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana07.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana07.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana07.Location = New System.Drawing.Point(265, 8)
        Me.optAkasatana07.Name = "optAkasatana07"
        Me.optAkasatana07.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana07.TabIndex = 7
        Me.optAkasatana07.TabStop = True
        Me.optAkasatana07.Text = "ま"
        Me.optAkasatana07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana07.UseVisualStyleBackColor = False
        '
        'optAkasatana06
        '
        Me.optAkasatana06.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana06.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana06.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana06.Location = New System.Drawing.Point(234, 8)
        Me.optAkasatana06.Name = "optAkasatana06"
        Me.optAkasatana06.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana06.TabIndex = 6
        Me.optAkasatana06.TabStop = True
        Me.optAkasatana06.Text = "は"
        Me.optAkasatana06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana06.UseVisualStyleBackColor = False
        '
        'optAkasatana05
        '
        Me.optAkasatana05.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana05.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana05.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana05.Location = New System.Drawing.Point(203, 8)
        Me.optAkasatana05.Name = "optAkasatana05"
        Me.optAkasatana05.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana05.TabIndex = 5
        Me.optAkasatana05.TabStop = True
        Me.optAkasatana05.Text = "な"
        Me.optAkasatana05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana05.UseVisualStyleBackColor = False
        '
        'optAkasatana04
        '
        Me.optAkasatana04.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana04.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana04.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana04.Location = New System.Drawing.Point(172, 8)
        Me.optAkasatana04.Name = "optAkasatana04"
        Me.optAkasatana04.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana04.TabIndex = 4
        Me.optAkasatana04.TabStop = True
        Me.optAkasatana04.Text = "た"
        Me.optAkasatana04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana04.UseVisualStyleBackColor = False
        '
        'optAkasatana03
        '
        Me.optAkasatana03.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana03.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana03.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana03.Location = New System.Drawing.Point(141, 8)
        Me.optAkasatana03.Name = "optAkasatana03"
        Me.optAkasatana03.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana03.TabIndex = 3
        Me.optAkasatana03.TabStop = True
        Me.optAkasatana03.Text = "さ"
        Me.optAkasatana03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana03.UseVisualStyleBackColor = False
        '
        'optAkasatana02
        '
        Me.optAkasatana02.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana02.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana02.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana02.Location = New System.Drawing.Point(110, 8)
        Me.optAkasatana02.Name = "optAkasatana02"
        Me.optAkasatana02.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana02.TabIndex = 2
        Me.optAkasatana02.TabStop = True
        Me.optAkasatana02.Text = "か"
        Me.optAkasatana02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana02.UseVisualStyleBackColor = False
        '
        'optAkasatana01
        '
        Me.optAkasatana01.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana01.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana01.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana01.Location = New System.Drawing.Point(79, 8)
        Me.optAkasatana01.Name = "optAkasatana01"
        Me.optAkasatana01.Size = New System.Drawing.Size(32, 24)
        Me.optAkasatana01.TabIndex = 1
        Me.optAkasatana01.TabStop = True
        Me.optAkasatana01.Text = "あ"
        Me.optAkasatana01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana01.UseVisualStyleBackColor = False
        '
        'optAkasatana00
        '
        Me.optAkasatana00.Appearance = System.Windows.Forms.Appearance.Button
        Me.optAkasatana00.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.optAkasatana00.Checked = True
        Me.optAkasatana00.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optAkasatana00.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.optAkasatana00.Location = New System.Drawing.Point(12, 8)
        Me.optAkasatana00.Name = "optAkasatana00"
        Me.optAkasatana00.Size = New System.Drawing.Size(68, 24)
        Me.optAkasatana00.TabIndex = 0
        Me.optAkasatana00.TabStop = True
        Me.optAkasatana00.Text = "すべて"
        Me.optAkasatana00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optAkasatana00.UseVisualStyleBackColor = False
        '
        'gpbOutputKbn
        '
        Me.gpbOutputKbn.Controls.Add(Me.optHojinKojinKbn)
        Me.gpbOutputKbn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpbOutputKbn.ForeColor = System.Drawing.Color.Blue
        appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbOutputKbn.HeaderAppearance = appearance2
        Me.gpbOutputKbn.Location = New System.Drawing.Point(400, 56)
        Me.gpbOutputKbn.Name = "gpbOutputKbn"
        Me.gpbOutputKbn.Size = New System.Drawing.Size(232, 34)
        Me.gpbOutputKbn.TabIndex = 3
        '
        'optHojinKojinKbn
        '
        Me.optHojinKojinKbn.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        valueListItem1.DataValue = CType(0, Short)
        valueListItem1.DisplayText = "すべて"
        valueListItem2.DataValue = CType(1, Short)
        valueListItem2.DisplayText = "法人"
        valueListItem3.DataValue = "ValueListItem2"
        valueListItem3.DisplayText = "個人"
        Me.optHojinKojinKbn.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem1, valueListItem2, valueListItem3})
        Me.optHojinKojinKbn.ItemSpacingHorizontal = 10
        Me.optHojinKojinKbn.Location = New System.Drawing.Point(16, 10)
        Me.optHojinKojinKbn.Name = "optHojinKojinKbn"
        Me.optHojinKojinKbn.Size = New System.Drawing.Size(208, 20)
        Me.optHojinKojinKbn.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnDelete.ExecuteEnterClick = False
        Me.btnDelete.Location = New System.Drawing.Point(920, 456)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 32)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "解除"
        Me.btnDelete.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.ActiveSubSystem = ""
        Me.uclBaseHeader.BackColor = System.Drawing.Color.White
        Me.uclBaseHeader.ColumnColor = System.Drawing.Color.White
        Me.uclBaseHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.uclBaseHeader.GyomuName = "集い連携設定"
        Me.uclBaseHeader.IsDisplayBtnTodokede = False
        Me.uclBaseHeader.IsDisplayKomonInfo = False
        Me.uclBaseHeader.IsKanendo = False
        Me.uclBaseHeader.KanendoImage = Nothing
        Me.uclBaseHeader.KomonKubun = 1
        Me.uclBaseHeader.KomonName = ""
        Me.uclBaseHeader.KomonNumber = ""
        Me.uclBaseHeader.KubunColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeader.Location = New System.Drawing.Point(0, 0)
        Me.uclBaseHeader.Name = "uclBaseHeader"
        Me.uclBaseHeader.NendoFrom = ""
        Me.uclBaseHeader.NendoTo = ""
        Me.uclBaseHeader.Size = New System.Drawing.Size(1016, 36)
        Me.uclBaseHeader.SubSystemColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseHeader.TabIndex = 396
        Me.uclBaseHeader.TabStop = False
        '
        'picArrow
        '
        Me.picArrow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picArrow.BorderShadowColor = System.Drawing.Color.Empty
        Me.picArrow.Image = CType(resources.GetObject("picArrow.Image"), Object)
        Me.picArrow.Location = New System.Drawing.Point(8, 80)
        Me.picArrow.MaintainAspectRatio = False
        Me.picArrow.Name = "picArrow"
        Me.picArrow.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.picArrow.Size = New System.Drawing.Size(366, 456)
        Me.picArrow.TabIndex = 397
        '
        'GidFixGuide
        '
        Me.GidFixGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.GidFixGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.GidFixGuide.FixGuideString = ""
        Me.GidFixGuide.Location = New System.Drawing.Point(0, 561)
        Me.GidFixGuide.Name = "GidFixGuide"
        Me.GidFixGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.GidFixGuide.Size = New System.Drawing.Size(1016, 75)
        Me.GidFixGuide.TabIndex = 398
        Me.GidFixGuide.TabStop = False
        Me.GidFixGuide.UseConfirmArea = False
        '
        'frmCmmMeetingLinkSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.GidFixGuide)
        Me.Controls.Add(Me.lblMeetingUserInfo)
        Me.Controls.Add(Me.dgdMeetingUserInfoList)
        Me.Controls.Add(Me.uclBaseHeader)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.gpbOutputKbn)
        Me.Controls.Add(Me.grpAkasatana)
        Me.Controls.Add(Me.dgdLinkSetteiList)
        Me.Controls.Add(Me.btnSettei)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staCmmHtsTreePageOrder)
        Me.Controls.Add(Me.picArrow)
        Me.Name = "frmCmmMeetingLinkSetting"
        Me.Text = "集い連携設定"
        Me.dgdMeetingUserInfoList.ResumeLayout(False)
        CType(Me.shtMeetingUserInfoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dgdLinkSetteiList.ResumeLayout(False)
        CType(Me.shtLinkSetteiList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAkasatana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAkasatana.ResumeLayout(False)
        CType(Me.gpbOutputKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOutputKbn.ResumeLayout(False)
        CType(Me.optHojinKojinKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
