/*
 * Opens the conversion-setting form that matches the type of the output row that was clicked. Row
 * n of shtOutput stands for journal column n + 1. The matching definition is looked up in
 * currentShiwakeList, and its class picks the form ID that FormController opens. This form stays
 * disabled while the child is open, and a failure re-enables it.
 */
using System;

using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class frmPckaikeiShiwakeMapping
    {
        /// <summary>
        /// 出力シートの変換式ボタン(列4)をクリックすると、その仕訳伝票列の型の設定画面
        /// (文字列・数値・日付)を開きます。結果は ChildFormClosed が DataHolder から反映します。
        /// </summary>
        private void shtOutput_CellNotify(object sender, CellNotifyEventArgs e)
        {
            // Only clicks on the button column 4 count, and only after a definition list has been
            // loaded.
            if (e.Name != CellNotifyEvents.CellClick || e.Position.Column != 4 || this.currentShiwakeList == null) return;
            if (!this.shtOutput[4, e.Position.Row].Enabled) return;
            try
            {
                // Sheet rows start at 0 and column numbers at 1, so row 0 maps to column 1.
                int columnNumber = e.Position.Row + 1;
                PckaikeiShiwakeDefBase shiwakeDef = null;
                foreach (PckaikeiShiwakeDefBase def in this.currentShiwakeList)
                {
                    // The loop has no break, so if two definitions share a column number, the last
                    // one wins.
                    if (def != null && def.EPAPShiwakeColumnNumber == columnNumber) shiwakeDef = def;
                }
                // A row without a definition opens nothing.
                if (shiwakeDef == null) return;

                // Any definition that is neither a number nor a date opens the string setting.
                string formID = "frmPckaikeiStringSetting";
                if (shiwakeDef is PckaikeiShiwakeDefNumber) formID = "frmPckaikeiNumericSetting";
                else if (shiwakeDef is PckaikeiShiwakeDefDate) formID = "frmPckaikeiDateSetting2";

                // The new holder carries the clicked row and the column name, which the child form
                // works on.
                this.DataHolder = new PckaikeiSettingDataHolder(shiwakeDef, this.packageDef, this.currentHenkanList, e.Position.Row,
                    this.shiwakeDictionary.GetProperty(columnNumber).Name, this.currentPackageDateFormat);
                this.SetEnable(false);
                FormController.Instance.Open(formID, this, this.DataHolder);
            }
            catch (Exception ex)
            {
                this.SetEnable(true);
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
    }
}
