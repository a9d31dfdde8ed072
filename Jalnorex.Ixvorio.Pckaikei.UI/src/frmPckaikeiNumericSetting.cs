/*
 * Shows a numeric conversion setting as grid rows and writes the edited rows back into the
 * shiwakeDef held by the DataHolder. Each row has four columns: column 0 is the sign, 1 the
 * fixed-number check, 2 the source item and 3 the fixed number. OnLoad copies each detail into a
 * row and maps NumberMarumeKbn to the rounding option set. The cell, row-insert and add/delete
 * handlers keep each row's enabled cells in line with its check. btnSet_Click runs Validate,
 * writes every row into DtlList, appends or trims entries so the counts match, clears
 * DataHolder.Cancel and closes; either close fires the Closed handler, which calls
 * DataHolder.OnClose.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Text.RegularExpressions;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle.Editors;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	/// <summary>
	/// frmPckaikeiNumericSetting の概要の説明です。
	/// </summary>
	[ClassVersion("10.0.0")]
	public class frmPckaikeiNumericSetting : FormBase
	{
		private JalnorexGroupBox gpbInput;
		private GrapeCity.Win.ElTabelle.WorkBook dgdCalculate;
		private JalnorexGroupBox gpbMarume;
		private JalnorexOptionSet opsMarume;
		private JalnorexButton btnAddRow;
		private JalnorexButton btnDeleteRow;
		private JalnorexButton btnSet;
		private JalnorexButton btnCancel;
		private ComboBoxEditor itemCombo;
		private ComboBoxEditor fugoCombo;

		/// <summary> 
		/// 必要なデザイナ変数です。
		/// </summary>
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Taken from DataHolder.ShiwakeDef in OnLoad and written to in place by btnSet_Click, so
		/// OnLoad must run before the buttons are used.
		/// </summary>
		private PckaikeiShiwakeDefNumber shiwakeDef;
		private PckaikeiPackageDef packageDef;
		private JalnorexSheetEx shtCalculate;
		/// <summary>
		/// Maps sign codes "1" to "4" to the symbols shown in column 0; OnLoad reads it code to
		/// symbol, and btnSet_Click searches it symbol to code.
		/// </summary>
		private Hashtable fugouTable;

		/// <summary>
		/// PckaikeiSettingDataHolderで利用されるデータホルダ
		/// </summary>
		public new PckaikeiSettingDataHolder DataHolder
		{
			get
			{
				// A direct cast, so a holder of any other type throws InvalidCastException here.
				return (PckaikeiSettingDataHolder) base.DataHolder;
			}
		}

		/// <summary>
		/// frmPckaikeiNumericSettingクラスのデフォルトコンストラクタ
		/// </summary>
		public frmPckaikeiNumericSetting()
		{
			//
			// Windows フォーム デザイナ サポートに必要です。
			//
			InitializeComponent();

			fugouTable = new Hashtable();
			fugouTable.Add("1","＋");
			fugouTable.Add("2","－");
			fugouTable.Add("3","×");
			fugouTable.Add("4","÷");

			fugoCombo = new ComboBoxEditor();

			// Looks up the keys "1" to Count in order because Hashtable enumeration order is not
			// defined; this keeps the combo items in code order.
			for(int i=1;i<=fugouTable.Count;i++)
			{
				fugoCombo.Items.Add(fugouTable[i.ToString()]);
			}
		}

		/// <summary>
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// 画面を初期化します。
		/// </summary>
		/// <param name="e">OnLoadの引数</param>
		protected override void OnLoad(EventArgs e)
		{
			try
			{
				base.OnLoad(e);

				// Centers the form over Owner, so Owner must be set before the form loads.
				this.Location = new System.Drawing.Point(Owner.Left+(Owner.Width-Width)/2,Owner.Top+(Owner.Height-Height)/2);

				if (this.UserContext.SubSystemID != "Zai")
				{
					this.HelpID = this.FormID + "_Cmm";
				}

				this.shiwakeDef = (PckaikeiShiwakeDefNumber) DataHolder.ShiwakeDef;
				this.packageDef = DataHolder.PackageDef ;
			
				this.Text = DataHolder.Title;
				PckaikeiShiwakeDataDictionary shiwakeDictionary = PckaikeiBLUtil.CreateShiwakeDataDictionary(this.UserContext,PckaikeiShiwakeDataProperty.ShiwakeKbn.EPAPShiwake);

				this.itemCombo = new ComboBoxEditor();
				this.itemCombo.MaxDropDownItems = 15;

				foreach (DataRow dr in packageDef.DataSource.Rows)
				{
					this.itemCombo.Items.Add(dr["TorikomiFileColumnName"].ToString());
				}

				// With no details the sheet gets no rows and no column editors, and
				// btnAddRow_Click sets the editors up later. Disabling opsMarume also resets it to
				// index 0 through opsMarume_EnabledChanged.
				if(shiwakeDef.DtlList.Count == 0)
				{
					opsMarume.Enabled = false;

					return;
				}

				shtCalculate.MaxRows = shiwakeDef.DtlList.Count;

				this.itemCombo.Editable = false;
				this.fugoCombo.Editable = false;

				this.shtCalculate.Columns[0].Editor = fugoCombo;
				this.shtCalculate.Columns[2].Editor = itemCombo;
				this.shtCalculate.Rows.SetAllRowsHeight(20);

				// Paired with the call in finally, which runs even after the early return above or
				// an exception.
				PckaikeiUIUtil.SheetUpdating(shtCalculate,false);
				this.shtCalculate.Controller.InitCell();

				PckaikeiShiwakeDtl shiwakeDtl;
				bool Tenki;
				String[] tmp;

				for(int i = 0 ; i < shiwakeDef.DtlList.Count; i++)
				{
					shiwakeDtl = shiwakeDef.DtlList[i];

					if(shiwakeDtl.FugouKbn != null)
					{
						// A code not found in fugouTable gives null, which leaves the cell empty.
						this.shtCalculate[0,i].Value = fugouTable[shiwakeDtl.FugouKbn];
					}

					// The first row has no preceding term, so its sign cell is locked.
					if(i==0)
					{
						this.shtCalculate[0,i].Enabled = false;
					}

					// KoteiKbn "2" marks a fixed number; any other value means the row takes its
					// value from an import-file column.
					Tenki = (shiwakeDtl.KoteiKbn == "2");

					this.shtCalculate[1,i].Value = Tenki;

					if(Tenki)
					{
						this.shtCalculate[2,i].Enabled = false;
						PckaikeiShiwakeDataProperty inpItem = shiwakeDictionary.GetProperty(shiwakeDef.EPAPShiwakeColumnNumber);

						// Splits the length of the EPAPShiwakeColumnNumber property. A LengthB
						// whose text is "10.2" passes 10 and 2 to CreateDecimalFormat, while text
						// without a dot prints KoteiNumber in default format.
						tmp=inpItem.LengthB.ToString().Split('.');

						if(tmp.Length>1)
						{
							this.shtCalculate[3,i].Value = shiwakeDtl.KoteiNumber.ToString(PckaikeiBLUtil.CreateDecimalFormat(NullReplace.NInt(tmp[0]),NullReplace.NInt(tmp[1])));
						}
						else
						{
							this.shtCalculate[3,i].Value = shiwakeDtl.KoteiNumber.ToString();
						}
					}
					else
					{
						this.shtCalculate[2,i].Text = packageDef.GetPackageDtlName(shiwakeDtl.TorikomiFileColumnNumber);
						this.shtCalculate[3,i].Enabled = false;
					}
				}

				// Code "1" selects the first option and "2" the second; every other value, null
				// included, selects the third. The options' DataValues "1" to "3" are what
				// btnSet_Click saves.
				if(shiwakeDef.NumberMarumeKbn == "1")
				{
					opsMarume.CheckedIndex = 0;
				}
				else if(shiwakeDef.NumberMarumeKbn == "2")
				{
					opsMarume.CheckedIndex = 1;
				}
				else
				{
					opsMarume.CheckedIndex = 2;
				}
			}
			catch(Exception exp)
			{
				// Any load failure shows E018, writes it to the log and closes the form.
				PckaikeiUIUtil.ShowMessageWithWriteLog("E018",exp);
				//データの取得に失敗しました。
				this.CloseMe();
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(shtCalculate,true);
			}
		}

		#region Windows フォーム デザイナで生成されたコード
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。コード エディタで変更
		/// しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiNumericSetting));
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
			this.dgdCalculate = new GrapeCity.Win.ElTabelle.WorkBook();
			this.shtCalculate = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
			this.btnSet = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.gpbInput = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.btnAddRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnDeleteRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.gpbMarume = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.opsMarume = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
			this.dgdCalculate.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.shtCalculate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbInput)).BeginInit();
			this.gpbInput.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.gpbMarume)).BeginInit();
			this.gpbMarume.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.opsMarume)).BeginInit();
			this.SuspendLayout();
			// 
			// dgdCalculate
			// 
			this.dgdCalculate.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.dgdCalculate.Controls.Add(this.shtCalculate);
			this.dgdCalculate.Location = new System.Drawing.Point(16, 27);
			this.dgdCalculate.Name = "dgdCalculate";
			this.dgdCalculate.ShowTabs = false;
			this.dgdCalculate.Size = new System.Drawing.Size(515, 159);
			this.dgdCalculate.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dgdCalculate.TabIndex = 2;
			// 
			// shtCalculate
			// 
			this.shtCalculate.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.shtCalculate.CustomToolTipInfo = sheetToolTipDataCollection1;
			this.shtCalculate.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtCalculate.Data")));
			this.shtCalculate.HoldBackColor = System.Drawing.Color.Empty;
			this.shtCalculate.HoldForeColor = System.Drawing.Color.Empty;
			this.shtCalculate.Location = new System.Drawing.Point(2, 2);
			this.shtCalculate.Name = "shtCalculate";
			this.shtCalculate.Size = new System.Drawing.Size(494, 138);
			this.shtCalculate.TabIndex = 3;
			this.shtCalculate.ToolTipDisplayPositionLowerRate = new decimal(new int[] {0, 0, 0, 0});
			this.shtCalculate.CellNotify += new GrapeCity.Win.ElTabelle.CellNotifyEventHandler(this.shtCalculate_CellNotify);
			this.shtCalculate.RowInserted += new GrapeCity.Win.ElTabelle.RowInsertedEventHandler(this.shtCalculate_RowInserted);
			// 
			// btnSet
			// 
			this.btnSet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnSet.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnSet.ExecuteEnterClick = false;
			this.btnSet.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnSet.Location = new System.Drawing.Point(568, 216);
			this.btnSet.Name = "btnSet";
			this.btnSet.Size = new System.Drawing.Size(88, 32);
			this.btnSet.TabIndex = 8;
			this.btnSet.Text = "設定";
			this.btnSet.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnCancel.ExecuteEnterClick = false;
			this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnCancel.Location = new System.Drawing.Point(664, 216);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(88, 32);
			this.btnCancel.TabIndex = 9;
			this.btnCancel.Text = "キャンセル";
			this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// gpbInput
			// 
			this.gpbInput.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.gpbInput.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded;
			this.gpbInput.Controls.Add(this.dgdCalculate);
			this.gpbInput.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			appearance1.ForeColor = System.Drawing.Color.Blue;
			this.gpbInput.HeaderAppearance = appearance1;
			this.gpbInput.Location = new System.Drawing.Point(16, 16);
			this.gpbInput.Name = "gpbInput";
			this.gpbInput.Size = new System.Drawing.Size(544, 192);
			this.gpbInput.TabIndex = 1;
			this.gpbInput.Text = "1.入力項目";
			// 
			// btnAddRow
			// 
			this.btnAddRow.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnAddRow.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnAddRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnAddRow.Location = new System.Drawing.Point(360, 216);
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
			this.btnDeleteRow.Location = new System.Drawing.Point(456, 216);
			this.btnDeleteRow.Name = "btnDeleteRow";
			this.btnDeleteRow.Size = new System.Drawing.Size(88, 32);
			this.btnDeleteRow.TabIndex = 5;
			this.btnDeleteRow.Text = "行削除";
			this.btnDeleteRow.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnDeleteRow.Click += new System.EventHandler(this.btnDeleteRow_Click);
			// 
			// gpbMarume
			// 
			this.gpbMarume.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.gpbMarume.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded;
			this.gpbMarume.Controls.Add(this.opsMarume);
			this.gpbMarume.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			appearance2.ForeColor = System.Drawing.Color.Blue;
			this.gpbMarume.HeaderAppearance = appearance2;
			this.gpbMarume.Location = new System.Drawing.Point(578, 16);
			this.gpbMarume.Name = "gpbMarume";
			this.gpbMarume.Size = new System.Drawing.Size(176, 176);
			this.gpbMarume.TabIndex = 6;
			this.gpbMarume.Text = "2.端数処理";
			// 
			// opsMarume
			// 
			appearance3.BackColorDisabled = System.Drawing.Color.FromArgb(((System.Byte)(237)), ((System.Byte)(242)), ((System.Byte)(242)));
			appearance3.BackColorDisabled2 = System.Drawing.Color.FromArgb(((System.Byte)(237)), ((System.Byte)(242)), ((System.Byte)(242)));
			this.opsMarume.Appearance = appearance3;
			this.opsMarume.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
			this.opsMarume.CheckedIndex = 0;
			valueListItem1.DataValue = "1";
			valueListItem1.DisplayText = "切り捨て";
			valueListItem2.DataValue = "2";
			valueListItem2.DisplayText = "切り上げ";
			valueListItem3.DataValue = "3";
			valueListItem3.DisplayText = "四捨五入";
			this.opsMarume.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2,
            valueListItem3});
			this.opsMarume.ItemSpacingVertical = 20;
			this.opsMarume.Location = new System.Drawing.Point(32, 32);
			this.opsMarume.Name = "opsMarume";
			this.opsMarume.Size = new System.Drawing.Size(96, 120);
			this.opsMarume.TabIndex = 7;
			this.opsMarume.Text = "切り捨て";
			this.opsMarume.EnabledChanged += new System.EventHandler(this.opsMarume_EnabledChanged);
			// 
			// frmPckaikeiNumericSetting
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
			this.ClientSize = new System.Drawing.Size(768, 262);
			this.Controls.Add(this.gpbMarume);
			this.Controls.Add(this.btnAddRow);
			this.Controls.Add(this.btnDeleteRow);
			this.Controls.Add(this.gpbInput);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnSet);
			this.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmPckaikeiNumericSetting";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "数値タイプ変換設定";
			this.Closed += new System.EventHandler(this.frmPckaikeiNumericSetting_Closed);
			this.dgdCalculate.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.shtCalculate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbInput)).EndInit();
			this.gpbInput.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.gpbMarume)).EndInit();
			this.gpbMarume.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.opsMarume)).EndInit();
			this.ResumeLayout(false);

        }
		#endregion

		/// <summary>
		/// 数値タイプ変換設定ボタンクリック処理を実行します。
		/// </summary>
		/// <param name="sender">イベントの発信元</param>
		/// <param name="e">イベント引数</param>
		private void btnSet_Click(object sender, EventArgs e)
		{
			try
			{
				if(!this.Validate())
				{
					return;
				}

				// With no rows, opsMarume was reset to index 0 when it was disabled, so code "1"
				// is saved.
				shiwakeDef.NumberMarumeKbn = this.opsMarume.CheckedItem.DataValue.ToString();
				PckaikeiShiwakeDtl shiwakeDtl = null;

				for(int i=0;i<this.shtCalculate.Rows.Count;i++)
				{
					// Rows added on screen beyond the existing details get new entries built from
					// shiwakeDef's package ID and column number.
					if(i>=shiwakeDef.DtlList.Count)
					{
						shiwakeDtl = new PckaikeiShiwakeDtl(shiwakeDef.PackageID,shiwakeDef.EPAPShiwakeColumnNumber);

						shiwakeDef.DtlList.Add(shiwakeDtl);
					}

					shiwakeDtl = shiwakeDef.DtlList[i];

					// Finds the code for the displayed symbol; when nothing matches, as with the
					// empty sign on the first row, FugouKbn keeps its previous value.
					foreach(DictionaryEntry kvp in fugouTable)
					{
						if(kvp.Value.ToString() == this.shtCalculate[0,i].Text)
						{
							shiwakeDtl.FugouKbn = kvp.Key.ToString();

							break;
						}
					}

					// Check text "1" means a fixed number: the column number becomes -1, and
					// KoteiNumber is parsed only when the cell has text.
					if(this.shtCalculate[1,i].Value.ToString()=="1")
					{
						shiwakeDtl.KoteiKbn = "2";
						shiwakeDtl.TorikomiFileColumnNumber = -1;

						if(this.shtCalculate[3,i].Text.Length>0)
						{
							shiwakeDtl.KoteiNumber = PckaikeiUIUtil.NDouble(this.shtCalculate[3,i].Text);
						}
					}
					else
					{
						// Column mode stores the column number found by the displayed name, with
						// -1 as the number.
						shiwakeDtl.KoteiKbn = "1";
						shiwakeDtl.TorikomiFileColumnNumber = packageDef.GetPackageDtlNumber(this.shtCalculate[2,i].Text);
						shiwakeDtl.KoteiNumber = -1;
					}
				}

				// Drops trailing details left by deleted rows, so DtlList ends with one entry per
				// row; for example, 3 details and 1 row removes two entries from the end.
				while(this.shtCalculate.Rows.Count!=shiwakeDef.DtlList.Count)
				{
					shiwakeDef.DtlList.RemoveAt(shiwakeDef.DtlList.Count-1);
				}

				// Only this path clears Cancel; the cancel button and a window close leave it
				// unchanged.
				DataHolder.Cancel = false;

				this.Close();
			}
			catch(Exception exp)
			{
				PckaikeiUIUtil.ShowErrorMessage(exp);
				return;
			}
		}

		/// <summary>
		/// 数値タイプ変換設定キャンセルボタンクリック処理を実行します。
		/// </summary>
		/// <param name="sender">イベントの発信元</param>
		/// <param name="e">イベント引数</param>
		private void btnCancel_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		/// <summary>
		/// 数値タイプ変換設定に必要な入力チェックを行います。
		/// </summary>
		/// <returns>入力チェック結果</returns>
		private bool Validate()
		{
			// Checks rows top to bottom and stops at the first failure, moving focus to the
			// offending cell.
			for(int i=0;i<this.shtCalculate.Rows.Count;i++)
			{
				if(this.shtCalculate[1,i].Value.ToString()=="0")
				{
					if(this.shtCalculate[2,i].Text.Length==0)
					{
						//{0}を入力して下さい。
						PckaikeiUIUtil.ShowMessage("E007", MessageState.Error,"入力項目");
						this.shtCalculate.Select();
						this.shtCalculate.ActivePosition = new GrapeCity.Win.ElTabelle.Position(2,i);
						return (false);
					}
				}
				else
				{
					// The pattern only limits the characters to digits, '-' and '.', in any order,
					// and rejects empty text; "1.5" passes and "1,000" fails, and conversion
					// happens later through NDouble.
					if(!Regex.IsMatch(this.shtCalculate[3,i].Text,"^[-.0-9]+$"))
					{
						//半角数字を入力して下さい。
						PckaikeiUIUtil.ShowMessage("E009", MessageState.Error);
						this.shtCalculate.Select();
						this.shtCalculate.ActivePosition = new GrapeCity.Win.ElTabelle.Position(3,i);
						return (false);
					}
				}

				// Every row after the first needs a sign, matching the lock on row 0.
				if(i >0 && this.shtCalculate[0,i].Text.Length==0)
				{
					//{0}を入力して下さい。
					PckaikeiUIUtil.ShowMessage("E007", MessageState.Error,"符号");
					this.shtCalculate.Select();
					this.shtCalculate.ActivePosition = new GrapeCity.Win.ElTabelle.Position(0,i);
					return (false);
				}
			}

			return (true);
		}

		/// <summary>
		/// Whenever the option set is disabled it goes back to its first option, so with no rows
		/// the saved code is "1".
		/// </summary>
		private void opsMarume_EnabledChanged(object sender, EventArgs e)
		{
			JalnorexOptionSet ops = (JalnorexOptionSet)sender;

			if(!ops.Enabled)
			{
				ops.CheckedIndex = 0;
			}
		}

		private void shtCalculate_CellNotify(object sender, GrapeCity.Win.ElTabelle.CellNotifyEventArgs e)
		{
			JalnorexSheetEx sht = (JalnorexSheetEx)sender;

			try
			{
				PckaikeiUIUtil.SheetUpdating(sht,false);

				if(e.Name.Equals(GrapeCity.Win.ElTabelle.CellNotifyEvents.ValueChanged))
				{
					// Reads the active cell as a CheckState. Checking clears and locks the item
					// cell and unlocks the number cell; unchecking does the opposite and clears
					// the number.
					if((CheckState)sht.ActiveCell.Value==CheckState.Checked)
					{
						sht[2,e.Position.Row].Value = null;
						sht[2,e.Position.Row].Enabled = false;
						sht[3,e.Position.Row].Enabled = true;
					}
					else if((CheckState)sht.ActiveCell.Value==CheckState.Unchecked)
					{
						sht[2,e.Position.Row].Enabled = true;
						sht[3,e.Position.Row].Enabled = false;
						sht[3,e.Position.Row].Value = null;
					}
				}
				else if(e.Name.Equals(GrapeCity.Win.ElTabelle.CellNotifyEvents.DropCloseUp))
				{
					// Writes the value picked in a drop-down into the cell when the list closes.
					sht[e.Position.Column,e.Position.Row].Value = ((DropCloseEventArgs)e.CellEvent).Value;
				}
			}
			catch (Exception exp)
			{
				PckaikeiUIUtil.ShowErrorMessage(exp);
				return;
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(sht,true);
			}
		}

		private void shtCalculate_RowInserted(object sender, GrapeCity.Win.ElTabelle.RowInsertedEventArgs e)
		{
			try
			{
				// An inserted row re-enables the rounding options at the first option if they were
				// off.
				if(!opsMarume.Enabled)
				{
					opsMarume.Enabled = true;
					opsMarume.CheckedIndex = 0;
				}

				// A new row starts in column mode, so the number cell is locked, and the sign is
				// locked only at row 0.
				shtCalculate[3,e.Span.Start].Enabled = false;

				if(e.Span.Start == 0)
				{
					shtCalculate[0, e.Span.Start].Enabled = false;
				}
				else
				{
					shtCalculate[0, e.Span.Start].Enabled = true;
				}
			}
			catch (Exception exp)
			{
				PckaikeiUIUtil.ShowErrorMessage(exp);
				return;
			}
		}
		private void btnAddRow_Click(object sender, EventArgs e)
		{
			try
			{
				PckaikeiUIUtil.SheetUpdating(shtCalculate,false);
				// After OnLoad's early return on an empty list the editors were never set, so the
				// first row added to an empty sheet sets them here.
				if(this.shtCalculate.MaxRows == 0)
				{
					this.shtCalculate.Rows.SetAllRowsHeight(20);
					this.shtCalculate.Columns[0].Editor = this.fugoCombo;
					this.shtCalculate.Columns[2].Editor = this.itemCombo;
				}

				this.shtCalculate.Controller.AddLine();

				if(!opsMarume.Enabled)
				{
					opsMarume.Enabled = true;
					opsMarume.CheckedIndex = 0;
				}

				// MaxRows-1 is the line just added. It starts unchecked in column mode, and its
				// sign is locked only when it is the only row, that is when MaxRows is 1.
				this.shtCalculate[3,this.shtCalculate.MaxRows-1].Enabled = false;
				this.shtCalculate[1,this.shtCalculate.MaxRows-1].Value = CheckState.Unchecked;
				this.shtCalculate[2,this.shtCalculate.MaxRows-1].Enabled = true;

				this.shtCalculate[0,this.shtCalculate.MaxRows-1].Enabled = (this.shtCalculate.MaxRows!=1);
			}
			catch (Exception exp)
			{
				PckaikeiUIUtil.ShowErrorMessage(exp);
				return;
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(shtCalculate,true);
			}
		}

		private void btnDeleteRow_Click(object sender, EventArgs e)
		{
			if(this.shtCalculate.Rows.Count==0)
			{
				return;
			}

			try
			{
				if(PckaikeiUIUtil.ShowMessage("C004", MessageState.Confirm) != DialogResult.Yes)
				{
					return;
				}

				PckaikeiUIUtil.SheetUpdating(shtCalculate,false);

				// Removes the last row, not the selected one; btnSet_Click later trims DtlList to
				// match.
				this.shtCalculate.Controller.DeleteLine(this.shtCalculate.MaxRows-1);

				if(this.shtCalculate.Rows.Count==0)
				{
					// Disabling the options resets the rounding to its first option through
					// opsMarume_EnabledChanged.
					opsMarume.Enabled = false;
				}
			}
			catch (Exception exp)
			{
				PckaikeiUIUtil.ShowErrorMessage(exp);
				return;
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(shtCalculate,true);
			}
		}
		private void frmPckaikeiNumericSetting_Closed(object sender, System.EventArgs e)
		{
			// Reports the close under this form's Name to the holder, whichever button closed it.
			DataHolder.OnClose(this.Name);
		}
	}
}
