/*
 * A dialog that creates an accounting package. The constructor lays out the name box and the
 * copy-source list. OnLoad fills that list from PackageDefList, which the caller must set before
 * showing the dialog. On OK the name is checked, a definition is built, either copied from the
 * chosen source or newly created with its columns loaded, and it is returned in PackageDef.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計パッケージの新規作成ダイアログ(frmPckaikeiEditPackage の F3)。名称を入れ、既存のパッケージを
    /// 選ぶとその取込列を複写します。作ったパッケージは PackageDefList に加わり PackageDef で返ります
    /// (保存は呼出元が閉じるときに行います)。
    /// </summary>
    public class frmPckaikeiCreatePackage : FormBase
    {
        private readonly TextBox txtPackageName = new TextBox();
        private readonly ComboBox cboCopySource = new ComboBox();

        public PckaikeiPackageQueryLogicGW PackageGW { get; set; }
        public PckaikeiShiwakeQueryLogicGW ShiwakeGW { get; set; }
        public PckaikeiHenkanQueryLogicGW HenkanGW { get; set; }
        public PckaikeiPackageDefCollection PackageDefList { get; set; }
        public PckaikeiPackageDef PackageDef { get; private set; }

        public frmPckaikeiCreatePackage()
        {
            PckaikeiDialogLayout.SetFrame(this, "会計パッケージ新規作成", new Size(420, 130));
            Controls.Add(new Label { Text = "会計パッケージ名称", Location = new Point(12, 15), AutoSize = true });
            txtPackageName.SetBounds(140, 12, 260, 22);
            txtPackageName.MaxLength = 50;
            Controls.Add(txtPackageName);
            Controls.Add(new Label { Text = "取込列の複写元", Location = new Point(12, 49), AutoSize = true });
            cboCopySource.SetBounds(140, 46, 260, 22);
            cboCopySource.DropDownStyle = ComboBoxStyle.DropDownList;
            Controls.Add(cboCopySource);
            PckaikeiDialogLayout.AddOkCancel(this, "OK", new Point(230, 90), new Point(320, 90), btnOK_Click);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            // Index 0 is a plain string, so SelectedItem as PckaikeiPackageDef gives null for it
            // and no columns are copied.
            cboCopySource.Items.Add("(複写しない)");
            foreach (PckaikeiPackageDef def in PackageDefList) cboCopySource.Items.Add(def);
            cboCopySource.SelectedIndex = 0;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            try
            {
                string name = txtPackageName.Text;
                // Names that are blank or only whitespace are rejected. The name kept afterwards
                // is the text as typed, spaces included.
                if (name.Trim().Length == 0)
                {
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "会計パッケージ名称");
                    txtPackageName.Focus();
                    return;
                }
                foreach (PckaikeiPackageDef def in PackageDefList)
                {
                    // The duplicate check is an exact, case-sensitive comparison on the untrimmed
                    // text, so "A " and "A" are both accepted.
                    if (def.PackageName == name)
                    {
                        PckaikeiUIUtil.ShowMessage("E008", MessageState.Error, "会計パッケージ名称");
                        txtPackageName.Focus();
                        return;
                    }
                }

                PckaikeiPackageDef source = cboCopySource.SelectedItem as PckaikeiPackageDef;
                if (source != null)
                {
                    // With a copy source, the new definition comes from that source under a fresh
                    // ID from GetNewPackageID and is added to the list here.
                    PackageDef = source.CreateInyoPackageDef(PackageDefList.GetNewPackageID());
                    PackageDefList.Add(PackageDef);
                }
                else
                {
                    // Without a source, CreateNewPackage supplies the definition, and its column
                    // rows are loaded from the service by the new ID.
                    PackageDef = PackageDefList.CreateNewPackage();
                    PackageDef.DataSource = PackageGW.SelectPackageDtl(UserContext, PackageDef.PackageID).Tables[0];
                }
                PackageDef.PackageName = name;
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (Exception ex)
            {
                // Errors are shown and the dialog stays open.
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
    }
}
