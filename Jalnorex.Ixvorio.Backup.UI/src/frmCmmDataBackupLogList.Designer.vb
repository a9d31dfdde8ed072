<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDataBackupLogList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDetailInfo As System.Windows.Forms.Label
    Friend WithEvents txtDetailInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents dgdBackupLogList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents shtBackupLogList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCmmDataBackupLogList))
        Me.lblDetailInfo = New System.Windows.Forms.Label
        Me.dgdBackupLogList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtBackupLogList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx
        Me.txtDetailInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.dgdBackupLogList.SuspendLayout()
        CType(Me.shtBackupLogList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetailInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDetailInfo
        '
        Me.lblDetailInfo.Location = New System.Drawing.Point(12, 191)
        Me.lblDetailInfo.Name = "lblDetailInfo"
        Me.lblDetailInfo.Size = New System.Drawing.Size(64, 16)
        Me.lblDetailInfo.TabIndex = 0
        Me.lblDetailInfo.Text = "詳細情報"
        '
        'dgdBackupLogList
        '
        Me.dgdBackupLogList.Controls.Add(Me.shtBackupLogList)
        Me.dgdBackupLogList.Location = New System.Drawing.Point(12, 16)
        Me.dgdBackupLogList.Name = "dgdBackupLogList"
        Me.dgdBackupLogList.ProcessTabKey = False
        Me.dgdBackupLogList.ScrollBarStyle = GrapeCity.Win.ElTabelle.ScrollBarStyle.None
        Me.dgdBackupLogList.ShowTabs = False
        Me.dgdBackupLogList.Size = New System.Drawing.Size(364, 168)
        Me.dgdBackupLogList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdBackupLogList.TabIndex = 1
        '
        'shtBackupLogList
        '
        Me.shtBackupLogList.Data = CType(resources.GetObject("shtBackupLogList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtBackupLogList.DisabledBackColor = System.Drawing.Color.Empty
        Me.shtBackupLogList.EnterMoveDirection = Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx.Direction.Right
        Me.shtBackupLogList.ExitOnArrows = True
        Me.shtBackupLogList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtBackupLogList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtBackupLogList.Location = New System.Drawing.Point(2, 2)
        Me.shtBackupLogList.MaxColumns = 4
        Me.shtBackupLogList.Name = "shtBackupLogList"
        Me.shtBackupLogList.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.SingleCell
        Me.shtBackupLogList.Size = New System.Drawing.Size(343, 147)
        Me.shtBackupLogList.TabIndex = 0
        Me.shtBackupLogList.Text = "Sheet1"
        Me.shtBackupLogList.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        Me.shtBackupLogList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.EditModeEasy
        '
        'txtDetailInfo
        '
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDetailInfo.ControlEffect = GrapeCity.Win.Input.ControlEffect.Sunken
        Me.txtDetailInfo.DBValue = CType(resources.GetObject("txtDetailInfo.DBValue"), Object)
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.[Auto], System.Windows.Forms.FlatStyle.System)
        Me.txtDetailInfo.Location = New System.Drawing.Point(12, 204)
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).Multiline = True
        Me.txtDetailInfo.Name = "txtDetailInfo"
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).ReadOnly = True
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).ScrollBarMode = GrapeCity.Win.Input.ScrollBarMode.Both
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        CType(Me.txtDetailInfo, GrapeCity.Win.Input.Edit).Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.EndEdit, GrapeCity.Win.Input.KeyActions.InsertLineBreak})
        Me.txtDetailInfo.Size = New System.Drawing.Size(364, 156)
        Me.txtDetailInfo.TabIndex = 2
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(284, 368)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(92, 24)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "終了"
        '
        'frmCmmDataBackupLogList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(388, 398)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.txtDetailInfo)
        Me.Controls.Add(Me.dgdBackupLogList)
        Me.Controls.Add(Me.lblDetailInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmDataBackupLogList"
        Me.Text = "バックアップ処理状況"
        Me.dgdBackupLogList.ResumeLayout(False)
        CType(Me.shtBackupLogList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetailInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
