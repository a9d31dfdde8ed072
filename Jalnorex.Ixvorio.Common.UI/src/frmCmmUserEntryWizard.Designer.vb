Partial Class frmCmmUserEntryWizard
    Inherits Jalnorex.Ixvorio.Framework.UI.TreeInputBase2

#Region "コンテナコンポーネントの定義"

    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' 後処理を行うメソッド
    ''' </summary>
    ''' <param name="disposing">disposeメソッドから呼ばれた場合True</param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                DisposeGlobalVariables()
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' デザイナ サポートに必要なメソッドであり、コード エディタで変更しないで
    ''' ください。
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ExtendedGridOverride1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override
        Me.pnlBaseFixedArea.SuspendLayout()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBaseMoveItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBaseTree.SuspendLayout()
        CType(Me.treBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.ContentPadding.Bottom = 3
        Me.JalnorexGroupBox1.ContentPadding.Left = 3
        Me.JalnorexGroupBox1.ContentPadding.Right = 3
        Me.JalnorexGroupBox1.ContentPadding.Top = 3
        '
        'uclBaseHeader
        '
        Me.uclBaseHeader.EnableBtnChangeKomon = False
        Me.uclBaseHeader.EnableBtnKomonInfo = False
        Me.uclBaseHeader.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseHeader.FormTitle = "e-PAPリモートステーション ユーザ登録ウィザード"
        Me.uclBaseHeader.GyomuName = "e-PAPリモートステーション ユーザ登録ウィザード"
        Me.uclBaseHeader.IsDisplayBtnTodokede = True
        Me.uclBaseHeader.IsDisplayKomonInfo = False
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.F11Enabled = False
        Me.uclBaseFunction.F5Enabled = False
        Me.uclBaseFunction.F6Enabled = False
        Me.uclBaseFunction.F7Enabled = False
        Me.uclBaseFunction.F8Enabled = False
        Me.uclBaseFunction.F9Enabled = False
        Me.uclBaseFunction.SF10Enabled = False
        Me.uclBaseFunction.SF11Enabled = False
        Me.uclBaseFunction.SF12Enabled = False
        Me.uclBaseFunction.SF12KeyText = ""
        Me.uclBaseFunction.SF1Enabled = False
        Me.uclBaseFunction.SF2Enabled = False
        Me.uclBaseFunction.SF3Enabled = False
        Me.uclBaseFunction.SF5Enabled = False
        Me.uclBaseFunction.SF6Enabled = False
        Me.uclBaseFunction.SF7Enabled = False
        Me.uclBaseFunction.SF8Enabled = False
        Me.uclBaseFunction.SF9Enabled = False
        '
        'treBase
        '
        ExtendedGridOverride1.SelectionType = Infragistics.Win.UltraWinTree.SelectType.None
        treBase.Override = ExtendedGridOverride1
        '
        'frmCmmUserEntryWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Name = "frmCmmUserEntryWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "e-PAPリモートステーション ユーザ登録ウィザード"
        Me.pnlBaseFixedArea.ResumeLayout(False)
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBaseMoveItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBaseTree.ResumeLayout(False)
        CType(Me.treBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
