Partial Class frmCmmConfirmReception
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexLabel9 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel10 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel11 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel12 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel13 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel14 As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoKomonsakiIDTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoKomonsakiNameTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoJigyoNendoTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiKomonsakiIDTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiKomonsakiNameTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiJigyoNendoTitle As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoKomonsakiID As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoKomonsakiName As Framework.UI.JalnorexLabel
    Friend WithEvents lblMotoJigyoNendo As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiKomonsakiID As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiKomonsakiName As Framework.UI.JalnorexLabel
    Friend WithEvents lblSakiJigyoNendo As Framework.UI.JalnorexLabel
    Friend WithEvents lblConfirmMsg As Framework.UI.JalnorexLabel
    Friend WithEvents btnYes As Framework.UI.JalnorexButton
    Friend WithEvents btnNo As Framework.UI.JalnorexButton
    Friend WithEvents chkAllDirections As Framework.UI.JalnorexCheckEditor

    '注: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMotoTitle = New Framework.UI.JalnorexLabel
        Me.lblMotoKomonsakiIDTitle = New Framework.UI.JalnorexLabel
        Me.lblMotoKomonsakiNameTitle = New Framework.UI.JalnorexLabel
        Me.lblMotoJigyoNendoTitle = New Framework.UI.JalnorexLabel
        Me.lblSakiTitle = New Framework.UI.JalnorexLabel
        Me.lblSakiKomonsakiIDTitle = New Framework.UI.JalnorexLabel
        Me.lblSakiKomonsakiNameTitle = New Framework.UI.JalnorexLabel
        Me.lblSakiJigyoNendoTitle = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel9 = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel10 = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel11 = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel12 = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel13 = New Framework.UI.JalnorexLabel
        Me.JalnorexLabel14 = New Framework.UI.JalnorexLabel
        Me.lblMotoKomonsakiID = New Framework.UI.JalnorexLabel
        Me.lblMotoKomonsakiName = New Framework.UI.JalnorexLabel
        Me.lblMotoJigyoNendo = New Framework.UI.JalnorexLabel
        Me.lblSakiKomonsakiID = New Framework.UI.JalnorexLabel
        Me.lblSakiKomonsakiName = New Framework.UI.JalnorexLabel
        Me.lblSakiJigyoNendo = New Framework.UI.JalnorexLabel
        Me.btnYes = New Framework.UI.JalnorexButton
        Me.btnNo = New Framework.UI.JalnorexButton
        Me.chkAllDirections = New Framework.UI.JalnorexCheckEditor
        Me.lblConfirmMsg = New Framework.UI.JalnorexLabel
        CType(Me.chkAllDirections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMotoTitle
        '
        Me.lblMotoTitle.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoTitle.Location = New System.Drawing.Point(30, 10)
        Me.lblMotoTitle.Name = "lblMotoTitle"
        Me.lblMotoTitle.Size = New System.Drawing.Size(120, 25)
        Me.lblMotoTitle.TabIndex = 16
        Me.lblMotoTitle.Text = "<<取込元>>"
        '
        'lblMotoKomonsakiIDTitle
        '
        Me.lblMotoKomonsakiIDTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoKomonsakiIDTitle.Location = New System.Drawing.Point(60, 40)
        Me.lblMotoKomonsakiIDTitle.Name = "lblMotoKomonsakiIDTitle"
        Me.lblMotoKomonsakiIDTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblMotoKomonsakiIDTitle.TabIndex = 17
        Me.lblMotoKomonsakiIDTitle.Text = "顧問先番号"
        '
        'lblMotoKomonsakiNameTitle
        '
        Me.lblMotoKomonsakiNameTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoKomonsakiNameTitle.Location = New System.Drawing.Point(60, 70)
        Me.lblMotoKomonsakiNameTitle.Name = "lblMotoKomonsakiNameTitle"
        Me.lblMotoKomonsakiNameTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblMotoKomonsakiNameTitle.TabIndex = 18
        Me.lblMotoKomonsakiNameTitle.Text = "顧問先名称"
        '
        'lblMotoJigyoNendoTitle
        '
        Me.lblMotoJigyoNendoTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoJigyoNendoTitle.Location = New System.Drawing.Point(60, 100)
        Me.lblMotoJigyoNendoTitle.Name = "lblMotoJigyoNendoTitle"
        Me.lblMotoJigyoNendoTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblMotoJigyoNendoTitle.TabIndex = 19
        Me.lblMotoJigyoNendoTitle.Text = "事業年度"
        Me.lblMotoJigyoNendoTitle.Visible = False
        '
        'lblSakiTitle
        '
        Me.lblSakiTitle.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiTitle.Location = New System.Drawing.Point(30, 130)
        Me.lblSakiTitle.Name = "lblSakiTitle"
        Me.lblSakiTitle.Size = New System.Drawing.Size(120, 25)
        Me.lblSakiTitle.TabIndex = 20
        Me.lblSakiTitle.Text = "<<取込先>>"
        '
        'lblSakiKomonsakiIDTitle
        '
        Me.lblSakiKomonsakiIDTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiKomonsakiIDTitle.Location = New System.Drawing.Point(60, 160)
        Me.lblSakiKomonsakiIDTitle.Name = "lblSakiKomonsakiIDTitle"
        Me.lblSakiKomonsakiIDTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblSakiKomonsakiIDTitle.TabIndex = 21
        Me.lblSakiKomonsakiIDTitle.Text = "顧問先番号"
        '
        'lblSakiKomonsakiNameTitle
        '
        Me.lblSakiKomonsakiNameTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiKomonsakiNameTitle.Location = New System.Drawing.Point(60, 190)
        Me.lblSakiKomonsakiNameTitle.Name = "lblSakiKomonsakiNameTitle"
        Me.lblSakiKomonsakiNameTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblSakiKomonsakiNameTitle.TabIndex = 22
        Me.lblSakiKomonsakiNameTitle.Text = "顧問先名称"
        '
        'lblSakiJigyoNendoTitle
        '
        Me.lblSakiJigyoNendoTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiJigyoNendoTitle.Location = New System.Drawing.Point(60, 220)
        Me.lblSakiJigyoNendoTitle.Name = "lblSakiJigyoNendoTitle"
        Me.lblSakiJigyoNendoTitle.Size = New System.Drawing.Size(100, 20)
        Me.lblSakiJigyoNendoTitle.TabIndex = 23
        Me.lblSakiJigyoNendoTitle.Text = "事業年度"
        Me.lblSakiJigyoNendoTitle.Visible = False
        '
        'JalnorexLabel9
        '
        Me.JalnorexLabel9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel9.Location = New System.Drawing.Point(170, 40)
        Me.JalnorexLabel9.Name = "JalnorexLabel9"
        Me.JalnorexLabel9.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel9.TabIndex = 24
        Me.JalnorexLabel9.Text = "："
        '
        'JalnorexLabel10
        '
        Me.JalnorexLabel10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel10.Location = New System.Drawing.Point(170, 70)
        Me.JalnorexLabel10.Name = "JalnorexLabel10"
        Me.JalnorexLabel10.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel10.TabIndex = 25
        Me.JalnorexLabel10.Text = "："
        '
        'JalnorexLabel11
        '
        Me.JalnorexLabel11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel11.Location = New System.Drawing.Point(170, 100)
        Me.JalnorexLabel11.Name = "JalnorexLabel11"
        Me.JalnorexLabel11.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel11.TabIndex = 26
        Me.JalnorexLabel11.Text = "："
        Me.JalnorexLabel11.Visible = False
        '
        'JalnorexLabel12
        '
        Me.JalnorexLabel12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel12.Location = New System.Drawing.Point(170, 160)
        Me.JalnorexLabel12.Name = "JalnorexLabel12"
        Me.JalnorexLabel12.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel12.TabIndex = 27
        Me.JalnorexLabel12.Text = "："
        '
        'JalnorexLabel13
        '
        Me.JalnorexLabel13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel13.Location = New System.Drawing.Point(170, 190)
        Me.JalnorexLabel13.Name = "JalnorexLabel13"
        Me.JalnorexLabel13.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel13.TabIndex = 28
        Me.JalnorexLabel13.Text = "："
        '
        'JalnorexLabel14
        '
        Me.JalnorexLabel14.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JalnorexLabel14.Location = New System.Drawing.Point(170, 220)
        Me.JalnorexLabel14.Name = "JalnorexLabel14"
        Me.JalnorexLabel14.Size = New System.Drawing.Size(10, 20)
        Me.JalnorexLabel14.TabIndex = 29
        Me.JalnorexLabel14.Text = "："
        Me.JalnorexLabel14.Visible = False
        '
        'lblMotoKomonsakiID
        '
        Me.lblMotoKomonsakiID.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoKomonsakiID.Location = New System.Drawing.Point(200, 40)
        Me.lblMotoKomonsakiID.Name = "lblMotoKomonsakiID"
        Me.lblMotoKomonsakiID.Size = New System.Drawing.Size(300, 20)
        Me.lblMotoKomonsakiID.TabIndex = 30
        '
        'lblMotoKomonsakiName
        '
        Me.lblMotoKomonsakiName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoKomonsakiName.Location = New System.Drawing.Point(200, 70)
        Me.lblMotoKomonsakiName.Name = "lblMotoKomonsakiName"
        Me.lblMotoKomonsakiName.Size = New System.Drawing.Size(300, 20)
        Me.lblMotoKomonsakiName.TabIndex = 31
        '
        'lblMotoJigyoNendo
        '
        Me.lblMotoJigyoNendo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMotoJigyoNendo.Location = New System.Drawing.Point(200, 100)
        Me.lblMotoJigyoNendo.Name = "lblMotoJigyoNendo"
        Me.lblMotoJigyoNendo.Size = New System.Drawing.Size(300, 20)
        Me.lblMotoJigyoNendo.TabIndex = 32
        Me.lblMotoJigyoNendo.Visible = False
        '
        'lblSakiKomonsakiID
        '
        Me.lblSakiKomonsakiID.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiKomonsakiID.Location = New System.Drawing.Point(200, 160)
        Me.lblSakiKomonsakiID.Name = "lblSakiKomonsakiID"
        Me.lblSakiKomonsakiID.Size = New System.Drawing.Size(300, 20)
        Me.lblSakiKomonsakiID.TabIndex = 33
        '
        'lblSakiKomonsakiName
        '
        Me.lblSakiKomonsakiName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiKomonsakiName.Location = New System.Drawing.Point(200, 190)
        Me.lblSakiKomonsakiName.Name = "lblSakiKomonsakiName"
        Me.lblSakiKomonsakiName.Size = New System.Drawing.Size(300, 20)
        Me.lblSakiKomonsakiName.TabIndex = 34
        '
        'lblSakiJigyoNendo
        '
        Me.lblSakiJigyoNendo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSakiJigyoNendo.Location = New System.Drawing.Point(200, 220)
        Me.lblSakiJigyoNendo.Name = "lblSakiJigyoNendo"
        Me.lblSakiJigyoNendo.Size = New System.Drawing.Size(300, 20)
        Me.lblSakiJigyoNendo.TabIndex = 35
        Me.lblSakiJigyoNendo.Visible = False
        '
        'btnYes
        '
        Me.btnYes.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnYes.Location = New System.Drawing.Point(136, 320)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(100, 30)
        Me.btnYes.TabIndex = 36
        Me.btnYes.Text = "はい"
        Me.btnYes.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnNo
        '
        Me.btnNo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnNo.Location = New System.Drawing.Point(320, 320)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(100, 30)
        Me.btnNo.TabIndex = 37
        Me.btnNo.Text = "いいえ"
        Me.btnNo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'chkAllDirections
        '
        Me.chkAllDirections.Location = New System.Drawing.Point(136, 360)
        Me.chkAllDirections.Name = "chkAllDirections"
        Me.chkAllDirections.Size = New System.Drawing.Size(330, 15)
        Me.chkAllDirections.TabIndex = 38
        Me.chkAllDirections.Text = "以降の確認メッセージも同様の指示に従う"
        '
        'lblConfirmMsg
        '
        Me.lblConfirmMsg.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblConfirmMsg.Location = New System.Drawing.Point(64, 248)
        Me.lblConfirmMsg.Name = "lblConfirmMsg"
        Me.lblConfirmMsg.Size = New System.Drawing.Size(416, 52)
        Me.lblConfirmMsg.TabIndex = 39
        Me.lblConfirmMsg.Text = "取込先に何も表示されていない場合は、新規で顧問先が作成されることになります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "取込処理をおこないます。よろしいで" & _
            "しょうか？"
        '
        'frmCmmConfirmReception
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(542, 384)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblConfirmMsg)
        Me.Controls.Add(Me.chkAllDirections)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.lblSakiJigyoNendo)
        Me.Controls.Add(Me.lblSakiKomonsakiName)
        Me.Controls.Add(Me.lblSakiKomonsakiID)
        Me.Controls.Add(Me.lblMotoJigyoNendo)
        Me.Controls.Add(Me.lblMotoKomonsakiName)
        Me.Controls.Add(Me.lblMotoKomonsakiID)
        Me.Controls.Add(Me.JalnorexLabel14)
        Me.Controls.Add(Me.JalnorexLabel13)
        Me.Controls.Add(Me.JalnorexLabel12)
        Me.Controls.Add(Me.JalnorexLabel11)
        Me.Controls.Add(Me.JalnorexLabel10)
        Me.Controls.Add(Me.JalnorexLabel9)
        Me.Controls.Add(Me.lblSakiJigyoNendoTitle)
        Me.Controls.Add(Me.lblSakiKomonsakiNameTitle)
        Me.Controls.Add(Me.lblSakiKomonsakiIDTitle)
        Me.Controls.Add(Me.lblSakiTitle)
        Me.Controls.Add(Me.lblMotoJigyoNendoTitle)
        Me.Controls.Add(Me.lblMotoKomonsakiNameTitle)
        Me.Controls.Add(Me.lblMotoKomonsakiIDTitle)
        Me.Controls.Add(Me.lblMotoTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCmmConfirmReception"
        Me.Text = "取込処理確認"
        CType(Me.chkAllDirections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
