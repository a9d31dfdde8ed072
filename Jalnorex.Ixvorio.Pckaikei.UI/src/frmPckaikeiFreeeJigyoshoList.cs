/*
 * A dialog that lists the freee offices from the data holder's JigyoshoList, showing display_name
 * and keeping id as the value. Double-click or OK takes the selected row's id into CompanyId and
 * closes with OK. With nothing selected it shows an error and stays open.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// freee の事業所選択ダイアログです。PckaikeiFreeeJigyoshoDataHolder.JigyoshoList(列 id, display_name)
    /// から1つ選ぶと OK で閉じ、CompanyId にその id を返します。
    /// </summary>
    public class frmPckaikeiFreeeJigyoshoList : FormBase
    {
        private readonly ListBox lstJigyosho = new ListBox();

        public int CompanyId { get; private set; }

        public frmPckaikeiFreeeJigyoshoList()
        {
            PckaikeiDialogLayout.SetFrame(this, "freee事業所選択", new Size(360, 300));
            Controls.Add(new Label { Text = "取り込む事業所を選択してください。", Location = new Point(12, 10), AutoSize = true });
            lstJigyosho.SetBounds(12, 32, 336, 220);
            // Double-click uses the same handler as OK, so it also needs a selected row.
            lstJigyosho.DoubleClick += btnOK_Click;
            Controls.Add(lstJigyosho);
            PckaikeiDialogLayout.AddOkCancel(this, "OK", new Point(178, 262), new Point(268, 262), btnOK_Click);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            PckaikeiFreeeJigyoshoDataHolder holder = DataHolder as PckaikeiFreeeJigyoshoDataHolder;
            // Without a holder or a list, the box stays empty, and OK can only show the selection
            // error.
            if (holder == null || holder.JigyoshoList == null) return;
            lstJigyosho.DisplayMember = "display_name";
            lstJigyosho.ValueMember = "id";
            lstJigyosho.DataSource = holder.JigyoshoList;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            DataRowView row = lstJigyosho.SelectedItem as DataRowView;
            if (row == null)
            {
                PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "事業所");
                return;
            }
            CompanyId = NullReplace.NInt(row["id"]);
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
