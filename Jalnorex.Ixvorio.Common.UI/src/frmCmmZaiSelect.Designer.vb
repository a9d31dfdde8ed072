Partial Class frmCmmZaiSelect
    Inherits Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Protected WithEvents uclBaseFunction As Framework.UI.JalnorexFunctionControl
    Friend WithEvents staMenu As Framework.UI.JalnorexStatusBar
    Friend WithEvents WorkBook1 As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents txtKomonsakiSelect As Framework.UI.JalnorexNumericEditor
    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexHeaderControl1 As Framework.UI.JalnorexHeaderControl
    Friend WithEvents shtPapKomonList As GrapeCity.Win.ElTabelle.Sheet
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCmmZaiSelect))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.uclBaseFunction = New Framework.UI.JalnorexFunctionControl
        Me.staMenu = New Framework.UI.JalnorexStatusBar
        Me.WorkBook1 = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtPapKomonList = New GrapeCity.Win.ElTabelle.Sheet
        Me.txtKomonsakiSelect = New Framework.UI.JalnorexNumericEditor
        Me.JalnorexLabel1 = New Framework.UI.JalnorexLabel
        Me.JalnorexHeaderControl1 = New Framework.UI.JalnorexHeaderControl
        Me.WorkBook1.SuspendLayout()
        CType(Me.shtPapKomonList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uclBaseFunction.F10KeyText = Nothing
        Me.uclBaseFunction.F10ToolTipText = Nothing
        Me.uclBaseFunction.F11KeyText = Nothing
        Me.uclBaseFunction.F11ToolTipText = Nothing
        Me.uclBaseFunction.F12ToolTipText = Nothing
        Me.uclBaseFunction.F1KeyText = Nothing
        Me.uclBaseFunction.F1ToolTipText = Nothing
        Me.uclBaseFunction.F2KeyText = Nothing
        Me.uclBaseFunction.F2ToolTipText = Nothing
        Me.uclBaseFunction.F3KeyText = Nothing
        Me.uclBaseFunction.F3ToolTipText = Nothing
        Me.uclBaseFunction.F4KeyText = Nothing
        Me.uclBaseFunction.F4ToolTipText = Nothing
        Me.uclBaseFunction.F5KeyText = Nothing
        Me.uclBaseFunction.F5ToolTipText = Nothing
        Me.uclBaseFunction.F6KeyText = Nothing
        Me.uclBaseFunction.F6ToolTipText = Nothing
        Me.uclBaseFunction.F7KeyText = Nothing
        Me.uclBaseFunction.F7ToolTipText = Nothing
        Me.uclBaseFunction.F8KeyText = Nothing
        Me.uclBaseFunction.F8ToolTipText = Nothing
        Me.uclBaseFunction.F9KeyText = Nothing
        Me.uclBaseFunction.F9ToolTipText = Nothing
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 635)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.SF10KeyText = Nothing
        Me.uclBaseFunction.SF11KeyText = Nothing
        Me.uclBaseFunction.SF12KeyText = Nothing
        Me.uclBaseFunction.SF1KeyText = Nothing
        Me.uclBaseFunction.SF2KeyText = Nothing
        Me.uclBaseFunction.SF3KeyText = Nothing
        Me.uclBaseFunction.SF4KeyText = Nothing
        Me.uclBaseFunction.SF5KeyText = Nothing
        Me.uclBaseFunction.SF6KeyText = Nothing
        Me.uclBaseFunction.SF7KeyText = Nothing
        Me.uclBaseFunction.SF8KeyText = Nothing
        Me.uclBaseFunction.SF9KeyText = Nothing
        Me.uclBaseFunction.Size = New System.Drawing.Size(1016, 38)
        Me.uclBaseFunction.TabIndex = 29
        Me.uclBaseFunction.TabStop = False
        '
        'staMenu
        '
        Me.staMenu.Location = New System.Drawing.Point(0, 673)
        Me.staMenu.Name = "staMenu"
        Me.staMenu.Size = New System.Drawing.Size(1016, 23)
        Me.staMenu.StatusPanelLoad = ""
        Me.staMenu.TabIndex = 28
        '
        'WorkBook1
        '
        Me.WorkBook1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WorkBook1.Controls.Add(Me.shtPapKomonList)
        Me.WorkBook1.Location = New System.Drawing.Point(112, 88)
        Me.WorkBook1.Name = "WorkBook1"
        Me.WorkBook1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.WorkBook1.ScrollBarStyle = GrapeCity.Win.ElTabelle.ScrollBarStyle.Flat
        Me.WorkBook1.ShowTabs = False
        Me.WorkBook1.Size = New System.Drawing.Size(774, 461)
        Me.WorkBook1.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WorkBook1.TabIndex = 30
        Me.WorkBook1.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.PropertyPage
        '
        'shtPapKomonList
        '
        Me.shtPapKomonList.CellsStyle = GrapeCity.Win.ElTabelle.VisualStyle.Office2003
        Me.shtPapKomonList.Data = CType(resources.GetObject("shtPapKomonList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtPapKomonList.DisabledBackColor = System.Drawing.Color.Empty
        Me.shtPapKomonList.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.shtPapKomonList.Location = New System.Drawing.Point(2, 2)
        Me.shtPapKomonList.MaxColumns = 4
        Me.shtPapKomonList.MaxRows = 999
        Me.shtPapKomonList.Name = "shtPapKomonList"
        Me.shtPapKomonList.RowColorPattern = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Silver}
        Me.shtPapKomonList.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.PartialColumn
        Me.shtPapKomonList.Size = New System.Drawing.Size(753, 457)
        Me.shtPapKomonList.TabIndex = 0
        Me.shtPapKomonList.TabStop = False
        Me.shtPapKomonList.Text = "Sheet1"
        Me.shtPapKomonList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Print
        '
        'txtKomonsakiSelect
        '
        Me.txtKomonsakiSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKomonsakiSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKomonsakiSelect.CalculateValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.ClearAction = GrapeCity.Win.Input.ClearAction.ClearAll
        Me.txtKomonsakiSelect.DBValue = CType(resources.GetObject("txtKomonsakiSelect.DBValue"), Object)
        Me.txtKomonsakiSelect.DisplayFormat = New GrapeCity.Win.Input.NumberDisplayFormat("000", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.DropDownCalculator.BackColor = System.Drawing.Color.Empty
        Me.txtKomonsakiSelect.DropDownCalculator.Size = New System.Drawing.Size(228, 199)
        Me.txtKomonsakiSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtKomonsakiSelect.Format = New GrapeCity.Win.Input.NumberFormat("000", "", "", "-", "", "0", "")
        Me.txtKomonsakiSelect.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKomonsakiSelect.Location = New System.Drawing.Point(867, 597)
        Me.txtKomonsakiSelect.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtKomonsakiSelect.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKomonsakiSelect.Name = "txtKomonsakiSelect"
        Me.txtKomonsakiSelect.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Ctrl+Add", "Ctrl+Subtract", "Ctrl+Multiply", "Ctrl+Divide", "Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Calculate, GrapeCity.Win.Input.KeyActions.Calculate, GrapeCity.Win.Input.KeyActions.Calculate, GrapeCity.Win.Input.KeyActions.Calculate, GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtKomonsakiSelect.Size = New System.Drawing.Size(72, 24)
        Me.txtKomonsakiSelect.Spin = New GrapeCity.Win.Input.Spin(CType(0, Short), CType(1, Short), True, True, GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtKomonsakiSelect.TabIndex = 0
        Me.txtKomonsakiSelect.Value = Nothing
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlign = Infragistics.Win.HAlign.Center
        Appearance2.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.JalnorexLabel1.Appearance = Appearance2
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel1.Location = New System.Drawing.Point(739, 597)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(120, 24)
        Me.JalnorexLabel1.TabIndex = 32
        Me.JalnorexLabel1.Text = "処理顧問先選択"
        '
        'JalnorexHeaderControl1
        '
        Me.JalnorexHeaderControl1.ActiveSubSystem = ""
        Me.JalnorexHeaderControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JalnorexHeaderControl1.BackColor = System.Drawing.Color.White
        Me.JalnorexHeaderControl1.ColumnColor = System.Drawing.Color.White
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
        Me.JalnorexHeaderControl1.TabIndex = 36
        Me.JalnorexHeaderControl1.TabStop = False
        '
        'frmCmmZaiSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.JalnorexHeaderControl1)
        Me.Controls.Add(Me.txtKomonsakiSelect)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Controls.Add(Me.WorkBook1)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Controls.Add(Me.staMenu)
        Me.Name = "frmCmmZaiSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "財務会計システム顧問先選択"
        Me.WorkBook1.ResumeLayout(False)
        CType(Me.shtPapKomonList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKomonsakiSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
