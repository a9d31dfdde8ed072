<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDataListSituation
    Inherits Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnEnd As Framework.UI.JalnorexButton
    Friend WithEvents lblData As Framework.UI.JalnorexLabel
    Friend WithEvents lblNonBackup As Framework.UI.JalnorexLabel
    Friend WithEvents dgdDataList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents btnPrint As Framework.UI.JalnorexButton
    Friend WithEvents shtDataList As Framework.UI.JalnorexSheet

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'このプロシージャは、Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmDataListSituation))
        Me.lblData = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.lblNonBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.dgdDataList = New GrapeCity.Win.ElTabelle.WorkBook()
        Me.shtDataList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
        Me.btnPrint = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.dgdDataList.SuspendLayout()
        CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(16, 16)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(168, 16)
        Me.lblData.TabIndex = 2
        Me.lblData.Text = "エラー状況"
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(320, 461)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblNonBackup
        '
        Me.lblNonBackup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNonBackup.Location = New System.Drawing.Point(17, 384)
        Me.lblNonBackup.Name = "lblNonBackup"
        Me.lblNonBackup.Size = New System.Drawing.Size(629, 48)
        Me.lblNonBackup.TabIndex = 10
        Me.lblNonBackup.Text = "※「エラー状況一覧」に表示されているデータは処理がおこなわれていません。再度処理をおこな" & _
            "ってください。""他で使用中""と表示されている場合は、他での処理が終了してからおこなっ" & _
            "てください。"
        '
        'dgdDataList
        '
        Me.dgdDataList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgdDataList.Controls.Add(Me.shtDataList)
        Me.dgdDataList.KeepHighlighted = False
        Me.dgdDataList.Location = New System.Drawing.Point(16, 40)
        Me.dgdDataList.Name = "dgdDataList"
        Me.dgdDataList.ShowTabs = False
        Me.dgdDataList.Size = New System.Drawing.Size(630, 328)
        Me.dgdDataList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdDataList.TabIndex = 126
        Me.dgdDataList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.Office2003
        '
        'shtDataList
        '
        Me.shtDataList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtDataList.Data = CType(resources.GetObject("shtDataList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtDataList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtDataList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtDataList.Location = New System.Drawing.Point(2, 2)
        Me.shtDataList.Name = "shtDataList"
        Me.shtDataList.Size = New System.Drawing.Size(609, 307)
        Me.shtDataList.TabIndex = 0
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPrint.ExecuteEnterClick = False
        Me.btnPrint.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(208, 461)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(96, 28)
        Me.btnPrint.TabIndex = 127
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmDataListSituation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(663, 508)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.dgdDataList)
        Me.Controls.Add(Me.lblNonBackup)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblData)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmDataListSituation"
        Me.MaximizeBox = False
        Me.Name = "frmCmmDataListSituation"
        Me.Text = "データの一覧・状況"
        Me.dgdDataList.ResumeLayout(False)
        CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
