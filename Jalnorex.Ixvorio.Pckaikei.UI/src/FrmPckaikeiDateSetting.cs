/*
 * Shows a dialog that edits the date setting of one definition held in the shared DataHolder.
 * OnLoad reads the definition and package from the holder, fills the input column combo from the
 * package's data source, takes the first detail or makes a new one, and shows the option that
 * matches its KoteiKbn. The option set, the two combos' EnabledChanged handlers and
 * SetInputTypeRadio work together so that only the chosen type's controls are enabled and filled.
 * Set validates the input and writes the type, column, format and date back into the definition.
 * Delete removes the detail. Both clear DataHolder.Cancel before closing, and the Closed handler
 * reports every close to the holder.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using GrapeCity.Win.Input;

using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinEditors;

namespace Jalnorex.Ixvorio.Pckaikei.UI {
    /// <summary>
    /// Set and Delete change the definition object taken from DataHolder directly; they do not copy
    /// it first.
    /// </summary>
    public class frmPckaikeiDateSetting: FormBase {
        private JalnorexGroupBox gpbInput;
        private JalnorexOptionSet opsInputType;
        private JalnorexComboEditor cboInputItem;
        private JalnorexLabel lblTorikomiColumnName;
        private JalnorexLabel lblFormat;
        private JalnorexComboEditor cboFormat;
        private JalnorexButton btnSet;
        private JalnorexButton btnCancel;
        private JalnorexDateTimeEditor2 dteDateTime;
        private JalnorexButton btnDelete;

        System.ComponentModel.Container components = null;

        /// <summary>
        /// These three are assigned in OnLoad and read by every handler after it.
        /// </summary>
        private PckaikeiShiwakeDefDate shiwakeDef;
        /// <summary>
        /// Holds the detail being edited: either DtlList[0], or a new detail that is not yet in the
        /// list.
        /// </summary>
        private PckaikeiShiwakeDtl shiwakeDtl;
        private PckaikeiPackageDef packageDef;

        /// <summary>
        /// Casts the base holder, so a form given any other holder type throws InvalidCastException
        /// the first time this is read.
        /// </summary>
        public PckaikeiSettingDataHolder DataHolder {
            get {
                return (PckaikeiSettingDataHolder)base.DataHolder;
            }
        }

        public frmPckaikeiDateSetting() {
            InitializeComponent();

            // Each format key becomes an item's Value and its display name the shown text;
            // SetSelectedItem and btnSet_Click both depend on the key being the Value.
            foreach (DictionaryEntry entry in PckaikeiDateFormatDictionary.GetAllFormat()) {
                PckaikeiDateFormat formatData = (PckaikeiDateFormat)entry.Value;

                ComboItem item = new ComboItem();
                item.Content = formatData.DisplayName;
                item.Value = entry.Key;
                this.cboFormat.Items.Add(item);
            }

            // Sorted by display name, so the order of the dictionary does not change the order
            // shown.
            this.cboFormat.SortBy = TargetMember.Content;
            this.cboFormat.SortOrder = System.Windows.Forms.SortOrder.Ascending;
        }

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// The option values "1", "2" and "3" added here are the KoteiKbn values that the rest of
        /// the form compares against.
        /// </summary>
        private void InitializeComponent() {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            this.gpbInput = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.dteDateTime = new Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor2();
            this.opsInputType = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
            this.lblTorikomiColumnName = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.cboInputItem = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
            this.lblFormat = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.cboFormat = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
            this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnSet = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnDelete = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            ((System.ComponentModel.ISupportInitialize)(this.gpbInput)).BeginInit();
            this.gpbInput.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opsInputType)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboInputItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboFormat)).BeginInit();
            this.SuspendLayout();
            // 
            // gpbInput
            // 
            this.gpbInput.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbInput.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolid;
            this.gpbInput.Controls.Add(this.dteDateTime);
            this.gpbInput.Controls.Add(this.opsInputType);
            this.gpbInput.Controls.Add(this.lblTorikomiColumnName);
            this.gpbInput.Controls.Add(this.cboInputItem);
            this.gpbInput.Controls.Add(this.lblFormat);
            this.gpbInput.Controls.Add(this.cboFormat);
            this.gpbInput.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance1.ForeColor = System.Drawing.Color.Blue;
            this.gpbInput.HeaderAppearance = appearance1;
            this.gpbInput.Location = new System.Drawing.Point(8, 8);
            this.gpbInput.Name = "gpbInput";
            this.gpbInput.Size = new System.Drawing.Size(576, 136);
            this.gpbInput.TabIndex = 1;
            this.gpbInput.Text = "1.入力";
            // 
            // dteDateTime
            // 
            this.dteDateTime.Day = 0;
            this.dteDateTime.DefaultValue = new System.DateTime(0L);
            this.dteDateTime.Era = "";
            this.dteDateTime.EraNumber = 0;
            this.dteDateTime.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dteDateTime.Location = new System.Drawing.Point(128, 80);
            this.dteDateTime.Month = 0;
            this.dteDateTime.Name = "dteDateTime";
            this.dteDateTime.Size = new System.Drawing.Size(192, 20);
            this.dteDateTime.TabIndex = 5;
            this.dteDateTime.Value = new System.DateTime(0L);
            this.dteDateTime.Year = 0;
            // 
            // opsInputType
            // 
            this.opsInputType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            valueListItem1.DataValue = "1";
            valueListItem1.DisplayText = "項目選択";
            valueListItem2.DataValue = "2";
            valueListItem2.DisplayText = "固定値";
            valueListItem3.DataValue = "3";
            valueListItem3.DisplayText = "システム日付";
            this.opsInputType.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2,
            valueListItem3});
            this.opsInputType.ItemSpacingVertical = 15;
            this.opsInputType.Location = new System.Drawing.Point(8, 43);
            this.opsInputType.Name = "opsInputType";
            this.opsInputType.Size = new System.Drawing.Size(112, 88);
            this.opsInputType.TabIndex = 2;
            // 
            // lblTorikomiColumnName
            // 
            appearance4.TextVAlignAsString = "Middle";
            this.lblTorikomiColumnName.Appearance = appearance4;
            this.lblTorikomiColumnName.Location = new System.Drawing.Point(128, 24);
            this.lblTorikomiColumnName.Name = "lblTorikomiColumnName";
            this.lblTorikomiColumnName.Size = new System.Drawing.Size(100, 23);
            this.lblTorikomiColumnName.TabIndex = 0;
            this.lblTorikomiColumnName.Text = "入力項目";
            // 
            // cboInputItem
            // 
            this.cboInputItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.cboInputItem.ControlEffect = GrapeCity.Win.Input.ControlEffect.Theme;
            this.cboInputItem.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.cboInputItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInputItem.DropDownWidth = 120;
            this.cboInputItem.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboInputItem.Location = new System.Drawing.Point(128, 50);
            this.cboInputItem.MaxDropDownItems = 15;
            this.cboInputItem.MenuCenterEnabled = true;
            this.cboInputItem.MenuLeftEnabled = true;
            this.cboInputItem.MenuRightEnabled = true;
            this.cboInputItem.Name = "cboInputItem";
            this.cboInputItem.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                        "Enter",
                        "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                        GrapeCity.Win.Input.KeyActions.ArrowDown,
                        GrapeCity.Win.Input.KeyActions.ArrowUp});
            this.cboInputItem.Size = new System.Drawing.Size(160, 20);
            this.cboInputItem.TabIndex = 3;
            this.cboInputItem.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            this.cboInputItem.Value = "";
            this.cboInputItem.EnabledChanged += new System.EventHandler(this.cboInputItem_EnabledChanged);
            // 
            // lblFormat
            // 
            this.lblFormat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            appearance5.TextVAlignAsString = "Middle";
            this.lblFormat.Appearance = appearance5;
            this.lblFormat.Location = new System.Drawing.Point(304, 26);
            this.lblFormat.Name = "lblFormat";
            this.lblFormat.Size = new System.Drawing.Size(100, 23);
            this.lblFormat.TabIndex = 0;
            this.lblFormat.Text = "日付フォーマット";
            // 
            // cboFormat
            // 
            this.cboFormat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.cboFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.cboFormat.ControlEffect = GrapeCity.Win.Input.ControlEffect.Theme;
            this.cboFormat.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboFormat.DropDownWidth = 120;
            this.cboFormat.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboFormat.Location = new System.Drawing.Point(304, 50);
            this.cboFormat.MaxDropDownItems = 11;
            this.cboFormat.MenuCenterEnabled = true;
            this.cboFormat.MenuLeftEnabled = true;
            this.cboFormat.MenuRightEnabled = true;
            this.cboFormat.Name = "cboFormat";
            this.cboFormat.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                        "Enter",
                        "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                        GrapeCity.Win.Input.KeyActions.ArrowDown,
                        GrapeCity.Win.Input.KeyActions.ArrowUp});
            this.cboFormat.Size = new System.Drawing.Size(264, 20);
            this.cboFormat.TabIndex = 4;
            this.cboFormat.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            this.cboFormat.Value = "";
            this.cboFormat.EnabledChanged += new System.EventHandler(this.cboFormat_EnabledChanged);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCancel.ExecuteEnterClick = false;
            this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnCancel.Location = new System.Drawing.Point(490, 160);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 32);
            this.btnCancel.TabIndex = 7;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnSet
            // 
            this.btnSet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSet.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnSet.ExecuteEnterClick = false;
            this.btnSet.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnSet.Location = new System.Drawing.Point(394, 160);
            this.btnSet.Name = "btnSet";
            this.btnSet.Size = new System.Drawing.Size(88, 32);
            this.btnSet.TabIndex = 6;
            this.btnSet.Text = "設定";
            this.btnSet.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDelete.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnDelete.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnDelete.Location = new System.Drawing.Point(258, 160);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(88, 32);
            this.btnDelete.TabIndex = 8;
            this.btnDelete.Text = "削除";
            this.btnDelete.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // frmPckaikeiDateSetting
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
            this.ClientSize = new System.Drawing.Size(594, 208);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.gpbInput);
            this.Controls.Add(this.btnSet);
            this.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(504, 216);
            this.Name = "frmPckaikeiDateSetting";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "日付タイプ変換設定";
            this.Closed += new System.EventHandler(this.frmPckaikeiDateSetting_Closed);
            ((System.ComponentModel.ISupportInitialize)(this.gpbInput)).EndInit();
            this.gpbInput.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.opsInputType)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboInputItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboFormat)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        protected override void OnLoad(EventArgs e) {
            try {
                base.OnLoad(e);

                // Every subsystem except "Zai" uses the shared help page.
                if (base.UserContext.SubSystemID != "Zai") {
                    base.HelpID = base.FormID + "_Cmm";
                }

                // The cast needs the holder's definition to be the date kind; any other kind
                // throws, and the catch below closes the dialog.
                this.shiwakeDef = (PckaikeiShiwakeDefDate)DataHolder.ShiwakeDef;
                this.packageDef = DataHolder.PackageDef;

                this.Text = DataHolder.Title;

                // Each data source row gives one item: its column name is shown and its column
                // number is the item's Value.
                foreach (DataRow dr in this.packageDef.DataSource.Rows) {
                    ComboItem item = new ComboItem();
                    item.Content = dr["TorikomiFileColumnName"];
                    item.Value = dr["TorikomiFileColumnNumber"];
                    this.cboInputItem.Items.Add(item);
                }

                // A new definition has no detail yet. The new detail is added to DtlList only when
                // Set is pressed, so Cancel leaves the list empty.
                if (this.shiwakeDef.DtlList.Count == 0) {
                    this.shiwakeDtl = new PckaikeiShiwakeDtl(this.shiwakeDef.PackageID, this.shiwakeDef.EPAPShiwakeColumnNumber);
                } else {
                    this.shiwakeDtl = this.shiwakeDef.DtlList[0];
                }

                // KoteiKbn picks the first state. A value other than "1" or "2" shows the system
                // date option.
                SetInputTypeRadio(this.shiwakeDtl.KoteiKbn);

                SetEvents();

            } catch (Exception ex) {
                // If loading fails, the error is logged and the dialog closes, so it is never
                // shown half set up.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                this.CloseMe();
            }
        }

        private void SetEvents() {
            // Subscribed only after OnLoad has set the first option, so setting CheckedIndex
            // during load does not run the handler a second time.
            this.opsInputType.ValueChanged += new EventHandler(opsInputType_ValueChanged);

        }

        /// <summary>
        /// Passes the checked item's data value, one of "1", "2" or "3", to SetInputTypeRadio.
        /// </summary>
        private void opsInputType_ValueChanged(object sender, EventArgs e) {
            JalnorexOptionSet ops = (JalnorexOptionSet)sender;

            SetInputTypeRadio(ops.CheckedItem.DataValue.ToString());
           
        }

        /// <summary>
        /// Switches the dialog to one input type ("1" column, "2" fixed date, anything else system
        /// date), enables only that type's controls and checks the matching option button. A
        /// disabled combo loses its selection through its EnabledChanged handler, so a combo that
        /// is enabled again gets its stored value back here.
        /// </summary>
        private void SetInputTypeRadio(string inputKbn) {
            if(inputKbn == "1") {
                this.cboInputItem.Enabled = true;
                // If no item matches the stored column number, the combo stays without a selection
                // and Validate asks for one.
                this.SetSelectedItem(this.cboInputItem, this.shiwakeDtl.TorikomiFileColumnNumber);

                this.cboFormat.Enabled = true;
                this.SetSelectedItem(this.cboFormat, this.shiwakeDef.DateFormat);
            

                this.opsInputType.CheckedIndex = 0;
                this.dteDateTime.Enabled = false;
                // Clearing DBValue here means a later switch back to the fixed type reloads
                // KoteiDate, not the date last typed.
                this.dteDateTime.DBValue = null;

            } else if (inputKbn == "2") {
                this.dteDateTime.Enabled = true;
                // Example: a detail saved with a fixed date shows that date again when the user
                // returns to the fixed option.
                this.dteDateTime.DBValue = shiwakeDtl.KoteiDate;

                this.opsInputType.CheckedIndex = 1;
                this.cboInputItem.Enabled = false;
                this.cboFormat.Enabled = false;
            } else {      
                // Setting Enabled to false below fires both EnabledChanged handlers, which clears
                // both combo selections.
                this.opsInputType.CheckedIndex = 2;
                this.cboInputItem.Enabled = false;
                this.cboFormat.Enabled = false;
                
                this.dteDateTime.Enabled = false;
                this.dteDateTime.DBValue = null;
            }
        }

        private void cboFormat_EnabledChanged(object sender, EventArgs e) {
            JalnorexComboEditor combo = (JalnorexComboEditor)sender;

            if (!combo.Enabled) {
                // Clears the selection whenever the combo is disabled. Validate tests
                // SelectedItem, so a hidden choice cannot pass for the column type.
                combo.SelectedIndex = -1;
            }
        }

        /// <summary>
        /// Follows the same rule as cboFormat_EnabledChanged, so Validate sees null for a column
        /// choice left over from the column type.
        /// </summary>
        private void cboInputItem_EnabledChanged(object sender, EventArgs e) {
            JalnorexComboEditor combo = (JalnorexComboEditor)sender;

            if (!combo.Enabled) {
                combo.SelectedIndex = -1;
            }
        }

        /// <summary>
        /// Checks only the controls of the checked type; the system date type needs no input and
        /// returns true. Each failure shows one message, puts focus on the field and stops at the
        /// first missing part.
        /// </summary>
        private bool Validate() {

            if (this.opsInputType.CheckedItem.DataValue.ToString() == "1") {

                if (this.cboInputItem.SelectedItem == null) {
                    PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "入力項目");
                    this.cboInputItem.Focus();
                    return false;
                }

                if (this.cboFormat.SelectedItem == null) {
                    PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "日付フォーマット");
                    this.cboFormat.Focus();
                    return false;
                 }

            } else if (this.opsInputType.CheckedItem.DataValue.ToString() == "2") {

                // Year, Month and Day are set to 0 by default, so 0 in any part means the fixed
                // date is not complete.
                if (this.dteDateTime.Year == 0) {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "年度");
                    this.dteDateTime.Focus();
                    return false;
                }

                if (this.dteDateTime.Month == 0) {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "月");
                    this.dteDateTime.Focus();
                    return false;
                }

                if (this.dteDateTime.Day == 0) {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "日");
                    this.dteDateTime.Focus();
                    return false;
                }
            }

            return true;
        }

        private void btnSet_Click(object sender, EventArgs e) {
            try {

                // Runs first, so a failed check leaves the definition and DtlList untouched.
                if (!this.Validate()) {
                    return;
                }

                // The detail made in OnLoad is added only once, and only when the input has passed
                // Validate.
                if (shiwakeDef.DtlList.Count == 0) {
                    shiwakeDef.DtlList.Add(this.shiwakeDtl);
                }

                this.shiwakeDtl.KoteiKbn = this.opsInputType.CheckedItem.DataValue.ToString();

                // KoteiKbn comes from the option set, whose only values are "1", "2" and "3", so
                // exactly one case runs.
                switch (this.shiwakeDtl.KoteiKbn) {
                    case "1":
                        // The cast to int needs TorikomiFileColumnNumber in the data source to
                        // hold a boxed int. Any other type throws, and the catch below shows the
                        // error.
                        this.shiwakeDtl.TorikomiFileColumnNumber = (int)((ComboItem)this.cboInputItem.SelectedItem).Value;
                        this.shiwakeDef.DateFormat = ((ComboItem)this.cboFormat.SelectedItem).Value.ToString();
                        // For the column and system date types, KoteiDate is filled with the
                        // current time, so it never stays unset. Only the fixed type stores the
                        // date the user entered.
                        this.shiwakeDtl.KoteiDate = System.DateTime.Now;
                        break;
                    case "2":
                        this.shiwakeDtl.TorikomiFileColumnNumber = 0;
                        // Validate has already checked that year, month and day are all non-zero
                        // before this value is read.
                        this.shiwakeDtl.KoteiDate = this.dteDateTime.Value;
                        // DateFormat is kept only for the column type. The other types clear it so
                        // an old format is not left behind.
                        this.shiwakeDef.DateFormat = string.Empty;
                        break;
                    case "3":
                        this.shiwakeDtl.TorikomiFileColumnNumber = 0;
                        this.shiwakeDef.DateFormat = string.Empty;
                        this.shiwakeDtl.KoteiDate = System.DateTime.Now;
                        break;
                   
                }

                // Cancel is set to false only on Set or Delete. Closing any other way leaves it
                // unchanged.
                DataHolder.Cancel = false;
                this.Close();

            } catch (Exception ex) {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// Asks for confirmation first; any answer other than Yes returns with nothing changed.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e) {
            try {
                if (PckaikeiUIUtil.ShowMessage("C002", MessageState.Confirm, "仕訳伝票列設定") != System.Windows.Forms.DialogResult.Yes) {
                    return;
                }
                //明細をクリア
                if (this.shiwakeDef.DtlList.Count > 0) {
                    // Removes only index 0, which is the only detail this dialog reads or adds.
                    this.shiwakeDef.DtlList.RemoveAt(0);
                }
                // Deleting writes "00" to DateFormat rather than an empty string, so a deleted
                // setting reads differently from a saved fixed or system date setting.
                this.shiwakeDef.DateFormat = "00";

                DataHolder.Cancel = false;
                this.Close();
            } catch (Exception ex) {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// Closes without changing the definition or DataHolder.Cancel.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e) {
            this.Close();
        }

        private void SetSelectedItem(JalnorexComboEditor combo, object value) {
            foreach (ComboItem item in combo.Items) {
                // Matches by ToString, so the stored int column number or format key matches the
                // combo value whatever its boxed type. If nothing matches, the current selection
                // stays as it is.
                if (item.Value.ToString() == value.ToString()) {
                    combo.SelectedItem = item;
                    return;
                }
            }
        }

        private void frmPckaikeiDateSetting_Closed(object sender, System.EventArgs e) {
            // Reports the close on every path, including Cancel and the close after a load error.
            DataHolder.OnClose(this.Name);
        }
    }
}
