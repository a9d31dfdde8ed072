<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
Partial Class frmCmmInfo
    Inherits Framework.UI.FormBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCmmInfo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.uclFixGuide = New Framework.UI.JalnorexFixGuide
        Me.uclBaseFunction = New Framework.UI.JalnorexFunctionControl
        Me.chkInfoMidoku = New System.Windows.Forms.CheckBox
        Me.dgdInfoList = New System.Windows.Forms.DataGridView
        Me.Column101 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column102 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column103 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column104 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column105 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column106 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column107 = New System.Windows.Forms.DataGridViewLinkColumn
        Me.Column108 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AutoLoginURL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UnAutoLoginURL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column109 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column110 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column112 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.削除フラグ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column111 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboDisplayNendo = New System.Windows.Forms.ComboBox
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.picEpapCloud1 = New Framework.UI.JalnorexPictureBox
        Me.JalnorexPanel1 = New Framework.UI.JalnorexPanel
        Me.lblShogai = New System.Windows.Forms.Label
        Me.shtDLInfo2 = New System.Windows.Forms.DataGridView
        Me.PublicDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Contents = New System.Windows.Forms.DataGridViewLinkColumn
        Me.URL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblJuyoInfo = New System.Windows.Forms.Label
        Me.lblJuyoInfoTitle = New System.Windows.Forms.Label
        CType(Me.dgdInfoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.JalnorexPanel1.SuspendLayout()
        CType(Me.shtDLInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uclFixGuide
        '
        Me.uclFixGuide.ContentBackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.uclFixGuide.ContentBorderColor = System.Drawing.Color.Empty
        Me.uclFixGuide.FixGuideString = resources.GetString("uclFixGuide.FixGuideString")
        Me.uclFixGuide.Location = New System.Drawing.Point(0, 537)
        Me.uclFixGuide.Name = "uclFixGuide"
        Me.uclFixGuide.Padding = New System.Windows.Forms.Padding(1)
        Me.uclFixGuide.Size = New System.Drawing.Size(851, 75)
        Me.uclFixGuide.TabIndex = 446
        Me.uclFixGuide.TabStop = False
        Me.uclFixGuide.UseConfirmArea = False
        '
        'uclBaseFunction
        '
        Me.uclBaseFunction.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.uclBaseFunction.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uclBaseFunction.F12KeyText = "終了"
        Me.uclBaseFunction.F6KeyText = "検索"
        Me.uclBaseFunction.F8KeyText = "設定"
        Me.uclBaseFunction.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.uclBaseFunction.Location = New System.Drawing.Point(0, 612)
        Me.uclBaseFunction.Name = "uclBaseFunction"
        Me.uclBaseFunction.Size = New System.Drawing.Size(851, 38)
        Me.uclBaseFunction.TabIndex = 445
        Me.uclBaseFunction.TabStop = False
        '
        'chkInfoMidoku
        '
        Me.chkInfoMidoku.AutoSize = True
        Me.chkInfoMidoku.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.chkInfoMidoku.Location = New System.Drawing.Point(206, 219)
        Me.chkInfoMidoku.Name = "chkInfoMidoku"
        Me.chkInfoMidoku.Size = New System.Drawing.Size(111, 19)
        Me.chkInfoMidoku.TabIndex = 2
        Me.chkInfoMidoku.Text = "未読のみ表示"
        Me.chkInfoMidoku.UseVisualStyleBackColor = True
        '
        'dgdInfoList
        '
        Me.dgdInfoList.AllowUserToAddRows = False
        Me.dgdInfoList.AllowUserToDeleteRows = False
        Me.dgdInfoList.AllowUserToResizeRows = False
        Me.dgdInfoList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgdInfoList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgdInfoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgdInfoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgdInfoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column101, Me.Column102, Me.Column103, Me.Column104, Me.Column105, Me.Column106, Me.Column107, Me.Column108, Me.AutoLoginURL, Me.UnAutoLoginURL, Me.Column109, Me.Column110, Me.Column112, Me.削除フラグ, Me.Column111})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgdInfoList.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgdInfoList.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.dgdInfoList.Location = New System.Drawing.Point(19, 244)
        Me.dgdInfoList.MultiSelect = False
        Me.dgdInfoList.Name = "dgdInfoList"
        Me.dgdInfoList.RowHeadersVisible = False
        Me.dgdInfoList.RowTemplate.Height = 25
        Me.dgdInfoList.Size = New System.Drawing.Size(818, 291)
        Me.dgdInfoList.TabIndex = 4
        '
        'Column101
        '
        Me.Column101.DataPropertyName = "NewsID"
        Me.Column101.HeaderText = "お知らせID"
        Me.Column101.Name = "Column101"
        Me.Column101.Visible = False
        '
        'Column102
        '
        Me.Column102.DataPropertyName = "MidokuFlg_Disp"
        Me.Column102.HeaderText = ""
        Me.Column102.Name = "Column102"
        Me.Column102.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column102.Width = 25
        '
        'Column103
        '
        Me.Column103.DataPropertyName = "MidokuFlg"
        Me.Column103.HeaderText = "未読（データ）"
        Me.Column103.Name = "Column103"
        Me.Column103.Visible = False
        '
        'Column104
        '
        Me.Column104.DataPropertyName = "NewFlg_Disp"
        Me.Column104.HeaderText = ""
        Me.Column104.Name = "Column104"
        Me.Column104.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column104.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column104.Width = 25
        '
        'Column105
        '
        Me.Column105.DataPropertyName = "NewFlg"
        Me.Column105.HeaderText = "新着（データ）"
        Me.Column105.Name = "Column105"
        Me.Column105.Visible = False
        '
        'Column106
        '
        Me.Column106.DataPropertyName = "PublicDate"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column106.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column106.HeaderText = "日付"
        Me.Column106.Name = "Column106"
        Me.Column106.ReadOnly = True
        Me.Column106.Width = 90
        '
        'Column107
        '
        Me.Column107.DataPropertyName = "NewsName"
        Me.Column107.HeaderText = "タイトル"
        Me.Column107.Name = "Column107"
        Me.Column107.ReadOnly = True
        Me.Column107.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column107.Width = 540
        '
        'Column108
        '
        Me.Column108.DataPropertyName = "htmlName"
        Me.Column108.HeaderText = "URL"
        Me.Column108.Name = "Column108"
        Me.Column108.Visible = False
        '
        'AutoLoginURL
        '
        Me.AutoLoginURL.DataPropertyName = "AutoLoginURL"
        Me.AutoLoginURL.HeaderText = "自動ログインURL"
        Me.AutoLoginURL.Name = "AutoLoginURL"
        Me.AutoLoginURL.Visible = False
        '
        'UnAutoLoginURL
        '
        Me.UnAutoLoginURL.DataPropertyName = "UnAutoLoginURL"
        Me.UnAutoLoginURL.HeaderText = "未自動ログインURL"
        Me.UnAutoLoginURL.Name = "UnAutoLoginURL"
        Me.UnAutoLoginURL.Visible = False
        '
        'Column109
        '
        Me.Column109.DataPropertyName = "Category"
        Me.Column109.HeaderText = "カテゴリー"
        Me.Column109.Name = "Column109"
        Me.Column109.ReadOnly = True
        Me.Column109.Width = 110
        '
        'Column110
        '
        Me.Column110.DataPropertyName = "UpdateTime"
        Me.Column110.HeaderText = "更新日"
        Me.Column110.Name = "Column110"
        Me.Column110.Visible = False
        '
        'Column112
        '
        Me.Column112.DataPropertyName = "ChangeKidokuFlg"
        Me.Column112.HeaderText = "既読判定"
        Me.Column112.Name = "Column112"
        Me.Column112.Visible = False
        '
        '削除フラグ
        '
        Me.削除フラグ.DataPropertyName = "DeleteFlg"
        Me.削除フラグ.HeaderText = "削除フラグ"
        Me.削除フラグ.Name = "削除フラグ"
        Me.削除フラグ.Visible = False
        '
        'Column111
        '
        Me.Column111.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column111.DataPropertyName = "colChosei"
        Me.Column111.HeaderText = ""
        Me.Column111.Name = "Column111"
        Me.Column111.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 219)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 450
        Me.Label1.Text = "表示年"
        '
        'cboDisplayNendo
        '
        Me.cboDisplayNendo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayNendo.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDisplayNendo.FormattingEnabled = True
        Me.cboDisplayNendo.Location = New System.Drawing.Point(74, 215)
        Me.cboDisplayNendo.Name = "cboDisplayNendo"
        Me.cboDisplayNendo.Size = New System.Drawing.Size(109, 23)
        Me.cboDisplayNendo.TabIndex = 1
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Items.AddRange(New Object() {"すべて表示", "システムニュース", "教育ニュース", "テクニカルニュース"})
        Me.cboCategory.Location = New System.Drawing.Point(683, 215)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(154, 23)
        Me.cboCategory.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(597, 219)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 15)
        Me.Label2.TabIndex = 449
        Me.Label2.Text = "カテゴリー別"
        '
        'picEpapCloud1
        '
        Me.picEpapCloud1.BackColor = System.Drawing.Color.Transparent
        Me.picEpapCloud1.BorderShadowColor = System.Drawing.Color.Empty
        Me.picEpapCloud1.Image = CType(resources.GetObject("picEpapCloud1.Image"), Object)
        Me.picEpapCloud1.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picEpapCloud1.Location = New System.Drawing.Point(4, 3)
        Me.picEpapCloud1.Name = "picEpapCloud1"
        Me.picEpapCloud1.Size = New System.Drawing.Size(222, 47)
        Me.picEpapCloud1.TabIndex = 453
        '
        'JalnorexPanel1
        '
        Me.JalnorexPanel1.BackColor = System.Drawing.Color.White
        Me.JalnorexPanel1.BackgroundImage = CType(resources.GetObject("JalnorexPanel1.BackgroundImage"), System.Drawing.Image)
        Me.JalnorexPanel1.Controls.Add(Me.picEpapCloud1)
        Me.JalnorexPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.JalnorexPanel1.Location = New System.Drawing.Point(0, 0)
        Me.JalnorexPanel1.Name = "JalnorexPanel1"
        Me.JalnorexPanel1.Size = New System.Drawing.Size(851, 54)
        Me.JalnorexPanel1.TabIndex = 456
        '
        'lblShogai
        '
        Me.lblShogai.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShogai.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblShogai.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblShogai.Location = New System.Drawing.Point(586, 72)
        Me.lblShogai.Name = "lblShogai"
        Me.lblShogai.Size = New System.Drawing.Size(251, 29)
        Me.lblShogai.TabIndex = 460
        Me.lblShogai.Text = "【システム不具合発生】"
        Me.lblShogai.Visible = False
        '
        'shtDLInfo2
        '
        Me.shtDLInfo2.AllowUserToAddRows = False
        Me.shtDLInfo2.AllowUserToDeleteRows = False
        Me.shtDLInfo2.AllowUserToResizeColumns = False
        Me.shtDLInfo2.AllowUserToResizeRows = False
        Me.shtDLInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.shtDLInfo2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.shtDLInfo2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.shtDLInfo2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.shtDLInfo2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.shtDLInfo2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PublicDate, Me.Contents, Me.URL})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.shtDLInfo2.DefaultCellStyle = DataGridViewCellStyle15
        Me.shtDLInfo2.Location = New System.Drawing.Point(19, 104)
        Me.shtDLInfo2.MultiSelect = False
        Me.shtDLInfo2.Name = "shtDLInfo2"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.shtDLInfo2.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.shtDLInfo2.RowHeadersVisible = False
        Me.shtDLInfo2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        Me.shtDLInfo2.RowTemplate.Height = 25
        Me.shtDLInfo2.Size = New System.Drawing.Size(818, 99)
        Me.shtDLInfo2.TabIndex = 0
        '
        'PublicDate
        '
        Me.PublicDate.DataPropertyName = "PublicDate"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle17.Format = "d"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.PublicDate.DefaultCellStyle = DataGridViewCellStyle17
        Me.PublicDate.HeaderText = "公開日"
        Me.PublicDate.Name = "PublicDate"
        Me.PublicDate.ReadOnly = True
        Me.PublicDate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PublicDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PublicDate.Width = 90
        '
        'Contents
        '
        Me.Contents.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Contents.DataPropertyName = "Contents"
        DataGridViewCellStyle18.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Contents.DefaultCellStyle = DataGridViewCellStyle18
        Me.Contents.HeaderText = "緊急のお知らせ"
        Me.Contents.Name = "Contents"
        Me.Contents.ReadOnly = True
        Me.Contents.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'URL
        '
        Me.URL.DataPropertyName = "URL"
        Me.URL.HeaderText = "URL"
        Me.URL.Name = "URL"
        Me.URL.ReadOnly = True
        Me.URL.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.URL.Visible = False
        '
        'lblJuyoInfo
        '
        Me.lblJuyoInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.lblJuyoInfo.Location = New System.Drawing.Point(16, 82)
        Me.lblJuyoInfo.Name = "lblJuyoInfo"
        Me.lblJuyoInfo.Size = New System.Drawing.Size(391, 19)
        Me.lblJuyoInfo.TabIndex = 458
        Me.lblJuyoInfo.Text = "緊急のお知らせはありません。"
        '
        'lblJuyoInfoTitle
        '
        Me.lblJuyoInfoTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblJuyoInfoTitle.Location = New System.Drawing.Point(16, 61)
        Me.lblJuyoInfoTitle.Name = "lblJuyoInfoTitle"
        Me.lblJuyoInfoTitle.Size = New System.Drawing.Size(150, 21)
        Me.lblJuyoInfoTitle.TabIndex = 457
        Me.lblJuyoInfoTitle.Text = "※緊急のお知らせ"
        '
        'frmCmmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 650)
        Me.Controls.Add(Me.lblShogai)
        Me.Controls.Add(Me.shtDLInfo2)
        Me.Controls.Add(Me.lblJuyoInfo)
        Me.Controls.Add(Me.lblJuyoInfoTitle)
        Me.Controls.Add(Me.JalnorexPanel1)
        Me.Controls.Add(Me.chkInfoMidoku)
        Me.Controls.Add(Me.dgdInfoList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDisplayNendo)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uclFixGuide)
        Me.Controls.Add(Me.uclBaseFunction)
        Me.Name = "frmCmmInfo"
        Me.Text = "お知らせ情報"
        CType(Me.dgdInfoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.JalnorexPanel1.ResumeLayout(False)
        CType(Me.shtDLInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uclFixGuide As Framework.UI.JalnorexFixGuide
    Friend WithEvents uclBaseFunction As Framework.UI.JalnorexFunctionControl
    Friend WithEvents chkInfoMidoku As System.Windows.Forms.CheckBox
    Friend WithEvents dgdInfoList As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDisplayNendo As System.Windows.Forms.ComboBox
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents picEpapCloud1 As Framework.UI.JalnorexPictureBox
    Friend WithEvents JalnorexPanel1 As Framework.UI.JalnorexPanel
    Friend WithEvents Column101 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column102 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column103 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column104 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column105 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column106 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column107 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Column108 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AutoLoginURL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UnAutoLoginURL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column109 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column110 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column112 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 削除フラグ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column111 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblShogai As System.Windows.Forms.Label
    Friend WithEvents shtDLInfo2 As System.Windows.Forms.DataGridView
    Friend WithEvents lblJuyoInfo As System.Windows.Forms.Label
    Friend WithEvents lblJuyoInfoTitle As System.Windows.Forms.Label
    Friend WithEvents PublicDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Contents As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents URL As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
