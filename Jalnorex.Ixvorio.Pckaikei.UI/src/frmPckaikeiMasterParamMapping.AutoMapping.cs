/*
 * Auto-mapping for the master parameter mapping screen: it fills each mapping-sheet row's source
 * code and name by matching input-sheet rows against EPAP names. The button handler checks its
 * guards and asks for confirmation, then works on a detached copy of the non-deleted mapping rows
 * whose source values are cleared. It runs either the plain name match (SearchData, spaces
 * stripped) or the subaccount match (SearchHojoData, account-name prefix) on that copy. It then
 * writes the results into the bound table, giving the first row of each EPAP code/name pair the
 * result and clearing duplicates, and rebinds and recolors the sheet. The F3 key runs the same
 * handler, and both search methods advance the shared progress bar.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

using GrapeCity.Win.ElTabelle;

using Infragistics.Win.UltraWinEditors;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Zai.Fw.Data;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 国際会計システム 個別マスタパラメータマッピング画面クラス
    /// </summary>
    public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase
    {
        #region イベント

        #region マッピング

        /// <summary>
        /// マッピングボタンクリック時の処理
        /// </summary>
        /// <param name="sender">コントロール</param>
        /// <param name="e">イベント引数</param>
        private void btnAutoMapping_Click(object sender, EventArgs e)
        {
            /// 下記のいずれかの場合、処理を行わない
            /// ・EPAP外部コードがセットされていない
            /// ・科目変換定義あり、かつ、科目変換定義体系データがセットされていない
            if (this.shtMasterMapping.DataSource == null ||
                ((DataTable)this.shtMasterMapping.DataSource).Rows.Count == 0 ||
                this.shtInput.DataSource == null)
            {
                return;
            }
            // The subaccount kind needs the account conversion definition, because SearchHojoData
            // reads KanjoKamokuHenkanDef.DataSource; without it the handler stops here.
            if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.HojoKamoku &&
                this.DataHolder.KanjoKamokuHenkanDef == null)
            {
                return;
            }

            /// 新規モードの以外場合、処理を行わない
            if (this.opsShowMode.CheckedIndex != 0)
            {
                return;
            }

            // Any return inside this try, including a declined confirmation, still runs the
            // finally block, so CloseProgress, Activate and the resume of sheet updating happen on
            // every exit from here on.
            try
            {
                /// 確認メッセージを表示する
                /// 「C008 マッピング処理を実行します。よろしいですか？」
                if (PckaikeiUIUtil.ShowMessage("C008", MessageState.Confirm) != DialogResult.Yes)
                {
                    return;
                }
                // 行数が500以上の場合プログレスバーを表示する
                if (this.shtMasterMapping.MaxRows > 500)
                {
                    // Refresh repaints the form before the bar appears; with 500 rows or fewer no
                    // bar is shown, though ProgressChange and CloseProgress are still called
                    // later.
                    this.Refresh();
                    this.progressController.ShowProgress(PckaikeiMessage.Message("I004"));
                }

                /// マッピング先シートの削除行以外をコピー
                DataRowState targetRowState = DataRowState.Unchanged | DataRowState.Added | DataRowState.Modified;
                // Matches are computed on a detached copy of the non-deleted rows, so the bound
                // table is changed only by the transfer loop below.
                DataTable masterMappingTable = ((DataTable)this.shtMasterMapping.DataSource).GetChanges(targetRowState).Copy();
                if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KanjoKamoku ||
                    this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.HojoKamoku)
                {
                    // Sorting the copy decides which working row of an EPAPCode/EPAPName pair the
                    // transfer loop meets first; the sort uses the old HenkanMotoCode, since
                    // clearing comes after.
                    PckaikeiUIUtil.SortTable(masterMappingTable, "EPAPCode", "HenkanMotoCode");
                }
                foreach (DataRow masterMappingRow in masterMappingTable.Rows)
                {
                    // Clearing here means a row the search leaves unmatched carries empty values,
                    // which the transfer loop then writes over the sheet's old mapping.
                    masterMappingRow["HenkanMotoCode"] = DBNull.Value;
                    masterMappingRow["HenkanMotoName"] = DBNull.Value;
                }
                /// マッピング元シート
                DataTable inputTable = ((DataTable)this.shtInput.DataSource).Copy();

                /// マッピング処理を行う
                if (this.DataHolder.ShowHojoKamoku)
                {
                    SearchHojoData(inputTable, ref masterMappingTable);
                }
                else
                {
                    // The list starts with the empty replacement string, so half-width and
                    // full-width spaces are removed from input names before they are compared with
                    // EPAPName.
                    SearchData(inputTable, ref masterMappingTable, string.Empty, " ", "　");
                }

                DataTable outputTable;
                outputTable = (DataTable)this.shtMasterMapping.DataSource;
                /// 更新抑止開始
                PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
                string filter = "EPAPCode" + " = '{0}' AND " +
                                "EPAPName" + " = '{1}'";

                // Holds each pair from columns 2 and 3 already transferred, joined by a NUL
                // character so that, for example, "AB"+"C" and "A"+"BC" stay distinct keys.
                HashSet<string> doneKeys = new HashSet<string>();
                for (int i = 0; i < masterMappingTable.Rows.Count; i++)
                {
                    DataRow masterMappingRow = masterMappingTable.Rows[i];
                    if (!doneKeys.Add(masterMappingRow[2].ToString() + "\0" + masterMappingRow[3].ToString()))
                    {
                        continue;
                    }
                    // Rows are looked up in the bound table, not the copy, so results land on rows
                    // the sheet shows; DataTable.Select leaves out deleted rows by default.
                    DataRow[] outputRows = outputTable.Select(string.Format(filter, Strings.EscapeQ(masterMappingRow[2].ToString(), false),
                                                    Strings.EscapeQ(masterMappingRow[3].ToString(), false)));
                    for (int j = 0; j < outputRows.Length; j++)
                    {
                        // The first bound row of a pair takes the working row's result, and any
                        // further bound rows with the same pair get code and name cleared, so one
                        // mapping shows per pair.
                        if (j == 0)
                        {
                            // 先頭行にマッピング結果をセットする
                            if (!masterMappingRow[0].Equals(outputRows[j][0]) || !masterMappingRow[1].Equals(outputRows[j][1]))
                            {
                                outputRows[j][0] = masterMappingRow[0];
                                outputRows[j][1] = masterMappingRow[1];
                            }
                        }
                        else
                        {
                            // 重複行はクリアする
                            outputRows[j][0] = DBNull.Value;
                            outputRows[j][1] = DBNull.Value;
                            // Later working-copy rows with the same pair are passed over by the
                            // key check at the top of the loop.
                        }
                    }
                }
                if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KanjoKamoku ||
                    this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.HojoKamoku)
                {
                    // The bound table is sorted with the same keys after write-back, so the
                    // rebound sheet shows it in that order.
                    PckaikeiUIUtil.SortTable(outputTable, "EPAPCode", "HenkanMotoCode");
                }
                this.progressController.ProgressChange(100);

                /// 出力シートに出力する
                this.shtMasterMapping.DataSource = null;
                // Detaching, resetting MaxRows and binding again makes the sheet rebuild its rows
                // from the updated table; Unfixed is used only during binding, then Fixed is
                // restored before InitCell.
                this.shtMasterMapping.MaxRows = 0;
                this.shtMasterMapping.DataBindingMode = DataBindingMode.Unfixed;
                this.shtMasterMapping.DataSource = outputTable;
                this.shtMasterMapping.DataBindingMode = DataBindingMode.Fixed;
                this.shtMasterMapping.Controller.InitCell();

                /// 更新抑止開始
                PckaikeiUIUtil.SheetUpdating(this.shtInput, false);
                // Coloring runs after rebinding because the sheet rows were rebuilt; repeated-row
                // coloring is added only when ShowKanjoKamoku is set.
                SetColorAll();
                if (DataHolder.ShowKanjoKamoku)
                {
                    SetRepeatedColorAll();
                }
            }
            catch (Exception ex)
            {
                // The exception is shown and not rethrown; values already written to the bound
                // table before the failure stay there.
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                /// プログレスバーを閉じる
                this.progressController.CloseProgress();
                this.Activate();

                /// 更新抑止解除                
                PckaikeiUIUtil.SheetUpdating(this.shtInput, true);
                // Both sheets are resumed on every exit, including exits before either was
                // suspended.
                PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
            }
        }

        #region 文字列挿入編集_マッピング

        /// <summary>
        /// マッピング処理を行います
        /// </summary>
        /// <param name="fromTable">値の大本</param>
        /// <param name="toTable">コードの大本</param>
        /// <param name="trimItems">除去したい文字または文字列</param>
        private void SearchData(DataTable fromTable, ref DataTable toTable, params string[] trimItems)
        {
            // プログレスバーの設定
            this.progressController.ProgressData.Initialize(fromTable.Rows.Count, 10);

            // Each non-empty stripped input name from column 1 is compared with EPAPName. The
            // first matching target row gets the input's column 0 and its unstripped column 1. A
            // later input row whose stripped name is the same overwrites that result, e.g. "A B"
            // and "AB" both hit EPAPName "AB" and the later row stays.
            string filter = "EPAPName" +
                            "='{0}'";

            for (int i = 0; i < fromTable.Rows.Count; i++)
            {
                try
                {
                    string value = fromTable.Rows[i][1].ToString();
                    if (value.Length == 0)
                    {
                        // Skipped rows still pass through finally, so progress counts every input
                        // row.
                        continue;
                    }
                    // trimItemsが渡された場合は文字を除去する
                    if (trimItems.Length > 0)
                    {
                        value = this.ReplaceText(value, trimItems);
                    }

                    DataRow[] filteredRows = toTable.Select(string.Format(filter, Strings.EscapeQ(value, false)));

                    if (filteredRows.Length > 0)
                    {
                        // Only the first target row with that name is filled; other target rows
                        // sharing the EPAPName keep the empty values set by the caller.
                        filteredRows[0][0] = fromTable.Rows[i][0];
                        filteredRows[0][1] = fromTable.Rows[i][1];
                    }
                }
                finally
                {
                    // 進捗データ更新
                    if (this.progressController.ProgressData.AcceptProgress(i))
                    {
                        // AcceptProgress decides from the row index when a step is due, and each
                        // due step advances the bar by 10.
                        this.progressController.ProgressChange(10);
                    }
                }
            }
        }

        /// <summary>
        /// 科目内の補助マッピング処理を実行します
        /// </summary>
        /// <param name="fromTable">値の大本</param>
        /// <param name="toTable">コードの大本</param>
        private void SearchHojoData(DataTable fromTable, ref DataTable toTable)
        {
            // プログレスバーの設定
            this.progressController.ProgressData.Initialize(fromTable.Rows.Count, 10);

            string filter = "{0}='{1}'";
            ZaiKanjoKamokuData zaiKanjoKamokuData = null;

            //科目名の取り出し
            zaiKanjoKamokuData = zaiFwKanjoKamokuLogicGW.GetKanjoKamoku((UserContextData)this.UserContext);

            for (int i = 0; i < fromTable.Rows.Count; i++)
            {
                try
                {
                    // The input code must contain exactly one hyphen, e.g. "X-Y" gives account
                    // part "X" and subaccount part "Y"; "X" or "X-Y-Z" is skipped.
                    string[] codes = fromTable.Rows[i][0].ToString().Split('-');
                    if (codes.Length != 2)
                    {
                        continue;
                    }
                    string filter1 = string.Format(filter, "HenkanMotoCode", Strings.EscapeQ(codes[0], false));
                    // The account part is looked up as HenkanMotoCode in the conversion
                    // definition, and the first match's YosoKbn links it to the account master.
                    DataRow[] henkanKanjoKmkRows = this.DataHolder.KanjoKamokuHenkanDef.DataSource.Select(filter1);
                    if (henkanKanjoKmkRows.Length == 0)
                    {
                        continue;
                    }
                    string filter2 = string.Format(filter, "YosoKbn", Strings.EscapeQ((string)henkanKanjoKmkRows[0]["YosoKbn"], false));
                    DataRow[] kanjoKmkRows = zaiKanjoKamokuData.M_ZaiKanjoKamoku.Select(filter2);
                    // A YosoKbn with no master entry is skipped; otherwise the first master row is used.
                    if (kanjoKmkRows.Length == 0)
                    {
                        continue;
                    }
                    string kamokuName = ((ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow)kanjoKmkRows[0]).KamokuName;

                    // The target EPAPName is the master's KamokuName, a hyphen, then the input
                    // name, e.g. "K" and "S" give "K-S"; unlike SearchData, no spaces are
                    // stripped.
                    string filter3 = string.Format(filter, "EPAPName", Strings.EscapeQ(kamokuName + "-" + fromTable.Rows[i][1].ToString(), false));
                    DataRow[] filteredRows = toTable.Select(filter3);

                    if (filteredRows.Length > 0)
                    {
                        // Only the first target row with that name is filled, and a later input
                        // row producing the same name overwrites it.
                        filteredRows[0]["HenkanMotoCode"] = fromTable.Rows[i][0];
                        filteredRows[0]["HenkanMotoName"] = fromTable.Rows[i][1];
                    }
                }
                finally
                {
                    // 進捗データ更新
                    if (this.progressController.ProgressData.AcceptProgress(i))
                    {
                        this.progressController.ProgressChange(10);
                    }
                }
            }
        }

        /// <summary>
        /// 引数valueから指定した複数の文字を空白文字に置き換え返します
        /// </summary>
        /// <param name="value">整形する文字列</param>
        /// <param name="trimItems">先頭は置き換えに使用する文字列、以降は除去したい文字または文字列</param>
        /// <returns>整形された値</returns>
        private string ReplaceText(string value, params string[] trimItems)
        {
            string CallRetVal = value;
            string trim = trimItems[0];
            for (int i = 1; i < trimItems.Length; i++)
            {
                CallRetVal = CallRetVal.Replace(trimItems[i], trim);
            }
            return CallRetVal;
        }
        #endregion

        #endregion

        #region F3実行

        /// <summary>
        /// [F3]キーの処理
        /// </summary>
        private void uclBaseFunction_F3KeyDown()
        {
            // F3 runs the same path as the button, passing btnMapping as sender; the handler reads
            // neither sender nor e.
            this.btnAutoMapping_Click(this.btnMapping, new EventArgs());
        }

        #endregion

        #endregion
    }
}
