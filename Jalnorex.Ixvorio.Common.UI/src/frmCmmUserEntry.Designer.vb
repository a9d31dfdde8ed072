<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCmmUserEntry
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents JalnorexLabel1 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel2 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel3 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel4 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexLabel5 As Framework.UI.JalnorexLabel
    Friend WithEvents JalnorexButton1 As Framework.UI.JalnorexButton
    Friend WithEvents JalnorexButton2 As Framework.UI.JalnorexButton
    Friend WithEvents txtUserID As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserName As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtUserRyakusyo As Framework.UI.JalnorexTextEditor
    Friend WithEvents txtPassword As Framework.UI.JalnorexTextEditor
    Friend WithEvents optPermissionSelect As Framework.UI.JalnorexOptionSet
    Friend WithEvents btnInputHojyo As Framework.UI.JalnorexButton
    Friend WithEvents optClient As Framework.UI.JalnorexRadioButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim optPermissionSelect_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.JalnorexLabel1 = New Framework.UI.JalnorexLabel()
        Me.JalnorexLabel2 = New Framework.UI.JalnorexLabel()
        Me.JalnorexLabel3 = New Framework.UI.JalnorexLabel()
        Me.JalnorexLabel4 = New Framework.UI.JalnorexLabel()
        Me.JalnorexLabel5 = New Framework.UI.JalnorexLabel()
        Me.JalnorexButton1 = New Framework.UI.JalnorexButton()
        Me.JalnorexButton2 = New Framework.UI.JalnorexButton()
        Me.optPermissionSelect = New Framework.UI.JalnorexOptionSet()
        Me.txtUserID = New Framework.UI.JalnorexTextEditor()
        Me.txtUserName = New Framework.UI.JalnorexTextEditor()
        Me.txtUserRyakusyo = New Framework.UI.JalnorexTextEditor()
        Me.txtPassword = New Framework.UI.JalnorexTextEditor()
        Me.btnInputHojyo = New Framework.UI.JalnorexButton()
        Me.optClient = New Framework.UI.JalnorexRadioButton()
        CType(Me.optPermissionSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserRyakusyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JalnorexLabel1
        '
        Me.JalnorexLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.JalnorexLabel1.Location = New System.Drawing.Point(72, 41)
        Me.JalnorexLabel1.Name = "JalnorexLabel1"
        Me.JalnorexLabel1.Size = New System.Drawing.Size(112, 23)
        Me.JalnorexLabel1.TabIndex = 0
        Me.JalnorexLabel1.Text = "ユーザID　　："
        '
        'JalnorexLabel2
        '
        Me.JalnorexLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.JalnorexLabel2.Location = New System.Drawing.Point(72, 73)
        Me.JalnorexLabel2.Name = "JalnorexLabel2"
        Me.JalnorexLabel2.Size = New System.Drawing.Size(112, 23)
        Me.JalnorexLabel2.TabIndex = 1
        Me.JalnorexLabel2.Text = "ユーザ名　　："
        '
        'JalnorexLabel3
        '
        Me.JalnorexLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.JalnorexLabel3.Location = New System.Drawing.Point(72, 105)
        Me.JalnorexLabel3.Name = "JalnorexLabel3"
        Me.JalnorexLabel3.Size = New System.Drawing.Size(112, 23)
        Me.JalnorexLabel3.TabIndex = 2
        Me.JalnorexLabel3.Text = "ユーザ略名　："
        '
        'JalnorexLabel4
        '
        Me.JalnorexLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
        Me.JalnorexLabel4.Location = New System.Drawing.Point(72, 137)
        Me.JalnorexLabel4.Name = "JalnorexLabel4"
        Me.JalnorexLabel4.Size = New System.Drawing.Size(112, 23)
        Me.JalnorexLabel4.TabIndex = 3
        Me.JalnorexLabel4.Text = "パスワード　："
        '
        'JalnorexLabel5
        '
        Me.JalnorexLabel5.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.JalnorexLabel5.Location = New System.Drawing.Point(72, 200)
        Me.JalnorexLabel5.Name = "JalnorexLabel5"
        Me.JalnorexLabel5.Size = New System.Drawing.Size(112, 23)
        Me.JalnorexLabel5.TabIndex = 4
        Me.JalnorexLabel5.Text = "管理者権限　　："
        '
        'JalnorexButton1
        '
        Me.JalnorexButton1.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.JalnorexButton1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.JalnorexButton1.Location = New System.Drawing.Point(408, 280)
        Me.JalnorexButton1.Name = "JalnorexButton1"
        Me.JalnorexButton1.Size = New System.Drawing.Size(80, 32)
        Me.JalnorexButton1.TabIndex = 6
        Me.JalnorexButton1.Text = "ＯＫ"
        Me.JalnorexButton1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'JalnorexButton2
        '
        Me.JalnorexButton2.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.JalnorexButton2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.JalnorexButton2.Location = New System.Drawing.Point(512, 280)
        Me.JalnorexButton2.Name = "JalnorexButton2"
        Me.JalnorexButton2.Size = New System.Drawing.Size(80, 32)
        Me.JalnorexButton2.TabIndex = 7
        Me.JalnorexButton2.Text = "キャンセル"
        Me.JalnorexButton2.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optPermissionSelect
        '
        Me.optPermissionSelect.AllowDrop = True
        optPermissionSelect_Appearance.FontData.SizeInPoints = 10.0!
        Me.optPermissionSelect.Appearance = optPermissionSelect_Appearance
        Me.optPermissionSelect.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "Default Item"
        ValueListItem1.DisplayText = "管理者権限あり　　　　"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "管理者権限なし"
        Me.optPermissionSelect.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optPermissionSelect.ItemSpacingHorizontal = 30
        Me.optPermissionSelect.Location = New System.Drawing.Point(208, 200)
        Me.optPermissionSelect.Name = "optPermissionSelect"
        Me.optPermissionSelect.Size = New System.Drawing.Size(272, 24)
        Me.optPermissionSelect.TabIndex = 5
        '
        'txtUserID
        '
        Me.txtUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserID.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtUserID.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtUserID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUserID.Location = New System.Drawing.Point(208, 40)
        Me.txtUserID.MaxLength = 15
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtUserID.Size = New System.Drawing.Size(184, 24)
        Me.txtUserID.TabIndex = 1
        '
        'txtUserName
        '
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserName.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtUserName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtUserName.Location = New System.Drawing.Point(208, 72)
        Me.txtUserName.MaxLength = 30
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtUserName.Size = New System.Drawing.Size(360, 24)
        Me.txtUserName.TabIndex = 2
        '
        'txtUserRyakusyo
        '
        Me.txtUserRyakusyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserRyakusyo.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtUserRyakusyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtUserRyakusyo.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtUserRyakusyo.Location = New System.Drawing.Point(208, 104)
        Me.txtUserRyakusyo.MaxLength = 10
        Me.txtUserRyakusyo.Name = "txtUserRyakusyo"
        Me.txtUserRyakusyo.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtUserRyakusyo.Size = New System.Drawing.Size(184, 24)
        Me.txtUserRyakusyo.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.txtPassword.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!)
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassword.Location = New System.Drawing.Point(208, 136)
        Me.txtPassword.MaxLength = 15
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Shortcuts = New GrapeCity.Win.Input.ShortcutCollection(New String() {"Enter", "Shift+Enter"}, New GrapeCity.Win.Input.KeyActions() {GrapeCity.Win.Input.KeyActions.NextControl, GrapeCity.Win.Input.KeyActions.PreviousControl})
        Me.txtPassword.Size = New System.Drawing.Size(184, 24)
        Me.txtPassword.TabIndex = 4
        '
        'btnInputHojyo
        '
        Me.btnInputHojyo.BackColorInternal = System.Drawing.SystemColors.ControlLight
        Me.btnInputHojyo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.btnInputHojyo.Location = New System.Drawing.Point(400, 136)
        Me.btnInputHojyo.Name = "btnInputHojyo"
        Me.btnInputHojyo.Size = New System.Drawing.Size(80, 24)
        Me.btnInputHojyo.TabIndex = 9
        Me.btnInputHojyo.Text = "入力補助"
        Me.btnInputHojyo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optClient
        '
        Me.optClient.Enabled = False
        Me.optClient.Location = New System.Drawing.Point(490, 196)
        Me.optClient.Name = "optClient"
        Me.optClient.Size = New System.Drawing.Size(104, 24)
        Me.optClient.TabIndex = 6
        Me.optClient.Text = "顧問先ユーザ"
        '
        'frmCmmUserEntry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(682, 340)
        Me.Controls.Add(Me.optClient)
        Me.Controls.Add(Me.btnInputHojyo)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserRyakusyo)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.optPermissionSelect)
        Me.Controls.Add(Me.JalnorexButton2)
        Me.Controls.Add(Me.JalnorexButton1)
        Me.Controls.Add(Me.JalnorexLabel5)
        Me.Controls.Add(Me.JalnorexLabel4)
        Me.Controls.Add(Me.JalnorexLabel3)
        Me.Controls.Add(Me.JalnorexLabel2)
        Me.Controls.Add(Me.JalnorexLabel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(688, 368)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(688, 368)
        Me.Name = "frmCmmUserEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザ登録・訂正"
        CType(Me.optPermissionSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserRyakusyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
