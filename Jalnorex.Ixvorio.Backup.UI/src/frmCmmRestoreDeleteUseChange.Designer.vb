Partial Class frmCmmRestoreDeleteUseChange
    Inherits Framework.UI.FormBase

    Friend WithEvents btnCancel As Framework.UI.JalnorexButton
    Friend WithEvents btnOK As Framework.UI.JalnorexButton
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gpbRestore As Framework.UI.JalnorexGroupBox
    Friend WithEvents optRestoreSelect As Framework.UI.JalnorexOptionSet
    Friend WithEvents gpbDelete As Framework.UI.JalnorexGroupBox
    Friend WithEvents optDeleteSelect As Framework.UI.JalnorexOptionSet

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Appearance2 = New Infragistics.Win.Appearance
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.gpbRestore = New Framework.UI.JalnorexGroupBox()
        Me.optRestoreSelect = New Framework.UI.JalnorexOptionSet()
        Me.gpbDelete = New Framework.UI.JalnorexGroupBox()
        Me.optDeleteSelect = New Framework.UI.JalnorexOptionSet()
        Me.btnCancel = New Framework.UI.JalnorexButton()
        Me.btnOK = New Framework.UI.JalnorexButton()
        CType(Me.gpbRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbRestore.SuspendLayout()
        CType(Me.optRestoreSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpbDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbDelete.SuspendLayout()
        CType(Me.optDeleteSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbRestore
        '
        Me.gpbRestore.Controls.Add(Me.optRestoreSelect)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Me.gpbRestore.HeaderAppearance = Appearance1
        Me.gpbRestore.Location = New System.Drawing.Point(32, 16)
        Me.gpbRestore.Name = "gpbRestore"
        Me.gpbRestore.Size = New System.Drawing.Size(464, 72)
        Me.gpbRestore.TabIndex = 1
        Me.gpbRestore.Text = "復旧処理"
        '
        'optRestoreSelect
        '
        Me.optRestoreSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "使用する"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "使用しない"
        Me.optRestoreSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optRestoreSelect.ItemSpacingHorizontal = 100
        Me.optRestoreSelect.Location = New System.Drawing.Point(72, 32)
        Me.optRestoreSelect.Name = "optRestoreSelect"
        Me.optRestoreSelect.Size = New System.Drawing.Size(272, 24)
        Me.optRestoreSelect.TabIndex = 1
        '
        'gpbDelete
        '
        Me.gpbDelete.Controls.Add(Me.optDeleteSelect)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Me.gpbDelete.HeaderAppearance = Appearance2
        Me.gpbDelete.Location = New System.Drawing.Point(32, 96)
        Me.gpbDelete.Name = "gpbDelete"
        Me.gpbDelete.Size = New System.Drawing.Size(464, 72)
        Me.gpbDelete.TabIndex = 2
        Me.gpbDelete.Text = "削除処理"
        Me.gpbDelete.UseMnemonic = False
        '
        'optDeleteSelect
        '
        Me.optDeleteSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem3.DataValue = "Default Item"
        ValueListItem3.DisplayText = "使用する"
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem4.DisplayText = "使用しない"
        Me.optDeleteSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optDeleteSelect.ItemSpacingHorizontal = 100
        Me.optDeleteSelect.Location = New System.Drawing.Point(72, 32)
        Me.optDeleteSelect.Name = "optDeleteSelect"
        Me.optDeleteSelect.Size = New System.Drawing.Size(272, 24)
        Me.optDeleteSelect.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ExecuteEnterClick = False
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(408, 192)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnOK
        '
        Me.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ExecuteEnterClick = False
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(308, 192)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 28)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmCmmRestoreDeleteUseChange
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(528, 238)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gpbDelete)
        Me.Controls.Add(Me.gpbRestore)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.FormID = "frmCmmRestoreDeleteUseChange"
        Me.MaximizeBox = False
        Me.Name = "frmCmmRestoreDeleteUseChange"
        Me.Text = "復旧・削除処理使用切替"
        CType(Me.gpbRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbRestore.ResumeLayout(False)
        CType(Me.optRestoreSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpbDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDelete.ResumeLayout(False)
        CType(Me.optDeleteSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
