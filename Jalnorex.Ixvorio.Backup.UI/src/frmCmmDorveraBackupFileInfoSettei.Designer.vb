<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmDorveraBackupFileInfoSettei
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As Jalnorex.Ixvorio.FrameWork.UI.JalnorexButton
    Friend WithEvents btnOK As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblDocument As Jalnorex.Ixvorio.FrameWork.UI.JalnorexLabel
    Friend WithEvents lblComment As Jalnorex.Ixvorio.FrameWork.UI.JalnorexLabel
    Friend WithEvents lblEnter As Jalnorex.Ixvorio.FrameWork.UI.JalnorexLabel
    Friend WithEvents txtEnter As Jalnorex.Ixvorio.FrameWork.UI.JalnorexTextEditor
    Friend WithEvents lblCommentName As Jalnorex.Ixvorio.FrameWork.UI.JalnorexLabel
    Friend WithEvents txtDocument As Jalnorex.Ixvorio.FrameWork.UI.JalnorexTextEditor
    Friend WithEvents txtCommentName As Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblDocument = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblComment = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblEnter = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.txtDocument = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.txtEnter = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        Me.lblCommentName = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnCancel = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnOK = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.txtCommentName = New Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor
        CType(Me.txtDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEnter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommentName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDocument
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblDocument.Appearance = Appearance5
        Me.lblDocument.Location = New System.Drawing.Point(25, 25)
        Me.lblDocument.Name = "lblDocument"
        Me.lblDocument.Size = New System.Drawing.Size(78, 16)
        Me.lblDocument.TabIndex = 2
        Me.lblDocument.Text = "文書名 ："
        '
        'lblComment
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblComment.Appearance = Appearance7
        Me.lblComment.Location = New System.Drawing.Point(25, 57)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(78, 16)
        Me.lblComment.TabIndex = 3
        Me.lblComment.Text = "コメント ："
        '
        'lblEnter
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblEnter.Appearance = Appearance1
        Me.lblEnter.Location = New System.Drawing.Point(25, 89)
        Me.lblEnter.Name = "lblEnter"
        Me.lblEnter.Size = New System.Drawing.Size(78, 16)
        Me.lblEnter.TabIndex = 4
        Me.lblEnter.Text = "登録者 ："
        '
        'txtDocument
        '
        Me.txtDocument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDocument.ControlEffect = GrapeCity.Win.Input.ControlEffect.Round
        Me.txtDocument.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtDocument.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDocument.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDocument.LengthAsByte = False
        Me.txtDocument.Location = New System.Drawing.Point(121, 25)
        Me.txtDocument.MaxLength = 100
        Me.txtDocument.Name = "txtDocument"
        Me.txtDocument.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtDocument.Size = New System.Drawing.Size(248, 20)
        Me.txtDocument.TabIndex = 0
        Me.txtDocument.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        '
        'txtEnter
        '
        Me.txtEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEnter.ControlEffect = GrapeCity.Win.Input.ControlEffect.Round
        Me.txtEnter.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtEnter.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtEnter.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtEnter.LengthAsByte = False
        Me.txtEnter.Location = New System.Drawing.Point(121, 86)
        Me.txtEnter.MaxLength = 64
        Me.txtEnter.Name = "txtEnter"
        Me.txtEnter.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtEnter.Size = New System.Drawing.Size(248, 20)
        Me.txtEnter.TabIndex = 2
        Me.txtEnter.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        '
        'lblCommentName
        '
        Me.lblCommentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCommentName.Location = New System.Drawing.Point(121, 57)
        Me.lblCommentName.Name = "lblCommentName"
        Me.lblCommentName.Size = New System.Drawing.Size(248, 16)
        Me.lblCommentName.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(217, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 28)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(96, 128)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtCommentName
        '
        Me.txtCommentName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCommentName.ControlEffect = GrapeCity.Win.Input.ControlEffect.Round
        Me.txtCommentName.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtCommentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCommentName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtCommentName.Location = New System.Drawing.Point(120, 56)
        Me.txtCommentName.MaxLength = 100
        Me.txtCommentName.Name = "txtCommentName"
        Me.txtCommentName.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtCommentName.Size = New System.Drawing.Size(248, 20)
        Me.txtCommentName.TabIndex = 1
        Me.txtCommentName.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        '
        'frmCmmDorveraBackupFileInfoSettei
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 174)
        Me.Controls.Add(Me.txtCommentName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblCommentName)
        Me.Controls.Add(Me.txtEnter)
        Me.Controls.Add(Me.txtDocument)
        Me.Controls.Add(Me.lblEnter)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.lblDocument)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmDorveraBackupFileInfoSettei"
        Me.MaximizeBox = False
        Me.Name = "frmCmmDorveraBackupFileInfoSettei"
        Me.Text = "バックアップファイル情報設定"
        CType(Me.txtDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEnter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommentName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
