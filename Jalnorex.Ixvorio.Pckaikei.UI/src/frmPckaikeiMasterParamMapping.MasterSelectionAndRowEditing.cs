/*
 * Lets the user pick a master definition, load outside master data, and edit the mapping between
 * the input sheet (shtInput) and the mapping sheet (shtMasterMapping). Choosing an entry in
 * cboMaster replaces editingHenkanDef with a copy of that definition and rebinds the mapping sheet
 * to its DataSource. Entering the mapping sheet adds the SF6/SF7/SF8 key handlers that suit the
 * current master type, and leaving it removes them, so every Enter must be matched by a Leave. The
 * row handlers change either editingHenkanDef.DataSource or the sheet directly, and the copy
 * handler also shifts the row indexes stored in repeatTable. Most handlers turn sheet redraw off
 * with SheetUpdating(false) and turn it back on in a finally block, and they show any exception
 * through ShowErrorMessage.
 */
using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.Input;
using Infragistics.Win.UltraWinEditors;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Data.Reference;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Zai.Fw.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase
	{
		#region イベントハンドラ

		#region SetComboEvent()
		/// <summary>
		/// 科目コンボのイベントを設定します。
		/// </summary>
		private void SetComboEvent()
		{
			// 科目選択TextChangingイベント ハンドラを追加
			cboMaster.TextChanging += new TextChangingEventHandler(cboMaster_TextChanging);
		}
		#endregion

		#region ResetComboEvent()
		/// <summary>
		/// 科目コンボのイベントをリセットします。
		/// </summary>
		private void ResetComboEvent()
		{
			// 科目選択TextChangingイベント ハンドラを削除
			cboMaster.TextChanging -= new TextChangingEventHandler(cboMaster_TextChanging);
		}
		#endregion

		#region cboMaster_TextChanging()
		/// <summary>
		/// ［科目コンボ］のTextChangingイベントを処理します。
		/// </summary>
		/// <param name="sender">イベント発生元Object</param>
		/// <param name="e">イベント引数</param>
		private void cboMaster_TextChanging(object sender, TextChangingEventArgs e)
		{
			// チェック処理に利用する変数の宣言
			JalnorexComboEditor cboMaster = (JalnorexComboEditor)sender;
			// e.Result holds the text the combo is about to take, which is the name of the entry
			// being chosen.
			string newMasterID = (string)e.Result;

			try
			{
				// If the utility reports that the text change is not a selection, the change is
				// cancelled and nothing below runs.
				if (!PckaikeiUIUtil.ComboEditorTextChangeIsSelected(cboMaster, newMasterID))
				{
					e.Cancel = true;
					return;
				}

				// In the combo layout, OnLoad never sets editingHenkanDef, so the first selection
				// skips this confirmation and only later switches ask C003.
				if (editingHenkanDef != null)
				{
					// 入力済みのものがあるのに科目帳票名が変えられようとしたときは問い合わせる
					if (PckaikeiUIUtil.ShowMessage("C003",
						MessageState.Confirm,
						newMasterID) !=
						DialogResult.Yes)
					{
						// 選択されていた項目に戻す
						foreach (ComboItem item in cboMaster.Items)
						{
							// Content is compared as a string with the current SelectedText; if no
							// item matches, the combo is left as it is and only the cancel below
							// applies.
							if (item.Content.ToString() == cboMaster.SelectedText)
							{
								cboMaster.SelectedItem = item;
								break;
							}
						}

						// Cancelling keeps the old text, so editingHenkanDef and the sheet still
						// hold the previous definition.
						e.Cancel = true;
						return;
					}
				}

				// This second question (C009) is about unsaved changes and uses the name of the
				// definition that is being left.
				if (CheckEditing())
				{
					// 未保存のデータがあるかどうか問い合わせる
					if (PckaikeiUIUtil.ShowMessage("C009",
					MessageState.Confirm,
					editingHenkanDef.HenkanName) !=
						DialogResult.Yes)
					{
						e.Cancel = true;
						return;
					}
				}

				// The duplicate table is cleared before the new rows are bound, so indexes from
				// the old definition cannot match rows of the new one; SetRepeatedColorAll runs
				// again below for the same case.
				if (DataHolder.ShowKanjoKamoku && repeatTable != null)
				{
					repeatTable.Clear();
				}

				// 必要に応じて科目マッピングの再表示と表示モードの解除を実行
				PckaikeiHenkanDef selectedDef = (PckaikeiHenkanDef)cboMaster.SelectedItem.Value;
				// The sheet edits this copy, while the definition held by the combo item stays as
				// it was loaded.
				editingHenkanDef = selectedDef.Copy();
				// The show-mode group is enabled only when the new definition has rows; for an
				// empty one it stays disabled until a row is added.
				gpbShowMode.Enabled = (editingHenkanDef.DataSource.Rows.Count > 0);
				// The show mode goes back to its first option, because SetFunctionControl adds
				// function keys only when CheckedIndex is 0.
				if (opsShowMode.CheckedIndex != 0)
				{
					opsShowMode.CheckedIndex = 0;
				}

				// Redraw stays off until the finally block turns it back on, and the finally block
				// runs even if an error occurs.
				PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);
				// The DataSource is set to null and MaxRows to 0 before binding, so no rows from
				// the previous definition remain in the sheet.
				shtMasterMapping.DataSource = null;
				shtMasterMapping.MaxRows = 0;
				shtMasterMapping.DataSource = editingHenkanDef.DataSource;
				DataHolder.MasterKbn = selectedDef.InyoKamokuKbn;

				if (DataHolder.ShowKanjoKamoku ||
					DataHolder.ShowHojoKamoku)
				{ // 勘定科目・補助科目マスタのマッピングの場合はマスタの検索を有効にする
					// Account and sub-account mappings get lookup editing; all other masters are
					// read-only in the sheet.
					shtMasterMapping.EditType = EditType.LookupMode;
				}
				else
				{
					shtMasterMapping.EditType = EditType.ReadOnlyMode;
				}
				// Cells are set up again after EditType changes, so the new mode applies to the
				// freshly bound rows.
				shtMasterMapping.Controller.InitCell();	// セルを初期化

				// The EPAP columns are editable only for masters that are neither accounts nor
				// sub-accounts.
				SetEPAPColumnEditing(!DataHolder.ShowKanjoKamoku && !DataHolder.ShowHojoKamoku);
				// 色付け
				SetColorAll();
				if (DataHolder.ShowKanjoKamoku)
				{
					// 科目抽出変換のときはユニークコードの重複も表示
					SetRepeatedColorAll();
				}
				// シート上に追加行ボタンを表示
				AutoEntryVisibleSetting();

				SetfreeeButton(DataHolder.ShowKanjoKamoku, DataHolder.SelectPackageID);
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);
			}
		}
		#endregion

		#region btnReadData_Click()
		/// <summary>
		/// ［外部リード］ボタンのClickイベントを処理します。
		/// </summary>
		/// <param name="sender">イベント発生元Object</param>
		/// <param name="e">イベント引数</param>
		private void btnReadData_Click(object sender, EventArgs e)
		{
			// 外部リード画面に受け渡す変換コードを決定
			frmPckaikeiLoadPackageMaster frm = null;

			try
			{
				frm = new frmPckaikeiLoadPackageMaster();

				// The master type gives the conversion code for the load dialog: 1 for accounts, 2
				// for sub-accounts and 3 for tax categories. For All, the code comes from the
				// definition selected in the combo. Any other type, or All with nothing selected,
				// leaves HenkanCode as the dialog set it.
				switch (DataHolder.MasterKbn)
				{
					case PckaikeiInyoMasterKbn.KanjoKamoku:
						frm.HenkanCode = 1;
						break;
					case PckaikeiInyoMasterKbn.HojoKamoku:
						frm.HenkanCode = 2;
						break;
					case PckaikeiInyoMasterKbn.KazeiKbn:
						frm.HenkanCode = 3;
						break;
					case PckaikeiInyoMasterKbn.All:
						if (cboMaster.SelectedItem != null &&
							cboMaster.SelectedItem.Value != null)
						{
							frm.HenkanCode = ((PckaikeiHenkanDef)cboMaster.SelectedItem.Value).HenkanCode;
						}
						break;
				}

				// Only a Yes result loads the data; any other result leaves shtInput as it is, and
				// the finally block still disposes the dialog.
				if (Jalnorex.Ixvorio.Framework.UI.FormController.Instance.ShowDialog(frm, this, DataHolder) != DialogResult.Yes)
				{
					return;
				}

				PckaikeiUIUtil.SheetUpdating(shtInput, false);
				// The input sheet is emptied and then bound to the data the dialog returned.
				shtInput.DataSource = null;
				shtInput.MaxRows = 0;
				shtInput.DataSource = frm.MasterData;
				shtInput.Controller.InitCell();	// セルを初期化	
				// 色付け
				SetColorAll();
				PckaikeiUIUtil.SheetUpdating(shtInput, true);

				// The show mode is reset to its first option only when the mapping sheet has rows.
				if ((shtMasterMapping.MaxRows > 0) && (opsShowMode.CheckedIndex != 0))
				{
					opsShowMode.CheckedIndex = 0;
				}
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				// The dialog is disposed in every case, and a garbage collection is forced
				// afterwards.
				if (frm != null)
				{
					frm.Dispose();
					frm = null;
					GC.Collect();
				}
			}
		}
		#endregion

		#region uclBaseFunction_F9KeyDown()
		/// <summary>
		/// [F9]キー・ファンクション・コンポーネントのF9Keyのダウンイベントを処理します。
		/// </summary>
		private void uclBaseFunction_F9KeyDown()
		{
			// F9 runs the same path as clicking the read button, with that button passed as the
			// sender.
			this.btnReadData_Click(btnReadData, new EventArgs());
		}
		#endregion

		#region dgdMasterMapping_Enter()
		/// <summary>
		/// ［科目マッピングシート］のEnterイベントを処理します。
		/// </summary>
		/// <param name="sender">イベント発生元Object</param>
		/// <param name="e">イベント引数</param>
		private void dgdMasterMapping_Enter(object sender, EventArgs e)
		{
			// Function keys and cell events are set up each time the sheet gains focus.
			this.SetFunctionControl();
			this.SetCellEvent();

			if (shtMasterMapping.ActiveCell != null)
			{
				// The stack keeps a single entry: it is cleared and then given the text of the
				// active cell at the moment the sheet is entered.
				beforeText.Clear();
				beforeText.Push(shtMasterMapping.ActiveCell.Text);
			}
		}
		#endregion

		#region dgdMasterMapping_Leave()
		/// <summary>
		/// ［科目マッピングシート］のLeaveイベントを処理します。
		/// </summary>
		/// <param name="sender">イベント発生元Object</param>
		/// <param name="e">イベント引数</param>
		private void dgdMasterMapping_Leave(object sender, EventArgs e)
		{
			// This undoes the Enter setup; without it, the next Enter would add each key handler a
			// second time, and one key press would run its handler twice.
			this.ResetFunctionControl();
			this.ResetCellEvent();
		}
		#endregion

		#region SetFunctionControl()
		/// <summary>
		/// ファンクションキーを設定します。
		/// </summary>
		private void SetFunctionControl()
		{
			// 科目コンボが未選択の場合は何もしない
			if (this.Mode == FormMode.ComboBoxMode &&
				this.cboMaster.SelectedIndex < 0)
			{
				// In the combo layout with nothing selected there is no definition, so no keys are
				// offered.
				return;
			}

			// 表示モードが解除中ならファンクションキー設定はしない
			if (this.opsShowMode.CheckedIndex != 0)
			{
				// When a show-mode filter other than the first option is active, no row keys are
				// added.
				return;
			}

			this.SuspendLayout();

			// 表示する科目によってLayoutに従ってファンクションキーを表示する。
			if (this.DataHolder.ShowKanjoKamoku)
			{
				// 科目抽出変換時のみ行複写が使える
				this.uclBaseFunction.SF8KeyDown += new JalnorexFunctionControl.SF8KeyDownEventHandler(this.uclBaseFunction_SF8KeyDown_Fukusha);
				// For accounts, SF8 copies a row instead of deleting one, and F5 is added only
				// when the screen was not started from the top menu.
				this.uclBaseFunction.SF8Enabled = true;
				this.uclBaseFunction.SF8KeyText = TEXT_SF8KEY_KANJOKAMOKU;
				if (!this.IsTopMenuCall)
				{
					this.SetF5Key();
				}
			}
			else
			{
				// Sub-accounts get only SF8 delete; all other masters also get SF6 add and SF7
				// insert.
				if (!this.DataHolder.ShowHojoKamoku)
				{// 補助科目はマスタから選択してもらうため、行追加・削除は不要
					// F6追加、F7挿入、F8削除
					this.uclBaseFunction.SF6KeyDown += new JalnorexFunctionControl.SF6KeyDownEventHandler(this.uclBaseFunction_SF6KeyDown);
					this.uclBaseFunction.SF6Enabled = true;
					this.uclBaseFunction.SF6KeyText = TEXT_SF6KEY;
					this.uclBaseFunction.SF7KeyDown += new JalnorexFunctionControl.SF7KeyDownEventHandler(this.uclBaseFunction_SF7KeyDown);
					this.uclBaseFunction.SF7Enabled = true;
					this.uclBaseFunction.SF7KeyText = TEXT_SF7KEY;
				}
				this.uclBaseFunction.SF8KeyDown += new JalnorexFunctionControl.SF8KeyDownEventHandler(this.uclBaseFunction_SF8KeyDown);
				this.uclBaseFunction.SF8Enabled = true;
				this.uclBaseFunction.SF8KeyText = TEXT_SF8KEY_OTHER;
			}

			this.ResumeLayout(false);
		}
		#endregion

		#region ResetFunctionControl()
		/// <summary>
		/// ファンクションキーを設定を元に戻します。
		/// </summary>
		private void ResetFunctionControl()
		{
			// 科目コンボが未選択の場合は何もしない
			if (this.Mode == FormMode.ComboBoxMode &&
				this.cboMaster.SelectedIndex < 0)
			{
				return;
			}

			this.SuspendLayout();

			// 表示する科目によってLayoutに従ってファンクションキーを表示する。
			this.uclBaseFunction.SF6KeyDown -= new JalnorexFunctionControl.SF6KeyDownEventHandler(this.uclBaseFunction_SF6KeyDown);
			this.uclBaseFunction.SF6Enabled = false;
			this.uclBaseFunction.SF7KeyDown -= new JalnorexFunctionControl.SF7KeyDownEventHandler(this.uclBaseFunction_SF7KeyDown);
			this.uclBaseFunction.SF7Enabled = false;
			// The SF8 handler is chosen with the same ShowKanjoKamoku test as in
			// SetFunctionControl, so the handler removed is the one that was added.
			if (this.DataHolder.ShowKanjoKamoku)
			{
				// 科目抽出変換時は行複写
				this.uclBaseFunction.SF8KeyDown -= new JalnorexFunctionControl.SF8KeyDownEventHandler(this.uclBaseFunction_SF8KeyDown_Fukusha);
				if (!this.IsTopMenuCall)
				{
					this.ResetF5Key();
				}
			}
			else
			{
				this.uclBaseFunction.SF8KeyDown -= new JalnorexFunctionControl.SF8KeyDownEventHandler(this.uclBaseFunction_SF8KeyDown);
			}
			this.uclBaseFunction.SF8Enabled = false;
			this.uclBaseFunction.SF6KeyText = string.Empty;
			this.uclBaseFunction.SF7KeyText = string.Empty;
			this.uclBaseFunction.SF8KeyText = string.Empty;

			this.ResumeLayout();
		}
		#endregion

		#region uclBaseFunction_SF6KeyDown()
		/// <summary>
		///［F6キー］・ファンクション・コンポーネントのF6Keyのダウンイベントを処理します。
		/// </summary>
		private void uclBaseFunction_SF6KeyDown()
		{
			try
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
				// The search uses the first row whose every cell has empty text. Example: rows 0
				// and 1 hold values and row 2 is blank, so emptyRow becomes 2.
				int emptyRow = -1;
				int columnCount = this.shtMasterMapping.MaxColumns;
				// 空行を探す
				for (int i = 0; i < this.shtMasterMapping.MaxRows; i++)
				{
					// i行の各カラムの値をチェック
					bool emptyFlg = true;
					for (int j = 0; j < columnCount; j++)
					{
						if (this.shtMasterMapping[j, i].Text != string.Empty)
						{
							emptyFlg = false;
							break;
						}
					}
					if (emptyFlg)
					{
						emptyRow = i;
						break;
					}
				}
				// When no blank row exists, a new row is added to the DataSource and the sheet is
				// bound again. The cursor then goes to the last row, which is MaxRows - 1.
				if (emptyRow == -1)
				{
					// 空行が見つからないときは新しい行を追加する
					this.shtMasterMapping.DataSource = null;
					this.shtMasterMapping.MaxRows = 0;
					this.editingHenkanDef.DataSource.Rows.Add(this.editingHenkanDef.DataSource.NewRow());
					this.shtMasterMapping.DataBindingMode = DataBindingMode.Initialize;
					this.shtMasterMapping.DataSource = this.editingHenkanDef.DataSource;
					this.shtMasterMapping.DataBindingMode = DataBindingMode.DataBinding;
					this.shtMasterMapping.Controller.InitCell();	// セルを初期化

					emptyRow = this.shtMasterMapping.MaxRows - 1;
				}

				// 見つけた空行 or 追加した行へカーソルを移動させる。
				this.shtMasterMapping.ActivePosition = new Position(0, emptyRow);
				// 表示モード選択を可能にする
				if (!this.gpbShowMode.Enabled)
				{
					// There is now at least one row, so the show-mode group can be enabled.
					this.gpbShowMode.Enabled = true;
				}
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}
		#endregion

		#region uclBaseFunction_SF7KeyDown()
		/// <summary>
		///［F7キー］・ファンクション・コンポーネントのF7Keyのダウンイベントを処理します。
		/// </summary>
		private void uclBaseFunction_SF7KeyDown()
		{
			if (this.shtMasterMapping.MaxRows == 0)
			{	// 変換リストが0行の場合は何もしない
				return;
			}

			try
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
				// 表示モードを一時的に解除して処理を行います。
				int activeRowIndex = this.shtMasterMapping.ActivePosition.Row;			// 現在行
				Position POTopLeft = this.shtMasterMapping.TopLeft;						// 現在の表示位置
				Position POActive = this.shtMasterMapping.ActivePosition;				// 現在のカーソル位置
				// DataSourceを比較可能な状態にしてから比較
				DataTable inoutTable = this.editingHenkanDef.DataSource.Copy();
				// Inserting at the active index pushes the current row down. Example: with the
				// cursor on row 3, the blank row becomes row 3 and the old row 3 becomes row 4.
				inoutTable.Rows.InsertAt(inoutTable.NewRow(), activeRowIndex);			// カーソルの上の位置に空行を挿入します。
				// Clone copies only the schema, and ImportRow copies each row with its row state
				// into the new table, which then replaces the DataSource.
				DataTable hearderTable = inoutTable.Clone();								// 新規DataTble
				foreach (DataRow row in inoutTable.Rows)
				{
					hearderTable.ImportRow(row);
				}

				// DataTableを入れ替えた際のマッピング状態再現
				this.editingHenkanDef.DataSource = hearderTable;
				// Cell events are reset before the sheet is bound again and set once more after
				// the positions are restored.
				this.ResetCellEvent();
				this.shtMasterMapping.DataSource = null;
				this.shtMasterMapping.MaxRows = 0;
				this.shtMasterMapping.DataSource = editingHenkanDef.DataSource;
				this.shtMasterMapping.Controller.InitCell();	// セルを初期化	
				this.shtMasterMapping.TopLeft = POTopLeft;
				this.shtMasterMapping.ActivePosition = POActive;
				this.SetCellEvent();
				// 値調整
				this.shtMasterMapping_EnteredCell(this.shtMasterMapping, new EventArgs());
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}
		#endregion

		#region uclBaseFunction_SF8KeyDown()
		/// <summary>
		///［F8キー］・ファンクション・コンポーネントのF8Keyのダウンイベントを処理します。
		/// </summary>
		private void uclBaseFunction_SF8KeyDown()
		{
			if (this.shtMasterMapping.MaxRows == 0)
			{	// 変換リストが0行の場合は何もしない
				return;
			}

			try
			{
				if (PckaikeiUIUtil.ShowMessage("C004", MessageState.Confirm) != DialogResult.Yes)
				{
					return;
				}

				int selectedRowIndex = this.shtMasterMapping.ActivePosition.Row;
				// Column 0 is read before the line is deleted, because after the deletion it is
				// needed to remove the colour for that code.
				string henkanMotoCode = this.shtMasterMapping[0, selectedRowIndex].Text;
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
				this.ResetCellEvent();
				// The stored previous text refers to the deleted row, so it is dropped.
				this.beforeText.Clear();
				this.shtMasterMapping.Controller.DeleteLine(selectedRowIndex);	// 行削除
				this.shtMasterMapping_EnteredCell(this.shtMasterMapping, new EventArgs());	// 状態の再チェック
				this.SetCellEvent();
				if (this.shtMasterMapping.MaxRows == 0)
				{	// 行が０の場合は表示モード選択を不可に
					// With no rows left, the show-mode group is disabled, the same as when an
					// empty definition is selected.
					this.gpbShowMode.Enabled = false;
				}
				this.SetColor(henkanMotoCode, false);
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}
		#endregion

		#region uclBaseFunction_SF8KeyDown_Fukusha()
		/// <summary>
		///［F8キー］・ファンクション・コンポーネントのF8Keyのダウンイベントを処理します。<br />
		/// 現在行を複写します。
		/// </summary>
		private void uclBaseFunction_SF8KeyDown_Fukusha()
		{
			if (this.shtMasterMapping.MaxRows == 0)
			{	// 変換リストが0行の場合は何もしない
				return;
			}

			try
			{
				Position position = this.shtMasterMapping.ActivePosition;
				// Columns 0 and 1 of the copy are set to DBNull, so the new row starts unmapped;
				// only columns 2 to 4 are copied.
				int row = position.Row;

				// 複写する行を配列に保存する
				object[] items = new object[]
				{
					DBNull.Value,	// ユニークコード
					DBNull.Value,	// 変換後コード
					this.shtMasterMapping[2, row].Value,	// 変換後コード文字列
					this.shtMasterMapping[3, row].Value,	// 貸借区分
					this.shtMasterMapping[4, row].Value,	// ユニークコード文字列
				};

				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
				// If the active row is the last one, for example row 4 of 5 rows, a line is added
				// at the end; otherwise a line is inserted directly below the active row.
				if (this.shtMasterMapping.MaxRows == row + 1)
				{
					// 終わりに追加
					this.shtMasterMapping.Controller.AddLine();
				}
				else
				{
					// 下へ挿入
					this.shtMasterMapping.Controller.InsertLine(row + 1);
				}
				// Cell events are reset while the copied values are written and set again once the
				// new row is selected.
				this.ResetCellEvent();
				// 行追加し終わった位置に複写した値をセット
				this.shtMasterMapping[0, row + 1].Value = items[0];
				this.shtMasterMapping[1, row + 1].Value = items[1];
				this.shtMasterMapping[2, row + 1].Value = items[2];
				this.shtMasterMapping[3, row + 1].Value = items[3];
				this.shtMasterMapping[4, row + 1].Value = items[4];
				// 追加行を選択
				this.shtMasterMapping.ActivePosition = new Position(0, row + 1);
				this.SetCellEvent();
				// ユニークコードリピートテーブルの行数も一行ずつ増やす
				foreach (DictionaryEntry kvp in this.repeatTable)
				{
					ArrayList list = (ArrayList)kvp.Value;
					for (int i = 0; i < list.Count; i++)
					{
						int n = (int)list[i];
						// A row was inserted at row + 1, so every stored index greater than row
						// moves down by one. Example: with row 3, the indexes [2, 5] become [2,
						// 6].
						if (n > row)
						{
							list[i] = n + 1;
						}
					}
				}
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}
		#endregion

		#region btnMapping_Click()
		/// <summary>
		/// [入力シート←取引先科目マスタ対応付けボタン]のClickイベントを発生し科目マッピング処理を行う
		/// </summary>
		/// <param name="sender">イベント発生元</param>
		/// <param name="e">イベント情報</param>
		private void btnMapping_Click(object sender, EventArgs e)
		{
			// Mapping needs an active cell in both sheets.
			if (this.shtInput.ActiveCell == null ||
				this.shtMasterMapping.ActiveCell == null)
			{
				return;
			}

			try
			{
				int currentRow = this.shtInput.ActivePosition.Row;

				// 対応付け選択前にUnMapping状態のセルでなければ警告
				if (this.shtInput.ActiveCell.BackColor == Color.Empty)
				{
					PckaikeiUIUtil.ShowMessage("E012",
						MessageState.Error);
					return;
				}

				// 科目マッピング側の行に値が設定済みの場合は変換後コード文字列の上書き確認
				if (this.shtMasterMapping[0, this.shtMasterMapping.ActivePosition.Row].Value != null ||
					this.shtMasterMapping[1, this.shtMasterMapping.ActivePosition.Row].Value != null)
				{
					if (PckaikeiUIUtil.ShowMessage("C006",
						MessageState.Confirm) != DialogResult.Yes)
					{
						return;
					}
					// 色を消す
					SetColor(this.shtMasterMapping[0, this.shtMasterMapping.ActivePosition.Row].Text, false);
				}

				PckaikeiUIUtil.SheetUpdating(this.shtInput, false);
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);

				//----------------------------------------------------
				//	入力シートの値 ⇒ 変換定義の値　転記
				//----------------------------------------------------
				this.shtMasterMapping[0, this.shtMasterMapping.ActivePosition.Row].Value = this.shtInput[0, currentRow].Value;
				this.shtMasterMapping[1, this.shtMasterMapping.ActivePosition.Row].Value = this.shtInput[1, currentRow].Value;
				this.SetColor(this.shtInput[0, currentRow].Text, true);

				// 科目抽出変換はコードの重複を色付けで表示
				if (this.DataHolder.ShowKanjoKamoku)
				{
					this.SetRepeatedColor(this.shtMasterMapping[4, this.shtMasterMapping.ActivePosition.Row].Value, this.shtMasterMapping.ActivePosition.Row);
				}

				//----------------------------------------------------
				//	カーソル位置を次行をに移動
				//----------------------------------------------------
				// 対応付け前入力シート行以降の未対応付け行を探索
				// (現在行の次の行をアクティブにするのではなく、対応付け前入力シートにおける現在行以降の未対応付け行が表示されるようにする
				int i;
				// The input cursor moves to the next row below that still has the unmapped colour.
				// If there is none, the cursor stays where it is.
				for (i = currentRow + 1; i < this.shtInput.Rows.Count; i++)
				{
					if (this.shtInput[0, i].BackColor == PckaikeiUIUtil.UnMappingColor)
					{
						this.shtInput.Focus();
						this.shtInput.ActivePosition = new Position(0, i);
						break;
					}
				}

				// 科目マッピング変換後文字列に未設定の行探索
				int j;
				// The mapping cursor moves to the next row whose column 0 holds null. If there is
				// none, it stays on the row just mapped.
				for (j = this.shtMasterMapping.ActivePosition.Row + 1; j < this.shtMasterMapping.MaxRows; j++)
				{
					if (this.shtMasterMapping[0, j].Value == null)
					{
						this.shtMasterMapping.Focus();
						this.shtMasterMapping.ActivePosition = new Position(0, j);
						break;
					}
				}

				// 押下されたボタンにフォーカスを戻す
				((Control)sender).Focus();
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtInput, true);
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}

		/// <summary>
		/// 選択した変換後文字列が作成済みであるかどうかを返します
		/// </summary>
		/// <param name="p"></param>
		/// <param name="henkanmotoCode"></param>
		/// <returns>true:重複 false:重複なし</returns>
		private bool IsExistMapping(Position p, string henkanmotoCode)
		{	// 重複を避けるため 変換前文字列が 空白のに場合はfalse
			// An empty code is never counted as a duplicate.
			if (henkanmotoCode.Length == 0)
			{
				return false;
			}

			// Every row except p.Row is compared by the text in column 0. Example: the code "A" in
			// rows 1 and 4 with p.Row 1 returns true because of row 4.
			for (int i = 0; i < this.shtMasterMapping.MaxRows; i++)
			{
				if (this.shtMasterMapping[0, i].Text == henkanmotoCode && p.Row != i)
				{
					return true;
				}
			}
			return false;
		}
		#endregion

		#region btnClear_Click()
		/// <summary>
		/// [科目マッピングシート選択値クリアボタン]のClickイベントを発生し科目マッピングシートの選択行の値クリアを行う。
		/// </summary>
		/// <param name="sender">イベント発生元</param>
		/// <param name="e">イベント情報</param>
		private void btnClear_Click(object sender, EventArgs e)
		{
			if (this.shtMasterMapping.ActiveCell == null)
			{
				return;
			}

			int currentRow = this.shtMasterMapping.ActivePosition.Row;
			// If both code columns are already empty, there is nothing to clear and no
			// confirmation is shown.
			if (this.shtMasterMapping[0, currentRow].Text.Length == 0 &&
				this.shtMasterMapping[1, currentRow].Text.Length == 0)
			{
				return;
			}

			try
			{
				if (PckaikeiUIUtil.ShowMessage("C007",
					MessageState.Confirm) != DialogResult.Yes)
				{
					return;
				}

				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);

				// The colour is removed before the clear, because the code is read from column 0
				// of the row.
				SetColor(this.shtMasterMapping[0, currentRow].Text, false);
				this.shtMasterMapping[0, currentRow].Value = DBNull.Value;
				this.shtMasterMapping[1, currentRow].Value = DBNull.Value;

				//科目抽出変換はユニークコードの重複表示も消す
				if (DataHolder.ShowKanjoKamoku)
				{
					// Column 4 of the cleared row is passed with the row index so the duplicate
					// colouring for that value is worked out again.
					SetRepeatedColor(this.shtMasterMapping[4, currentRow].Value, currentRow);
				}
			}
			catch (Exception ex)
			{
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
			finally
			{
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
			}
		}
		#endregion
		#endregion
	}
}
