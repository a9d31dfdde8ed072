<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CmmSideMenuLoungeSearch
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlMain = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel()
        Me.btnSearch = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.txtSearchText = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.chkVideoManual = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkOnepointAdvice = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkFaq = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.cboCategory = New Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor()
        Me.lblNotInternetConnect = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.pnlMain.SuspendLayout()
        CType(Me.txtSearchText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVideoManual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnepointAdvice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.btnSearch)
        Me.pnlMain.Controls.Add(Me.txtSearchText)
        Me.pnlMain.Controls.Add(Me.chkVideoManual)
        Me.pnlMain.Controls.Add(Me.chkOnepointAdvice)
        Me.pnlMain.Controls.Add(Me.chkFaq)
        Me.pnlMain.Controls.Add(Me.cboCategory)
        Me.pnlMain.Location = New System.Drawing.Point(0, 4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(127, 502)
        Me.pnlMain.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnSearch.ExecuteEnterClick = False
        Me.btnSearch.Location = New System.Drawing.Point(3, 145)
        Me.btnSearch.MenuHelpEnabled = False
        Me.btnSearch.MoveShiftEnter = True
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(121, 35)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtSearchText
        '
        Me.txtSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchText.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtSearchText.HighlightText = True
        Me.txtSearchText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSearchText.Location = New System.Drawing.Point(3, 117)
        Me.txtSearchText.MenuHelpEnabled = False
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.txtSearchText.Size = New System.Drawing.Size(121, 20)
        Me.txtSearchText.TabIndex = 4
        '
        'chkVideoManual
        '
        Me.chkVideoManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVideoManual.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.chkVideoManual.Location = New System.Drawing.Point(3, 90)
        Me.chkVideoManual.Name = "chkVideoManual"
        Me.chkVideoManual.Size = New System.Drawing.Size(121, 18)
        Me.chkVideoManual.TabIndex = 3
        Me.chkVideoManual.Text = "動画マニュアル"
        '
        'chkOnepointAdvice
        '
        Me.chkOnepointAdvice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOnepointAdvice.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.chkOnepointAdvice.Location = New System.Drawing.Point(3, 55)
        Me.chkOnepointAdvice.Name = "chkOnepointAdvice"
        Me.chkOnepointAdvice.Size = New System.Drawing.Size(121, 30)
        Me.chkOnepointAdvice.TabIndex = 2
        Me.chkOnepointAdvice.Text = "ワンポイントアドバイス"
        '
        'chkFaq
        '
        Me.chkFaq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFaq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.chkFaq.Location = New System.Drawing.Point(3, 33)
        Me.chkFaq.Name = "chkFaq"
        Me.chkFaq.Size = New System.Drawing.Size(121, 18)
        Me.chkFaq.TabIndex = 1
        Me.chkFaq.Text = "よくある質問"
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboCategory.Location = New System.Drawing.Point(3, 4)
        Me.cboCategory.MaxDropDownItems = 15
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.cboCategory.Size = New System.Drawing.Size(121, 20)
        Me.cboCategory.TabIndex = 0
        Me.cboCategory.Value = ""
        '
        'lblNotInternetConnect
        '
        Me.lblNotInternetConnect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotInternetConnect.Location = New System.Drawing.Point(0, 512)
        Me.lblNotInternetConnect.Name = "lblNotInternetConnect"
        Me.lblNotInternetConnect.Size = New System.Drawing.Size(127, 80)
        Me.lblNotInternetConnect.TabIndex = 1
        Me.lblNotInternetConnect.Text = "インターネットに接続できませんでした。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インターネット設定を確認した後に再度おこなってください。"
        '
        'CmmSideMenuLoungeSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.lblNotInternetConnect)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "CmmSideMenuLoungeSearch"
        Me.Size = New System.Drawing.Size(134, 608)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.txtSearchText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVideoManual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnepointAdvice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboCategory As Framework.UI.JalnorexComboEditor
    Friend WithEvents chkFaq As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkOnepointAdvice As Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkVideoManual As Framework.UI.JalnorexCheckEditor
    Friend WithEvents txtSearchText As Framework.UI.JalnorexTextEditor
    Friend WithEvents btnSearch As Framework.UI.JalnorexButton
    Friend WithEvents lblNotInternetConnect As Framework.UI.JalnorexLabel
    Friend WithEvents pnlMain As Framework.UI.JalnorexPanel
End Class
