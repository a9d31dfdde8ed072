/*
 * Reads the column definitions of the EPAPShiwake journal format through PckaikeiBLUtil and lists
 * them, one row per column number in ascending order. The form gets its DataHolder from the caller
 * and subscribes to the holder's Close event while it is open. It removes that subscription when
 * it closes. Any failure during loading shows message E018 and closes the form.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 変換後の仕訳データの形式(仕訳伝票列の名称・型・必須・桁数)を並べて見せる画面です
    /// (パッケージ編集・仕訳情報設定の F9)。呼出元が閉じると一緒に閉じ、閉じると IsOpen を戻します。
    /// </summary>
    public class frmPckaikeiPackagePreview : FormBase
    {
        private readonly ListView lvwColumns = new ListView();

        /// <summary>
        /// Null when no DataHolder was given or it is of another type; each use checks for that, so
        /// the list still loads without one.
        /// </summary>
        private PckaikeiPackagePreviewDataHolder Holder
        {
            get { return DataHolder as PckaikeiPackagePreviewDataHolder; }
        }

        public frmPckaikeiPackagePreview()
        {
            Text = "仕訳データ形式プレビュー";
            ClientSize = new Size(520, 560);
            lvwColumns.Dock = DockStyle.Fill;
            lvwColumns.View = View.Details;
            lvwColumns.FullRowSelect = true;
            lvwColumns.Columns.Add("列", 40);
            lvwColumns.Columns.Add("名称", 220);
            lvwColumns.Columns.Add("型", 70);
            lvwColumns.Columns.Add("必須", 50);
            lvwColumns.Columns.Add("桁数", 60);
            Controls.Add(lvwColumns);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            try
            {
                // The handler is removed again in OnFormClosed, so a holder that outlives this
                // form keeps no reference to it.
                if (Holder != null) Holder.Close += Owner_Closed;
                PckaikeiShiwakeDataDictionary dictionary = PckaikeiBLUtil.CreateShiwakeDataDictionary(UserContext, PckaikeiShiwakeDataProperty.ShiwakeKbn.EPAPShiwake);
                // Keys come back in the dictionary's own order; Sort puts the column numbers in
                // ascending order, e.g. 3, 1, 2 becomes 1, 2, 3, and the foreach below casts each
                // key to int.
                ArrayList numbers = new ArrayList(dictionary.GetAllProperty().Keys);
                numbers.Sort();
                foreach (int number in numbers)
                {
                    PckaikeiShiwakeDataProperty p = dictionary.GetProperty(number);
                    // The sub-items follow the header order set in the constructor: number, name,
                    // type text, required text, byte length.
                    lvwColumns.Items.Add(new ListViewItem(new string[] { number.ToString(), p.Name, p.TypeText, p.InputTypeText, p.LengthB.ToString() }));
                }
            }
            catch (Exception ex)
            {
                // Any exception, including one from building the dictionary, is logged and shown
                // before the form closes; rows already added go with it.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                CloseMe();
            }
        }

        private void Owner_Closed(object sender, EventArgs e)
        {
            Close();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            if (Holder != null)
            {
                Holder.Close -= Owner_Closed;
                Holder.IsOpen = false;
            }
            base.OnFormClosed(e);
        }
    }
}
