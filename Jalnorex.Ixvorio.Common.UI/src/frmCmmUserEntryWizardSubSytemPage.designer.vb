Partial Class frmCmmUserEntryWizardSubSytemPage
    Inherits Framework.UI.TreePageBase2

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents guiKamokuGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents dgdSubSytemList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents lblTitle As Framework.UI.JalnorexLabel
    Friend WithEvents shtSubSytemList As Framework.UI.JalnorexSheetEx
    Friend WithEvents btnAllCheck As Framework.UI.JalnorexButton
    Friend WithEvents btnAllClear As Framework.UI.JalnorexButton
    Friend WithEvents pnlUser As Framework.UI.JalnorexPanel
    Friend WithEvents lblUserName As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserID As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserIDLbl As Framework.UI.JalnorexLabel
    Friend WithEvents lblLicenseInfo As Framework.UI.JalnorexLabel
    Friend WithEvents lblUserNameLbl As Framework.UI.JalnorexLabel


    'Windows フォーム デザイナで必要です。
    'メインテナンスを Windows フォーム デザイナで使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SheetToolTipDataCollection1 As Framework.Data.SheetToolTipDataCollection = New Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmUserEntryWizardSubSytemPage))
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.guiKamokuGuide = New Framework.UI.JalnorexFixGuide
        Me.dgdSubSytemList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtSubSytemList = New Framework.UI.JalnorexSheetEx
        Me.lblTitle = New Framework.UI.JalnorexLabel
        Me.btnAllCheck = New Framework.UI.JalnorexButton
        Me.btnAllClear = New Framework.UI.JalnorexButton
        Me.pnlUser = New Framework.UI.JalnorexPanel
        Me.lblUserName = New Framework.UI.JalnorexLabel
        Me.lblUserID = New Framework.UI.JalnorexLabel
        Me.lblUserIDLbl = New Framework.UI.JalnorexLabel
        Me.lblUserNameLbl = New Framework.UI.JalnorexLabel
        Me.lblLicenseInfo = New Framework.UI.JalnorexLabel
        Me.dgdSubSytemList.SuspendLayout()
        CType(Me.shtSubSytemList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAffirmation
        '
        Me.btnAffirmation.ExecuteEnterClick = False
        Me.btnAffirmation.TabIndex = 3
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
        Me.guiKamokuGuide.TabIndex = 77
        Me.guiKamokuGuide.TabStop = False
        '
        'dgdSubSytemList
        '
        Me.dgdSubSytemList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgdSubSytemList.Controls.Add(Me.shtSubSytemList)
        Me.dgdSubSytemList.Location = New System.Drawing.Point(56, 112)
        Me.dgdSubSytemList.Name = "dgdSubSytemList"
        Me.dgdSubSytemList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdSubSytemList.ShowTabs = False
        Me.dgdSubSytemList.Size = New System.Drawing.Size(722, 320)
        Me.dgdSubSytemList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdSubSytemList.TabIndex = 2
        '
        'shtSubSytemList
        '
        Me.shtSubSytemList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtSubSytemList.CustomToolTipInfo = SheetToolTipDataCollection1
        Me.shtSubSytemList.Data = CType(resources.GetObject("shtSubSytemList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtSubSytemList.EnterMoveDirection = Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtSubSytemList.HelpKind = Framework.Data.FwkConst.SheetHelpKind.Revision
        Me.shtSubSytemList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtSubSytemList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtSubSytemList.Location = New System.Drawing.Point(2, 2)
        Me.shtSubSytemList.Name = "shtSubSytemList"
        Me.shtSubSytemList.Size = New System.Drawing.Size(701, 316)
        Me.shtSubSytemList.TabIndex = 2
        Me.shtSubSytemList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTitle
        '
        Appearance28.TextVAlignAsString = "Middle"
        Me.lblTitle.Appearance = Appearance28
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(16, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(184, 23)
        Me.lblTitle.TabIndex = 79
        Me.lblTitle.Text = "サブシステム使用権限"
        '
        'btnAllCheck
        '
        Me.btnAllCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllCheck.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllCheck.ExecuteEnterClick = False
        Me.btnAllCheck.Location = New System.Drawing.Point(549, 84)
        Me.btnAllCheck.MoveShiftEnter = True
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(115, 24)
        Me.btnAllCheck.TabIndex = 0
        Me.btnAllCheck.Text = "範囲内すべてチェック"
        Me.btnAllCheck.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnAllClear
        '
        Me.btnAllClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllClear.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAllClear.ExecuteEnterClick = False
        Me.btnAllClear.Location = New System.Drawing.Point(664, 84)
        Me.btnAllClear.MoveShiftEnter = True
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(115, 24)
        Me.btnAllClear.TabIndex = 1
        Me.btnAllClear.Text = "範囲内すべてクリア"
        Me.btnAllClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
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
        Me.pnlUser.TabIndex = 87
        '
        'lblUserName
        '
        Appearance29.TextVAlignAsString = "Middle"
        Me.lblUserName.Appearance = Appearance29
        Me.lblUserName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(104, 23)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(731, 23)
        Me.lblUserName.TabIndex = 85
        Me.lblUserName.WrapText = False
        '
        'lblUserID
        '
        Appearance30.TextVAlignAsString = "Middle"
        Me.lblUserID.Appearance = Appearance30
        Me.lblUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(104, 2)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(731, 23)
        Me.lblUserID.TabIndex = 84
        Me.lblUserID.WrapText = False
        '
        'lblUserIDLbl
        '
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblUserIDLbl.Appearance = Appearance19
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
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblUserNameLbl.Appearance = Appearance20
        Me.lblUserNameLbl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserNameLbl.JustifyFull = True
        Me.lblUserNameLbl.Location = New System.Drawing.Point(32, 23)
        Me.lblUserNameLbl.Name = "lblUserNameLbl"
        Me.lblUserNameLbl.Size = New System.Drawing.Size(72, 23)
        Me.lblUserNameLbl.TabIndex = 85
        Me.lblUserNameLbl.Text = "ユーザ名："
        '
        'lblLicenseInfo
        '
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblLicenseInfo.Appearance = Appearance31
        Me.lblLicenseInfo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLicenseInfo.Location = New System.Drawing.Point(331, 82)
        Me.lblLicenseInfo.Name = "lblLicenseInfo"
        Me.lblLicenseInfo.Size = New System.Drawing.Size(227, 29)
        Me.lblLicenseInfo.TabIndex = 89
        Me.lblLicenseInfo.Text = "顧問先ユーザにサブシステムを設定しても" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "事務所ライセンスは減りません。"
        '
        'frmCmmUserEntryWizardSubSytemPage
        '
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.btnAllClear)
        Me.Controls.Add(Me.btnAllCheck)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.dgdSubSytemList)
        Me.Controls.Add(Me.guiKamokuGuide)
        Me.Controls.Add(Me.lblLicenseInfo)
        Me.Name = "frmCmmUserEntryWizardSubSytemPage"
        Me.Controls.SetChildIndex(Me.lblLicenseInfo, 0)
        Me.Controls.SetChildIndex(Me.guiKamokuGuide, 0)
        Me.Controls.SetChildIndex(Me.btnAffirmation, 0)
        Me.Controls.SetChildIndex(Me.dgdSubSytemList, 0)
        Me.Controls.SetChildIndex(Me.lblTitle, 0)
        Me.Controls.SetChildIndex(Me.btnAllCheck, 0)
        Me.Controls.SetChildIndex(Me.btnAllClear, 0)
        Me.Controls.SetChildIndex(Me.pnlUser, 0)
        Me.dgdSubSytemList.ResumeLayout(False)
        CType(Me.shtSubSytemList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
