namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	partial class frmPckaikeiStringSetting
	{
		/// <summary>
		/// 必要なデザイナー変数です。
		/// </summary>
		private System.ComponentModel.Container components = null;

        private GrapeCity.Win.ElTabelle.WorkBook dgdSetting;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtSetting;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbInput;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbMasterConvert;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet opsPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet opsUseMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblFromPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblToPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblBetween;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor txtFromPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor txtToPlace;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor cboMaster;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnAddRow;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnDeleteRow;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnSet;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnCancel;

        private GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor combo;
        #region Windows フォーム デザイナで生成されたコード

		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiStringSetting));
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem4 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
            this.dgdSetting = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtSetting = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.gpbPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.opsPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
            this.lblFromPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.lblToPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.txtToPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor();
            this.lblBetween = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.txtFromPlace = new Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor();
            this.gpbMasterConvert = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.cboMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
            this.opsUseMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
            this.btnSet = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.gpbInput = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.btnAddRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnDeleteRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.dgdSetting.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtSetting)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPlace)).BeginInit();
            this.gpbPlace.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opsPlace)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtToPlace)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFromPlace)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbMasterConvert)).BeginInit();
            this.gpbMasterConvert.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opsUseMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbInput)).BeginInit();
            this.gpbInput.SuspendLayout();
            this.SuspendLayout();
            // 
            // dgdSetting
            // 
            this.dgdSetting.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdSetting.Controls.Add(this.shtSetting);
            this.dgdSetting.Location = new System.Drawing.Point(6, 26);
            this.dgdSetting.Name = "dgdSetting";
            this.dgdSetting.ShowTabs = false;
            this.dgdSetting.Size = new System.Drawing.Size(445, 199);
            this.dgdSetting.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdSetting.TabIndex = 2;
            // 
            // shtSetting
            // 
            this.shtSetting.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtSetting.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtSetting.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtSetting.Data")));
            this.shtSetting.HoldBackColor = System.Drawing.Color.Empty;
            this.shtSetting.HoldForeColor = System.Drawing.Color.Empty;
            this.shtSetting.Location = new System.Drawing.Point(2, 2);
            this.shtSetting.Name = "shtSetting";
            this.shtSetting.Size = new System.Drawing.Size(424, 178);
            this.shtSetting.TabIndex = 3;
            this.shtSetting.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtSetting.CellNotify += new GrapeCity.Win.ElTabelle.CellNotifyEventHandler(this.CellNotify);
            // 
            // gpbPlace
            // 
            this.gpbPlace.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.gpbPlace.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftSingle;
            this.gpbPlace.Controls.Add(this.opsPlace);
            this.gpbPlace.Controls.Add(this.lblFromPlace);
            this.gpbPlace.Controls.Add(this.lblToPlace);
            this.gpbPlace.Controls.Add(this.txtToPlace);
            this.gpbPlace.Controls.Add(this.lblBetween);
            this.gpbPlace.Controls.Add(this.txtFromPlace);
            this.gpbPlace.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance5.ForeColor = System.Drawing.Color.Blue;
            this.gpbPlace.HeaderAppearance = appearance5;
            this.gpbPlace.Location = new System.Drawing.Point(496, 16);
            this.gpbPlace.Name = "gpbPlace";
            this.gpbPlace.Size = new System.Drawing.Size(328, 120);
            this.gpbPlace.TabIndex = 6;
            this.gpbPlace.Text = "2.出力桁数";
            // 
            // opsPlace
            // 
            appearance1.BackColorDisabled = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            appearance1.BackColorDisabled2 = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            this.opsPlace.Appearance = appearance1;
            this.opsPlace.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            valueListItem1.DataValue = false;
            valueListItem1.DisplayText = "すべて";
            valueListItem2.DataValue = true;
            valueListItem2.DisplayText = "桁数指定";
            this.opsPlace.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2});
            this.opsPlace.ItemSpacingVertical = 15;
            this.opsPlace.Location = new System.Drawing.Point(16, 16);
            this.opsPlace.Name = "opsPlace";
            this.opsPlace.Size = new System.Drawing.Size(96, 60);
            this.opsPlace.TabIndex = 7;
            // 
            // lblFromPlace
            // 
            appearance3.TextVAlignAsString = "Middle";
            this.lblFromPlace.Appearance = appearance3;
            this.lblFromPlace.Location = new System.Drawing.Point(72, 90);
            this.lblFromPlace.Name = "lblFromPlace";
            this.lblFromPlace.Size = new System.Drawing.Size(16, 16);
            this.lblFromPlace.TabIndex = 0;
            this.lblFromPlace.Text = "桁";
            // 
            // lblToPlace
            // 
            appearance4.TextVAlignAsString = "Middle";
            this.lblToPlace.Appearance = appearance4;
            this.lblToPlace.Location = new System.Drawing.Point(176, 90);
            this.lblToPlace.Name = "lblToPlace";
            this.lblToPlace.Size = new System.Drawing.Size(16, 16);
            this.lblToPlace.TabIndex = 0;
            this.lblToPlace.Text = "桁";
            // 
            // txtToPlace
            // 
            this.txtToPlace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtToPlace.CalculateValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.txtToPlace.ClearAction = GrapeCity.Win.Input.ClearAction.ClearData;
            this.txtToPlace.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat;
            this.txtToPlace.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.txtToPlace.DisplayFormat = new GrapeCity.Win.Input.NumberDisplayFormat("##", "", "", "-", "", "0", "");
            this.txtToPlace.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.Never, System.Windows.Forms.FlatStyle.System);
            this.txtToPlace.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtToPlace.Format = new GrapeCity.Win.Input.NumberFormat("##", "", "", "-", "", "0", "");
            this.txtToPlace.Location = new System.Drawing.Point(120, 88);
            this.txtToPlace.MaxValue = new decimal(new int[] {
            80,
            0,
            0,
            0});
            this.txtToPlace.MinValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.txtToPlace.Name = "txtToPlace";
            this.txtToPlace.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Ctrl+Add",
            "Ctrl+Subtract",
            "Ctrl+Multiply",
            "Ctrl+Divide",
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.NextControl,
            GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.txtToPlace.Size = new System.Drawing.Size(48, 20);
            this.txtToPlace.Spin = new GrapeCity.Win.Input.Spin(0, 1, true, true, GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.Never, System.Windows.Forms.FlatStyle.System);
            this.txtToPlace.TabIndex = 9;
            this.txtToPlace.TextVAlign = ((GrapeCity.Win.Input.AlignVertical)(((GrapeCity.Win.Input.AlignVertical)((GrapeCity.Win.Input.AlignVertical.Default | GrapeCity.Win.Input.AlignVertical.Middle)))));
            this.txtToPlace.Value = null;
            // 
            // lblBetween
            // 
            appearance2.TextVAlignAsString = "Middle";
            this.lblBetween.Appearance = appearance2;
            this.lblBetween.Location = new System.Drawing.Point(96, 90);
            this.lblBetween.Name = "lblBetween";
            this.lblBetween.Size = new System.Drawing.Size(16, 16);
            this.lblBetween.TabIndex = 0;
            this.lblBetween.Text = "～";
            // 
            // txtFromPlace
            // 
            this.txtFromPlace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtFromPlace.CalculateValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.txtFromPlace.ClearAction = GrapeCity.Win.Input.ClearAction.ClearData;
            this.txtFromPlace.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat;
            this.txtFromPlace.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.txtFromPlace.DisplayFormat = new GrapeCity.Win.Input.NumberDisplayFormat("##", "", "", "-", "", "0", "");
            this.txtFromPlace.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.Never, System.Windows.Forms.FlatStyle.System);
            this.txtFromPlace.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtFromPlace.Format = new GrapeCity.Win.Input.NumberFormat("##", "", "", "-", "", "0", "");
            this.txtFromPlace.Location = new System.Drawing.Point(16, 88);
            this.txtFromPlace.MaxValue = new decimal(new int[] {
            80,
            0,
            0,
            0});
            this.txtFromPlace.MinValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.txtFromPlace.Name = "txtFromPlace";
            this.txtFromPlace.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Ctrl+Add",
            "Ctrl+Subtract",
            "Ctrl+Multiply",
            "Ctrl+Divide",
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.Calculate,
            GrapeCity.Win.Input.KeyActions.NextControl,
            GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.txtFromPlace.Size = new System.Drawing.Size(48, 20);
            this.txtFromPlace.Spin = new GrapeCity.Win.Input.Spin(0, 1, true, true, GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.Never, System.Windows.Forms.FlatStyle.System);
            this.txtFromPlace.TabIndex = 8;
            this.txtFromPlace.TextVAlign = ((GrapeCity.Win.Input.AlignVertical)(((GrapeCity.Win.Input.AlignVertical)((GrapeCity.Win.Input.AlignVertical.Default | GrapeCity.Win.Input.AlignVertical.Middle)))));
            this.txtFromPlace.Value = null;
            // 
            // gpbMasterConvert
            // 
            this.gpbMasterConvert.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.gpbMasterConvert.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftSingle;
            this.gpbMasterConvert.Controls.Add(this.cboMaster);
            this.gpbMasterConvert.Controls.Add(this.opsUseMaster);
            this.gpbMasterConvert.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance6.ForeColor = System.Drawing.Color.Blue;
            this.gpbMasterConvert.HeaderAppearance = appearance6;
            this.gpbMasterConvert.Location = new System.Drawing.Point(496, 152);
            this.gpbMasterConvert.Name = "gpbMasterConvert";
            this.gpbMasterConvert.Size = new System.Drawing.Size(328, 80);
            this.gpbMasterConvert.TabIndex = 10;
            this.gpbMasterConvert.Text = "3.マスタ取込情報";
            // 
            // cboMaster
            // 
            this.cboMaster.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.cboMaster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.cboMaster.ControlEffect = GrapeCity.Win.Input.ControlEffect.Flat;
            this.cboMaster.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.cboMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboMaster.DropDownWidth = 168;
            this.cboMaster.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboMaster.Location = new System.Drawing.Point(120, 54);
            this.cboMaster.MaxDropDownItems = 15;
            this.cboMaster.Name = "cboMaster";
            this.cboMaster.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.NextControl,
            GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.cboMaster.Size = new System.Drawing.Size(200, 20);
            this.cboMaster.TabIndex = 12;
            this.cboMaster.TextVAlign = ((GrapeCity.Win.Input.AlignVertical)(((GrapeCity.Win.Input.AlignVertical)((GrapeCity.Win.Input.AlignVertical.Default | GrapeCity.Win.Input.AlignVertical.Middle)))));
            this.cboMaster.Value = "";
            // 
            // opsUseMaster
            // 
            appearance7.BackColorDisabled = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            appearance7.BackColorDisabled2 = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            this.opsUseMaster.Appearance = appearance7;
            this.opsUseMaster.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            valueListItem3.DataValue = false;
            valueListItem3.DisplayText = "変換しない";
            valueListItem4.DataValue = true;
            valueListItem4.DisplayText = "変換する";
            this.opsUseMaster.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem3,
            valueListItem4});
            this.opsUseMaster.ItemSpacingVertical = 15;
            this.opsUseMaster.Location = new System.Drawing.Point(16, 16);
            this.opsUseMaster.Name = "opsUseMaster";
            this.opsUseMaster.Size = new System.Drawing.Size(96, 60);
            this.opsUseMaster.TabIndex = 11;
            // 
            // btnSet
            // 
            this.btnSet.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnSet.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnSet.ExecuteEnterClick = false;
            this.btnSet.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnSet.Location = new System.Drawing.Point(640, 264);
            this.btnSet.Name = "btnSet";
            this.btnSet.Size = new System.Drawing.Size(88, 32);
            this.btnSet.TabIndex = 13;
            this.btnSet.Text = "設定";
            this.btnSet.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCancel.ExecuteEnterClick = false;
            this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnCancel.Location = new System.Drawing.Point(736, 264);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 32);
            this.btnCancel.TabIndex = 14;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // gpbInput
            // 
            this.gpbInput.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbInput.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSoftSingle;
            this.gpbInput.Controls.Add(this.dgdSetting);
            this.gpbInput.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance8.ForeColor = System.Drawing.Color.Blue;
            this.gpbInput.HeaderAppearance = appearance8;
            this.gpbInput.Location = new System.Drawing.Point(16, 16);
            this.gpbInput.Name = "gpbInput";
            this.gpbInput.Size = new System.Drawing.Size(464, 232);
            this.gpbInput.TabIndex = 1;
            this.gpbInput.Text = "1.入力項目";
            // 
            // btnAddRow
            // 
            this.btnAddRow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAddRow.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnAddRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnAddRow.Location = new System.Drawing.Point(280, 264);
            this.btnAddRow.Name = "btnAddRow";
            this.btnAddRow.Size = new System.Drawing.Size(88, 32);
            this.btnAddRow.TabIndex = 4;
            this.btnAddRow.Text = "行追加";
            this.btnAddRow.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnAddRow.Click += new System.EventHandler(this.btnAddRow_Click);
            // 
            // btnDeleteRow
            // 
            this.btnDeleteRow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDeleteRow.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnDeleteRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnDeleteRow.Location = new System.Drawing.Point(376, 264);
            this.btnDeleteRow.Name = "btnDeleteRow";
            this.btnDeleteRow.Size = new System.Drawing.Size(88, 32);
            this.btnDeleteRow.TabIndex = 5;
            this.btnDeleteRow.Text = "行削除";
            this.btnDeleteRow.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnDeleteRow.Click += new System.EventHandler(this.btnDeleteRow_Click);
            // 
            // frmPckaikeiStringSetting
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
            this.ClientSize = new System.Drawing.Size(840, 310);
            this.Controls.Add(this.btnAddRow);
            this.Controls.Add(this.btnDeleteRow);
            this.Controls.Add(this.gpbInput);
            this.Controls.Add(this.gpbMasterConvert);
            this.Controls.Add(this.gpbPlace);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnSet);
            this.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmPckaikeiStringSetting";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "テキストタイプ変換設定";
            this.Closed += new System.EventHandler(this.frmPckaikeiStringSetting_Closed);
            this.dgdSetting.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtSetting)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPlace)).EndInit();
            this.gpbPlace.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.opsPlace)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtToPlace)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFromPlace)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbMasterConvert)).EndInit();
            this.gpbMasterConvert.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.cboMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opsUseMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbInput)).EndInit();
            this.gpbInput.ResumeLayout(false);
            this.ResumeLayout(false);

		}

		#endregion
	}
}
