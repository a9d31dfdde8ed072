<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmMessageWithKillButton
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents picIconShow As Framework.UI.JalnorexPictureBox
    Friend WithEvents txtMessageShow As Framework.UI.JalnorexTextEditor
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents UltraFlowLayoutManager1 As Infragistics.Win.Misc.UltraFlowLayoutManager
    Friend WithEvents btnOK As Framework.UI.JalnorexButton
    Friend WithEvents btnAbort As Framework.UI.JalnorexButton


    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmMessageWithKillButton))
        Me.txtMessageShow = New Framework.UI.JalnorexTextEditor
        Me.picIconShow = New Framework.UI.JalnorexPictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraFlowLayoutManager1 = New Infragistics.Win.Misc.UltraFlowLayoutManager(Me.components)
        Me.btnOK = New Framework.UI.JalnorexButton
        Me.btnAbort = New Framework.UI.JalnorexButton
        CType(Me.txtMessageShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMessageShow
        '
        Me.txtMessageShow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessageShow.DropDown = New GrapeCity.Win.Input.DropDown(CType(0, GrapeCity.Win.Input.ButtonPosition), False, CType(0, GrapeCity.Win.Input.Visibility), System.Windows.Forms.FlatStyle.System)
        Me.txtMessageShow.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMessageShow.Location = New System.Drawing.Point(44, 10)
        Me.txtMessageShow.Multiline = True
        Me.txtMessageShow.Name = "txtMessageShow"
        Me.txtMessageShow.ReadOnly = True
        Me.txtMessageShow.ScrollBarMode = CType(1, GrapeCity.Win.Input.ScrollBarMode)
        Me.txtMessageShow.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessageShow.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {CType(1, Long), CType(2, Long)})
        Me.txtMessageShow.SingleBorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtMessageShow.Size = New System.Drawing.Size(280, 90)
        Me.txtMessageShow.TabIndex = 1
        Me.txtMessageShow.TabStop = False
        '
        'picIconShow
        '
        Me.picIconShow.BorderShadowColor = System.Drawing.Color.Empty
        Me.picIconShow.ImageTransparentColor = System.Drawing.Color.White
        Me.picIconShow.Location = New System.Drawing.Point(8, 14)
        Me.picIconShow.Name = "picIconShow"
        Me.picIconShow.ScaleImage = CType(1, Infragistics.Win.ScaleImage)
        Me.picIconShow.Size = New System.Drawing.Size(32, 32)
        Me.picIconShow.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'UltraFlowLayoutManager1
        '
        Me.UltraFlowLayoutManager1.HorizontalGap = 3
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Location = New System.Drawing.Point(176, 109)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'btnAbort
        '
        Me.btnAbort.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnAbort.ExecuteEnterClick = False
        Me.btnAbort.Location = New System.Drawing.Point(240, 109)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(80, 23)
        Me.btnAbort.TabIndex = 6
        Me.btnAbort.Text = "強制終了"
        Me.btnAbort.UseHotTracking = Infragistics.Win.DefaultableBoolean.True
        '
        'frmCmmMessageWithKillButton
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(336, 138)
        Me.Controls.Add(Me.picIconShow)
        Me.Controls.Add(Me.txtMessageShow)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAbort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmMessageWithKillButton"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.txtMessageShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraFlowLayoutManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
