<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmUserPermissionCheck
    Inherits Framework.UI.FormBase

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As Framework.UI.JalnorexButton
    Friend WithEvents lblKengenkakunin1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexPanel1 As Framework.UI.JalnorexPanel
    Friend WithEvents lblKengenkakunin2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnOpenUserSettei As Framework.UI.JalnorexButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.btnOpenUserSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.lblKengenkakunin1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblKengenkakunin2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ExecuteEnterClick = False
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(237, 3)
        Me.btnClose.MoveShiftEnter = True
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(170, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnOpenUserSettei
        '
        Me.btnOpenUserSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOpenUserSettei.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOpenUserSettei.ExecuteEnterClick = False
        Me.btnOpenUserSettei.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpenUserSettei.Location = New System.Drawing.Point(3, 3)
        Me.btnOpenUserSettei.MoveShiftEnter = True
        Me.btnOpenUserSettei.Name = "btnOpenUserSettei"
        Me.btnOpenUserSettei.Size = New System.Drawing.Size(170, 32)
        Me.btnOpenUserSettei.TabIndex = 0
        Me.btnOpenUserSettei.Text = "権限設定画面を開く"
        Me.btnOpenUserSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblKengenkakunin1
        '
        Me.lblKengenkakunin1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.lblKengenkakunin1.Location = New System.Drawing.Point(34, 12)
        Me.lblKengenkakunin1.Name = "lblKengenkakunin1"
        Me.lblKengenkakunin1.Size = New System.Drawing.Size(539, 23)
        Me.lblKengenkakunin1.TabIndex = 2
        Me.lblKengenkakunin1.Text = "e-PAPクラウドを利用するための初期権限設定がおこなわれていないユーザがおります。"
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.Controls.Add(Me.btnOpenUserSettei)
        Me.JalnorexPanel1.Controls.Add(Me.btnClose)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(98, 61)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(410, 37)
        Me.JalnorexPanel1.TabIndex = 3
        '
        'lblKengenkakunin2
        '
        Me.lblKengenkakunin2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.lblKengenkakunin2.Location = New System.Drawing.Point(34, 33)
        Me.lblKengenkakunin2.Name = "lblKengenkakunin2"
        Me.lblKengenkakunin2.Size = New System.Drawing.Size(539, 17)
        Me.lblKengenkakunin2.TabIndex = 4
        Me.lblKengenkakunin2.Text = "権限設定をおこなうユーザを選択し、権限設定をおこなってください。"
        '
        'frmCmmUserPermissionCheck
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(607, 110)
        Me.Controls.Add(Me.lblKengenkakunin2)
        Me.Controls.Add(Me.lblKengenkakunin1)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmUserPermissionCheck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "権限設定確認"
        Me.TopMost = True
        Me.JalnorexPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
