/*
 * Lets the user choose how one date column of a journal definition is filled: from one or more
 * import-file columns (input type "1"), from a fixed date ("2"), or from the system date ("3").
 * OnLoad copies the holder's date-format table and restores the screen from the first detail
 * entry's KoteiKbn. SetInputTypeRadio then enables the matching controls, parking hidden values in
 * editKoteiDate, editDateFormat and editKessan so that switching back restores them.
 * SetInputTypeRadio, btnEditFormat_Click and btnDeleteRow_Click detach the radio and format-combo
 * handlers around their changes. The Set button validates, writes the choice into
 * shiwakeDef.DtlList and clears DataHolder.Cancel; the Closed handler then copies format-table
 * edits back to the holder and calls OnClose.
 */
using System;
using System.Data;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.Input;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Library.Message;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	/// <summary>日付設定画面クラスです。</summary>
	[ClassVersion("10.0.1")]
	public class frmPckaikeiDateSetting2 : FormBase
	{
		#region フィールド
		private JalnorexGroupBox gpbInput;
		private JalnorexOptionSet opsInputType;
		private JalnorexGroupBox gpbInputDetail;
		private GrapeCity.Win.ElTabelle.WorkBook dgdSetting;
		private JalnorexSheetEx shtSetting;
		/// <summary>
		/// Shared drop-down editor for sheet column 0. OnLoad fills it with each
		/// TorikomiFileColumnName of the package data source, and it is not editable, so cells can
		/// hold only those names.
		/// </summary>
		private GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor combo;
		private JalnorexButton btnAddRow;
		private JalnorexButton btnDeleteRow;
		private JalnorexDateTimeEditor2 dteDateTime;
		private JalnorexGroupBox gpbDateFormat;
		private JalnorexComboEditor cboFormat;
		private JalnorexButton btnEditFormat;
		private JalnorexGroupBox gpbKessan;
		private JalnorexCheckEditor chkKessan;
		private JalnorexButton btnSet;
		private JalnorexButton btnCancel;
		/// <summary>
		/// 必要なデザイナー変数です。
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>仕訳定義データクラスです。</summary>
		private PckaikeiShiwakeDefDate shiwakeDef;

		/// <summary>パッケージ定義データクラスです。</summary>
		private PckaikeiPackageDef packageDef;

		/// <summary>
		/// 編集中の固定値
		/// </summary>
		private DateTime editKoteiDate;

		/// <summary>
		/// 編集中の日付フォーマット
		/// </summary>
		private string editDateFormat;

		/// <summary>
		/// 編集中の決算月判断
		/// </summary>
		private bool editKessan;

		/// <summary>
		/// 日付フォーマットのデータテーブル
		/// </summary>
		private DataTable dataFormatTable;

		#endregion

		#region プロパティ

		/// <summary>データを受け渡すためのオブジェクトを取得します。</summary>
		public new PckaikeiSettingDataHolder DataHolder
		{
			get
			{
				// Casts the base holder, so a holder of any other type makes this throw
				// InvalidCastException.
				return (PckaikeiSettingDataHolder)base.DataHolder;
			}
		}
		#endregion

		#region フォームイベント

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public frmPckaikeiDateSetting2()
		{
			InitializeComponent();
		}

		/// <summary>
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		/// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>フォームがロードされたあとに発生します。</summary>
		/// <remarks>フォームを表示する前に、いくつかの初期化を行ってください。<br/>
		/// 引数の <see cref="EventArgs"/> には <see cref="EventArgs.Empty"/> が設定されます。</remarks>
		/// <param name="e"><see cref="System.EventArgs"/> です。</param>
		protected override void OnLoad(EventArgs e)
		{
			try
			{
				base.OnLoad(e);
				// Centres the dialog over Owner. With no owner this throws, and the catch below
				// turns that into message E018 and closes the form.
				this.Location = new System.Drawing.Point(
					Owner.Left + (Owner.Width - Width) / 2,
					Owner.Top + (Owner.Height - Height) / 2);

				// ヘルプID設定
				//CSUS_G710 2012.07.10 金融は別HELPIDなので設定しない
				if (UserContext.SubSystemID != "Zai")
				{
					HelpID = FormID + "_Cmm";
				}

				// Works on a copy so format edits reach DataHolder only through the Closed
				// handler. AcceptChanges marks every row Unchanged, so GetChanges later reports
				// only edits made while this dialog is open.
				dataFormatTable = (DataTable)DataHolder.DateFormat.Copy();
				dataFormatTable.AcceptChanges();

				// パッケージ定義情報取得
				shiwakeDef = (PckaikeiShiwakeDefDate)DataHolder.ShiwakeDef;
				packageDef = DataHolder.PackageDef;
				this.Text = DataHolder.Title;

				// コンボボックス設定
				combo = new GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor();
				combo.MaxDropDownItems = 15;
				combo.Editable = false;

				SetFormatCombo();

				// Excelの項目設定
				foreach (DataRow dr in packageDef.DataSource.Rows)
				{
					// The sheet stores column names, not numbers: OnLoad maps numbers to names
					// with GetPackageDtlName, and btnSet_Click maps them back with
					// GetPackageDtlNumber.
					combo.Items.Add(dr["TorikomiFileColumnName"].ToString());
				}

				// 仕訳定義情報がない場合は入力をデフォルトにして終了する
				if (shiwakeDef.DtlList.Count == 0)
				{
					// With no detail entries the dialog opens as type "1" with an empty sheet, so
					// the format and closing-month controls stay disabled until a row is added.
					this.SetInputTypeRadio("1");
					return;
				}

				// Only the first detail entry decides the input type; further entries exist only
				// for type "1", one per selected column. editDateFormat and editKessan are set in
				// this branch before SetInputTypeRadio, which reads them to restore the combo and
				// the check box.
				if (shiwakeDef.DtlList[0].KoteiKbn == "1")
				{
					// 日付フォーマット
					editDateFormat = shiwakeDef.DateFormat;

					// 入力リスト
					// 抑制
					PckaikeiUIUtil.SheetUpdating(shtSetting, false);
					shtSetting.Columns[0].Editor = combo;
					shtSetting.Rows.SetAllRowsHeight(20);
					// One sheet row per detail entry; for example, three entries give three rows,
					// each showing the name for its column number.
					shtSetting.MaxRows = shiwakeDef.DtlList.Count;
					for (int i = 0; i < shiwakeDef.DtlList.Count; i++)
					{
						shtSetting[0, i].Text =
							packageDef.GetPackageDtlName(shiwakeDef.DtlList[i].TorikomiFileColumnNumber);
					}
					shtSetting.Controller.InitCell();
					PckaikeiUIUtil.SheetUpdating(shtSetting, true);

					// 決算月判断
					editKessan = shiwakeDef.IsJudgeKessan;
				}
				else if (shiwakeDef.DtlList[0].KoteiKbn == "2")
				{
					// 固定値の場合
					dteDateTime.DBValue = shiwakeDef.DtlList[0].KoteiDate;
					// Reads the value back from the editor so editKoteiDate holds what
					// SetInputTypeRadio restores for type "2".
					editKoteiDate = dteDateTime.Value;
				}

				// Any KoteiKbn other than "1" or "2" falls to the system-date branch of
				// SetInputTypeRadio.
				this.SetInputTypeRadio(shiwakeDef.DtlList[0].KoteiKbn);
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
				CloseMe();
			}
		}

		#endregion

		#region コンポーネント デザイナで生成されたコード
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。
		/// このメソッドの内容をコード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
			Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiDateSetting2));
			Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance23 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance24 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance25 = new Infragistics.Win.Appearance();

			this.gpbInput = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.opsInputType = new JalnorexOptionSet();
			this.dgdSetting = new GrapeCity.Win.ElTabelle.WorkBook();
			this.shtSetting = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
			this.cboFormat = new JalnorexComboEditor();
			this.dteDateTime = new Jalnorex.Ixvorio.Framework.UI.JalnorexDateTimeEditor2();
			this.btnDeleteRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnAddRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnSet = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.gpbInputDetail = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.gpbDateFormat = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.btnEditFormat = new JalnorexButton();
			this.gpbKessan = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.chkKessan = new JalnorexCheckEditor();
			((System.ComponentModel.ISupportInitialize)(this.gpbInput)).BeginInit();
			this.gpbInput.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.opsInputType)).BeginInit();
			this.dgdSetting.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.shtSetting)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cboFormat)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbInputDetail)).BeginInit();
			this.gpbInputDetail.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gpbDateFormat)).BeginInit();
			this.gpbDateFormat.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gpbKessan)).BeginInit();
			this.gpbKessan.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.chkKessan)).BeginInit();
			this.SuspendLayout();
			// 
			// gpbInput
			// 
			this.gpbInput.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularThin;
			this.gpbInput.Controls.Add(this.opsInputType);
			this.gpbInput.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			appearance4.ForeColor = System.Drawing.Color.Blue;
			this.gpbInput.HeaderAppearance = appearance4;
			this.gpbInput.Location = new System.Drawing.Point(8, 8);
			this.gpbInput.Name = "gpbInput";
			this.gpbInput.Size = new System.Drawing.Size(128, 216);
			this.gpbInput.TabIndex = 1;
			this.gpbInput.Text = "1.入力";
			// 
			// opsInputType
			// 
			this.opsInputType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
			this.opsInputType.ItemOrigin = new System.Drawing.Point(0, -5);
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
			this.opsInputType.ItemSpacingVertical = 25;
			this.opsInputType.Location = new System.Drawing.Point(8, 24);
			this.opsInputType.Name = "opsInputType";
			this.opsInputType.Size = new System.Drawing.Size(104, 128);
			this.opsInputType.TabIndex = 2;
			this.opsInputType.ValueChanged += new System.EventHandler(this.opsInputType_ValueChanged);
			// 
			// dgdSetting
			// 
			this.dgdSetting.Controls.Add(this.shtSetting);
			this.dgdSetting.Location = new System.Drawing.Point(8, 24);
			this.dgdSetting.Name = "dgdSetting";
			this.dgdSetting.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.dgdSetting.ShowTabs = false;
			this.dgdSetting.Size = new System.Drawing.Size(205, 82);
			this.dgdSetting.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dgdSetting.TabIndex = 4;
			// 
			// shtSetting
			// 
			this.shtSetting.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.None)));
			this.shtSetting.CustomToolTipInfo = sheetToolTipDataCollection1;
			this.shtSetting.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtSetting.Data")));
			this.shtSetting.HoldBackColor = System.Drawing.Color.Empty;
			this.shtSetting.HoldForeColor = System.Drawing.Color.Empty;
			this.shtSetting.Location = new System.Drawing.Point(2, 2);
			this.shtSetting.Name = "shtSetting";
			this.shtSetting.Size = new System.Drawing.Size(184, 78);
			this.shtSetting.TabIndex = 5;
			this.shtSetting.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
			// 
			// cboFormat
			// 
			this.cboFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.cboFormat.ControlEffect = GrapeCity.Win.Input.ControlEffect.Office2007;
			this.cboFormat.Cursor = System.Windows.Forms.Cursors.Arrow;
			this.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboFormat.DropDownWidth = 120;
			this.cboFormat.Enabled = false;
			this.cboFormat.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.cboFormat.Location = new System.Drawing.Point(16, 32);
			this.cboFormat.MaxDropDownItems = 11;
			this.cboFormat.MenuCenterEnabled = true;
			this.cboFormat.MenuLeftEnabled = true;
			this.cboFormat.MenuRightEnabled = true;
			this.cboFormat.Name = "cboFormat";
			this.cboFormat.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.NextControl,
            GrapeCity.Win.Input.KeyActions.PreviousControl});
			this.cboFormat.Size = new System.Drawing.Size(264, 20);
			this.cboFormat.TabIndex = 10;
			this.cboFormat.TextVAlign = GrapeCity.Win.Input.AlignVertical.Default;
			this.cboFormat.Value = "";
			// 
			// dteDateTime
			// 
			this.dteDateTime.Day = 0;
			this.dteDateTime.DefaultValue = new System.DateTime(((long)(0)));
			this.dteDateTime.Era = "";
			this.dteDateTime.EraNumber = 0;
			this.dteDateTime.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dteDateTime.Location = new System.Drawing.Point(8, 160);
			this.dteDateTime.Month = 0;
			this.dteDateTime.Name = "dteDateTime";
			this.dteDateTime.Size = new System.Drawing.Size(208, 20);
			this.dteDateTime.TabIndex = 8;
			this.dteDateTime.Value = new System.DateTime(((long)(0)));
			this.dteDateTime.Year = 0;
			// 
			// btnDeleteRow
			// 
			this.btnDeleteRow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnDeleteRow.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnDeleteRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnDeleteRow.Location = new System.Drawing.Point(142, 112);
			this.btnDeleteRow.Name = "btnDeleteRow";
			this.btnDeleteRow.Size = new System.Drawing.Size(72, 26);
			this.btnDeleteRow.TabIndex = 7;
			this.btnDeleteRow.Text = "行削除";
			this.btnDeleteRow.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnDeleteRow.Click += new System.EventHandler(this.btnDeleteRow_Click);
			// 
			// btnAddRow
			// 
			this.btnAddRow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.btnAddRow.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnAddRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnAddRow.Location = new System.Drawing.Point(62, 112);
			this.btnAddRow.Name = "btnAddRow";
			this.btnAddRow.Size = new System.Drawing.Size(72, 26);
			this.btnAddRow.TabIndex = 6;
			this.btnAddRow.Text = "行追加";
			this.btnAddRow.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnAddRow.Click += new System.EventHandler(this.btnAddRow_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnCancel.Location = new System.Drawing.Point(576, 200);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(88, 32);
			this.btnCancel.TabIndex = 15;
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
			this.btnSet.Location = new System.Drawing.Point(480, 200);
			this.btnSet.Name = "btnSet";
			this.btnSet.Size = new System.Drawing.Size(88, 32);
			this.btnSet.TabIndex = 14;
			this.btnSet.Text = "設定";
			this.btnSet.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
			// 
			// gpbInputDetail
			// 
			this.gpbInputDetail.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularThin;
			this.gpbInputDetail.Controls.Add(this.dgdSetting);
			this.gpbInputDetail.Controls.Add(this.btnDeleteRow);
			this.gpbInputDetail.Controls.Add(this.btnAddRow);
			this.gpbInputDetail.Controls.Add(this.dteDateTime);
			appearance23.ForeColor = System.Drawing.Color.Blue;
			this.gpbInputDetail.HeaderAppearance = appearance23;
			this.gpbInputDetail.Location = new System.Drawing.Point(144, 8);
			this.gpbInputDetail.Name = "gpbInputDetail";
			this.gpbInputDetail.Size = new System.Drawing.Size(224, 224);
			this.gpbInputDetail.TabIndex = 3;
			this.gpbInputDetail.Text = "2.項目設定";
			// 
			// gpbDateFormat
			// 
			this.gpbDateFormat.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularThin;
			this.gpbDateFormat.Controls.Add(this.cboFormat);
			this.gpbDateFormat.Controls.Add(this.btnEditFormat);
			appearance24.ForeColor = System.Drawing.Color.Blue;
			this.gpbDateFormat.HeaderAppearance = appearance24;
			this.gpbDateFormat.Location = new System.Drawing.Point(376, 8);
			this.gpbDateFormat.Name = "gpbDateFormat";
			this.gpbDateFormat.Size = new System.Drawing.Size(296, 96);
			this.gpbDateFormat.TabIndex = 9;
			this.gpbDateFormat.Text = "3.日付フォーマット";
			// 
			// btnEditFormat
			// 
			this.btnEditFormat.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnEditFormat.Enabled = false;
			this.btnEditFormat.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnEditFormat.Location = new System.Drawing.Point(208, 64);
			this.btnEditFormat.Name = "btnEditFormat";
			this.btnEditFormat.Size = new System.Drawing.Size(72, 26);
			this.btnEditFormat.TabIndex = 11;
			this.btnEditFormat.Text = "編集";
			this.btnEditFormat.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnEditFormat.Click += new System.EventHandler(this.btnEditFormat_Click);
			// 
			// gpbKessan
			// 
			this.gpbKessan.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularThin;
			this.gpbKessan.Controls.Add(this.chkKessan);
			appearance25.ForeColor = System.Drawing.Color.Blue;
			this.gpbKessan.HeaderAppearance = appearance25;
			this.gpbKessan.Location = new System.Drawing.Point(376, 112);
			this.gpbKessan.Name = "gpbKessan";
			this.gpbKessan.Size = new System.Drawing.Size(296, 64);
			this.gpbKessan.TabIndex = 12;
			this.gpbKessan.Text = "4.決算月判断";
			// 
			// chkKessan
			// 
			this.chkKessan.Enabled = false;
			this.chkKessan.Location = new System.Drawing.Point(16, 32);
			this.chkKessan.Name = "chkKessan";
			this.chkKessan.Size = new System.Drawing.Size(272, 20);
			this.chkKessan.TabIndex = 13;
			this.chkKessan.Text = "13月を決算、14月を中間決算とする。";
			// 
			// frmPckaikeiDateSetting2
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
			this.ClientSize = new System.Drawing.Size(682, 248);
			this.Controls.Add(this.gpbKessan);
			this.Controls.Add(this.gpbInputDetail);
			this.Controls.Add(this.gpbDateFormat);
			this.Controls.Add(this.gpbInput);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnSet);
			this.Font = new System.Drawing.Font("MS UI Gothic", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(504, 216);
			this.Name = "frmPckaikeiDateSetting2";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.Text = "日付タイプ変換設定";
			this.Closed += new System.EventHandler(this.frmPckaikeiDateSetting_Closed);
			((System.ComponentModel.ISupportInitialize)(this.gpbInput)).EndInit();
			this.gpbInput.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.opsInputType)).EndInit();
			this.dgdSetting.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.shtSetting)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cboFormat)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbInputDetail)).EndInit();
			this.gpbInputDetail.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gpbDateFormat)).EndInit();
			this.gpbDateFormat.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gpbKessan)).EndInit();
			this.gpbKessan.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.chkKessan)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		#region メソッド

		/// <summary>
		/// チェックのオンオフによってイベントを設定する
		/// </summary>
		private void SetEvents()
		{
			// InitializeComponent attaches opsInputType_ValueChanged once, and each SetEvents call
			// follows a ResetEvents call, so each handler stays attached once.
			// cboFormat_SelectedIndexChanged is attached only here, first during OnLoad's call to
			// SetInputTypeRadio.
			this.opsInputType.ValueChanged += new EventHandler(opsInputType_ValueChanged);
			this.cboFormat.SelectedIndexChanged += new EventHandler(cboFormat_SelectedIndexChanged);
		}

		/// <summary>
		/// チェックのオンオフによってイベントを解除する
		/// </summary>
		private void ResetEvents()
		{
			// Removing a handler that is not attached has no effect, so this can run before
			// cboFormat's handler was ever added.
			this.opsInputType.ValueChanged -= new EventHandler(opsInputType_ValueChanged);
			this.cboFormat.SelectedIndexChanged -= new EventHandler(cboFormat_SelectedIndexChanged);
		}

		/// <summary>
		/// ラジオボタンが切り替わったらオジェクトの状態を制御する
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void opsInputType_ValueChanged(object sender, EventArgs e)
		{
			JalnorexOptionSet sender2 = (JalnorexOptionSet)sender;
			// SetInputTypeRadio sets opsInputType.CheckedIndex itself, but it detaches this
			// handler first, so that does not call back here.
			this.SetInputTypeRadio(sender2.CheckedItem.DataValue.ToString());
		}

		/// <summary>
		/// ラジオボタンによるオブジェクトの制御を行う
		/// </summary>
		/// <param name="inputKbn"></param>
		private void SetInputTypeRadio(string inputKbn)
		{
			// Handlers stay detached for the whole method and are reattached in finally, so
			// clearing the combo and setting the radio index here never run the two event
			// handlers.
			this.ResetEvents();

			try
			{
				// The check box is remembered only while it is enabled. When it is disabled but
				// checked, format "10" or "11" forced it on, so that state is not kept as the
				// user's choice. It is unchecked before the new type is applied.
				if (this.chkKessan.Enabled || this.chkKessan.Checked)
				{
					if (this.chkKessan.Enabled)
					{
						this.editKessan = this.chkKessan.Checked;
					}
					this.chkKessan.Checked = false;
				}

				// 入力リスト
				this.dgdSetting.Enabled = inputKbn == "1";
				this.shtSetting.Visible = inputKbn == "1";
				this.btnAddRow.Enabled = inputKbn == "1";
				this.btnDeleteRow.Enabled = inputKbn == "1";

				// 日付フォーマット
				this.chkKessan.Enabled = false;
				this.btnEditFormat.Enabled = false;
				this.cboFormat.Enabled = false;
				if (!this.cboFormat.Enabled)
				{
					// When the target type is not "1", the selected format key is parked in
					// editDateFormat before the combo is cleared, so returning to type "1"
					// reselects it through SetSelectedItem.
					if (inputKbn != "1" && this.cboFormat.SelectedIndex != -1)
					{
						editDateFormat = this.cboFormat.SelectedItem.Value.ToString();
					}
					this.cboFormat.SelectedIndex = -1;
				}

				// 固定値
				if (inputKbn != "2" && this.dteDateTime.DBValue != DBNull.Value)
				{
					editKoteiDate = this.dteDateTime.Value;
					this.dteDateTime.DBValue = DBNull.Value;
				}
				this.dteDateTime.Enabled = inputKbn == "2";

				// For type "1" the format and closing-month controls stay disabled while the sheet
				// has no rows; btnAddRow_Click enables them when the first row is added.
				if (inputKbn == "1")
				{
					// 入力リスト
					if (this.shtSetting.MaxRows > 0)
					{
						// 日付フォーマット
						this.cboFormat.Enabled = true;
						this.btnEditFormat.Enabled = true;
						this.SetSelectedItem(this.cboFormat, this.editDateFormat);

						// 決算月判断
						if (this.editDateFormat == "10" || this.editDateFormat == "11")
						{
							// Format keys "10" and "11" force the box on and lock it; any other
							// key restores the parked editKessan and lets the user change it.
							this.chkKessan.Checked = true;
							this.chkKessan.Enabled = false;
						}
						else
						{
							this.chkKessan.Checked = this.editKessan;
							this.chkKessan.Enabled = true;
						}
					}

					// Keeps the radio in step when the call comes from OnLoad rather than from a
					// click.
					this.opsInputType.CheckedIndex = 0;
				}
				else if (inputKbn == "2")
				{
					// 固定値
					this.dteDateTime.Value = this.editKoteiDate;

					this.opsInputType.CheckedIndex = 1;
				}
				else
				{
					// システム日付
					this.opsInputType.CheckedIndex = 2;
				}
			}
			finally
			{
				this.SetEvents();
			}
		}

		/// <summary>
		/// チェック処理
		/// </summary>
		/// <returns>true:OK  false:NG</returns>
		private bool Validate()
		{
			// Returns false on the first problem found, after showing its message and moving focus
			// to the control concerned; type "3" needs no input and always passes.
			if (this.opsInputType.CheckedItem.DataValue.ToString() == "1")
			{
				// 1:入力
				// 全OK？ 
				for (int i = 0; i < this.shtSetting.MaxRows; i++)
				{
					// Every row must name a column; for example, with rows A, empty, C the error
					// points at row 1. An empty sheet passes both this loop and the format check
					// below.
					if (this.shtSetting[0, i].Text.Length == 0)
					{
						// 未入力エラー
						PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "入力項目");
						this.shtSetting.ActivePosition = new Position(0, i);
						return false;
					}
				}

				// フォーマットもチェック
				if (this.shtSetting.MaxRows > 0)
				{
					if (this.cboFormat.SelectedItem == null)
					{
						// 未入力エラー
						PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "日付フォーマット");
						this.cboFormat.Focus();
						return false;
					}
				}
			}
			else if (this.opsInputType.CheckedItem.DataValue.ToString() == "2")
			{
				// 2:固定値
				if (this.dteDateTime.Era == string.Empty)
				{
					// 元号
					PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "元号");
					this.dteDateTime.Focus();
					return false;

				}
				// Era, year, month and day are checked in that order, and each empty or zero part
				// raises E006 with its own label.
				if (this.dteDateTime.Year == 0)
				{
					PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "年度");
					this.dteDateTime.Focus();
					return false;

				}
				if (this.dteDateTime.Month == 0)
				{
					PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "月");
					this.dteDateTime.Focus();
					return false;

				}
				if (this.dteDateTime.Day == 0)
				{
					PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "日");
					this.dteDateTime.Focus();
					return false;
				}
			}
			
			return true;
		}

		#endregion

		#region 操作イベント
		/// <summary>「設定」ボタンクリック処理です。</summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/> です。</param>
		private void btnSet_Click(object sender, System.EventArgs e)
		{
			try
			{
				// チェック処理
				if (!Validate())
				{
					return;
				}

				// 仕訳定義情報(ヘッダ)は持っているはずなので仕訳定義情報(明細)の内容を入力する。
				PckaikeiShiwakeDtl dtlColumn = null;
				// Entry 0 is reused or created so every input type has one entry to write into,
				// even when the list was empty.
				if (shiwakeDef.DtlList.Count >= 1)
				{
					dtlColumn = shiwakeDef.DtlList[0];
				}
				else
				{
					dtlColumn = new PckaikeiShiwakeDtl(shiwakeDef.PackageID, shiwakeDef.EPAPShiwakeColumnNumber);
					shiwakeDef.DtlList.Add(dtlColumn);
				}

				// 必要な入力方法
				int maxRowCount = 1;
				// maxRowCount is how many entries survive the trim below: one for types "2" and
				// "3", and the sheet row count for type "1".
				if (opsInputType.CheckedItem.DataValue.ToString() == "1")
				{
					// 項目
					for (int i = 0; i < shtSetting.MaxRows; i++)
					{
						// 明細情報取得
						if (i > 0)
						{
							// Row i reuses entry i when it exists and otherwise appends a new
							// entry, so after the loop entries 0 to MaxRows-1 match the sheet rows
							// in order.
							if (shiwakeDef.DtlList.Count - 1 >= i)
							{
								dtlColumn = shiwakeDef.DtlList[i];
							}
							else
							{
								dtlColumn = new PckaikeiShiwakeDtl(shiwakeDef.PackageID, shiwakeDef.EPAPShiwakeColumnNumber);
								shiwakeDef.DtlList.Add(dtlColumn);
							}
						}


						// 区分
						dtlColumn.KoteiKbn = "1";
						// 対象項目
						dtlColumn.TorikomiFileColumnNumber = packageDef.GetPackageDtlNumber(shtSetting[0, i].Text);
					}

					// 日付フォーマット(項目の場合だけ)
					if (cboFormat.SelectedItem != null)
					{
						// Stores the selected key, which is either a built-in dictionary key or
						// column 0 of a user format row.
						shiwakeDef.DateFormat = cboFormat.SelectedItem.Value.ToString();
					}
					else
					{
						shiwakeDef.DateFormat = string.Empty;
					}

					// 決算月判断
					shiwakeDef.IsJudgeKessan = chkKessan.Checked;

					// This is zero when the sheet is empty; the loop below then removes entry 0 as
					// well and the list ends up empty.
					maxRowCount = shtSetting.MaxRows;
				}
				else if (opsInputType.CheckedItem.DataValue.ToString() == "2")
				{
					// 固定値
					dtlColumn.KoteiKbn = "2";
					dtlColumn.KoteiDate = dteDateTime.Value;

					// 日付フォーマット
					shiwakeDef.DateFormat = string.Empty;
					// 決算月判断
					shiwakeDef.IsJudgeKessan = false;
				}
				else
				{
					// システム日付
					dtlColumn.KoteiKbn = "3";

					// 日付フォーマット
					shiwakeDef.DateFormat = string.Empty;
					// 決算月判断
					shiwakeDef.IsJudgeKessan = false;
				}

				// 不要な行は削除する(1行必要な項目設定で足りるのであれば0行になる)
				while (shiwakeDef.DtlList.Count > maxRowCount)
				{
					// Example: four entries and two sheet rows leave entries 0 and 1 rewritten,
					// and entries 3 then 2 are removed from the end.
					shiwakeDef.DtlList.RemoveAt(shiwakeDef.DtlList.Count - 1);
				}

				// 更新対象にする
				DataHolder.Cancel = false;
				// Cancel is cleared before Close because the Closed handler reads it to decide
				// whether format edits are written back.
				this.Close();
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}

		}

		/// <summary>「行追加」ボタンクリック処理です。</summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/> です。</param>
		private void btnAddRow_Click(object sender, System.EventArgs e)
		{
			try
			{
				// The first row enables the format combo, its edit button and the closing-month
				// box, which SetInputTypeRadio leaves disabled for an empty sheet.
				if (this.shtSetting.MaxRows == 0)
				{
					// 初回の場合は入力可能にする
					this.cboFormat.Enabled = true;
					this.btnEditFormat.Enabled = true;
					this.chkKessan.Enabled = true;

					// 行も高さを調整する
					this.shtSetting.Rows.SetAllRowsHeight(20);
				}

				// 抑制して更新する(これがないと行追加でちらつく)
				PckaikeiUIUtil.SheetUpdating(this.shtSetting, false);

				this.shtSetting.Controller.AddLine();
				// The new last row gets the shared combo editor at cell level, so it has the
				// drop-down even when OnLoad never set the column editor.
				this.shtSetting[0, this.shtSetting.MaxRows - 1].Editor = combo;

				// 追加した行にフォーカスを当てる。
				this.shtSetting.ActivePosition = new Position(0, this.shtSetting.MaxRows - 1);
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				// 抑制を解除して画面表示に反映する
				PckaikeiUIUtil.SheetUpdating(this.shtSetting, true);
			}
		}

		/// <summary>「行削除」ボタンのクリックイベントです。</summary>
		/// <param name="sender">イベントを発行したオブジェクトです。</param>
		/// <param name="e">クリック時のイベント引数です。</param>
		private void btnDeleteRow_Click(object sender, System.EventArgs e)
		{
			// Only the last row is deleted, whatever cell is active, and only after the user
			// confirms message C004.
			if (this.shtSetting.Rows.Count == 0)
			{
				// 何もなかったらだめー 
				return;
			}

			if (PckaikeiUIUtil.ShowMessage("C004", MessageState.Confirm)
				!= DialogResult.Yes)
			{
				return;
			}

			try
			{
				// 抑制して更新する(これがないと行削除でちらつく)
				PckaikeiUIUtil.SheetUpdating(this.shtSetting, false);

				this.shtSetting.Controller.DeleteLine(this.shtSetting.MaxRows - 1);

				// When the last row goes, the combo is cleared with handlers detached, so
				// cboFormat_SelectedIndexChanged does not run and the closing-month state is reset
				// by hand. editDateFormat is emptied so a later first row starts with no format.
				if (this.shtSetting.Rows.Count == 0)
				{
					this.ResetEvents();

					this.cboFormat.Enabled = false;
					this.cboFormat.SelectedIndex = -1;
					this.editDateFormat = string.Empty;
					this.btnEditFormat.Enabled = false;
					this.chkKessan.Checked = false;
					this.editKessan = this.chkKessan.Checked;
					this.chkKessan.Enabled = false;

					this.SetEvents();
				}
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				// 抑制を解除して画面表示に反映する
				PckaikeiUIUtil.SheetUpdating(this.shtSetting, true);
			}
		}

		/// <summary>
		/// 日付フォーマットのコンボを設定する
		/// </summary>
		private void SetFormatCombo()
		{
			this.cboFormat.SuspendLayout();
			// Rebuilding the items drops the current selection, which is why btnEditFormat_Click
			// reselects by value afterwards.
			this.cboFormat.Items.Clear();

			// システム日付フォーマット設定
			foreach (System.Collections.DictionaryEntry dicEntry in PckaikeiDateFormatDictionary.GetAllFormat())
			{
				PckaikeiDateFormat dateFormat = (PckaikeiDateFormat)dicEntry.Value;
				ComboItem item = new ComboItem();
				item.Content = dateFormat.DisplayName;
				item.Value = dicEntry.Key;

				this.cboFormat.Items.Add(item);
			}

			// ユーザ日付フォーマット設定
			foreach (DataRow dr in this.dataFormatTable.Rows)
			{
				// Deleted rows are skipped because reading fields of a deleted DataRow throws;
				// such rows stay in the table until changes are accepted.
				if (dr.RowState != DataRowState.Deleted)
				{
					ComboItem item = new ComboItem();
					item.Content = dr[2];
					// User formats display column 2 and select by column 0, and they share the
					// combo and the stored DateFormat with the built-in dictionary keys.
					item.Value = dr[0];
					this.cboFormat.Items.Add(item);
				}
			}

			// ソート
			this.cboFormat.SortBy = TargetMember.Data;
			this.cboFormat.SortOrder = System.Windows.Forms.SortOrder.Ascending;

			this.cboFormat.ResumeLayout(false);
		}

		/// <summary>「編集」ボタンクリック処理です。</summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/> です。</param>
		private void btnEditFormat_Click(object sender, System.EventArgs e)
		{
			frmPckaikeiDateFormatEdit frmDateFomat = null;
			try
			{
				// Handlers stay detached while the combo is rebuilt and reselected, and finally
				// reattaches them on every exit, including a cancelled dialog.
				this.ResetEvents();

				// The selection is captured before SetFormatCombo clears the items.
				ComboItem selectedItem = this.cboFormat.SelectedItem;

				// フォーマット編集画面オープン
				frmDateFomat = new frmPckaikeiDateFormatEdit();
				// The edit dialog gets its own accepted copy, so GetChanges below reports only
				// this session's edits, and a cancelled dialog leaves dataFormatTable untouched.
				frmDateFomat.DataFormatTable = (DataTable)this.dataFormatTable.Copy();
				frmDateFomat.DataFormatTable.AcceptChanges();

				if (FormController.Instance.ShowDialog(
					 frmDateFomat, this, null)
					!= DialogResult.OK)
				{
					return;
				}

				// 変更があったら更新する
				if (frmDateFomat.DataFormatTable.GetChanges() != null)
				{
					// The copy keeps row states, so the pending changes stay visible to GetChanges
					// in the Closed handler.
					dataFormatTable = (DataTable)frmDateFomat.DataFormatTable.Copy();
				}

				// フォーマットコンボを更新する
				this.SetFormatCombo();

				// コンボで選んでいた項目をもう一度選択する
				if (selectedItem != null)
				{
					this.SetSelectedItem(this.cboFormat, selectedItem.Value);
				}

				// コンボに選択がない場合は決算月判断もクリア
				if (this.cboFormat.SelectedIndex < 0)
				{
					// If the previous key no longer exists, nothing is selected. Because handlers
					// are detached, the combo event cannot clear the closing-month box, so it is
					// cleared here.
					this.chkKessan.Checked = false;
					this.editKessan = this.chkKessan.Checked;
				}
			}
			finally
			{
				if (frmDateFomat != null)
				{
					frmDateFomat.Dispose();
				}

				this.SetEvents();
			}
		}
		/// <summary>「キャンセル」ボタンクリック処理です。</summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/> です。</param>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// コンボに指定した値を選択の状態にする
		/// </summary>
		/// <param name="combo"></param>
		/// <param name="value"></param>
		private void SetSelectedItem(JalnorexComboEditor combo, object value)
		{
			// Matches by the string form of the value and selects the first match. A null value,
			// or a key with no match, leaves the selection unchanged, as when editDateFormat was
			// never loaded.
			if (value == null)
			{
				return;
			}

			foreach (ComboItem item in combo.Items)
			{
				if (item.Value.ToString() == value.ToString())
				{
					combo.SelectedItem = item;
					return;
				}
			}
		}

		/// <summary>
		/// フォームを閉じる時にデータ返却処理
		/// </summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/>です。</param>
		private void frmPckaikeiDateSetting_Closed(object sender, System.EventArgs e)
		{
			// Format-table edits are copied back only when Cancel is false, which this form sets
			// in btnSet_Click just before Close.
			if (!this.DataHolder.Cancel)
			{
				// 更新する
				if (this.dataFormatTable.GetChanges() != null)
				{
					// Clear followed by Merge replaces the holder's rows with the edited table
					// rather than combining the two.
					this.DataHolder.DateFormat.Clear();
					this.DataHolder.DateFormat.Merge(this.dataFormatTable);
				}
			}

			// データを返して終了する。
			this.DataHolder.OnClose(this.Name);
		}

		/// <summary>
		/// コンボの文字列が変わったらチェックボックスを切り替える
		/// </summary>
		/// <param name="sender">オブジェクト。</param>
		/// <param name="e"><see cref="System.EventArgs"/>です。</param>
		private void cboFormat_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			JalnorexComboEditor combo = (JalnorexComboEditor)sender;
			if (combo.SelectedItem == null)
			{
				// With no selection, both the check box and editKessan are cleared and the box is
				// disabled.
				this.chkKessan.Checked = false;
				this.editKessan = this.chkKessan.Checked;
				this.chkKessan.Enabled = false;
				return;
			}

			// Picking "10" or "11" checks and locks the box. Picking any other key unchecks and
			// unlocks it, so the user must tick it again after changing format.
			bool check = (combo.SelectedItem.Value.ToString() == "10" || combo.SelectedItem.Value.ToString() == "11");
			this.chkKessan.Checked = check;
			this.editKessan = this.chkKessan.Checked;
			this.chkKessan.Enabled = check == false;
		}
		#endregion
	}
}
