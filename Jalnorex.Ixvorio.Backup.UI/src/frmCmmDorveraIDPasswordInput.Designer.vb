Partial Public Class frmCmmDorveraIDPasswordInput

#Region "ウィンドウコントロール定義"
    Friend WithEvents btnOK As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblFolderID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents chkPasswordEntry As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents btnCancel As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents txtFolderID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents txtHirobaID As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
    Friend WithEvents lblHirobaID As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents txtHirobaPassword As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFolderID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.txtPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.chkPasswordEntry = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.btnCancel = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnOK = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.txtFolderID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.lblHirobaID = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.txtHirobaID = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        Me.txtHirobaPassword = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPasswordEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolderID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFolderID
        '
        Me.lblFolderID.Location = New System.Drawing.Point(80, 24)
        Me.lblFolderID.Name = "lblFolderID"
        Me.lblFolderID.Size = New System.Drawing.Size(80, 16)
        Me.lblFolderID.TabIndex = 1
        Me.lblFolderID.Text = "フォルダID："
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(40, 56)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 16)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "パスワード："
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(120, 56)
        Me.txtPassword.MaxLength = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.txtPassword.Size = New System.Drawing.Size(120, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        '
        'chkPasswordEntry
        '
        Me.chkPasswordEntry.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.chkPasswordEntry.Location = New System.Drawing.Point(48, 92)
        Me.chkPasswordEntry.Name = "chkPasswordEntry"
        Me.chkPasswordEntry.Size = New System.Drawing.Size(304, 16)
        Me.chkPasswordEntry.TabIndex = 4
        Me.chkPasswordEntry.Text = "ID/パスワードを登録し、この画面を表示しない"
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(216, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 28)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(98, 128)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 28)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtFolderID
        '
        Me.txtFolderID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolderID.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.txtFolderID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtFolderID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFolderID.Location = New System.Drawing.Point(184, 24)
        Me.txtFolderID.MaxLength = 6
        Me.txtFolderID.Name = "txtFolderID"
        Me.txtFolderID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.txtFolderID.Size = New System.Drawing.Size(120, 20)
        Me.txtFolderID.TabIndex = 0
        Me.txtFolderID.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        '
        'lblHirobaID
        '
        Me.lblHirobaID.Location = New System.Drawing.Point(40, 24)
        Me.lblHirobaID.Name = "lblHirobaID"
        Me.lblHirobaID.Size = New System.Drawing.Size(80, 16)
        Me.lblHirobaID.TabIndex = 6
        Me.lblHirobaID.Text = "ユーザID："
        '
        'txtHirobaID
        '
        Me.txtHirobaID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHirobaID.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.txtHirobaID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHirobaID.Format = "Aa9#@"
        Me.txtHirobaID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaID.Location = New System.Drawing.Point(120, 24)
        Me.txtHirobaID.MaxLength = 80
        Me.txtHirobaID.Name = "txtHirobaID"
        Me.txtHirobaID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.txtHirobaID.Size = New System.Drawing.Size(246, 20)
        Me.txtHirobaID.TabIndex = 1
        Me.txtHirobaID.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'txtHirobaPassword
        '
        Me.txtHirobaPassword.AllowSpace = GrapeCity.Win.Input.AllowSpace.Disable
        Me.txtHirobaPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHirobaPassword.ControlEffect = GrapeCity.Win.Input.ControlEffect.[Single]
        Me.txtHirobaPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System)
        Me.txtHirobaPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtHirobaPassword.Format = "Aa9"
        Me.txtHirobaPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHirobaPassword.Location = New System.Drawing.Point(120, 56)
        Me.txtHirobaPassword.MaxLength = 20
        Me.txtHirobaPassword.Name = "txtHirobaPassword"
        Me.txtHirobaPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtHirobaPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.Next, GrapeCity.Win.Input.KeyActions.Previous})
        Me.txtHirobaPassword.Size = New System.Drawing.Size(176, 20)
        Me.txtHirobaPassword.TabIndex = 3
        Me.txtHirobaPassword.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Right
        '
        'frmCmmDorveraIDPasswordInput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 174)
        Me.Controls.Add(Me.txtHirobaPassword)
        Me.Controls.Add(Me.txtHirobaID)
        Me.Controls.Add(Me.lblHirobaID)
        Me.Controls.Add(Me.txtFolderID)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkPasswordEntry)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblFolderID)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmDorveraIDPasswordInput"
        Me.MaximizeBox = False
        Me.Name = "frmCmmDorveraIDPasswordInput"
        Me.Text = "ID/パスワード入力"
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPasswordEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolderID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHirobaPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
