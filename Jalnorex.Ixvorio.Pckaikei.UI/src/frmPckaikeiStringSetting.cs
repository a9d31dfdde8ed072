/*
 * Lets the user edit one text-type column definition from the data holder, made up of a list of
 * detail rows, an optional output digit range and an optional master conversion. OnLoad copies the
 * definition into a three-column sheet (fixed-text check, source file column chosen from a combo,
 * fixed text) and into the option sets, editors and master combo. btnSet_Click runs Validate,
 * writes every value back into the same definition object, grows or trims its detail list to the
 * sheet's row count, and clears DataHolder.Cancel. The option-set and enabled-change handlers are
 * attached by SetEvents and detached by InitializeControl, which also runs when the sheet has no
 * rows.
 */
using System;
using System.Data;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Library;
using GrapeCity.Win.Input;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	/// <summary>
	/// テキストタイプ変換設定画面
	/// </summary>
	[ClassVersion("10.0.0")]
	public partial class frmPckaikeiStringSetting : FormBase
	{
        /// <summary>
        /// Definition being edited; btnSet_Click writes the user's choices straight into this
        /// object.
        /// </summary>
        private PckaikeiShiwakeDefText shiwakeDef;
        /// <summary>
        /// Supplies the combo's column names and converts between stored column numbers and display
        /// names in both directions.
        /// </summary>
        private PckaikeiPackageDef packageDef;
        /// <summary>
        /// Fills cboMaster, and its count decides whether opsUseMaster is enabled again when the
        /// first row is added to an empty sheet.
        /// </summary>
        private PckaikeiHenkanDefCollection henkanDefList;

        /// <summary>プロパティ.データホルダ</summary>
        public PckaikeiSettingDataHolder DataHolder
        {
            // Casts the base holder, so this throws if the form was given a holder of any other
            // type.
            get { return (PckaikeiSettingDataHolder)base.DataHolder; }
        }
        /// <summary>コンストラクタ</summary>
        public frmPckaikeiStringSetting()
        {
            this.InitializeComponent();
        }
        /// <summary>Disposeイベント</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        /// <summary>画面ロード</summary>
        protected override void OnLoad(EventArgs e)
        {
            try
            {
                // The form is centred on its owner, e.g. owner Left 100, Width 1000 and form width
                // 840 give Left 100 + (1000 - 840) / 2 = 180; a null Owner throws here and lands
                // in the catch, which closes the form.
                base.OnLoad(e);
                // 画面中央表示
                this.Location = new Point(base.Owner.Left
                    + (base.Owner.Width - base.Width) / 2, base.Owner.Top
                    + (base.Owner.Height - base.Height) / 2);
                // ヘルプの初期化
                if (base.UserContext.SubSystemID != "Zai")
                {
                    // Subsystems other than "Zai" use the shared help page with the "_Cmm" suffix.
                    base.HelpID = base.FormID + "_Cmm";
                }

                shiwakeDef = (PckaikeiShiwakeDefText)DataHolder.ShiwakeDef;
                packageDef = DataHolder.PackageDef;
                henkanDefList = DataHolder.HenkanList;

                this.Text = DataHolder.Title;

                #region 初期化
                // One non-editable editor is shared by column 1 of every row, so a source column
                // can only be picked from the package's column names.
                combo = new GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor();
                combo.MaxDropDownItems = 15;
                combo.Editable = false;
                // コンボにデータを設定する
                foreach (DataRow row in packageDef.DataSource.Rows)
                {
                    combo.Items.Add(row["TorikomiFileColumnName"].ToString());
                }

                // Each master item carries its HenkanCode as Value; the selection loop below and
                // btnSet_Click unbox that Value as int.
                GrapeCity.Win.Input.ComboItem item;
                // 変換マスタ情報
                foreach (PckaikeiHenkanDef henkan in henkanDefList)
                {
                    item = new ComboItem();
                    item.Content = henkan.HenkanName;
                    item.Value = henkan.HenkanCode;
                    cboMaster.Items.Add(item);
                }
                // 補助科目追加する
                if (base.UserContext.SubSystemID != "Zai")
                {
                    item = new ComboItem();
                    item.Content = "補助科目マスタ";
                    // Code 2 is fixed for this extra entry; if a conversion definition also uses
                    // code 2, the selection loop below stops at whichever item comes first.
                    item.Value = 2;
                    cboMaster.Items.Add(item);
                }

                // The sheet starts with exactly one row per stored detail, so an empty list gives
                // an empty sheet.
                shtSetting.MaxRows = shiwakeDef.DtlList.Count;

                #endregion

                if (shiwakeDef.DtlList.Count == 0)
                {
                    // With no details the options and editors are disabled and no handlers are
                    // attached; the finally block still runs after the return.
                    InitializeControl();

                    return;
                }

                //セルの設定
                shtSetting.Columns[1].Editor = combo;
                //行の高さ
                shtSetting.Rows.SetAllRowsHeight(20);

                // セルの初期化
                PckaikeiUIUtil.SheetUpdating(shtSetting, false);

                // Cells are initialised while sheet updating is suspended; the finally block turns
                // it back on.
                this.shtSetting.Controller.InitCell();

                #region セルに値をセット
                PckaikeiShiwakeDtl dtl;
                bool isKotei;
                for (int i = 0; i < shiwakeDef.DtlList.Count; i++)
                {
                    dtl = shiwakeDef.DtlList[i];
                    // KoteiKbn "2" marks a fixed-text detail and any other value is treated as a
                    // file-column reference.
                    if (dtl.KoteiKbn == "2")
                    {
                        isKotei = true;
                    }
                    else
                    {
                        isKotei = false;
                    }
                    // Column 0 holds the fixed flag; of columns 1 (source column) and 2 (fixed
                    // text), the one the row does not use is disabled.
                    shtSetting[0, i].Value = isKotei;
                    if (isKotei)
                    {
                        shtSetting[1, i].Enabled = false;
                        shtSetting[2, i].Value = dtl.KoteiText;
                    }
                    else
                    {
                        // The stored column number is turned back into the name the combo shows.
                        shtSetting[1, i].Text = packageDef.GetPackageDtlName(dtl.TorikomiFileColumnNumber);
                        shtSetting[2, i].Enabled = false;
                    }
                }
                // 出力桁数
                if (shiwakeDef.UseTextKetaShitei)
                {
                    // Index 1 is the item whose DataValue is true; handlers are not attached yet,
                    // so the else branch has to disable the editors itself.
                    opsPlace.CheckedIndex = 1;
                    txtFromPlace.Value = shiwakeDef.TextKetaShiteiFrom;
                    txtToPlace.Value = shiwakeDef.TextKetaShiteiTo;
                }
                else
                {
                    opsPlace.CheckedIndex = 0;
                    txtFromPlace.Enabled = false;
                    txtToPlace.Enabled = false;
                }
                // 変換
                if (shiwakeDef.IsHenkan)
                {
                    opsUseMaster.CheckedIndex = 1;
                    foreach (ComboItem comboItem in cboMaster.Items)
                    {
                        // If no item matches the stored code, nothing is selected and Validate
                        // will block the next save.
                        if ((int)comboItem.Value == shiwakeDef.HenkanCode)
                        {
                            cboMaster.SelectedItem = comboItem;
                            break;
                        }
                    }
                }
                else
                {
                    opsUseMaster.CheckedIndex = 0;
                    cboMaster.Enabled = false;
                }
                #endregion
                //イベントを設定する
                SetEvents();
            }
            catch (Exception ex)
            {
                // Any load failure is logged with message E018 and the dialog closes itself.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                base.CloseMe();
            }
            finally
            {
                // Runs on every path, including the early return for an empty list, so the sheet
                // always resumes updating.
                PckaikeiUIUtil.SheetUpdating(shtSetting, true);
            }
        }
        /// <summary>
        /// セルクリックイベント処理
        /// </summary>
        /// <param name="sender">イベント発生元のオブジェクトを格納している領域</param>
        /// <param name="e">CellNotifyEventArgs型の引数を格納している領域</param>
        /// <returns>なし</returns>
        private void CellNotify(object sender, GrapeCity.Win.ElTabelle.CellNotifyEventArgs e)
        {
            // Sheet updating is suspended around each change and turned back on in finally.
            JalnorexSheetEx sht = (JalnorexSheetEx)sender;

            try
            {
                PckaikeiUIUtil.SheetUpdating(sht, false);
                // Reads the state from the active cell, taking it to be the checkbox that was just
                // toggled.
                if (e.Name == GrapeCity.Win.ElTabelle.CellNotifyEvents.CheckBoxCheckStateChanged)
                {
                    //固定区分チェックボックスの動作
                    if ((CheckState)sht.ActiveCell.Value == CheckState.Checked)
                    {
                        // Checking the flag clears and disables the source column, enables fixed
                        // text, and switches the digit range to "すべて", which clears the digit
                        // editors when handlers are attached.
                        sht[1, e.Position.Row].Value = null;
                        sht[1, e.Position.Row].Enabled = false;
                        sht[2, e.Position.Row].Enabled = true;

                        //出力桁数を「すべて」にする
                        opsPlace.CheckedIndex = 0;
                    }
                    else if ((CheckState)sht.ActiveCell.Value == CheckState.Unchecked)
                    {
                        // Unchecking reverses this and drops any fixed text typed for the row.
                        sht[1, e.Position.Row].Enabled = true;
                        sht[2, e.Position.Row].Enabled = false;
                        sht[2, e.Position.Row].Value = null;
                    }
                }
                else if (e.Name == GrapeCity.Win.ElTabelle.CellNotifyEvents.DropClose)
                {
                    //コンボボックスの動作
                    sht[e.Position.Column, e.Position.Row].Value = ((GrapeCity.Win.ElTabelle.Editors.DropCloseEventArgs)e.CellEvent).Value;
                }
            }
            catch (Exception ex)
            {
                // Errors are shown without closing the form.
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(sht, true);
            }
        }
        /// <summary>
        /// 設定ボタンクリック
        /// </summary>
        private void btnSet_Click(object sender, EventArgs e)
        {
            try
            {
                // Nothing is written to the definition unless every check passes.
                if (!Validate())
                {
                    return;
                }
                shiwakeDef.UseTextKetaShitei = (bool)opsPlace.CheckedItem.DataValue;
                if (shiwakeDef.UseTextKetaShitei)
                {
                    // The digit texts are parsed only when a range is in use; otherwise both
                    // bounds are stored as 0.
                    shiwakeDef.TextKetaShiteiFrom = NullReplace.NInt(txtFromPlace.Text);
                    shiwakeDef.TextKetaShiteiTo = NullReplace.NInt(txtToPlace.Text);
                }
                else
                {
                    shiwakeDef.TextKetaShiteiFrom = 0;
                    shiwakeDef.TextKetaShiteiTo = 0;
                }

                shiwakeDef.IsHenkan = (bool)opsUseMaster.CheckedItem.DataValue;
                if (shiwakeDef.IsHenkan)
                {
                    // Validate has already ensured a selection exists whenever conversion is on.
                    shiwakeDef.HenkanCode = (int)(cboMaster.SelectedItem).Value;
                }
                else
                {
                    shiwakeDef.HenkanCode = 0;
                }

                // Each sheet row i maps to detail i; e.g. two stored details and three rows append
                // one new detail for row 2 before it is filled.
                for (int i = 0; i < shtSetting.Rows.Count; i++)
                {
                    PckaikeiShiwakeDtl dtl = null;
                    if (i >= shiwakeDef.DtlList.Count)
                    {
                        dtl = new PckaikeiShiwakeDtl(shiwakeDef.PackageID, shiwakeDef.EPAPShiwakeColumnNumber);
                        shiwakeDef.DtlList.Add(dtl);
                    }
                    dtl = shiwakeDef.DtlList[i];
                    // A column 0 value whose string form is "1" is saved as fixed text with column
                    // number -1; any other value is saved as a file-column reference with empty
                    // text.
                    if (shtSetting[0, i].Value.ToString() == "1")
                    {
                        dtl.KoteiKbn = "2";
                        dtl.TorikomiFileColumnNumber = -1;
                        dtl.KoteiText = shtSetting[2, i].Text;
                    }
                    else
                    {
                        dtl.KoteiKbn = "1";
                        dtl.TorikomiFileColumnNumber = packageDef.GetPackageDtlNumber(shtSetting[1, i].Text);
                        dtl.KoteiText = string.Empty;
                    }
                }
                // Removes surplus details from the end, e.g. four stored details and two rows drop
                // the last two.
                while (shtSetting.Rows.Count != shiwakeDef.DtlList.Count)
                {
                    shiwakeDef.DtlList.RemoveAt(shiwakeDef.DtlList.Count - 1);
                }

                // Cancel is cleared only on this path; Close then raises Closed, which notifies
                // the holder.
                DataHolder.Cancel = false;
                this.Close();
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
        /// <summary>
        /// 入力チェック
        /// </summary>
        /// <returns>入力チェック結果</returns>
        private bool Validate()
        {
            // Rows are checked first, then the digit range, then the master; the first failure
            // shows its message, moves focus there and returns false.
            for (int i = 0; i < shtSetting.Rows.Count; i++)
            {
                // A row whose flag reads "0" must have a source column chosen.
                if (shtSetting[0, i].Value.ToString() == "0" && shtSetting[1, i].Text.Length == 0)
                {
                    PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "入力項目");
                    shtSetting.ActivePosition = new GrapeCity.Win.ElTabelle.Position(1, i);
                    return false;
                }
            }
            if ((bool)opsPlace.CheckedItem.DataValue)
            {
                if (txtFromPlace.Text.Length == 0)
                {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "出力開始桁");
                    txtFromPlace.Focus();
                    return false;
                }
                // The editors accept 0 to 80, but 0 is rejected as a start digit.
                if (txtFromPlace.Text == "0")
                {
                    PckaikeiUIUtil.ShowMessage("E011", MessageState.Error, "出力開始桁");
                    txtFromPlace.Focus();
                    return false;
                }
                if (txtToPlace.Text.Length == 0)
                {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "出力終了桁");
                    txtToPlace.Focus();
                    return false;
                }
                // The start must be strictly below the end, so 5 to 5 fails and 5 to 6 passes.
                if (NullReplace.NInt(txtFromPlace.Text) >= NullReplace.NInt(txtToPlace.Text))
                {
                    PckaikeiUIUtil.ShowMessage("E011", MessageState.Error, "出力終了桁");

                    txtToPlace.Focus();
                    return false;
                }
            }
            if ((bool)opsUseMaster.CheckedItem.DataValue)
            {
                // Conversion on without a selected master is rejected.
                if ((ComboItem)cboMaster.SelectedItem == null)
                {
                    PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "マスタ取込情報");
                    cboMaster.Focus();
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// キャンセルボタンクリック
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Leaves DataHolder.Cancel untouched and discards all edits, since only btnSet_Click
            // writes to the definition.
            this.Close();
        }
        /// <summary>
        /// 開始桁と終了桁のValueChangedイベント
        /// </summary>
        private void opsPlace_ValueChanged(object sender, EventArgs e)
        {
            JalnorexOptionSet ops = (JalnorexOptionSet)sender;

            // Disabling the editors here fires TextBoxEnabledChanged, which clears them.
            txtFromPlace.Enabled = (bool)ops.CheckedItem.DataValue;
            txtToPlace.Enabled = (bool)ops.CheckedItem.DataValue;
        }
        /// <summary>
        /// テキスト項目のEnabledChangedイベント
        /// </summary>
        private void TextBoxEnabledChanged(object sender, EventArgs e)
        {
            JalnorexNumericEditor txt = (JalnorexNumericEditor)sender;

            // Clearing on disable keeps an inactive range from carrying old digits.
            if (!txt.Enabled)
            {
                txt.Clear();
            }
        }
        /// <summary>
        /// 変換するのCheckedのValueChangedイベント
        /// </summary>
        private void opsUseMaster_ValueChanged(object sender, EventArgs e)
        {
            JalnorexOptionSet ops = (JalnorexOptionSet)sender;

            // Disabling the combo fires cboMaster_EnabledChanged, which drops the selection.
            cboMaster.Enabled = (bool)ops.CheckedItem.DataValue;
        }
        /// <summary>
        /// 変換対象マスタのEnabledChangedイベント
        /// </summary>
        private void cboMaster_EnabledChanged(object sender, EventArgs e)
        {
            JalnorexComboEditor cbo = (JalnorexComboEditor)sender;

            if (!cbo.Enabled)
            {
                cbo.SelectedIndex = -1;
            }
        }
        /// <summary>
        /// 行追加ボタンクリック
        /// </summary>
        private void btnAddRow_Click(object sender, EventArgs e)
        {
            try
            {
                // MaxRows of 0 means InitializeControl has disabled the options and detached the
                // handlers, so adding the first row turns them back on.
                if (shtSetting.MaxRows == 0)
                {
                    opsPlace.Enabled = true;
                    if (henkanDefList.Count > 0)
                    {
                        opsUseMaster.Enabled = true;
                    }

                    SetEvents();

                    shtSetting.Rows.SetAllRowsHeight(20);
                }

                PckaikeiUIUtil.SheetUpdating(shtSetting, false);
                // The new row is taken to be the last one, MaxRows - 1, and starts as an unchecked
                // file-column row using the shared combo.
                this.shtSetting.Controller.AddLine();
                //有効に設定する
                shtSetting[1, shtSetting.MaxRows - 1].Enabled = true;
                shtSetting[0, shtSetting.MaxRows - 1].Value = CheckState.Unchecked;
                //コンボの設定
                shtSetting[1, shtSetting.MaxRows - 1].Editor = combo;
                //テキスト
                shtSetting[2, shtSetting.MaxRows - 1].Enabled = false;
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtSetting, true);
            }
        }
        /// <summary>
        /// 行削除ボタンクリック
        /// </summary>
        private void btnDeleteRow_Click(object sender, EventArgs e)
        {
            // An empty sheet has nothing to delete.
            if (shtSetting.Rows.Count == 0)
            {
                return;
            }
            // Any answer other than Yes to confirmation C004 cancels the delete.
            if (PckaikeiUIUtil.ShowMessage("C004"
                , MessageState.Confirm) != DialogResult.Yes)
            {
                return;
            }
            try
            {
                PckaikeiUIUtil.SheetUpdating(shtSetting, false);
                // Always removes the last row, whichever cell is active.
                this.shtSetting.Controller.DeleteLine(shtSetting.MaxRows - 1);
                if (shtSetting.Rows.Count == 0)
                {
                    // Deleting the final row resets and disables the options, as OnLoad does for
                    // an empty list.
                    InitializeControl();
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtSetting, true);
            }
        }
        /// <summary>
        /// 各項目にイベントを設定する
        /// </summary>
        private void SetEvents()
        {
            // Each call adds one subscription per event; ResetEvents removes one per event.
            opsPlace.ValueChanged += new EventHandler(opsPlace_ValueChanged);
            txtToPlace.EnabledChanged += new EventHandler(TextBoxEnabledChanged);
            txtFromPlace.EnabledChanged += new EventHandler(TextBoxEnabledChanged);
            opsUseMaster.ValueChanged += new EventHandler(opsUseMaster_ValueChanged);
            cboMaster.EnabledChanged += new EventHandler(cboMaster_EnabledChanged);
        }
        /// <summary>
        /// 各項目のイベントを解除する
        /// </summary>
        private void ResetEvents()
        {
            opsPlace.ValueChanged -= new EventHandler(opsPlace_ValueChanged);
            txtToPlace.EnabledChanged -= new EventHandler(TextBoxEnabledChanged);
            txtFromPlace.EnabledChanged -= new EventHandler(TextBoxEnabledChanged);
            opsUseMaster.ValueChanged -= new EventHandler(opsUseMaster_ValueChanged);
            cboMaster.EnabledChanged -= new EventHandler(cboMaster_EnabledChanged);
        }
        /// <summary>
        /// 画面の項目を初期化する
        /// </summary>
        private void InitializeControl()
        {
            // Resetting the choices runs before ResetEvents, so any attached handlers still
            // disable and clear the dependent editors.
            opsPlace.CheckedIndex = 0;
            opsUseMaster.CheckedIndex = 0;

            txtFromPlace.Clear();
            txtToPlace.Clear();
            // The editors are cleared explicitly as well, since no handlers are attached when this
            // runs from OnLoad with no details.
            cboMaster.Clear();

            opsPlace.Enabled = false;
            opsUseMaster.Enabled = false;

            txtFromPlace.Enabled = false;
            txtToPlace.Enabled = false;
            cboMaster.Enabled = false;
            // After this, option changes no longer enable or clear the editors until SetEvents
            // runs again.
            ResetEvents();
        }
        /// <summary>画面を閉じる</summary>
        private void frmPckaikeiStringSetting_Closed(object sender, EventArgs e)
        {
            // Runs on both Set and Cancel, passing the form name to the holder.
            DataHolder.OnClose(this.Name);
        }
	}
}
