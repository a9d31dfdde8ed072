Partial Class frmAutoBackupData
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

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

    Friend WithEvents tmrAutoBackupData As System.Windows.Forms.Timer
    Private WithEvents icnAutoBackupData As System.Windows.Forms.NotifyIcon

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoBackupData))
        Me.icnAutoBackupData = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmrAutoBackupData = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'icnAutoBackupData
        '
        Me.icnAutoBackupData.Icon = CType(resources.GetObject("icnAutoBackupData.Icon"), System.Drawing.Icon)
        Me.icnAutoBackupData.Text = "実行中　－　データの自動バックアップ"
        Me.icnAutoBackupData.Visible = True
        '
        'frmAutoBackupData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAutoBackupData"
        Me.ShowInTaskbar = False
        Me.Text = "frmAutoBackupData"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)

    End Sub

End Class
