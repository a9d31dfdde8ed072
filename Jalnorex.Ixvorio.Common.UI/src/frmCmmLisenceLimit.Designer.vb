Partial Class frmCmmLisenceLimit
#Region "Windows フォーム デザイナで必要です。"

    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexPanel1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
    Friend WithEvents lblMessage1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblMessage2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblMessage3 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblMessage4 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents pic1 As Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
    Friend WithEvents btnOk As Jalnorex.Ixvorio.Framework.UI.JalnorexButton
    Friend WithEvents Sheet1 As Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
    Friend WithEvents lblCloudChuki1 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblCloudChuki2 As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents lblChukiBackColor As Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

#End Region

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim l As New Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmLisenceLimit))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pic1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPictureBox
        Me.JalnorexPanel1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexPanel
        Me.lblMessage4 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblMessage3 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblMessage2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblMessage1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.btnOk = New Jalnorex.Ixvorio.Framework.UI.JalnorexButton
        Me.Sheet1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexMultiRowSheetEx
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCloudChuki1 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblCloudChuki2 = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.lblChukiBackColor = New Jalnorex.Ixvorio.Framework.UI.JalnorexLabel
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic1
        '
        Me.pic1.BorderShadowColor = System.Drawing.Color.Empty
        Me.pic1.Location = New System.Drawing.Point(16, 32)
        Me.pic1.Name = "pic1"
        Me.pic1.ScaleImage = Infragistics.Win.ScaleImage.OnlyWhenNeeded
        Me.pic1.Size = New System.Drawing.Size(32, 32)
        Me.pic1.TabIndex = 0
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.Transparent
        Me.JalnorexPanel1.Controls.Add(Me.lblMessage4)
        Me.JalnorexPanel1.Controls.Add(Me.lblMessage3)
        Me.JalnorexPanel1.Controls.Add(Me.lblMessage2)
        Me.JalnorexPanel1.Controls.Add(Me.lblMessage1)
        Me.JalnorexPanel1.Location = New System.Drawing.Point(56, 8)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(440, 80)
        Me.JalnorexPanel1.TabIndex = 2
        '
        'lblMessage4
        '
        Me.lblMessage4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage4.Location = New System.Drawing.Point(8, 62)
        Me.lblMessage4.Name = "lblMessage4"
        Me.lblMessage4.Size = New System.Drawing.Size(424, 16)
        Me.lblMessage4.TabIndex = 3
        Me.lblMessage4.Text = "以下のシステムの契約期限が近づいています。"
        '
        'lblMessage3
        '
        Me.lblMessage3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage3.Location = New System.Drawing.Point(8, 43)
        Me.lblMessage3.Name = "lblMessage3"
        Me.lblMessage3.Size = New System.Drawing.Size(424, 16)
        Me.lblMessage3.TabIndex = 2
        Me.lblMessage3.Text = "担当の当社営業所までご連絡ください。"
        '
        'lblMessage2
        '
        Me.lblMessage2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage2.Location = New System.Drawing.Point(8, 25)
        Me.lblMessage2.Name = "lblMessage2"
        Me.lblMessage2.Size = New System.Drawing.Size(424, 16)
        Me.lblMessage2.TabIndex = 1
        Me.lblMessage2.Text = "ご利用を継続される場合は、システムライセンスの更新が必要です。"
        '
        'lblMessage1
        '
        Me.lblMessage1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage1.Location = New System.Drawing.Point(8, 7)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(424, 16)
        Me.lblMessage1.TabIndex = 0
        Me.lblMessage1.Text = "以下のシステムの契約期限が近づいています。"
        '
        'btnOk
        '
        Me.btnOk.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOk.Location = New System.Drawing.Point(408, 340)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 30)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Sheet1
        '
        Me.Sheet1.ActiveBorder = New GrapeCity.Win.ElTabelle.BorderLine(System.Drawing.Color.White, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin)
        Me.Sheet1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Sheet1.CustomToolTipInfo = l
        Me.Sheet1.Data = CType(resources.GetObject("Sheet1.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.Sheet1.EditType = GrapeCity.Win.ElTabelle.EditType.RichText
        Me.Sheet1.ExitOnArrows = True
        Me.Sheet1.GrayAreaColor = System.Drawing.Color.White
        Me.Sheet1.Location = New System.Drawing.Point(56, 88)
        Me.Sheet1.Name = "Sheet1"
        Me.Sheet1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Sheet1.SelectableArea = GrapeCity.Win.ElTabelle.SelectableArea.DataArea
        Me.Sheet1.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.RowRange
        Me.Sheet1.Size = New System.Drawing.Size(440, 240)
        Me.Sheet1.TabIndex = 4
        Me.Sheet1.TabStop = False
        Me.Sheet1.ToolTipDisplayPositionLowerRate = New Decimal(New Integer() {0, 0, 0, 0})
        Me.Sheet1.ViewMode = GrapeCity.Win.ElTabelle.MViewMode.Control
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
        'lblCloudChuki1
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblCloudChuki1.Appearance = Appearance1
        Me.lblCloudChuki1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudChuki1.Location = New System.Drawing.Point(59, 337)
        Me.lblCloudChuki1.Name = "lblCloudChuki1"
        Me.lblCloudChuki1.Size = New System.Drawing.Size(333, 14)
        Me.lblCloudChuki1.TabIndex = 5
        Me.lblCloudChuki1.Text = "※お客様が上記システムを解約された場合も、このメッセージが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblCloudChuki2
        '
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblCloudChuki2.Appearance = Appearance2
        Me.lblCloudChuki2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudChuki2.Location = New System.Drawing.Point(73, 353)
        Me.lblCloudChuki2.Name = "lblCloudChuki2"
        Me.lblCloudChuki2.Size = New System.Drawing.Size(153, 14)
        Me.lblCloudChuki2.TabIndex = 6
        Me.lblCloudChuki2.Text = "表示されることがあります。"
        '
        'lblChukiBackColor
        '
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.lblChukiBackColor.Appearance = Appearance3
        Me.lblChukiBackColor.Location = New System.Drawing.Point(56, 333)
        Me.lblChukiBackColor.Name = "lblChukiBackColor"
        Me.lblChukiBackColor.Size = New System.Drawing.Size(342, 37)
        Me.lblChukiBackColor.TabIndex = 7
        '
        'frmCmmLisenceLimit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(520, 382)
        Me.Controls.Add(Me.lblCloudChuki2)
        Me.Controls.Add(Me.lblCloudChuki1)
        Me.Controls.Add(Me.Sheet1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.lblChukiBackColor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCmmLisenceLimit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ライセンスの有効期限を確認してください。"
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
