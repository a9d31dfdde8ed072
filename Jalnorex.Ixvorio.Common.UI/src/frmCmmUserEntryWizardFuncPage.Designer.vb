Partial Class frmCmmUserEntryWizardFuncPage
    Inherits Jalnorex.Ixvorio.Framework.UI.TreePageBase2

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents guiKamokuGuide As Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide
    Friend WithEvents btnAllClear As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnAllCheck As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblTitle As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents dgdFuncList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents pnlUser As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblUserName As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDLbl As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameLbl As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents optSetteiAll As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents optSetteiKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton
    Friend WithEvents lblSetteiKobetu As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtFuncList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
    Friend WithEvents gpbSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ApColumnAck As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim SheetData1 As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmUserEntryWizardFuncPage))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.guiKamokuGuide = New Jalnorex.Ixvorio.Framework.UI.JalnorexFixGuide()
        Me.btnAllClear = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnAllCheck = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.dgdFuncList = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.shtFuncList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx()
        Me.pnlUser = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.lblUserName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserIDLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblUserNameLbl = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.gpbSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.lblSetteiKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.optSetteiAll = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.optSetteiKobetu = New Jalnorex.Ixvorio.Framework.UI.JalnorexRadioButton()
        Me.dgdFuncList.SuspendLayout()
        CType(Me.shtFuncList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSettei.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAffirmation
        '
        Me.btnAffirmation.ExecuteEnterClick = False
        Me.btnAffirmation.TabIndex = 4
        '
        'guiKamokuGuide
        '
        Me.guiKamokuGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.guiKamokuGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.guiKamokuGuide.FixGuideString = ""
        Me.guiKamokuGuide.Location = New System.Drawing.Point(0, 523)
        Me.guiKamokuGuide.Name = "guiKamokuGuide"
        Me.guiKamokuGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.guiKamokuGuide.Size = New System.Drawing.Size(850, 72)
        Me.guiKamokuGuide.TabIndex = 78
        Me.guiKamokuGuide.TabStop = False
        '
        'btnAllClear
        '
        Me.btnAllClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllClear.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllClear.ExecuteEnterClick = False
        Me.btnAllClear.Location = New System.Drawing.Point(659, 82)
        Me.btnAllClear.MoveShiftEnter = True
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(120, 24)
        Me.btnAllClear.TabIndex = 1
        Me.btnAllClear.Text = "範囲内すべてクリア"
        Me.btnAllClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAllCheck
        '
        Me.btnAllCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllCheck.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllCheck.ExecuteEnterClick = False
        Me.btnAllCheck.Location = New System.Drawing.Point(531, 82)
        Me.btnAllCheck.MoveShiftEnter = True
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(120, 24)
        Me.btnAllCheck.TabIndex = 0
        Me.btnAllCheck.Text = "範囲内すべてチェック"
        Me.btnAllCheck.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitle
        '
        ApColumnAck.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = ApColumnAck
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(16, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(184, 23)
        Me.lblTitle.TabIndex = 82
        Me.lblTitle.Text = "機能使用権限"
        '
        'dgdFuncList
        '
        Me.dgdFuncList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgdFuncList.Controls.Add(Me.shtFuncList)
        Me.dgdFuncList.Location = New System.Drawing.Point(56, 112)
        Me.dgdFuncList.Name = "dgdFuncList"
        Me.dgdFuncList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdFuncList.ShowTabs = False
        Me.dgdFuncList.Size = New System.Drawing.Size(722, 320)
        Me.dgdFuncList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdFuncList.TabIndex = 2
        '
        'shtFuncList
        '
        Me.shtFuncList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtFuncList.CustomToolTipInfo = SheetData1
        Me.shtFuncList.Data = CType(resources.GetObject("shtFuncList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtFuncList.EnterMoveDirection = Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtFuncList.HelpKind = Jalnorex.Ixvorio.Framework.Data.FwkConst.SheetHelpKind.Code
        Me.shtFuncList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtFuncList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtFuncList.Location = New System.Drawing.Point(2, 2)
        Me.shtFuncList.Name = "shtFuncList"
        Me.shtFuncList.Size = New System.Drawing.Size(701, 316)
        Me.shtFuncList.TabIndex = 0
        Me.shtFuncList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'pnlUser
        '
        Me.pnlUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUser.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlUser.Controls.Add(Me.lblUserName)
        Me.pnlUser.Controls.Add(Me.lblUserID)
        Me.pnlUser.Controls.Add(Me.lblUserIDLbl)
        Me.pnlUser.Controls.Add(Me.lblUserNameLbl)
        Me.pnlUser.Location = New System.Drawing.Point(0, 0)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(850, 48)
        Me.pnlUser.TabIndex = 86
        '
        'lblUserName
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblUserName.Appearance = Appearance1
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(104, 23)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(731, 23)
        Me.lblUserName.TabIndex = 85
        Me.lblUserName.WrapText = False
        '
        'lblUserID
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = Appearance2
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(104, 2)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(731, 23)
        Me.lblUserID.TabIndex = 84
        Me.lblUserID.WrapText = False
        '
        'lblUserIDLbl
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblUserIDLbl.Appearance = Appearance3
        Me.lblUserIDLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserIDLbl.JustifyFull = True
        Me.lblUserIDLbl.Location = New System.Drawing.Point(32, 2)
        Me.lblUserIDLbl.Name = "lblUserIDLbl"
        Me.lblUserIDLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserIDLbl.TabIndex = 84
        Me.lblUserIDLbl.Text = "ユーザID："
        '
        'lblUserNameLbl
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblUserNameLbl.Appearance = Appearance4
        Me.lblUserNameLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameLbl.JustifyFull = True
        Me.lblUserNameLbl.Location = New System.Drawing.Point(32, 23)
        Me.lblUserNameLbl.Name = "lblUserNameLbl"
        Me.lblUserNameLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserNameLbl.TabIndex = 85
        Me.lblUserNameLbl.Text = "ユーザ名："
        '
        'gpbSettei
        '
        Me.gpbSettei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gpbSettei.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular3D
        Me.gpbSettei.Controls.Add(Me.lblSetteiKobetu)
        Me.gpbSettei.Controls.Add(Me.optSetteiAll)
        Me.gpbSettei.Controls.Add(Me.optSetteiKobetu)
        Me.gpbSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Me.gpbSettei.HeaderAppearance = Appearance6
        Me.gpbSettei.Location = New System.Drawing.Point(16, 448)
        Me.gpbSettei.Name = "gpbSettei"
        Me.gpbSettei.Size = New System.Drawing.Size(704, 72)
        Me.gpbSettei.TabIndex = 3
        Me.gpbSettei.Text = "選択したユーザに機能を使用する権限を設定してください。"
        '
        'lblSetteiKobetu
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblSetteiKobetu.Appearance = Appearance5
        Me.lblSetteiKobetu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetteiKobetu.Location = New System.Drawing.Point(280, 48)
        Me.lblSetteiKobetu.Name = "lblSetteiKobetu"
        Me.lblSetteiKobetu.Size = New System.Drawing.Size(376, 24)
        Me.lblSetteiKobetu.TabIndex = 1
        Me.lblSetteiKobetu.Text = "※こちらを選択すると<<一覧>>がチェックできるようになります。"
        '
        'optSetteiAll
        '
        Me.optSetteiAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSetteiAll.Location = New System.Drawing.Point(24, 24)
        Me.optSetteiAll.Name = "optSetteiAll"
        Me.optSetteiAll.Size = New System.Drawing.Size(280, 24)
        Me.optSetteiAll.TabIndex = 0
        Me.optSetteiAll.Text = "すべての機能が使用できるように設定する"
        '
        'optSetteiKobetu
        '
        Me.optSetteiKobetu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSetteiKobetu.Location = New System.Drawing.Point(24, 48)
        Me.optSetteiKobetu.Name = "optSetteiKobetu"
        Me.optSetteiKobetu.Size = New System.Drawing.Size(240, 24)
        Me.optSetteiKobetu.TabIndex = 1
        Me.optSetteiKobetu.Text = "使用できる機能を個別に設定する"
        '
        'frmCmmUserEntryWizardFuncPage
        '
        Me.Controls.Add(Me.gpbSettei)
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.dgdFuncList)
        Me.Controls.Add(Me.btnAllClear)
        Me.Controls.Add(Me.btnAllCheck)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.guiKamokuGuide)
        Me.Name = "frmCmmUserEntryWizardFuncPage"
        Me.Controls.SetChildIndex(Me.guiKamokuGuide, 0)
        Me.Controls.SetChildIndex(Me.btnAffirmation, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.btnAllCheck, 0)
        Me.Controls.SetChildIndex(Me.btnAllClear, 0)
        Me.Controls.SetChildIndex(Me.dgdFuncList, 0)
        Me.Controls.SetChildIndex(Me.pnlUser, 0)
        Me.Controls.SetChildIndex(Me.gpbSettei, 0)
        Me.dgdFuncList.ResumeLayout(False)
        CType(Me.shtFuncList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        CType(Me.gpbSettei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSettei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
