namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	partial class frmPckaikeiCreateMaster
	{
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows フォーム デザイナで生成されたコード

		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            this.lblMasterName = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.txtMasterName = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
            this.gpbBaseMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.lblJalnorexMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.cboJalnorexMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
            this.chkUseBaseMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor();
            this.btnOK = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            ((System.ComponentModel.ISupportInitialize)(this.txtMasterName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbBaseMaster)).BeginInit();
            this.gpbBaseMaster.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboJalnorexMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkUseBaseMaster)).BeginInit();
            this.SuspendLayout();
            // 
            // lblMasterName
            // 
            appearance5.TextVAlignAsString = "Middle";
            this.lblMasterName.Appearance = appearance5;
            this.lblMasterName.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMasterName.Location = new System.Drawing.Point(24, 32);
            this.lblMasterName.Name = "lblMasterName";
            this.lblMasterName.Size = new System.Drawing.Size(144, 20);
            this.lblMasterName.TabIndex = 0;
            this.lblMasterName.Text = "マスタ取込情報名称 ：";
            // 
            // txtMasterName
            // 
            this.txtMasterName.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.txtMasterName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtMasterName.ControlEffect = GrapeCity.Win.Input.ControlEffect.FocusIn;
            this.txtMasterName.Cursor = System.Windows.Forms.Cursors.Default;
            this.txtMasterName.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, false, GrapeCity.Win.Input.Visibility.Visible, System.Windows.Forms.FlatStyle.System);
            this.txtMasterName.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtMasterName.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtMasterName.Location = new System.Drawing.Point(176, 32);
            this.txtMasterName.MaxLength = 30;
            this.txtMasterName.Name = "txtMasterName";
            this.txtMasterName.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                    "Enter",
                    "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                    GrapeCity.Win.Input.KeyActions.NextControl,
                    GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.txtMasterName.Size = new System.Drawing.Size(344, 20);
            this.txtMasterName.TabIndex = 1;
            this.txtMasterName.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            // 
            // gpbBaseMaster
            // 
            this.gpbBaseMaster.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                        | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbBaseMaster.Controls.Add(this.lblJalnorexMaster);
            this.gpbBaseMaster.Controls.Add(this.cboJalnorexMaster);
            this.gpbBaseMaster.Controls.Add(this.chkUseBaseMaster);
            this.gpbBaseMaster.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance6.ForeColor = System.Drawing.Color.Blue;
            this.gpbBaseMaster.HeaderAppearance = appearance6;
            this.gpbBaseMaster.Location = new System.Drawing.Point(24, 80);
            this.gpbBaseMaster.Name = "gpbBaseMaster";
            this.gpbBaseMaster.Size = new System.Drawing.Size(496, 146);
            this.gpbBaseMaster.TabIndex = 2;
            this.gpbBaseMaster.Text = "マスタ取込情報引用設定";
            // 
            // lblJalnorexMaster
            // 
            appearance1.FontData.SizeInPoints = 11F;
            appearance1.TextHAlignAsString = "Right";
            appearance1.TextVAlignAsString = "Middle";
            this.lblJalnorexMaster.Appearance = appearance1;
            this.lblJalnorexMaster.Location = new System.Drawing.Point(40, 88);
            this.lblJalnorexMaster.Name = "lblJalnorexMaster";
            this.lblJalnorexMaster.Size = new System.Drawing.Size(144, 23);
            this.lblJalnorexMaster.TabIndex = 0;
            this.lblJalnorexMaster.Text = "引用マスタ取込情報 ：";
            // 
            // cboJalnorexMaster
            // 
            this.cboJalnorexMaster.Anchor = System.Windows.Forms.AnchorStyles.Top|System.Windows.Forms.AnchorStyles.Left|System.Windows.Forms.AnchorStyles.Right;
            this.cboJalnorexMaster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.cboJalnorexMaster.ControlEffect = GrapeCity.Win.Input.ControlEffect.FocusIn;
            this.cboJalnorexMaster.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.cboJalnorexMaster.DropDownWidth = 168;
            this.cboJalnorexMaster.Enabled = false;
            this.cboJalnorexMaster.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboJalnorexMaster.Location = new System.Drawing.Point(192, 90);
            this.cboJalnorexMaster.MaxDropDownItems = 15;
            this.cboJalnorexMaster.MenuCenterEnabled = true;
            this.cboJalnorexMaster.MenuLeftEnabled = true;
            this.cboJalnorexMaster.MenuRightEnabled = true;
            this.cboJalnorexMaster.Name = "cboJalnorexMaster";
            this.cboJalnorexMaster.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                    "Enter",
                    "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                    GrapeCity.Win.Input.KeyActions.NextControl,
                    GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.cboJalnorexMaster.Size = new System.Drawing.Size(272, 20);
            this.cboJalnorexMaster.TabIndex = 4;
            this.cboJalnorexMaster.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            this.cboJalnorexMaster.Value = "";
            this.cboJalnorexMaster.TextChanging += new GrapeCity.Win.Input.TextChangingEventHandler(this.ComboBox_TextChanging);
            this.cboJalnorexMaster.EnabledChanged += new System.EventHandler(this.ComboBox_EnabledChanged);
            // 
            // chkUseBaseMaster
            // 
            this.chkUseBaseMaster.Location = new System.Drawing.Point(16, 32);
            this.chkUseBaseMaster.Name = "chkUseBaseMaster";
            this.chkUseBaseMaster.Size = new System.Drawing.Size(208, 20);
            this.chkUseBaseMaster.TabIndex = 3;
            this.chkUseBaseMaster.Text = "マスタ取込情報を引用する。";
            this.chkUseBaseMaster.CheckedChanged += new System.EventHandler(this.chkUseBaseMaster_CheckedChanged);
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnOK.ExecuteEnterClick = false;
            this.btnOK.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnOK.Location = new System.Drawing.Point(352, 248);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(88, 32);
            this.btnOK.TabIndex = 5;
            this.btnOK.Text = "登録";
            this.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.ExecuteEnterClick = false;
            this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnCancel.Location = new System.Drawing.Point(448, 248);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 32);
            this.btnCancel.TabIndex = 6;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            // 
            // frmPckaikeiCreateMaster
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(554, 296);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.gpbBaseMaster);
            this.Controls.Add(this.txtMasterName);
            this.Controls.Add(this.lblMasterName);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmPckaikeiCreateMaster";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "マスタ取込情報新規作成";
            ((System.ComponentModel.ISupportInitialize)(this.txtMasterName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbBaseMaster)).EndInit();
            this.gpbBaseMaster.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.cboJalnorexMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkUseBaseMaster)).EndInit();
            this.ResumeLayout(false);

		}

		#endregion

		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblMasterName;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor txtMasterName;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbBaseMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor cboJalnorexMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblJalnorexMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor chkUseBaseMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnOK;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnCancel;
		private System.ComponentModel.Container components;
	}
}
