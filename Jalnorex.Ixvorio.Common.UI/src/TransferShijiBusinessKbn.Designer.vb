<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiBusinessKbn
    Inherits Jalnorex.Ixvorio.Common.UI.CmmTransferShijiBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents optShiji As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpBusinessKbn As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents rdoHojin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKojin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNen As System.Windows.Forms.RadioButton
    Friend WithEvents pnlKigyoInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblKigyoInfo3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKigyoInfo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKigyoInfo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents rdoNky As System.Windows.Forms.RadioButton
    Friend WithEvents pnlKyuyoInfo As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblKyuyoInfo3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKyuyoInfo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents rdoSzk As System.Windows.Forms.RadioButton
    Friend WithEvents lblKyuyoInfo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpBusinessKbn = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
        Me.rdoSzk = New System.Windows.Forms.RadioButton
        Me.rdoNen = New System.Windows.Forms.RadioButton
        Me.rdoKojin = New System.Windows.Forms.RadioButton
        Me.rdoHojin = New System.Windows.Forms.RadioButton
        Me.rdoNky = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlKigyoInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblKigyoInfo3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKigyoInfo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKigyoInfo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.pnlKyuyoInfo = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblKyuyoInfo3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKyuyoInfo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblKyuyoInfo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        CType(Me.grpBusinessKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBusinessKbn.SuspendLayout()
        Me.pnlKigyoInfo.SuspendLayout()
        Me.pnlKyuyoInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpBusinessKbn
        '
        Me.grpBusinessKbn.Controls.Add(Me.rdoSzk)
        Me.grpBusinessKbn.Controls.Add(Me.rdoNen)
        Me.grpBusinessKbn.Controls.Add(Me.rdoKojin)
        Me.grpBusinessKbn.Controls.Add(Me.rdoHojin)
        Me.grpBusinessKbn.Controls.Add(Me.rdoNky)
        Appearance47.ForeColor = System.Drawing.Color.Blue
        Me.grpBusinessKbn.HeaderAppearance = Appearance47
        Me.grpBusinessKbn.Location = New System.Drawing.Point(16, 12)
        Me.grpBusinessKbn.Name = "grpBusinessKbn"
        Me.grpBusinessKbn.Size = New System.Drawing.Size(428, 192)
        Me.grpBusinessKbn.TabIndex = 11
        Me.grpBusinessKbn.Text = "業務処理区分選択"
        '
        'rdoSzk
        '
        Me.rdoSzk.Location = New System.Drawing.Point(32, 160)
        Me.rdoSzk.Name = "rdoSzk"
        Me.rdoSzk.Size = New System.Drawing.Size(136, 20)
        Me.rdoSzk.TabIndex = 5
        Me.rdoSzk.Text = "相続税・贈与税"
        '
        'rdoNen
        '
        Me.rdoNen.Location = New System.Drawing.Point(32, 96)
        Me.rdoNen.Name = "rdoNen"
        Me.rdoNen.Size = New System.Drawing.Size(136, 20)
        Me.rdoNen.TabIndex = 3
        Me.rdoNen.Text = "年末調整"
        '
        'rdoKojin
        '
        Me.rdoKojin.Location = New System.Drawing.Point(32, 64)
        Me.rdoKojin.Name = "rdoKojin"
        Me.rdoKojin.Size = New System.Drawing.Size(140, 20)
        Me.rdoKojin.TabIndex = 2
        Me.rdoKojin.Text = "個人申告"
        '
        'rdoHojin
        '
        Me.rdoHojin.Checked = True
        Me.rdoHojin.Location = New System.Drawing.Point(32, 32)
        Me.rdoHojin.Name = "rdoHojin"
        Me.rdoHojin.Size = New System.Drawing.Size(144, 20)
        Me.rdoHojin.TabIndex = 1
        Me.rdoHojin.TabStop = True
        Me.rdoHojin.Text = "法人申告"
        '
        'rdoNky
        '
        Me.rdoNky.Location = New System.Drawing.Point(32, 128)
        Me.rdoNky.Name = "rdoNky"
        Me.rdoNky.Size = New System.Drawing.Size(136, 20)
        Me.rdoNky.TabIndex = 4
        Me.rdoNky.Text = "給与計算"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(484, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 124)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "初めてこの画面を編集する開発者へ：本画面はfrmCmmTransferWizard画面と連携しております。安易にコ" & _
            "ントロール名を変えたりコントロール自体を変えたりしないよう、注意してください。"
        Me.Label1.Visible = False
        '
        'pnlKigyoInfo
        '
        Me.pnlKigyoInfo.Controls.Add(Me.lblKigyoInfo3)
        Me.pnlKigyoInfo.Controls.Add(Me.lblKigyoInfo2)
        Me.pnlKigyoInfo.Controls.Add(Me.lblKigyoInfo1)
        Me.pnlKigyoInfo.Location = New System.Drawing.Point(16, 210)
        Me.pnlKigyoInfo.Name = "pnlKigyoInfo"
        Me.pnlKigyoInfo.Size = New System.Drawing.Size(428, 99)
        Me.pnlKigyoInfo.TabIndex = 14
        Me.pnlKigyoInfo.Visible = False
        '
        'lblKigyoInfo3
        '
        Me.lblKigyoInfo3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKigyoInfo3.Location = New System.Drawing.Point(12, 56)
        Me.lblKigyoInfo3.Name = "lblKigyoInfo3"
        Me.lblKigyoInfo3.Size = New System.Drawing.Size(382, 23)
        Me.lblKigyoInfo3.TabIndex = 2
        Me.lblKigyoInfo3.Text = "　・「個人」のデータの場合は、「個人申告」を選択してください。"
        '
        'lblKigyoInfo2
        '
        Me.lblKigyoInfo2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKigyoInfo2.Location = New System.Drawing.Point(12, 34)
        Me.lblKigyoInfo2.Name = "lblKigyoInfo2"
        Me.lblKigyoInfo2.Size = New System.Drawing.Size(382, 23)
        Me.lblKigyoInfo2.TabIndex = 1
        Me.lblKigyoInfo2.Text = "　・「法人」のデータの場合は、「法人申告」を選択してください。"
        '
        'lblKigyoInfo1
        '
        Me.lblKigyoInfo1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKigyoInfo1.Location = New System.Drawing.Point(12, 12)
        Me.lblKigyoInfo1.Name = "lblKigyoInfo1"
        Me.lblKigyoInfo1.Size = New System.Drawing.Size(382, 23)
        Me.lblKigyoInfo1.TabIndex = 0
        Me.lblKigyoInfo1.Text = "＜『ｅ-ＰＡＰ経理』のデータを処理年度更新する場合＞"
        '
        'pnlKyuyoInfo
        '
        Me.pnlKyuyoInfo.Controls.Add(Me.lblKyuyoInfo3)
        Me.pnlKyuyoInfo.Controls.Add(Me.lblKyuyoInfo2)
        Me.pnlKyuyoInfo.Controls.Add(Me.lblKyuyoInfo1)
        Me.pnlKyuyoInfo.Location = New System.Drawing.Point(16, 309)
        Me.pnlKyuyoInfo.Name = "pnlKyuyoInfo"
        Me.pnlKyuyoInfo.Size = New System.Drawing.Size(428, 99)
        Me.pnlKyuyoInfo.TabIndex = 14
        Me.pnlKyuyoInfo.Visible = False
        '
        'lblKyuyoInfo3
        '
        Me.lblKyuyoInfo3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKyuyoInfo3.Location = New System.Drawing.Point(12, 56)
        Me.lblKyuyoInfo3.Name = "lblKyuyoInfo3"
        Me.lblKyuyoInfo3.Size = New System.Drawing.Size(382, 23)
        Me.lblKyuyoInfo3.TabIndex = 2
        Me.lblKyuyoInfo3.Text = "　「年末調整」のデータも処理年度更新してください。"
        '
        'lblKyuyoInfo2
        '
        Me.lblKyuyoInfo2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKyuyoInfo2.Location = New System.Drawing.Point(12, 34)
        Me.lblKyuyoInfo2.Name = "lblKyuyoInfo2"
        Me.lblKyuyoInfo2.Size = New System.Drawing.Size(382, 23)
        Me.lblKyuyoInfo2.TabIndex = 1
        Me.lblKyuyoInfo2.Text = "　給与計算データを年末調整に自動連動している場合は"
        '
        'lblKyuyoInfo1
        '
        Me.lblKyuyoInfo1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKyuyoInfo1.Location = New System.Drawing.Point(12, 12)
        Me.lblKyuyoInfo1.Name = "lblKyuyoInfo1"
        Me.lblKyuyoInfo1.Size = New System.Drawing.Size(382, 23)
        Me.lblKyuyoInfo1.TabIndex = 0
        Me.lblKyuyoInfo1.Text = "＜『ｅ-ＰＡＰ給与計算』のデータを処理年度更新する場合＞"
        '
        'TransferShijiBusinessKbn
        '
        Me.Controls.Add(Me.pnlKigyoInfo)
        Me.Controls.Add(Me.pnlKyuyoInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpBusinessKbn)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiBusinessKbn"
        Me.Size = New System.Drawing.Size(1016, 480)
        CType(Me.grpBusinessKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBusinessKbn.ResumeLayout(False)
        Me.pnlKigyoInfo.ResumeLayout(False)
        Me.pnlKyuyoInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
