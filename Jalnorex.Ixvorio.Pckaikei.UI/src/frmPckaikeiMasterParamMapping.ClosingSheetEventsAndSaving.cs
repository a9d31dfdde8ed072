/*
 * Saves the mapping grid when the form closes. It checks whether the grid was edited, asks for
 * confirmation and validates the rows, then writes the added, changed and deleted detail rows
 * through PckaikeiHenkanQueryLogicGW. Afterwards it deletes the shiwake data for
 * deleteShiwakePackageID and releases the exclusion. The grid handlers keep the code-column text
 * from cell entry in beforeText, so that an edit can recolour the old and new codes and a
 * duplicate code can be rolled back. SetCellEvent and ResetCellEvent bracket programmatic cell
 * writes so those handlers do not fire for them. A text search walks grid cells from the active
 * row, wraps to the top, and keeps the next start position in the search box's Tag.
 */
using System;
using System.Collections;
using System.Data;
using System.ComponentModel;
using System.Windows.Forms;

using GrapeCity.Win.ElTabelle;

using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.Data;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Zai.Ms.UI;
using Jalnorex.Ixvorio.Zai.Sp.UI;
using GrapeCity.Win.Input;

namespace Jalnorex.Ixvorio.Pckaikei.UI {
	/// <summary>
	/// 決算短信システムパラメータマッピングを実行するためのクラスです。
	/// </summary>
	public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase {
		#region イベント処理
		#region フォーム

		// フォーム 終了ハンドラ
		private void frmPckaikeiMasterParamMapping_Closing(object sender, CancelEventArgs e) {
			// Snapshot so the catch block can restore deleteShiwakePackageID if saving throws; the
			// catch also sets e.Cancel, so the finally block skips the delete in that case.
			int previousPackageID = deleteShiwakePackageID;
			try {
				// 連動ハンドラ内でキャンセルされていたら何もしない
				if (Mode == FormMode.ComboBoxMode && cboMaster.SelectedIndex < 0) {
					// Each early return leaves e.Cancel false, so the finally block still deletes
					// the shiwake data and releases the exclusion, and the form closes without
					// saving.
					return;
				}
				// 編集されていない場合は何もしない
				if (!CheckEditing()) {
					return;
				}
				// 変更の結果を確認
				if (PckaikeiUIUtil.ShowMessage("C013", MessageState.Confirm, editingHenkanDef.HenkanName) != DialogResult.Yes) {
					// Any answer other than Yes closes the form and discards the edits, because
					// the close is not cancelled.
					return;
				}

				// An existing definition whose grid now has no rows needs an extra confirmation;
				// declining keeps the form open. Later, InsertUpdateHenkanDef deletes the whole
				// definition in this same case.
				if (shtMasterMapping.MaxRows == 0 &&
						editingHenkanDef.DataState != PckaikeiDataStateEnum.Insert) {
					if (!ConfirmArrowEdit(editingHenkanDef)) {
						e.Cancel = true;
						return;
					}
				}

				// Validate may set this to a row that lacks only its source code and that the user
				// accepted; InsertUpdateHenkanDef then keeps that row instead of discarding it.
				DataRow admitRow = null;
				// 入力データチェック
				if (!Validate(ref admitRow)) {
					e.Cancel = true;
					return;
				}

				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
				// 補助科目名称を変更していた場合
				if (DataHolder.ShowHojoKamoku && DataHolder.KanjoKamokuHenkanDef != null) {
					ResetHojoMasterEPAPCode();
				}
				// The third argument is true, so an existing definition left with no grid rows is
				// deleted as well.
				InsertUpdateHenkanDef(editingHenkanDef.Copy(), admitRow, true);
				// 編集されていない扱いに戻す
				editingHenkanDef.ResetDataState();
				PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
			} catch (Exception ex) {
				// Cancelling keeps the form open, so an exception during saving does not lose the
				// user's edits.
				e.Cancel = true;
				deleteShiwakePackageID = previousPackageID;
				PckaikeiUIUtil.ShowErrorMessage(ex);
			} finally {
				// 閉じるときに仕訳を削除
				if (!e.Cancel && deleteShiwakePackageID > 0) {
					ShiwakeGW.DeleteShiwakeAll(this.UserContext, deleteShiwakePackageID);
				}
				// 例外が発生する場合はクローズされない
				if (!e.Cancel && Mode != FormMode.FocusMode) {
					exclusion.ReleaseExclusion();
				}
			}
		}

		/// <summary>
		/// フォーム解放時の処理
		/// </summary>
		/// <param name="e">破棄イベント</param>
		protected override void OnClosed(EventArgs e) {
			base.OnClosed(e);

			// The data source is detached before Dispose, and both sheet fields are set to null
			// after disposal.
			shtInput.DataSource = null;
			shtInput.Dispose();
			shtInput = null;

			shtMasterMapping.Dispose();
			shtMasterMapping = null;

			// tips対応(プログレスバー対策)
			ProgressDialogClose();
			Dispose(true);
			GC.Collect();
		}
		#endregion
		#endregion
		#region インスタンスメソッド

		/// <summary>
		/// Returns whether there are unsaved edits. A new definition counts as edited only when it
		/// has a live row with both source code and source name filled in. An existing definition
		/// compares the changed rows of the stored copy in henkanDefList with those of
		/// editingHenkanDef. If neither has changes, the result is false; if only one does, or the
		/// row counts differ, it is true. Otherwise rows are compared by index, column by column as
		/// text. When account or sub-account display is on, ChkHenkanData decides at the end.
		/// </summary>
		private bool CheckEditing() {
			if (!IsEditing) {
				return false;
			}
			// 新規作成の場合
			if (editingHenkanDef.DataState == PckaikeiDataStateEnum.Insert) {
				bool ret = false;
				// 新規作成後の何かしらの入力がされていたら編集中
				for (int i = 0; i < editingHenkanDef.DataSource.Rows.Count; i++) {
					DataRow row = editingHenkanDef.DataSource.Rows[i];
					// 削除されているものはスルー
					if (row.RowState == DataRowState.Deleted) {
						continue;
					}
					// Both values must be non-empty; a row with only a code or only a name does
					// not count as input.
					if (NullReplace.NStr(row["HenkanMotoCode"]) != ""
							&& NullReplace.NStr(row["HenkanMotoName"]) != "") {

						ret = true;
						break;
					}
				}
				return ret;
			}

			shtMasterMapping.UpdateData();
			DataTable origin = henkanDefList.Find(editingHenkanDef.HenkanCode).DataSource.GetChanges();
			DataTable changed = editingHenkanDef.DataSource.GetChanges();
			if (origin == null && changed == null) {
				return false;
			}
			if (origin == null || changed == null) {
				return true;
			}
			if (origin.Rows.Count != changed.Rows.Count) {
				return true;
			}
			// The counts were checked equal above, so the same index is valid in both tables; the
			// same edits in a different row order still count as a change.
			for (int i = 0; i < origin.Rows.Count; i++) {
				// 削除されていれば編集済み
				if (changed.Rows[i].RowState == DataRowState.Deleted) {
					return true;
				}
				for (int j = 0; j < origin.Columns.Count; j++) {
					if (NullReplace.NStr(origin.Rows[i][j]) != NullReplace.NStr(changed.Rows[i][j])) {
						return true;
					}
				}
			}
			if (DataHolder.ShowKanjoKamoku || DataHolder.ShowHojoKamoku) {
				if (ChkHenkanData(editingHenkanDef)) {
					return true;
				}
			}
			return false;
		}


		/// <summary>
		/// Returns true when at least one added, deleted or modified row matches the filter on both
		/// HenkanMotoCode and HenkanMotoName; it returns false when there are no changes or no row
		/// matches.
		/// </summary>
		private bool ChkHenkanData(PckaikeiHenkanDef henkanDef) {

			// 変更行を取得し、ePAPで追加されたデータが削除されていない場合更新する
			DataRowState flag = DataRowState.Added | DataRowState.Deleted | DataRowState.Modified;
			DataTable transResult = henkanDef.DataSource.GetChanges(flag);
			if (transResult == null || transResult.Rows.Count < 1) {
				return false;
			}

			String sql = "LEN({0}) NOT IS NULL";
			DataRow[] chkResultRow = transResult.Select(
					String.Format(sql, "HenkanMotoCode") + " AND " +
					String.Format(sql, "HenkanMotoName"));

			// 追加された変更データがない場合
			if (chkResultRow == null || chkResultRow.Length < 1) {
				return false;
			} else {
				return true;
			}
		}

		#endregion

		/// <summary>
		/// コードの一覧を作成します。
		/// </summary>
		/// <param name="isAlphabetPlus">アルファベットで始まるコードを含んで作成するか</param>
		/// <returns>コードの一覧</returns>
		private DataTable CreateCodeList(bool isAlphabetPlus) {

			DataTable dtListed = new DataTable();
			dtListed.Columns.Add("code", typeof(string));
			// The unique constraint (the false argument means it is not a primary key) together
			// with case sensitivity makes a duplicate code throw on Rows.Add.
			dtListed.CaseSensitive = true;
			// CodeKey制約を付加
			dtListed.Constraints.Add("CodeKey",
					new DataColumn[] { dtListed.Columns["code"] }, false);

			// The digit prefixes give 99 codes for "0" (001 to 099) and 100 for each of "1" to "9"
			// (100 to 999), so 999 in all. Letters add 26 × 99 = 2574 more, from A01 to Z99.
			foreach (string firstMoji in new string[] {
				"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
			}) {
				// 1桁目が0の時は000を生成しない
				for (int i = (firstMoji == "0" ? 1 : 0); i < 100; i++) {
					DataRow row = dtListed.NewRow();
					row["code"] = firstMoji + i.ToString("00");
					dtListed.Rows.Add(row);
				}
			}

			if (isAlphabetPlus) {
				foreach (string firstMoji in new string[] {
					"A", "B", "C", "D", "E",
					"F", "G", "H", "I", "J",
					"K", "L", "M", "N", "O",
					"P", "Q", "R", "S", "T",
					"U", "V", "W", "X", "Y", "Z"
				}) {
					for (int i = 1; i < 100; i++) {
						DataRow row = dtListed.NewRow();
						row["code"] = firstMoji + i.ToString("00");
						dtListed.Rows.Add(row);
					}
				}
			}

			return dtListed;
		}

		/// <summary>
		/// Shows or hides the unmapped group box. It is always hidden when called from the top
		/// menu. In combo mode, its caption depends on the selected definition (HenkanCode 2 or the
		/// given HenkanName), and with no selection it is hidden. In other modes it follows
		/// ShowHojoKamoku.
		/// </summary>
		private void AutoEntryVisibleSetting() {
			if (IsTopMenuCall) {
				this.gpbUnmapping.Visible = false;
			} else {
				if (Mode == FormMode.ComboBoxMode) {
					if (cboMaster.SelectedItem != null
							&& cboMaster.SelectedItem.Value != null) {
						PckaikeiHenkanDef henkanDef
								= (PckaikeiHenkanDef)cboMaster.SelectedItem.Value;
						if (henkanDef.HenkanCode == 2) {
							gpbUnmapping.Text = "未マッピング補助";
							gpbUnmapping.Visible = true;
						} else if (henkanDef.HenkanName == "部門マスタ") {
							gpbUnmapping.Text = "未マッピング部門";
							gpbUnmapping.Visible = true;
						} else {
							this.gpbUnmapping.Visible = false;
						}
					} else {
						this.gpbUnmapping.Visible = false;
					}
				} else {
					if (DataHolder.ShowHojoKamoku) {
						gpbUnmapping.Text = "未マッピング補助";
						gpbUnmapping.Visible = true;
					} else {
						this.gpbUnmapping.Visible = false;
					}
				}
			}
		}

		/// <summary>
		/// When account or sub-account display is on, entering any cell sets EditState. Only column
		/// 0 records its text, which ValueChanged and LeaveEdit later compare against.
		/// </summary>
		private void shtMasterMapping_EnteredCell(object sender, EventArgs e) {
			try {
				JalnorexSheetEx this_sheet = (JalnorexSheetEx)sender;
				if (DataHolder.ShowKanjoKamoku || DataHolder.ShowHojoKamoku) {
					this_sheet.EditState = true;
				}

				if (this_sheet.ActivePosition.Column != 0) {
					return;
				}

				// Cleared before the push, so beforeText holds at most one entry: the text of the
				// column-0 cell entered last.
				beforeText.Clear();
				// ActiveCell.Valueだとdouble型の値をTextにそのまま格納するためダメ
				beforeText.Push(this_sheet.ActiveCell.Text);
			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		private void shtMasterMapping_ValueChanged(object sender, ValueChangedEventArgs e) {
			JalnorexSheetEx this_sheet = (JalnorexSheetEx)sender;
			try {
				this_sheet.UpdateData();
				// A change in column 1 only recolours repeated entries, using the value in column
				// 4 of the same row, and does so only when account display is on.
				if (e.Range.Position.Column == 1) {
					if (DataHolder.ShowKanjoKamoku) {
						SetRepeatedColor(this_sheet[4, e.Range.Position.Row].Value, e.Range.Position.Row);
					}
					return;
				}

				// Column-0 recolouring needs a recorded previous value. Without one, as when no
				// column-0 cell was entered first, nothing is recoloured.
				if (e.Range.Position.Column != 0 || this_sheet.DataSource == null
						|| beforeText.Count == 0) {
					return;
				}

				string before = beforeText.Peek().ToString();
				string after = this_sheet.ActiveCell.Text;
				// SetColor is called with false for the code that was replaced and with true for
				// the code now entered.
				SetColor(before, false);
				SetColor(after, true);
			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		private void shtMasterMapping_LeaveEdit(object sender, LeaveEditEventArgs e) {
			JalnorexSheetEx this_sheet = (JalnorexSheetEx)sender;
			try {
				if (this_sheet.ActivePosition.Column != 0) {
					return;
				}
				string afterCode = this_sheet.ActiveCell.Text;

				// An unchanged code needs no duplicate check.
				if (beforeText.Count == 0 || beforeText.Peek().ToString() == afterCode) {
					return;
				}

				// 追加されたものがePAPコードの値と被った場合既存の行が消えてしまうため防止
				if (IsExistMapping(shtMasterMapping.ActivePosition, afterCode)) {
					PckaikeiUIUtil.ShowMessage("E012", MessageState.Error);

					// kannma対策
					ResetCellEvent();
					PckaikeiUIUtil.SheetUpdating(this_sheet, false);
					this_sheet.ActiveCell.Value = (string)beforeText.Peek();
					PckaikeiUIUtil.SheetUpdating(this_sheet, true);
					SetCellEvent();

					e.Cancel = true;
					return;
				}


			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		private void shtMasterMapping_KeyDown(object sender, KeyEventArgs e) {
			JalnorexSheetEx this_sheet = (JalnorexSheetEx)sender;
			try {
				// Delete outside edit mode clears the cell with the handlers detached. It then
				// calls LeaveEdit (for column 0) and ValueChanged by hand, because the
				// programmatic write did not raise them. ValueChanged is skipped if LeaveEdit
				// cancelled.
				if (!this_sheet.EditState && e.KeyCode == Keys.Delete) {
					// 入力できないセルをDeleteしないように
					if (this_sheet.Columns[this_sheet.ActivePosition.Column].Enabled) {
						// 制約に違反する場合対策
						ResetCellEvent();
						this_sheet.ActiveCell.Value = null;
						SetCellEvent();

						// 編集終了時ハンドラを動作させる
						LeaveEditEventArgs args = new LeaveEditEventArgs(
								this_sheet.ActivePosition, MoveStatus.Down, false);
						if (this_sheet.ActivePosition.Column == 0) {
							this.shtMasterMapping_LeaveEdit(this_sheet, args);
						}
						// 入力ハンドラを動作させる
						if (!args.Cancel) {
							ValueChangedEventArgs args2 = new ValueChangedEventArgs(
									this_sheet.GetBlocks(BlocksType.All)[0].Position);
							this.shtMasterMapping_ValueChanged(this_sheet, args2);
						}
					}
					e.Handled = true;
					return;
				}

				if (e.Modifiers == Keys.Control && e.KeyCode == Keys.V) {
					IDataObject dataobj = Clipboard.GetDataObject();
					// テキスト形式でなかったら動作させない
					if (!dataobj.GetDataPresent(DataFormats.Text, true)) {
						e.Handled = true;
						return;
					}
					object text = dataobj.GetData(DataFormats.Text);
					// Enter文字を整形
					text = text.ToString().Replace("\r\n", "\n");
					string[] line = text.ToString().Split("\n".ToCharArray());
					string[] cells = text.ToString().Split("\t".ToCharArray());
					// 行列が複数あった場合は操作させない
					if (line.Length > 2 || cells.Length > 2 || line.Length == 2 && line[1].Length > 0
							|| cells.Length == 2 && cells[1].Length > 0) {
						e.Handled = true;
						return;
					}
				}
			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		private void shtMasterMapping_ClippingData(object sender, ClippingDataEventArgs e) {
			JalnorexSheetEx this_sheet = (JalnorexSheetEx)sender;
			try {
				if (e.ClippingAction == ClippingAction.Paste) {
					// ePAPコード列のペーストを操作させないように
					if (this_sheet.ActivePosition.Column == 0) {
						e.Cancel = true;
					}
				}
			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		/// <summary>
		/// Must be paired with ResetCellEvent. Calling it twice without a reset subscribes every
		/// handler twice, and each would then run twice per event.
		/// </summary>
		private void SetCellEvent() {
			this.shtMasterMapping.ValueChanged += new ValueChangedEventHandler(
					this.shtMasterMapping_ValueChanged);
			this.shtMasterMapping.EnteredCell += new EventHandler(
					this.shtMasterMapping_EnteredCell);
			this.shtMasterMapping.LeaveEdit += new LeaveEditEventHandler(
					this.shtMasterMapping_LeaveEdit);
			this.shtMasterMapping.KeyDown += new KeyEventHandler(
					this.shtMasterMapping_KeyDown);
			this.shtMasterMapping.ClippingData
					+= new ClippingDataEventHandler(this.shtMasterMapping_ClippingData);
			this.shtMasterMapping.EnterEdit += new EnterEditEventHandler(
					this.shtMasterMapping_EnterEdit);
		}

		/// <summary>
		/// Removing works with new delegate instances because delegates compare equal by target and
		/// method.
		/// </summary>
		private void ResetCellEvent() {
			this.shtMasterMapping.ValueChanged -= new ValueChangedEventHandler(
					this.shtMasterMapping_ValueChanged);
			this.shtMasterMapping.EnteredCell -= new EventHandler(
					this.shtMasterMapping_EnteredCell);
			this.shtMasterMapping.LeaveEdit -= new LeaveEditEventHandler(
					this.shtMasterMapping_LeaveEdit);
			this.shtMasterMapping.KeyDown -= new KeyEventHandler(
					this.shtMasterMapping_KeyDown);
			this.shtMasterMapping.ClippingData
					-= new ClippingDataEventHandler(this.shtMasterMapping_ClippingData);
			this.shtMasterMapping.EnterEdit -= new EnterEditEventHandler(
					this.shtMasterMapping_EnterEdit);
		}

		/// <summary>
		/// ePAP列を編集可能にするか設定します。
		/// パッケージ公開直後に特定パッケージにおいて勘定科目の被りが大量発生しているため暫定対応してます
		/// </summary>
		/// <param name="edit">編集可能にするか</param>
		private void SetEPAPColumnEditing(bool edit) {
			PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);

			// Columns 2 and 3 are always switched together.
			shtMasterMapping.Columns[2].Enabled = edit;
			shtMasterMapping.Columns[3].Enabled = edit;

			PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);
		}

		/// <summary>
		/// 指定行以外ですべてのセルに検索文字列が含まれる位置を探します。
		/// </summary>
		/// <param name="sheet">シート</param>
		/// <param name="current">begin行,column探索開始列</param>
		/// <param name="endRow">終了行 この行自体が含まれるので検索対象をわけるため前部分で呼び出して</param>
		/// <param name="key">検索文字列</param>
		/// <returns>行と見つかった列のポジション、要件にあうデータがなければポジションemptyを返す</returns>
		private Position SearchRow(JalnorexSheetEx sheet, Position current,
				int endRow, string key) {
			// ポジション生成はここで行うのでpositionに代入してオブジェクト増やさないように
			for (Position searchRow = current; searchRow.Row <= endRow; searchRow = NextTarget(searchRow)) {
				if (sheet.Rows[searchRow.Row].Hidden) {
					continue;
				}
				string sell_value = sheet[searchRow.Column, searchRow.Row].Text;
				if (key == string.Empty) {
					// 空白で部分一致検索するとすべてに一致するため
					if (key == sell_value) {
						return searchRow;
					}
				} else {
					// keyを含んだセルがあれば
					if (sell_value.IndexOf(key) >= 0) {
						return searchRow;
					}
				}
			}
			return Position.Empty;
		}

		/// <summary>
		/// 次の検索対象位置を返します。
		/// </summary>
		/// <param name="current">現在の位置</param>
		/// <returns>検索位置</returns>
		private Position NextTarget(Position current) {
			// Moves right within a row. After column Count - 2, it goes back one column and down
			// one row. For example, with five columns, starting at (2, r) gives (3, r), then (2, r
			// + 1).
			if (current.Column == shtMasterMapping.Columns.Count - 2) {
				return new Position(current.Column - 1, current.Row + 1);
			}
			return new Position(current.Column + 1, current.Row);
		}

		private void btnSearch_Click(object sender, EventArgs e) {
			JalnorexTextEditor this_search = this.txtSearch;
			// 検索文字列空白
			if (this_search.Text.Length == 0) {
				return;
			}
			// 表示中のデータがない
			if (this.shtMasterMapping.DataSource == null) {
				return;
			}
			// 表示中のデータがない
			if (this.shtMasterMapping.Rows.Count < 1) {
				return;
			}

			try {
				// デフォルトで中心に探し始める
				// 変換先データが必須のため3列目を検索対象とする
				Position begin = new Position(
						2, this.shtMasterMapping.ActivePosition.Row);

				// 前回検索位置の次の行から探し始める
				if (this_search.Tag != null) {
					begin = (Position)this_search.Tag;
				}

				// The first pass runs from the start position to the last row.
				Position position = SearchRow(shtMasterMapping, begin,
						this.shtMasterMapping.Rows.Count - 1, this_search.Text);
				// 一致セルが見つからなかった場合前から探す
				if (position == Position.Empty) {
					// The wrap-around pass runs from row 0 up to and including the start row, so
					// cells before the start on that row are also checked. If both passes miss,
					// the active cell does not move.
					position = SearchRow(shtMasterMapping, new Position(begin.Column, 0),
							begin.Row, this_search.Text);
				}

				// 一致するものがあった
				if (position != Position.Empty) {
					this.shtMasterMapping.ActivePosition = position;
					// The next click continues after this match; txtSearch_TextChanged clears the
					// Tag, so a new search text starts again from the active row.
					this_search.Tag = NextTarget(position);
				}
			} catch (Exception ex) {
				PckaikeiUIUtil.ShowErrorMessage(ex);
			}
		}

		private void txtSearch_TextChanged(object sender, EventArgs e) {
			JalnorexTextEditor this_search = (JalnorexTextEditor)sender;
			this_search.Tag = null;
		}

		private void uclBaseFunction_F11KeyDown() {
			// btnSearch_Click does not use its sender, so passing btnReadData does not change the
			// search.
			btnSearch_Click(this.btnReadData, new EventArgs());
		}

		/// <summary>
		/// 入力チェックを行います。
		/// </summary>
		/// <param name="admitRow">編集変更を許可するか確認中の行</param>
		/// <returns>入力チェック結果</returns>
		private bool Validate(ref DataRow admitRow) {
			// [位置(column,row)][エラーつながりの行][ｼｰﾄ表示名]の構造
			ArrayList error = new ArrayList(2);
			// Maps a DataRow index to a grid row. Each deleted row lowers it by one, and so does
			// each added row holding source data, as the comment further down explains.
			int offset = 0;
			for (int i = 0; i < editingHenkanDef.DataSource.Rows.Count; i++) {
				DataRow row = editingHenkanDef.DataSource.Rows[i];
				if (row.RowState == DataRowState.Deleted) {
					offset--;
					continue;
				}
				// 変換元ならずePAPコードが存在しない
				if (row["EPAPCode"] == DBNull.Value) {
					PckaikeiUIUtil.ShowMessage("E005", MessageState.Information, "ePAPコード");
					shtMasterMapping.ActivePosition = new Position(2, i + offset);
					return false;
				}
				// ePAP名称が存在しない
				if (row["EPAPName"] == DBNull.Value) {
					PckaikeiUIUtil.ShowMessage("E005", MessageState.Information, "ePAP名称");
					shtMasterMapping.ActivePosition = new Position(3, i + offset);
					return false;
				}
				if (row["HenkanMotoCode"] != DBNull.Value
						|| row["HenkanMotoName"] != DBNull.Value) {
					if (row["HenkanMotoName"] == DBNull.Value) {
						// 前回チェックで変換先データも変換元にならんのもなかった場合 or 最後にチェックした変換元コードならん
						if (error.Count == 0
								|| error.Count == 1
										&& ((DataRow)((object[])error[0])[1])[0] == DBNull.Value) {
							// 有無とか変換元ならん
							error.Clear();
							object[] portingKamokuName = new object[]{
								new Position(1, i + offset),
								row, "変換元名称"};
							error.Add(portingKamokuName);
						}
					}
					if (row["HenkanMotoCode"] == DBNull.Value) {
						object[] portingKamokuCode = new object[]{new Position(0, i + offset), row, "変換元コード"};
						if (error.Count > 0) {
							object[] before = (object[])error[0];
							// 変換元名称エラーの状態ならスルー
							if (((Position)before[0]).Column == 1) {
								continue;
							}
							if (row.RowState == DataRowState.Unchanged || ((DataRow)before[1]).RowState == DataRowState.Added
									&& row.RowState == DataRowState.Modified) {
								error.Clear();
								error.Add(portingKamokuCode);
								error.Add(before);
								continue;
							}
						}
						// 複数つながった場合追加しない。
						// 空白行を編集不可にし対処した。
						if (error.Count == 2)
							continue;
						error.Add(portingKamokuCode);
					}
					// 追加済みの新規行だった場合は行が2重になるためオフセット
					if (row.RowState == DataRowState.Added) {
						offset--;
					}
				}
			}
			if (error.Count > 0) {
				object[] errorData = (object[])error[0];
				Position position = (Position)errorData[0];
				// つながってないエラーなら認める
				if (position.Column == 0 && error.Count == 1) {
					admitRow = (DataRow)errorData[1];
					return true;
				}
				// つながったエラーならつながった側を使用
				position = (Position)errorData[0];
				// With two linked entries where the first is in column 0, the first row is
				// admitted and the confirmation is asked about the second entry.
				if (position.Column == 0 && error.Count == 2) {
					admitRow = (DataRow)errorData[1];
					errorData = (object[])error[1];
				}
				Position errorPosition = (Position)errorData[0];
				String operation = "登録";
				if (((DataRow)errorData[1]).RowState == DataRowState.Modified) {
					operation = "更新";
				}
				if (PckaikeiUIUtil.ShowMessage("C005", MessageState.Confirm,
						errorData[2].ToString(), errorData[2].ToString(), operation) != DialogResult.Yes) {
					shtMasterMapping.ActivePosition = errorPosition;
					return false;
				}
			}
			return true;
		}

		private void btnBaseAffirmation_Click(object sender, EventArgs e) {
			this.Close();
		}

		private void uclBaseFunction_F10KeyDown() {
			this.btnBaseAffirmation.Focus();
		}

		/// <summary>
		/// Runs in stages on henkanDef's table. First it removes rows with neither source code nor
		/// name. It then discards rows missing one of them: new rows or rows of a new definition
		/// are deleted, and modified rows are reverted. Next it sends the remaining changes to the
		/// gateway, deletes first and then inserts and updates. Finally it inserts a new
		/// definition, or deletes an existing one whose grid is empty when isDeleteHenkan is true.
		/// </summary>
		private void InsertUpdateHenkanDef(PckaikeiHenkanDef henkanDef, DataRow admitRow, bool isDeleteHenkan) {
			PckaikeiHenkanQueryLogicGW henkanGW = new PckaikeiHenkanQueryLogicGW();
			String sql = "LEN({0}) IS NULL";
			// 変更したscResultはGetChanges等を使用した場合取得できないので一旦存在する行をすべて削除する
			// 変換元コード、変換元名どちらもが入力されていない行(新規追加行も含む)を削除する
			DataRow[] rows = henkanDef.DataSource.Select(
					String.Format(sql, "HenkanMotoCode") + " AND "
					+ String.Format(sql, "HenkanMotoName"));
			for (int i = rows.Length - 1; i >= 0; i--) {
				rows[i].Delete();
			}
			// 登録行チェックに引っかかる
			// 変換元コードが入力されていない場合すべて変更を破棄する(空白にして登録させないので持続化させなくてよい)
			DataRow[] dtMotoCodeEmpty = henkanDef.DataSource.Select(String.Format(sql, "HenkanMotoCode"));
			for (int i = 0; i < dtMotoCodeEmpty.Length; i++) {
				// A row whose columns 1 to 3 equal admitRow's is left as it is, so the row the
				// user accepted in Validate is still saved.
				if (admitRow != null && admitRow[1] == dtMotoCodeEmpty[i][1]
						&& admitRow[2] == dtMotoCodeEmpty[i][2]
						&& admitRow[3] == dtMotoCodeEmpty[i][3]) {
					continue;
				}
				// 登録済みの行は削除、追加中の行は単純に削除する
				if (dtMotoCodeEmpty[i].RowState != DataRowState.Deleted) {
					if (henkanDef.DataState == PckaikeiDataStateEnum.Insert
							|| dtMotoCodeEmpty[i].RowState == DataRowState.Added) {
						dtMotoCodeEmpty[i].Delete();
					} else if (dtMotoCodeEmpty[i].RowState == DataRowState.Modified) {
						// 変更中の行ならば変更を破棄
						dtMotoCodeEmpty[i].RejectChanges();
					}
				}
			}
			// 同様に変換元名称も存在したら残ってしまうので削除
			DataRow[] dtMotoNameEmpty = henkanDef.DataSource.Select(String.Format(sql, "HenkanMotoName"));
			for (int i = 0; i < dtMotoNameEmpty.Length; i++) {
				if (dtMotoNameEmpty[i].RowState != DataRowState.Deleted) {
					if (henkanDef.DataState == PckaikeiDataStateEnum.Insert
							|| dtMotoNameEmpty[i].RowState == DataRowState.Added) {
						dtMotoNameEmpty[i].Delete();
					} else if (dtMotoNameEmpty[i].RowState == DataRowState.Modified) {
						dtMotoNameEmpty[i].RejectChanges();
					}
				}
			}
			DataRowState flag = DataRowState.Added | DataRowState.Modified;
			// Deleted rows are sent only for an existing definition; a new one has nothing stored
			// to delete.
			if (henkanDef.DataState != PckaikeiDataStateEnum.Insert) {
				flag |= DataRowState.Deleted;
			}
			// GetChanges returns a separate table, so the AcceptChanges calls below affect
			// transResult, not henkanDef.DataSource.
			DataTable transResult = henkanDef.DataSource.GetChanges(flag);
			// 変更されたものがなかったら動作させない
			if (transResult == null) {
				return;
			}
			// dbへの登録、更新を行うため行ローディングを有効に
			transResult.BeginLoadData();
			// Deleted rows cannot be read, so RejectChanges restores their values for
			// DeleteHenkanDtl before the row is deleted again. AcceptChanges then removes the row
			// from the collection, which is why this loop runs backwards.
			for (int i = transResult.Rows.Count - 1; i >= 0; i--) {
				DataRow row = transResult.Rows[i];
				if (row.RowState == DataRowState.Deleted) {
					row.RejectChanges();
					henkanGW.DeleteHenkanDtl(this.UserContext, henkanDef.PackageID, henkanDef.HenkanCode, row);
					row.Delete();
					row.AcceptChanges();
				}
			}
			for (int i = 0; i < transResult.Rows.Count; i++) {
				DataRow row = transResult.Rows[i];
				if (row.RowState == DataRowState.Added) {
					henkanGW.InsertHenkanDtl(this.UserContext, henkanDef.PackageID, henkanDef.HenkanCode, row);
					row.AcceptChanges();
				} else if (row.RowState == DataRowState.Modified) {
					// A new definition has no stored details yet, so modified rows are inserted
					// instead of updated.
					if (henkanDef.DataState == PckaikeiDataStateEnum.Insert) {
						henkanGW.InsertHenkanDtl(this.UserContext, henkanDef.PackageID, henkanDef.HenkanCode, row);
					} else {
						// UpdateHenkanDtlでの処理の関係で１行要素のデータを準備する必要がある
						object[] wordOldItem = row.ItemArray;
						// 変更を破棄し複合条件セットを1行にして後に戻す
						row.RejectChanges();
						henkanGW.UpdateHenkanDtl(this.UserContext, henkanDef.PackageID, henkanDef.HenkanCode, row, wordOldItem);
						row.ItemArray = wordOldItem;
					}
					// 1行(複合なし)の場合これをやらないとresultバージョンが元のままのためエラーが発生する
					row.AcceptChanges();
				}
			}
			// 新規だったら定義の登録
			if (henkanDef.DataState == PckaikeiDataStateEnum.Insert) {
				henkanGW.InsertHenkanDef(this.UserContext, henkanDef);
			} else if (shtMasterMapping.MaxRows == 0 &&
					henkanDef.DataState != PckaikeiDataStateEnum.Insert) {
				// 変換マスタを削除するのは事業区分フォーム内で変換マスタを更新していないとき
				// これが動作するとき必ず行数が0になのでそのタイミングで変換定義セットを削除する
				if (isDeleteHenkan) {
					henkanGW.DeleteHenkanDef(this.UserContext, henkanDef);
				}
			}
			// ローディングを終了させる
			henkanDef.DataSource.EndLoadData();
		}

		/// <summary>
		/// F12 closes this form; Shift+F12 below closes all forms through FormController.
		/// </summary>
		private void uclBaseFunction_F12KeyDown() {
			this.Close();
		}

		private void uclBaseFunction_SF12KeyDown() {
			FormController.Instance.AllClose();
		}
	}
}
