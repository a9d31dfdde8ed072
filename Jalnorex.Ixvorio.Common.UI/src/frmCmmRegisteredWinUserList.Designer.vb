Partial Public Class frmCmmRegisteredWinUserList
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'The form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgdWinUserList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents btnOK As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnCancel As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents shtWinUserList As Framework.UI.JalnorexSheetEx

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim sheetTooltip As Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection = New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmRegisteredWinUserList))
        Me.dgdWinUserList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtWinUserList = New Framework.UI.JalnorexSheetEx
        Me.btnOK = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnCancel = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.dgdWinUserList.SuspendLayout()
        CType(Me.shtWinUserList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgdWinUserList
        '
        Me.dgdWinUserList.Anchor = (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Top
        Me.dgdWinUserList.Controls.Add(Me.shtWinUserList)
        Me.dgdWinUserList.Location = New System.Drawing.Point(0, 0)
        Me.dgdWinUserList.Name = "dgdWinUserList"
        Me.dgdWinUserList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgdWinUserList.ShowTabs = False
        Me.dgdWinUserList.Size = New System.Drawing.Size(602, 312)
        Me.dgdWinUserList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdWinUserList.TabIndex = 0
        '
        'shtWinUserList
        '
        Me.shtWinUserList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtWinUserList.CustomToolTipInfo = sheetTooltip
        Me.shtWinUserList.Data = CType(resources.GetObject("shtWinUserList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtWinUserList.EnterMoveDirection = Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtWinUserList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtWinUserList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtWinUserList.Location = New System.Drawing.Point(2, 2)
        Me.shtWinUserList.Name = "shtWinUserList"
        Me.shtWinUserList.Size = New System.Drawing.Size(581, 308)
        Me.shtWinUserList.TabIndex = 0
        Me.shtWinUserList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Location = New System.Drawing.Point(384, 320)
        Me.btnOK.MoveShiftEnter = True
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Location = New System.Drawing.Point(488, 320)
        Me.btnCancel.MoveShiftEnter = True
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmRegisteredWinUserList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 15)
        Me.ClientSize = New System.Drawing.Size(603, 352)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dgdWinUserList)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.IsModalDialog = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmRegisteredWinUserList"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "登録済みWindowsユーザ一覧"
        Me.dgdWinUserList.ResumeLayout(False)
        CType(Me.shtWinUserList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
