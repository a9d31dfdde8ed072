<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmProgramListSituation
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblNonBackup As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnEnd As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnPrint As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents dgdSystemList As GrapeCity.Win.ElTabelle.WorkBook
    Friend WithEvents lblSystem As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents shtProgList As Jalnorex.Ixvorio.Framework.UI.JalnorexSheet

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmProgramListSituation))
        Me.dgdSystemList = New GrapeCity.Win.ElTabelle.WorkBook
        Me.shtProgList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet
        Me.lblNonBackup = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.lblSystem = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnPrint = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.dgdSystemList.SuspendLayout()
        CType(Me.shtProgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgdSystemList
        '
        Me.dgdSystemList.Controls.Add(Me.shtProgList)
        Me.dgdSystemList.KeepHighlighted = False
        Me.dgdSystemList.Location = New System.Drawing.Point(16, 47)
        Me.dgdSystemList.Name = "dgdSystemList"
        Me.dgdSystemList.ShowTabs = False
        Me.dgdSystemList.Size = New System.Drawing.Size(552, 328)
        Me.dgdSystemList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgdSystemList.TabIndex = 130
        Me.dgdSystemList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.TabStrip3D
        '
        'shtProgList
        '
        Me.shtProgList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.shtProgList.Data = CType(resources.GetObject("shtProgList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.shtProgList.HoldBackColor = System.Drawing.Color.Empty
        Me.shtProgList.HoldForeColor = System.Drawing.Color.Empty
        Me.shtProgList.Location = New System.Drawing.Point(2, 2)
        Me.shtProgList.Name = "shtProgList"
        Me.shtProgList.Size = New System.Drawing.Size(531, 307)
        Me.shtProgList.TabIndex = 1
        '
        'lblNonBackup
        '
        Me.lblNonBackup.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNonBackup.Location = New System.Drawing.Point(16, 387)
        Me.lblNonBackup.Name = "lblNonBackup"
        Me.lblNonBackup.Size = New System.Drawing.Size(552, 48)
        Me.lblNonBackup.TabIndex = 129
        Me.lblNonBackup.Text = "※「バックアップ時プログラム状況一覧」に表示されているプログラムはバックアップされていません。再度バックアップをおこなって" & _
            "ください。"
        '
        'btnEnd
        '
        Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnEnd.ExecuteEnterClick = False
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(288, 464)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 28)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblSystem
        '
        Me.lblSystem.Location = New System.Drawing.Point(16, 22)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(192, 16)
        Me.lblSystem.TabIndex = 127
        Me.lblSystem.Text = "バックアップ時のプログラム状況"
        '
        'btnPrint
        '
        Me.btnPrint.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnPrint.ExecuteEnterClick = False
        Me.btnPrint.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(168, 464)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(96, 28)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmProgramListSituation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(582, 516)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.dgdSystemList)
        Me.Controls.Add(Me.lblNonBackup)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblSystem)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmProgramListSituation"
        Me.MaximizeBox = False
        Me.Name = "frmCmmProgramListSituation"
        Me.Text = "プログラム一覧・状況"
        Me.dgdSystemList.ResumeLayout(False)
        CType(Me.shtProgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
