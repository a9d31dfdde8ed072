<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferShijiHojin
    Inherits Jalnorex.Ixvorio.Common.UI.CmmTransferShijiBase

    'UserControl は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは、コンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。
    'コード エディタを使用して変更しないでください。
    Friend WithEvents chkZai As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkHts As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkKus As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkJgs As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkGsk As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents optShiji As Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet
    Friend WithEvents JalnorexGroupBox1 As Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkShz As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents chkHtt As Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor
    Friend WithEvents lblHojinInfo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHojinInfo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHojinInfo3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents btnKusSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents btnHtsSettei As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents lblKamokuInfo1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKamokuInfo4 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKamokuInfo3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblKamokuInfo2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblHojinInfo4 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.chkZai = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkHts = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkKus = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkJgs = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkGsk = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.JalnorexGroupBox1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox()
        Me.btnKusSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.btnHtsSettei = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton()
        Me.chkHtt = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.chkShz = New Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHojinInfo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHojinInfo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHojinInfo3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblHojinInfo4 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKamokuInfo1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKamokuInfo4 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKamokuInfo3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        Me.lblKamokuInfo2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel()
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJgs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexGroupBox1.SuspendLayout()
        CType(Me.chkHtt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkZai
        '
        Me.chkZai.Location = New System.Drawing.Point(32, 28)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(136, 32)
        Me.chkZai.TabIndex = 1
        Me.chkZai.Text = "財務会計"
        '
        'chkHts
        '
        Me.chkHts.Location = New System.Drawing.Point(32, 60)
        Me.chkHts.Name = "chkHts"
        Me.chkHts.Size = New System.Drawing.Size(136, 32)
        Me.chkHts.TabIndex = 2
        Me.chkHts.Text = "法人税・地方税"
        '
        'chkKus
        '
        Me.chkKus.Location = New System.Drawing.Point(32, 92)
        Me.chkKus.Name = "chkKus"
        Me.chkKus.Size = New System.Drawing.Size(136, 32)
        Me.chkKus.TabIndex = 3
        Me.chkKus.Text = "科目内訳書"
        '
        'chkJgs
        '
        Me.chkJgs.Location = New System.Drawing.Point(256, 28)
        Me.chkJgs.Name = "chkJgs"
        Me.chkJgs.Size = New System.Drawing.Size(136, 32)
        Me.chkJgs.TabIndex = 4
        Me.chkJgs.Text = "概況書"
        '
        'chkGsk
        '
        Me.chkGsk.Location = New System.Drawing.Point(256, 60)
        Me.chkGsk.Name = "chkGsk"
        Me.chkGsk.Size = New System.Drawing.Size(136, 32)
        Me.chkGsk.TabIndex = 5
        Me.chkGsk.Text = "減価償却"
        '
        'JalnorexGroupBox1
        '
        Me.JalnorexGroupBox1.Controls.Add(Me.btnKusSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.btnHtsSettei)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkHtt)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkZai)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkHts)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkKus)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkJgs)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkGsk)
        Me.JalnorexGroupBox1.Controls.Add(Me.chkShz)
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Me.JalnorexGroupBox1.HeaderAppearance = Appearance8
        Me.JalnorexGroupBox1.Location = New System.Drawing.Point(16, 12)
        Me.JalnorexGroupBox1.Name = "JalnorexGroupBox1"
        Me.JalnorexGroupBox1.Size = New System.Drawing.Size(416, 164)
        Me.JalnorexGroupBox1.TabIndex = 11
        Me.JalnorexGroupBox1.Text = "法人申告"
        '
        'btnKusSettei
        '
        Me.btnKusSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnKusSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKusSettei.Location = New System.Drawing.Point(163, 96)
        Me.btnKusSettei.Name = "btnKusSettei"
        Me.btnKusSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnKusSettei.TabIndex = 3
        Me.btnKusSettei.TabStop = False
        Me.btnKusSettei.Text = "設定"
        Me.btnKusSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnHtsSettei
        '
        Me.btnHtsSettei.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnHtsSettei.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHtsSettei.Location = New System.Drawing.Point(163, 63)
        Me.btnHtsSettei.Name = "btnHtsSettei"
        Me.btnHtsSettei.Size = New System.Drawing.Size(60, 25)
        Me.btnHtsSettei.TabIndex = 2
        Me.btnHtsSettei.TabStop = False
        Me.btnHtsSettei.Text = "設定"
        Me.btnHtsSettei.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'chkHtt
        '
        Me.chkHtt.Location = New System.Drawing.Point(32, 124)
        Me.chkHtt.Name = "chkHtt"
        Me.chkHtt.Size = New System.Drawing.Size(136, 32)
        Me.chkHtt.TabIndex = 6
        Me.chkHtt.Text = "配当等支払調書"
        '
        'chkShz
        '
        Me.chkShz.Location = New System.Drawing.Point(256, 92)
        Me.chkShz.Name = "chkShz"
        Me.chkShz.Size = New System.Drawing.Size(136, 32)
        Me.chkShz.TabIndex = 5
        Me.chkShz.Text = "消費税"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(28, 387)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(404, 82)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "初めてこの画面を編集する開発者へ：本画面はfrmCmmTransferWizard画面と連携しております。安" & _
            "易にコントロール名を変えたりコントロール自体を変えたりしないよう、注意してください。Tran" & _
            "sferKojin, TransferNenchoも同様です。"
        Me.Label1.Visible = False
        '
        'lblHojinInfo1
        '
        Me.lblHojinInfo1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHojinInfo1.Location = New System.Drawing.Point(20, 190)
        Me.lblHojinInfo1.Name = "lblHojinInfo1"
        Me.lblHojinInfo1.Size = New System.Drawing.Size(348, 23)
        Me.lblHojinInfo1.TabIndex = 13
        Me.lblHojinInfo1.Text = "＜「法人税・地方税」の処理年度更新をおこなう場合＞"
        '
        'lblHojinInfo2
        '
        Me.lblHojinInfo2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHojinInfo2.Location = New System.Drawing.Point(24, 214)
        Me.lblHojinInfo2.Name = "lblHojinInfo2"
        Me.lblHojinInfo2.Size = New System.Drawing.Size(360, 23)
        Me.lblHojinInfo2.TabIndex = 14
        Me.lblHojinInfo2.Text = "翌期に中間申告をおこなう場合は、［Ｆ５：設定］を選択し、"
        '
        'lblHojinInfo3
        '
        Me.lblHojinInfo3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHojinInfo3.Location = New System.Drawing.Point(28, 238)
        Me.lblHojinInfo3.Name = "lblHojinInfo3"
        Me.lblHojinInfo3.Size = New System.Drawing.Size(360, 23)
        Me.lblHojinInfo3.TabIndex = 15
        Me.lblHojinInfo3.Text = "「翌期の中間申告」で""する""を選択して処理年度更新を"
        '
        'lblHojinInfo4
        '
        Me.lblHojinInfo4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHojinInfo4.Location = New System.Drawing.Point(28, 261)
        Me.lblHojinInfo4.Name = "lblHojinInfo4"
        Me.lblHojinInfo4.Size = New System.Drawing.Size(119, 23)
        Me.lblHojinInfo4.TabIndex = 16
        Me.lblHojinInfo4.Text = "おこなってください。"
        '
        'lblKamokuInfo1
        '
        Me.lblKamokuInfo1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamokuInfo1.Location = New System.Drawing.Point(20, 290)
        Me.lblKamokuInfo1.Name = "lblKamokuInfo1"
        Me.lblKamokuInfo1.Size = New System.Drawing.Size(348, 23)
        Me.lblKamokuInfo1.TabIndex = 17
        Me.lblKamokuInfo1.Text = "＜「科目内訳書」の処理年度更新をおこなう場合＞"
        '
        'lblKamokuInfo4
        '
        Me.lblKamokuInfo4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamokuInfo4.Location = New System.Drawing.Point(28, 364)
        Me.lblKamokuInfo4.Name = "lblKamokuInfo4"
        Me.lblKamokuInfo4.Size = New System.Drawing.Size(119, 23)
        Me.lblKamokuInfo4.TabIndex = 20
        Me.lblKamokuInfo4.Text = "おこなってください。"
        '
        'lblKamokuInfo3
        '
        Me.lblKamokuInfo3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamokuInfo3.Location = New System.Drawing.Point(28, 338)
        Me.lblKamokuInfo3.Name = "lblKamokuInfo3"
        Me.lblKamokuInfo3.Size = New System.Drawing.Size(404, 23)
        Me.lblKamokuInfo3.TabIndex = 19
        Me.lblKamokuInfo3.Text = "「金額欄のクリア」で""する""を選択するか、内訳書ごとに設定を"
        '
        'lblKamokuInfo2
        '
        Me.lblKamokuInfo2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamokuInfo2.Location = New System.Drawing.Point(24, 316)
        Me.lblKamokuInfo2.Name = "lblKamokuInfo2"
        Me.lblKamokuInfo2.Size = New System.Drawing.Size(408, 23)
        Me.lblKamokuInfo2.TabIndex = 18
        Me.lblKamokuInfo2.Text = "科目内訳書の金額欄をクリアする場合は、［Ｆ５：設定］を選択し、"
        '
        'TransferShijiHojin
        '
        Me.Controls.Add(Me.lblKamokuInfo4)
        Me.Controls.Add(Me.lblKamokuInfo3)
        Me.Controls.Add(Me.lblKamokuInfo2)
        Me.Controls.Add(Me.lblKamokuInfo1)
        Me.Controls.Add(Me.lblHojinInfo4)
        Me.Controls.Add(Me.lblHojinInfo3)
        Me.Controls.Add(Me.lblHojinInfo2)
        Me.Controls.Add(Me.lblHojinInfo1)
        Me.Controls.Add(Me.JalnorexGroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "TransferShijiHojin"
        Me.Size = New System.Drawing.Size(476, 480)
        CType(Me.chkZai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJgs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGsk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JalnorexGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexGroupBox1.ResumeLayout(False)
        CType(Me.chkHtt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
