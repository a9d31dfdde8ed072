Imports Jalnorex.Ixvorio.Framework.UI.Component
Imports GrapeCity.Win.ElTabelle.Automation
Imports Infragistics.Win.UltraWinEditors
Imports GrapeCity.Win.ElTabelle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmKinoKyokaLicenseInfo
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgdLicenseList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents btnClose As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents shtLicenseList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
    Friend WithEvents llbKyokaLicenseHelp As Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim shtLicenseList_ToolTipDataCollection1 As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmKinoKyokaLicenseInfo))
        Me.dgdLicenseList = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.shtLicenseList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx()
        Me.btnClose = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.llbKyokaLicenseHelp = New Jalnorex.Ixvorio.Framework.UI.JalnorexLinkLabel()
        Me.dgdLicenseList.SuspendLayout()
        CType(Me.shtLicenseList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgdLicenseList
        '
        Me.dgdLicenseList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgdLicenseList.Controls.Add(Me.shtLicenseList)
        Me.dgdLicenseList.KeepHighlighted = False
        Me.dgdLicenseList.Location = New System.Drawing.Point(16, 16)
        Me.dgdLicenseList.Name = "dgdLicenseList"
        Me.dgdLicenseList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdLicenseList.ShowTabs = False
        Me.dgdLicenseList.Size = New System.Drawing.Size(428, 424)
        Me.dgdLicenseList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdLicenseList.TabIndex = 1
        Me.dgdLicenseList.TabStyle = CType(0, GrapeCity.Win.ElTabelle.TabStyle)
        '
        'shtLicenseList
        '
        Me.shtLicenseList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtLicenseList.CustomToolTipInfo = shtLicenseList_ToolTipDataCollection1
        Me.shtLicenseList.Data = CType(resources.GetObject("shtLicenseList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtLicenseList.EnterMoveDirection = Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtLicenseList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtLicenseList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtLicenseList.Location = New System.Drawing.Point(2, 2)
        Me.shtLicenseList.Name = "shtLicenseList"
        Me.shtLicenseList.Size = New System.Drawing.Size(407, 420)
        Me.shtLicenseList.TabIndex = 2
        Me.shtLicenseList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnClose.ExecuteEnterClick = False
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(356, 447)
        Me.btnClose.MoveShiftEnter = True
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 36)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'llbKyokaLicenseHelp
        '
        Me.llbKyokaLicenseHelp.Location = New System.Drawing.Point(16, 443)
        Me.llbKyokaLicenseHelp.Name = "llbKyokaLicenseHelp"
        Me.llbKyokaLicenseHelp.Size = New System.Drawing.Size(244, 23)
        Me.llbKyokaLicenseHelp.TabIndex = 2
        Me.llbKyokaLicenseHelp.TabStop = True
        Me.llbKyokaLicenseHelp.Text = "【ヘルプ】機能強化ライセンス対応機能"
        '
        'frmCmmKinoKyokaLicenseInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(457, 494)
        Me.Controls.Add(Me.llbKyokaLicenseHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgdLicenseList)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmKinoKyokaLicenseInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "機能強化ライセンス情報"
        Me.dgdLicenseList.ResumeLayout(False)
        CType(Me.shtLicenseList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
