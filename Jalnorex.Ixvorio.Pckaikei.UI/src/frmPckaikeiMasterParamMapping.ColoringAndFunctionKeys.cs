/*
 * Colours and filters the two sheets of the mapping form, wires its function keys, and starts the
 * freee import. SetColorAll and SetColor mark rows of shtInput whose column 0 code has no matching
 * HenkanMotoCode row in the table bound to shtMasterMapping. SetRepeatedColorAll,
 * SetRepeatedMapping and SetRepeatedColor share the repeatTable field, which maps each column 4
 * value of shtMasterMapping to the row numbers that hold a target code in column 1; a list of two
 * or more rows is coloured as repeated. The display option handler reads these colours back from
 * shtInput, so colouring has to run before filtering. The F6 and F8 handlers rebind or clear the
 * master sheet, recolour it and refresh the freee button; the freee button checks the network and
 * stored login settings, then either opens an embedded browser for authorisation or reads data
 * straight away.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Serialization;

using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.Input;
using GrapeCity.Win.Input.Formatter;

using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using System.Net.NetworkInformation;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;

using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Zai.Ms.UI;

using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;



namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// frmPckaikeiMasterParamMapping の概要の説明です。
    /// </summary>
    public partial class frmPckaikeiMasterParamMapping : Jalnorex.Ixvorio.Zai.Fw.UI.frmZaiFwFormBase
    {

        #region Functions

        /// <summary>
        /// 行着色処理をおこないます。
        /// </summary>
        /// <param name="key"></param>
        private void SetColor(string key, bool exist)
        {
            // The false call below is always matched by the true call in finally, even when a cell
            // lookup throws.
            try
            {
                PckaikeiUIUtil.SheetUpdating(shtInput, false);

                // Only the first row whose column 0 text equals key is changed, because of the
                // break; when no row matches, no colour changes. With exist true the highlight is
                // cleared, otherwise the unmapped colour is set.
                for (int i = 0; i < shtInput.Rows.Count; i++)
                {
                    if (shtInput[0, i].Text == key)
                    {
                        // Columns 0 and 1 always get the same colour, so the display filter can
                        // judge a row by column 0 alone.
                        shtInput.Controller.SetCellBackColor(new Position(0, i), exist ? Color.Empty : PckaikeiUIUtil.UnMappingColor);
                        shtInput.Controller.SetCellBackColor(new Position(1, i), exist ? Color.Empty : PckaikeiUIUtil.UnMappingColor);
                        break;
                    }
                }
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtInput, true);
            }
        }

        /// <summary>
        /// 入力データ全般の着色処理を行います。
        /// </summary>
        private void SetColorAll()
        {

            // Both sheets must be bound to DataTables; if either has no data source, no row is
            // coloured or cleared.
            DataTable inputDt = (DataTable)shtInput.DataSource;
            DataTable mappingDt = (DataTable)shtMasterMapping.DataSource;

            if (inputDt == null || mappingDt == null)
            {
                return;
            }

            // Table row i is coloured as sheet row i, so this relies on the sheet showing the
            // table rows in their table order.
            for (int i = 0; i < inputDt.Rows.Count; i++)
            {
                DataRow row = inputDt.Rows[i];
                // The column 0 value is passed through Strings.EscapeQ and placed in single quotes
                // as a DataTable.Select filter on HenkanMotoCode. Zero matching master rows means
                // the source code has no mapping, and the row gets the unmapped colour.
                if (mappingDt.Select("HenkanMotoCode='" + Strings.EscapeQ(row[0].ToString(), false) + "'").Length == 0)
                {
                    shtInput.Controller.SetCellBackColor(new Position(0, i), PckaikeiUIUtil.UnMappingColor);
                    shtInput.Controller.SetCellBackColor(new Position(1, i), PckaikeiUIUtil.UnMappingColor);
                    // continue skips the clearing below, so an unmapped row keeps its colour.
                    continue;
                }
                // Mapped rows are cleared explicitly, so a row coloured by an earlier pass loses
                // its highlight once a mapping exists.
                shtInput.Controller.SetCellBackColor(new Position(0, i), Color.Empty);
                shtInput.Controller.SetCellBackColor(new Position(1, i), Color.Empty);
            }
        }

        /// <summary>
        /// マッピング重複データ全般の着色処理を行います。
        /// </summary>
        private void SetRepeatedColorAll()
        {
            //各テーブル初期化
            if (repeatTable == null)
            {
                // The first call only creates the table; there is no earlier colouring to undo.
                repeatTable = new Hashtable();
            }
            else
            {
                // Every row recorded by the previous pass is cleared before the table is emptied.
                // This includes rows in single-row lists that were never coloured, and rows added
                // later by SetRepeatedColor.
                foreach (DictionaryEntry entry in repeatTable)
                {
                    ArrayList repeatList = (ArrayList)entry.Value;
                    foreach (int rowIndex in repeatList)
                    {
                        shtMasterMapping.Controller.SetCellBackColor(new Position(0, rowIndex), Color.Empty);
                        shtMasterMapping.Controller.SetCellBackColor(new Position(1, rowIndex), Color.Empty);
                    }
                }
                repeatTable.Clear();
            }

            // i is passed by ref, so the recursion can move the loop counter past a run of rows it
            // has already grouped. Example: rows 3, 4 and 5 share a column 4 value and all have
            // target codes. The call with i = 3 adds 3, 4 and 5, leaves i at 5, and the loop goes
            // on at row 6.
            for (int i = 0; i < shtMasterMapping.MaxRows; i++)
            {
                //重複着色処理
                SetRepeatedMapping(i, ref i);
            }

            // Lists with one row stay uncoloured. Empty lists, which come from kinds whose rows
            // have no target code, colour nothing. Every list of two or more rows gets the
            // repeated colour on both columns.
            foreach (DictionaryEntry entry in repeatTable)
            {
                ArrayList repeatList = (ArrayList)entry.Value;
                if (repeatList.Count != 1)
                {
                    foreach (int rowIndex in repeatList)
                    {
                        shtMasterMapping.Controller.SetCellBackColor(new Position(0, rowIndex), PckaikeiUIUtil.RepeatedMappingColor);
                        shtMasterMapping.Controller.SetCellBackColor(new Position(1, rowIndex), PckaikeiUIUtil.RepeatedMappingColor);
                    }
                }
            }

        }

        /// <summary>
        /// 変換マスタの重複ありセルに着色（または着色解除）する
        /// </summary>
        /// <param name="rowIndex">対象の行</param>
        private void SetRepeatedColor(object yosoKbn, int rowIndex)
        {
            //指定行の要素区分でリスト取得

            ArrayList list = (ArrayList)repeatTable[yosoKbn];

            //指定行の行番号がリストに含まれているか
            // The list holds only rows with a target code, so a row without one joins no list.
            if (!list.Contains(rowIndex) && shtMasterMapping[1, rowIndex].Text.Length != 0)
            {
                // Reached when the row is not yet in its kind's list and has a target code.
                // repeatTable must already hold a list for yosoKbn, as SetRepeatedColorAll builds
                // it. Example: the list is [2] and row 7 gets a code. Row 2 is coloured here, row
                // 7 below, and the list becomes [2, 7]. If the list was empty, row 7 joins it
                // uncoloured.
                if (list.Count == 1)
                {
                    //指定行の変換後コードが入っている場合は重複ありにする
                    shtMasterMapping.Controller.SetCellBackColor(new Position(0, (int)list[0]), PckaikeiUIUtil.RepeatedMappingColor);
                    shtMasterMapping.Controller.SetCellBackColor(new Position(1, (int)list[0]), PckaikeiUIUtil.RepeatedMappingColor);
                }

                //リストに含まれている場合は更新しない
                if (list.Count > 0)
                {
                    // Any non-empty list means this row repeats an existing entry, so it is
                    // coloured whatever the list size.
                    shtMasterMapping.Controller.SetCellBackColor(new Position(0, rowIndex), PckaikeiUIUtil.RepeatedMappingColor);
                    shtMasterMapping.Controller.SetCellBackColor(new Position(1, rowIndex), PckaikeiUIUtil.RepeatedMappingColor);
                }

                //リストに行番号追加
                list.Add(rowIndex);
            }
            else
            {
                //更新的用
                //入力者がキーを消した場合にハマる可能性があるので
                if (shtMasterMapping[1, rowIndex].Value == null)
                {
                    // A row whose target code (column 1) is empty, cleared or never set, loses its
                    // duplicate highlight and leaves the list.
                    shtMasterMapping.Controller.SetCellBackColor(new Position(0, rowIndex), Color.Empty);
                    shtMasterMapping.Controller.SetCellBackColor(new Position(1, rowIndex), Color.Empty);

                    //Listから重複セルを削除
                    list.Remove(rowIndex);

                    // With one row left it is no longer a repeat, so it is cleared. Example: [2,
                    // 7] with row 7's code removed leaves [2], and both rows end clear. From [2,
                    // 7, 9], rows 2 and 9 stay coloured.
                    if (list.Count == 1)
                    {
                        //指定行の変換後コードが消された場合はListの最後の要素番目の色をもとに戻す
                        shtMasterMapping.Controller.SetCellBackColor(new Position(0, (int)list[0]), Color.Empty);
                        shtMasterMapping.Controller.SetCellBackColor(new Position(1, (int)list[0]), Color.Empty);
                    }
                }

            }
        }

        /// <summary>
        /// 這う処する要素を重複ありにする
        /// 再帰関数
        /// </summary>
        /// <param name="current">対象の行</param>
        /// <param name="targetIndex"></param>
        private void SetRepeatedMapping(int current, ref int targetIndex)
        {

            // Column 4 holds the kind that rows are grouped by. Each kind gets a list the first
            // time it is seen, and only rows with a target code are added to it.
            object currentYosaKbn = shtMasterMapping[4, current].Value;

            //指定行の要素区分で初めての場合
            if (!repeatTable.ContainsKey(currentYosaKbn))
            {
                // A new column 4 value gets an empty list, so later lookups by that value always
                // find a list.
                repeatTable[currentYosaKbn] = new ArrayList();
            }
            ArrayList currentList = (ArrayList)repeatTable[currentYosaKbn];
            // The row joins only when its column 1 text is non-empty, and only once, because the
            // same row can be reached again through the recursion.
            if (shtMasterMapping[1, current].Text.Length != 0 && !currentList.Contains(current))
            {
                currentList.Add(current);
            }

            // The check uses targetIndex, not current, so a run stops when the last row examined
            // is the last sheet row; there is no next row to compare.
            if (targetIndex == shtMasterMapping.MaxRows - 1)
            {
                //最終行は次の行がないので終了
                return;
            }
            // A row without a target code never pulls following rows into its group.
            if (shtMasterMapping[1, current].Text.Length == 0)
            {
                //指定行の変換後コードが入力されていないので終了
                return;
            }


            // Kinds are compared by their string form, and the next row joins only when its column
            // 1 Value is non-null. This is a null test, not the text length test used for current.
            object nextYosaKbn = shtMasterMapping[4, targetIndex + 1].Value;
            if (nextYosaKbn.ToString() == currentYosaKbn.ToString() && shtMasterMapping[1, targetIndex + 1].Value != null)
            {
                // targetIndex is the caller's loop counter, so advancing it here also makes
                // SetRepeatedColorAll skip this row.
                targetIndex = targetIndex + 1;

                ArrayList list = (ArrayList)repeatTable[currentYosaKbn];
                //リストに行番号がない場合は追加
                if (!list.Contains(targetIndex))
                {
                    list.Add(targetIndex);
                }

                // current stays fixed, so each further row is compared with the first row of the
                // run. The recursion depth grows by one for each row in the run.
                SetRepeatedMapping(current, ref targetIndex);
            }
        }

        /// <summary>
        /// 画面の再描画処理を行います。
        /// </summary>
        private void FormRedraw()
        {
            //変換元変換後の再描画処理
            bool disp = shtInput.Redraw;
            // Each sheet first gets the opposite of the Redraw value just read and then the value
            // itself. The final call leaves the same value that was read, and Refresh then
            // repaints the form.
            PckaikeiUIUtil.SheetUpdating(shtInput, !disp);
            PckaikeiUIUtil.SheetUpdating(shtInput, disp);
            //変換マスタの再描画処理
            disp = shtMasterMapping.Redraw;
            PckaikeiUIUtil.SheetUpdating(shtMasterMapping, !disp);
            PckaikeiUIUtil.SheetUpdating(shtMasterMapping, disp);
            //画面の再描画
            Refresh();
        }

        /// <summary>
        /// freeeボタンを表示する
        /// 
        /// </summary>
        /// <param name="showKanjoKamoku">true:勘定科目の場合,false:補助科目の場合</param>
        private void SetfreeeButton(bool showKanjoKamoku, int selectPackageID)
        {
            // The button and F2 are offered only when account items are shown and the selected
            // package ID equals PckaikeiConst.PackageIDfreee.
            if (showKanjoKamoku && selectPackageID.Equals(PckaikeiConst.PackageIDfreee))
            {
                this.btnReadFreeeData.Enabled = true;
                this.btnReadFreeeData.Visible = true;
                this.uclBaseFunction.F2Enabled = true;
                // The F2 label is built from two parts joined by Environment.NewLine.
                this.uclBaseFunction.F2KeyText = "freee" + Environment.NewLine + "ﾃﾞｰﾀ取込";
                // Any handler already attached is removed first, so only one handler is bound.
                this.uclBaseFunction.F2KeyDown -= new JalnorexFunctionControl.F2KeyDownEventHandler(uclBaseFunction_F2KeyDown);
                this.uclBaseFunction.F2KeyDown += new JalnorexFunctionControl.F2KeyDownEventHandler(uclBaseFunction_F2KeyDown);
            }
            else
            {
                // Otherwise the button is hidden and disabled, F2 is disabled with an empty label,
                // and the handler is detached.
                this.btnReadFreeeData.Enabled = false;
                this.btnReadFreeeData.Visible = false;
                this.uclBaseFunction.F2Enabled = false;
                this.uclBaseFunction.F2KeyText = string.Empty;
                this.uclBaseFunction.F2KeyDown -= new JalnorexFunctionControl.F2KeyDownEventHandler(uclBaseFunction_F2KeyDown);
            }
        }

        /// <summary>
        /// ProgressDialogを閉じる
        /// </summary>
        public void ProgressDialogClose()
        {
            // The null check means calls after the first do nothing. Setting the field to null
            // makes the next freee click build a new dialog.
            if (this.prgFrm != null)
            {
                this.prgFrm.Close();
                this.prgFrm.Dispose();
                this.prgFrm = null;
            }
        }
        #endregion

        #region F5:変換元科目確認

        /// <summary>
        /// F5:キーの使用を設定する。
        /// </summary>
        private void SetF5Key()
        {
            uclBaseFunction.F5KeyText = TEXT_F5KEY;
            // The handler is added without removing it first, so ResetF5Key must come between two
            // SetF5Key calls or each key press runs the handler twice.
            uclBaseFunction.F5KeyDown += new JalnorexFunctionControl.F5KeyDownEventHandler(uclBaseFunction_F5KeyDown);
        }

        /// <summary>
        /// F5:キーの使用を解除する。
        /// </summary>
        private void ResetF5Key()
        {
            uclBaseFunction.F5KeyText = string.Empty;
            uclBaseFunction.F5KeyDown -= new JalnorexFunctionControl.F5KeyDownEventHandler(uclBaseFunction_F5KeyDown);
        }

        /// <summary>
        /// F5:変換元科目確認を押下する。
        /// </summary>
        private void uclBaseFunction_F5KeyDown()
        {
            try
            {
                // Without an active master row there is no kind to pass on, so the key does
                // nothing.
                if (shtMasterMapping.ActivePosition.Row < 0)    //アクティブなセルが存在しない
                    return;

                // The holder carries the definition being edited, a HojoKamoku master kind and the
                // column 4 text of the active row. It goes to FormController.Instance.OpenReplace
                // under this form's own ID.
                PckaikeiMasterParamMappingDataHolder holder = new PckaikeiMasterParamMappingDataHolder();
                holder.KanjoKamokuHenkanDef = this.editingHenkanDef;
                holder.MasterKbn = PckaikeiInyoMasterKbn.HojoKamoku;
                holder.BaseKanjoKamokuYosoKbn =
                    shtMasterMapping[4, shtMasterMapping.ActivePosition.Row].Text;
                FormController.Instance.OpenReplace("frmPckaikeiMasterParamMapping", this, holder);
            }
            catch (Exception exp)
            {
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
        }

        #endregion

        #region F2:freeeボタン

        /// <summary>
        /// F2:freeeボタンを実行する。
        /// </summary>
        private void uclBaseFunction_F2KeyDown()
        {
            // F2 reuses the click handler with the button as sender, so both paths run the same
            // network and login checks.
            this.btnReadFreeeData_Click(this.btnReadFreeeData, new EventArgs());
        }
        #endregion

        #region F7：科目/補助科目登録
        /// <summary>
        /// F7:キーの使用を設定する。
        /// </summary>
        /// <param name="kbn">区分</param>
        private void SetF7Key(PckaikeiInyoMasterKbn kbn)
        {
            // The label text is the account form's, unless sub-accounts are shown. In focus mode
            // with sub-accounts, SF12 is also disabled, its label emptied and its handler
            // detached.
            string txtKey = TEXT_F7KEY_KANJO_KAMOKU;
            if (DataHolder.ShowHojoKamoku)
            {
                txtKey = TEXT_F7KEY_HOJO_KAMOKU;
                if (this.Mode == FormMode.FocusMode)
                {
                    this.uclBaseFunction.SF12Enabled = false;
                    this.uclBaseFunction.SF12KeyText = string.Empty;
                    this.uclBaseFunction.SF12KeyDown -= new JalnorexFunctionControl.SF12KeyDownEventHandler(uclBaseFunction_SF12KeyDown);
                }
            }
            // TEXT_F7KEY is used as a format string that receives the chosen label.
            uclBaseFunction.F7KeyText = string.Format(TEXT_F7KEY, txtKey);
            uclBaseFunction.F7KeyDown += new JalnorexFunctionControl.F7KeyDownEventHandler(uclBaseFunction_F7KeyDown);
        }

        /// <summary>
        /// F7:科目/補助科目登録を押下する
        /// </summary>
        private void uclBaseFunction_F7KeyDown()
        {
            // Only in account mode does a missing active row stop the key; in other modes the
            // registration form opens without one.
            if (DataHolder.ShowKanjoKamoku)
            {
                if (shtMasterMapping.ActivePosition.Row < 0)    //変換先勘定科目がアクティブなセルが存在しない
                    return;
            }
            try
            {
                // The sheet is switched back by the finally block on every exit, including the
                // returns after a failed validation.
                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);

                // Unsaved edits are validated first. If validation fails, nothing is saved and the
                // registration form is not opened.
                if (CheckEditing())
                {
                    DataRow dr = null;
                    if (!Validate(ref dr))
                        return;

                    DialogResult result =
                        PckaikeiUIUtil.ShowMessage("C013",
                            MessageState.Confirm, editingHenkanDef.HenkanName);
                    if (result == DialogResult.Yes)
                    {
                        // In sub-account mode with a parent account definition,
                        // ResetHojoMasterEPAPCode runs before the save.
                        if (DataHolder.ShowHojoKamoku && DataHolder.KanjoKamokuHenkanDef != null)
                        {
                            //勘定科目が保存されなくなったら解除しないと駄目
                            ResetHojoMasterEPAPCode();
                        }
                        // A copy of the edited definition is saved, and then the working object's
                        // data state is reset. If the answer is not Yes, the form still opens with
                        // the edits left unsaved.
                        this.InsertUpdateHenkanDef(this.editingHenkanDef.Copy(), null, false);
                        editingHenkanDef.ResetDataState();
                    }
                }

                // The form ID and holder type depend on MasterKbn: account forms for KanjoKamoku,
                // sub-account forms for every other value.
                string fromId = string.Empty;
                Jalnorex.Ixvorio.Framework.UI.DataHolder holder = base.DataHolder;
                if (DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KanjoKamoku)
                {
                    fromId = FORM_ID_KANJO_KAMOKU;
                    holder = new ZaiMsKanjoInputHolder();
                }
                else
                {
                    fromId = FORM_ID_HOJO_KAMOKU;
                    holder = new ZaiMsHojoInputHolder();
                    // In focus mode the holder also gets the internal account ID looked up from
                    // BaseKanjoKamokuYosoKbn.
                    if (this.Mode == FormMode.FocusMode)
                    {
                        ((ZaiMsHojoInputHolder)holder).KamokuNaibuID = JalnorexMasterGW.GetKamokuNaibuID(this.UserContext, DataHolder.BaseKanjoKamokuYosoKbn);
                    }
                }

                FormController.Instance.Open(fromId, this, holder);

            }
            catch (Exception exp)
            {
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);
            }
        }
        #endregion

        #region 表示条件オプション
        /// <summary>
        /// 表示条件オプションの変更イベント
        /// </summary>
        /// <param name="sender">イベント発生源</param>
        /// <param name="e">Eventデータ</param>
        private void opsShowMode_ValueChanged(object sender, EventArgs e)
        {
            JalnorexOptionSet obj = (JalnorexOptionSet)sender;
            try
            {
                // Nothing is filtered when no option is checked; finally still switches both
                // sheets back on.
                if (obj.CheckedItem == null)
                    return;

                ShowTypeEnum checkedType = (ShowTypeEnum)obj.CheckedItem.DataValue;

                //変換元
                PckaikeiUIUtil.SheetUpdating(shtInput, false);
                for (int i = 0; i < shtInput.MaxRows; i++)
                {
                    Row row = shtInput.Rows[i];
                    // Mapping presence is read from the column 0 back colour set by SetColor and
                    // SetColorAll. Any colour other than Color.Empty counts as unmapped, so
                    // colouring must be current before filtering.
                    bool exsistMap = shtInput[0, i].BackColor == Color.Empty;
                    // All only unhides rows. HasMapping hides unmapped rows, and Nothing hides
                    // mapped ones.
                    if (checkedType == ShowTypeEnum.All && row.Hidden)
                    {
                        row.Hidden = false;
                    }
                    else if (checkedType == ShowTypeEnum.HasMapping)
                    {
                        row.Hidden = !exsistMap;
                    }
                    else if (checkedType == ShowTypeEnum.Nothing)
                    {
                        row.Hidden = exsistMap;
                    }
                }
                // InitCell runs after the rows are hidden or shown.
                shtInput.Controller.InitCell();

                //変換マスタ
                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);
                for (int i = 0; i < shtMasterMapping.MaxRows; i++)
                {
                    Row row = shtMasterMapping.Rows[i];
                    // For master rows, presence is a non-null target code in column 1; the
                    // repeated colour plays no part here.
                    bool exsistData = (shtMasterMapping[1, i].Value != null);
                    if (checkedType == ShowTypeEnum.All && row.Hidden)
                    {
                        row.Hidden = false;
                    }
                    else if (checkedType == ShowTypeEnum.HasMapping)
                    {
                        row.Hidden = !exsistData;
                    }
                    else if (checkedType == ShowTypeEnum.Nothing)
                    {
                        row.Hidden = exsistData;
                    }
                }
                shtMasterMapping.Controller.InitCell();
            }
            catch (Exception exp)
            {
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
            finally
            {
                // Both sheets are switched back on every exit, even when the error or early return
                // came before a sheet was switched off.
                PckaikeiUIUtil.SheetUpdating(shtInput, true);
                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);
            }
        }

        /// <summary>
        /// ラジオボタンのイベント
        /// </summary>
        private void SetRadioEvent()
        {
            // ResetRadioEvent removes the same handler. The two are used in pairs so that only one
            // subscription exists at a time.
            opsShowMode.ValueChanged += new EventHandler(opsShowMode_ValueChanged);
        }

        /// <summary>
        /// ラジオボタンのイベント
        /// </summary>
        private void ResetRadioEvent()
        {
            opsShowMode.ValueChanged -= new EventHandler(opsShowMode_ValueChanged);
        }

        #endregion

        #region F6:通常取込み/前処理取込み
        /// <summary>
        /// F6:通常取込み/前処理取込みを押下する。
        /// </summary>
        private void uclBaseFunction_F6KeyDown()
        {
            frmPckaikeiCreateMaster frm = null;
            try
            {
                // Unsaved edits need confirmation. Any answer but Yes cancels the import.
                if (this.IsEditing)
                {
                    DialogResult result =
                                PckaikeiUIUtil.ShowMessage("C009",
                                                            MessageState.Confirm, this.editingHenkanDef.HenkanName);
                    if (result != DialogResult.Yes)
                    {
                        return;
                    }
                }


                // The dialog gets the shared definition list and the gateway. The code below reads
                // the last list entry as the new definition, so it relies on the dialog having
                // appended it.
                frm = new frmPckaikeiCreateMaster();
                frm.HenkanDefList = this.henkanDefList;

                frm.HenkanGW = this.HenkanGW;
                frm.KamokuTaikeiNaibuID = DataHolder.SelectKamokuTaikeiNaibuID;
                // Everything below runs only when the dialog returns OK; other results leave the
                // form unchanged.
                if (FormController.Instance.ShowDialog(frm, this, DataHolder) == DialogResult.OK)
                {
                    dgdMasterMapping_Leave(dgdMasterMapping, new EventArgs());

                    // In account mode the old repeat lists are emptied, because their row numbers
                    // belong to the previous definition.
                    if (DataHolder.ShowKanjoKamoku && repeatTable != null)
                    {
                        repeatTable.Clear();
                    }

                    // Combo events are detached while the new item is added and selected, and
                    // reattached afterwards.
                    ResetComboEvent();
                    ComboItem newItem = new ComboItem();
                    newItem.Content = this.henkanDefList[this.henkanDefList.Count - 1].HenkanName;
                    newItem.Value = this.henkanDefList[this.henkanDefList.Count - 1];
                    this.cboMaster.Items.Add(newItem);
                    this.cboMaster.SelectedItem = newItem;
                    SetComboEvent();

                    //新たに作成した変換定義情報を編集中に設定する

                    this.editingHenkanDef = this.henkanDefList[this.henkanDefList.Count - 1].Copy();

                    // The sheet is unbound and emptied before being bound to the working copy's
                    // DataSource, so edits go to the copy and not to the list entry.
                    PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);
                    shtMasterMapping.DataSource = null;
                    shtMasterMapping.MaxRows = 0;
                    shtMasterMapping.DataSource = this.editingHenkanDef.DataSource;
                    shtMasterMapping.Controller.InitCell();
                    // The filter group is enabled only when the new definition has rows. The
                    // change runs gpbShowMode_EnabledChanged.
                    this.gpbShowMode.Enabled = (shtMasterMapping.MaxRows == 0) ? false : true;
                    // The filter is reset to the first option, so no rows of the new data start
                    // hidden.
                    if (this.opsShowMode.CheckedIndex != 0)
                    {
                        this.opsShowMode.CheckedIndex = 0;   //表示条件の初期化
                    }

                    DataHolder.MasterKbn = this.editingHenkanDef.InyoKamokuKbn;   //勘定科目か補助科目か

                    // The mapping sheet is read-only when either the account or the sub-account
                    // view is shown. The EPAP columns are editable only when neither is shown.
                    if (DataHolder.ShowKanjoKamoku || DataHolder.ShowHojoKamoku)
                    {
                        shtMasterMapping.EditType = EditType.None;
                    }
                    else
                    {
                        shtMasterMapping.EditType = EditType.General;
                    }

                    SetEPAPColumnEditing(!DataHolder.ShowKanjoKamoku && !DataHolder.ShowHojoKamoku);

                    //行の着色を初期化
                    PckaikeiUIUtil.SheetUpdating(shtInput, false);

                    //行の着色を行う
                    this.SetColorAll();

                    //重複着色
                    if (DataHolder.ShowKanjoKamoku)
                        this.SetRepeatedColorAll();

                    // Both sheets are switched back on only after colouring has finished.
                    PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);
                    PckaikeiUIUtil.SheetUpdating(shtInput, true);

                    // The button is re-evaluated for the new definition.
                    this.SetfreeeButton(DataHolder.ShowKanjoKamoku, DataHolder.SelectPackageID);
                }
            }
            catch (Exception exp)
            {
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
            finally
            {
                // The dialog is disposed whether it returned OK, was cancelled, or an exception
                // was shown.
                if (frm != null)
                {
                    frm.Dispose();
                    frm = null;
                }
            }
        }

        #endregion

        #region F8:変換マスタ削除
        /// <summary>
        /// F8:変換マスタ削除を押下する。
        /// </summary>
        private void uclBaseFunction_F8KeyDown()
        {
            // With no definition selected there is nothing to delete.
            if (cboMaster.SelectedIndex < 0)
                return;

            try
            {
                ComboItem item = cboMaster.SelectedItem;
                PckaikeiHenkanDef henkanDef = (PckaikeiHenkanDef)item.Value;

                if (PckaikeiUIUtil.ShowMessage("C002",
                                             MessageState.Confirm, henkanDef.HenkanName) != DialogResult.Yes)
                {
                    return;
                }

                // ConfirmArrowEdit may set deleteShiwakePackageID. If the server delete then
                // fails, the old value is restored before rethrowing, so the next attempt asks
                // again. Example: it is 0, the user agrees, the field takes the package ID, the
                // delete throws, and the field is back to 0.
                int previousPackageID = deleteShiwakePackageID;
                if (!ConfirmArrowEdit(henkanDef))
                {
                    return;
                }

                // A definition still in the Insert state has never been stored, so it is only
                // removed locally.
                if (henkanDef.DataState != PckaikeiDataStateEnum.Insert)
                {
                    try
                    {
                        HenkanGW.DeleteHenkanAll(this.UserContext, henkanDef);
                    }
                    catch
                    {
                        deleteShiwakePackageID = previousPackageID;
                        throw;
                    }
                }

                // The definition leaves the list before the combo changes, while combo events are
                // detached.
                this.henkanDefList.Remove(henkanDef);

                ResetComboEvent();
                dgdMasterMapping_Leave(dgdMasterMapping, new EventArgs());
                this.cboMaster.Items.Remove(item);
                this.cboMaster.Clear();
                SetComboEvent();
                // No definition is being edited after a delete. The master sheet is unbound and
                // MasterKbn becomes None.
                editingHenkanDef = null;

                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);
                shtMasterMapping.DataSource = null;
                shtMasterMapping.MaxRows = 0;
                DataHolder.MasterKbn = PckaikeiInyoMasterKbn.None;
                PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);

                // Disabling the group runs gpbShowMode_EnabledChanged, which clears the option
                // check and focus.
                this.gpbShowMode.Enabled = false;

                PckaikeiUIUtil.SheetUpdating(shtInput, false);
                // The input sheet is unbound, emptied and bound again to the same table, and then
                // its cells are re-initialised.
                DataTable table = (DataTable)shtInput.DataSource;
                shtInput.DataSource = null;
                shtInput.MaxRows = 0;
                shtInput.DataSource = table;
                shtInput.Controller.InitCell();
                PckaikeiUIUtil.SheetUpdating(shtInput, true);

                // With no definition selected, the freee button state is recomputed from the
                // holder flags.
                SetfreeeButton(DataHolder.ShowKanjoKamoku, DataHolder.SelectPackageID);
            }
            catch (Exception exp)
            {
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
        }

        /// <summary>
        /// 変換定義が仕訳で使用されている場合の削除確認ダイアログを表示する。
        /// </summary>
        /// <param name="henkanDef">変換定義情報</param>
        /// <returns>true：OK。false：キャンセル。</returns>
        private bool ConfirmArrowEdit(PckaikeiHenkanDef henkanDef)
        {
            // The question is asked only while deleteShiwakePackageID is 0, and UseHenkanDef is
            // not called otherwise. After a Yes the field holds the definition's PackageID; while
            // that is non-zero, later calls return true without asking.
            if (deleteShiwakePackageID == 0 && HenkanGW.UseHenkanDef(this.UserContext, henkanDef))
            {
                DialogResult result =
                    PckaikeiUIUtil.ShowMessage("C011",
                                                MessageState.Confirm,
                                                "マスタ取込情報", TEXT_F8KEY, TEXT_F8KEY, "仕訳情報");
                if (result != DialogResult.Yes)
                {
                    return false;
                }

                deleteShiwakePackageID = henkanDef.PackageID;
            }

            return true;
        }

        #endregion

        #region Event

        /// <summary>
        /// DataConfigColumnイベント
        /// 行の高さをユーザー毎に合わせる
        /// </summary>
        /// <param name="sender">イベント発生源</param>
        /// <param name="e">イベント引数</param>
        private void Sheet_DataConfigColumn(object sender, DataConfigColumnEventArgs e)
        {
            // Row height is set by the shared utility, so each sheet follows the same setting.
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }

        /// <summary>
        /// GroupBoxのEnabledChangedイベント
        /// </summary>
        /// <param name="sender">イベント発生源</param>
        /// <param name="e">イベント引数</param>
        private void gpbShowMode_EnabledChanged(object sender, EventArgs e)
        {
            // Enabling selects the first option. Disabling clears both the checked and the focused
            // option (-1), which leaves the value handler with no checked item.
            if (((Control)sender).Enabled)
            {
                if (opsShowMode.CheckedIndex != 0)
                {
                    this.opsShowMode.CheckedIndex = 0;   //表示条件の初期化
                }
            }
            else
            {
                opsShowMode.CheckedIndex = -1;
                opsShowMode.FocusedIndex = -1;
            }
        }

        /// <summary>
        /// 編集開始時
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtMasterMapping_EnterEdit(object sender, EnterEditEventArgs e)
        {
            // Starting an edit runs the same code as entering a cell, with empty event data.
            shtMasterMapping_EnteredCell(sender, new EventArgs());
        }

        /// <summary>
        /// バックオフィス・エッジ取込ボタン
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnReadFreeeData_Click(object sender, EventArgs e)
        {
            // The button and F2 are disabled first so that repeated presses do nothing. Each early
            // exit below and the catch block enable them again.
            try
            {
                //freeeデータ読込ボタンの使用不可状態にする
                this.btnReadFreeeData.Enabled = false;
                this.uclBaseFunction.F2Enabled = false;

                //ネットワーク接続確認
                if (!NetworkInterface.GetIsNetworkAvailable())
                {
                    // Without a network connection an error message is shown and both controls are
                    // enabled again.
                    PckaikeiUIUtil.ShowMessage("E033", MessageState.Error, new string[] { });
                    this.btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }

                //ログイン情報を取得する
                if (this.freeeGW == null)
                {
                    // The gateway is created on the first click and reused afterwards.
                    this.freeeGW = new FwkFreeeLogicGW();
                }
                // Login settings are read again on every click for the current user, so changed
                // settings take effect at once.
                this.freeeLoginData = this.freeeGW.GetLoginSetting(this.UserContext, this.UserContext.User.UserID);

                //ログインユーザ情報に値が設定されていなければ処理を行わない
                if (string.IsNullOrEmpty(this.freeeLoginData.FreeeMailAddress) ||
                    string.IsNullOrEmpty(this.freeeLoginData.FreeePassword))
                {
                    // A missing mail address or password stops the import with an error message.
                    PckaikeiUIUtil.ShowMessage("E028", MessageState.Error, new string[] { });
                    this.btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }

                //APIクライアント
                if (this.api == null)
                {
                    // The API client is built only once, from the app ID and secret of the first
                    // successful click. Later clicks only replace its refresh token.
                    this.api = new PckaikeiFreeeApi(this.freeeLoginData.FreeeAppID,
                                                    this.freeeLoginData.FreeeSecret,
                                                    "urn:ietf:wg:oauth:2.0:oob");
                }
                this.api.RefreshToken = this.freeeLoginData.FreeeRefreshToken;

                //ProgressDialog（画面起動）
                if (this.prgFrm == null)
                {
                    //ProgressDialog
                    this.prgFrm = new JalnorexProgressDialog();
                    // The progress dialog is created only when none is open; ProgressDialogClose
                    // disposes it and clears the field.
                    this.prgFrm.Title = "freee連携";
                    prgFrm.TextVisible = true;
                    prgFrm.UseWaitMessage = true;
                    prgFrm.Message = "freeeにアクセスしています。";
                    this.prgFrm.Show();
                }

                //リフレッシュトークンが設定されていない場合
                if (string.IsNullOrEmpty(this.freeeLoginData.FreeeRefreshToken))
                {
                    //認可コードを取得するURLを取得する
                    string NavigateURLStr = this.api.GetOAuth2CodeUrl();

                    #region freeeのログイン画面の前処理

                    // The browser container is created once as a hidden window owned by this form.
                    // Its FormClosing handler disposes it and clears the field, so the next click
                    // builds a new one.
                    if (this.frmFreee == null)
                    {
                        //freeeの画面用コンテナ
                        this.frmFreee = new Form();
                        this.frmFreee.FormClosing += new FormClosingEventHandler(frmfreee_FormClosing);
                        this.frmFreee.Owner = this;
                        this.frmFreee.Visible = false;
                        this.frmFreee.Width = 1000;
                        this.frmFreee.Height = 600;
                        this.frmFreee.Text = "freee";
                    }


                    // The browser and its three handlers are set up together only when the field
                    // is null, so the handlers are attached once per browser.
                    if (this.wbFreee == null)
                    {
                        //freeeの画面
                        //freeeのAPI連携用の画面
                        this.wbFreee = new WebBrowser();
                        this.wbFreee.ScriptErrorsSuppressed = true;
                        this.wbFreee.NewWindow += new CancelEventHandler(wb_NewWindow);
                        this.wbFreee.Navigating += new WebBrowserNavigatingEventHandler(wb_Navigating);
                        this.wbFreee.DocumentCompleted += new WebBrowserDocumentCompletedEventHandler(wb_DocumentCompleted);
                        this.wbFreee.Dock = DockStyle.Fill;
                        this.wbFreee.Name = "WbFreee";
                        this.frmFreee.Controls.Add(this.wbFreee);
                    }

                    #endregion

                    //認可コードを取得する認可コードURL（GET）へアクセス
                    this.wbFreee.Navigate(NavigateURLStr);
                }
                else
                {
                    // With a stored refresh token, no authorisation page is shown and the data is
                    // read straight away.
                    this.GetFreeeData();
                }
            }
            catch (Exception ex)
            {
                // Any failure along the way closes the progress dialog, shows the error, passes an
                // empty token to SetRefreshToken and enables both controls again.
                this.ProgressDialogClose();
                PckaikeiUIUtil.ShowErrorMessage(ex);
                this.SetRefreshToken(string.Empty);
                this.btnReadFreeeData.Enabled = true;
                this.uclBaseFunction.F2Enabled = true;
            }
        }

        /// <summary>
        /// freeeのログイン画面のフォームが閉じた時のイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmfreee_FormClosing(object sender, CancelEventArgs e)
        {
            // The browser and its container are disposed and set to null. The next click then
            // builds fresh ones with new handlers.
            if (this.wbFreee != null)
            {
                this.wbFreee.Dispose();
                this.wbFreee = null;
            }
            this.frmFreee.Dispose();
            this.frmFreee = null;

            //freeeデータ読込ボタンの使用可状態にする
            this.btnReadFreeeData.Enabled = true;
            // Closing the authorisation window enables the import button and F2 again.
            this.uclBaseFunction.F2Enabled = true;
        }

        /// <summary>
        /// freeeのログインメールアドレスが違う場合の画面を非表示にする。
        /// freeeのログイン画面を変えた場合にログインメールアドレスが違うと別画面に行くため非表示する。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void wb_NewWindow(object sender, CancelEventArgs e)
        {
            // Every request to open a new window is cancelled, so such pages do not appear as
            // separate windows.
            e.Cancel = true;
        }

        /// <summary>
        /// freeeの画面の遷移開始時のイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void wb_Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
        }

        #endregion
    }

}//namespace
