Imports Jalnorex.Ixvorio.Framework.UI
Partial Class frmCmmDataListZaimuError
  Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

  'オブジェクトのクリーンアップを実行するために dispose をオーバーライドします。
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents dgdDataList As GrapeCity.Win.ElTabelle.WorkBook
  Friend WithEvents lblErrTitle As JalnorexLabel
  Friend WithEvents btnPrint As JalnorexButton
  Friend WithEvents btnEnd As JalnorexButton
  Friend WithEvents lblErr As JalnorexLabel
  Friend WithEvents shtDataList As JalnorexSheet

  'Windows フォーム デザイナーで必要です。
  Private components As System.ComponentModel.IContainer

  'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmDataListZaimuError))
    Me.dgdDataList = New GrapeCity.Win.ElTabelle.WorkBook()
    Me.shtDataList = New Jalnorex.Ixvorio.Framework.UI.JalnorexSheet()
    Me.lblErrTitle = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
    Me.btnPrint = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
    Me.btnEnd = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
    Me.lblErr = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
    Me.dgdDataList.SuspendLayout()
    CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'dgdDataList
    '
    Me.dgdDataList.Controls.Add(Me.shtDataList)
    Me.dgdDataList.KeepHighlighted = False
    Me.dgdDataList.Location = New System.Drawing.Point(29, 51)
    Me.dgdDataList.Name = "dgdDataList"
    Me.dgdDataList.ShowTabs = False
    Me.dgdDataList.Size = New System.Drawing.Size(601, 330)
    Me.dgdDataList.TabFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.dgdDataList.TabIndex = 127
    Me.dgdDataList.TabStyle = GrapeCity.Win.ElTabelle.TabStyle.Netscape
    '
    'shtDataList
    '
    Me.shtDataList.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.shtDataList.Data = CType(resources.GetObject("shtDataList.Data"), GrapeCity.Win.ElTabelle.SheetData)
    Me.shtDataList.HoldBackColor = System.Drawing.Color.Empty
    Me.shtDataList.HoldForeColor = System.Drawing.Color.Empty
    Me.shtDataList.Location = New System.Drawing.Point(2, 2)
    Me.shtDataList.Name = "shtDataList"
    Me.shtDataList.Size = New System.Drawing.Size(580, 309)
    Me.shtDataList.TabIndex = 0
    '
    'lblErrTitle
    '
    Me.lblErrTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblErrTitle.Location = New System.Drawing.Point(24, 16)
    Me.lblErrTitle.Name = "lblErrTitle"
    Me.lblErrTitle.Size = New System.Drawing.Size(240, 24)
    Me.lblErrTitle.TabIndex = 128
    '
    'btnPrint
    '
    Me.btnPrint.BackColorInternal = System.Drawing.SystemColors.ControlLight
    Me.btnPrint.ExecuteEnterClick = False
    Me.btnPrint.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnPrint.Location = New System.Drawing.Point(184, 504)
    Me.btnPrint.Name = "btnPrint"
    Me.btnPrint.Size = New System.Drawing.Size(96, 28)
    Me.btnPrint.TabIndex = 129
    Me.btnPrint.Text = "印刷"
    Me.btnPrint.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
    '
    'btnEnd
    '
    Me.btnEnd.BackColorInternal = System.Drawing.SystemColors.ControlLight
    Me.btnEnd.ExecuteEnterClick = False
    Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnEnd.Location = New System.Drawing.Point(400, 504)
    Me.btnEnd.Name = "btnEnd"
    Me.btnEnd.Size = New System.Drawing.Size(96, 28)
    Me.btnEnd.TabIndex = 130
    Me.btnEnd.Text = "閉じる"
    Me.btnEnd.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
    '
    'lblErr
    '
    Me.lblErr.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblErr.Location = New System.Drawing.Point(32, 392)
    Me.lblErr.Name = "lblErr"
    Me.lblErr.Size = New System.Drawing.Size(600, 104)
    Me.lblErr.TabIndex = 131
    '
    'frmCmmDataListZaimuError
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.ClientSize = New System.Drawing.Size(664, 542)
    Me.Controls.Add(Me.lblErr)
    Me.Controls.Add(Me.btnEnd)
    Me.Controls.Add(Me.btnPrint)
    Me.Controls.Add(Me.lblErrTitle)
    Me.Controls.Add(Me.dgdDataList)
    Me.Name = "frmCmmDataListZaimuError"
    Me.Text = "データの一覧・財務エラー"
    Me.dgdDataList.ResumeLayout(False)
    CType(Me.shtDataList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
