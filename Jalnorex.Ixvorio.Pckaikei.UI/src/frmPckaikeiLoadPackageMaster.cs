/*
 * Reads a master CSV into a table of code and name, using the column numbers and start line chosen
 * in the dialog. OnLoad works out the package ID and fills the numbers from any CSV structure
 * saved for that package and HenkanCode; the caller must set HenkanCode before showing the dialog.
 * Read checks the file, builds MasterData, saves the numbers back and closes with Yes.
 * IsTopMenuCall decides both where the ID comes from and where the structure is saved.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計パッケージのマスタファイル(CSV)の読込ダイアログです(マスタ変換画面の F9)。
    /// ファイルと CSV 構造(コード列・名称列・開始行・親科目コード列)を指定して読み、MasterData
    /// (列 code, name。親科目コード列があれば code は「親-コード」)を返して Yes で閉じます。
    /// CSV 構造は変換定義コード HenkanCode ごとに保存します(原本メニューからは原本へ)。
    /// </summary>
    public class frmPckaikeiLoadPackageMaster : FormBase
    {
        private readonly TextBox txtFile = new TextBox();
        private readonly NumericUpDown numCode = new NumericUpDown();
        private readonly NumericUpDown numName = new NumericUpDown();
        private readonly NumericUpDown numStart = new NumericUpDown();
        private readonly NumericUpDown numParent = new NumericUpDown();
        private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();
        /// <summary>
        /// Set in OnLoad and used again by SaveStructure, so the structure is saved under the
        /// package it was read from.
        /// </summary>
        private int packageID;

        public int HenkanCode { get; set; }
        public DataTable MasterData { get; private set; }

        public frmPckaikeiLoadPackageMaster()
        {
            PckaikeiDialogLayout.SetFrame(this, "マスタ読込", new Size(460, 220));
            Controls.Add(new Label { Text = "マスタファイル", Location = new Point(12, 15), AutoSize = true });
            txtFile.SetBounds(120, 12, 240, 22);
            Controls.Add(txtFile);
            Button browse = new Button { Text = "参照", Location = new Point(370, 10), Size = new Size(76, 26) };
            browse.Click += btnBrowse_Click;
            Controls.Add(browse);
            AddNumber("コード列", numCode, 1, 46);
            AddNumber("名称列", numName, 1, 76);
            AddNumber("開始行", numStart, 1, 106);
            AddNumber("親科目コード列(0:なし)", numParent, 0, 136);
            PckaikeiDialogLayout.AddOkCancel(this, "読込", new Point(270, 180), new Point(366, 180), btnOK_Click);
        }

        /// <summary>
        /// Value starts at the minimum, so the parent column starts at 0, meaning none, and the
        /// other numbers at 1; all allow up to 9999.
        /// </summary>
        private void AddNumber(string caption, NumericUpDown number, int minimum, int top)
        {
            Controls.Add(new Label { Text = caption, Location = new Point(12, top + 3), AutoSize = true });
            number.SetBounds(180, top, 80, 22);
            number.Minimum = minimum;
            number.Maximum = 9999;
            number.Value = minimum;
            Controls.Add(number);
        }

        private bool IsTopMenuCall
        {
            // Any sub-system other than "Zai" counts as a top-menu call.
            get { return UserContext.SubSystemID != "Zai"; }
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            try
            {
                PckaikeiMasterParamMappingDataHolder holder = DataHolder as PckaikeiMasterParamMappingDataHolder;
                // For a top-menu call with a mapping data holder, the ID comes from the holder.
                // Otherwise it comes from SelectKomonsakiPckaikei.
                packageID = IsTopMenuCall && holder != null
                    ? holder.SelectPackageID
                    : new PckaikeiKomonsakiPackageSelectLogicGW().SelectKomonsakiPckaikei(UserContext);
                DataTable structure = PackageGW.GetCsvStructure(UserContext, packageID, HenkanCode).Tables["M_CmmPckaikeiCsvStructure"];
                if (structure != null && structure.Rows.Count > 0)
                {
                    DataRow row = structure.Rows[0];
                    // Stored numbers below the control minimums, such as 0 for the code column,
                    // are raised to 1, because setting Value below Minimum throws.
                    numCode.Value = Math.Max(1, NullReplace.NInt(row["CodeColumnNumber"]));
                    numName.Value = Math.Max(1, NullReplace.NInt(row["NameColumnNumber"]));
                    numStart.Value = Math.Max(1, NullReplace.NInt(row["BeginningLineNumber"]));
                    numParent.Value = Math.Max(0, NullReplace.NInt(row["ParentKamokuCodeColumnNumber"]));
                }
            }
            catch (Exception ex)
            {
                // Any failure while getting the ID or the structure shows E018 with the exception
                // and closes the dialog.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                CloseMe();
            }
        }

        private void btnBrowse_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Filter = "CSVファイル (*.txt;*.csv)|*.txt;*.csv|すべてのファイル (*.*)|*.*";
                // Cancelling leaves the path box as it was.
                if (dialog.ShowDialog(this) == DialogResult.OK) txtFile.Text = dialog.FileName;
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            try
            {
                // An empty path also fails this check.
                if (!System.IO.File.Exists(txtFile.Text))
                {
                    PckaikeiUIUtil.ShowMessage("E002", MessageState.Error);
                    txtFile.Focus();
                    return;
                }
                int code = (int)numCode.Value, name = (int)numName.Value, parent = (int)numParent.Value;
                DataTable csv = new PckaikeiShiwakeHenkanBatchGW().LoadCsvData(UserContext, txtFile.Text, (int)numStart.Value).Tables[0];
                DataTable master = new DataTable();
                master.Columns.Add("code");
                master.Columns.Add("name");
                // Set so that comparisons on this table tell "a1" and "A1" apart.
                master.CaseSensitive = true;
                foreach (DataRow row in csv.Rows)
                {
                    string codeText = Cell(row, code).Trim();
                    // Rows whose code cell is blank, or whose code column lies beyond the row, are
                    // skipped. The name may be blank.
                    if (codeText.Length == 0) continue;
                    // With a parent cell "100" and a code "01", the code becomes "100-01". A blank
                    // parent cell gives "-01".
                    if (parent > 0) codeText = Cell(row, parent).Trim() + "-" + codeText;
                    master.Rows.Add(codeText, Cell(row, name).Trim());
                }
                // The structure is saved only after the file has been read, so a failed read keeps
                // the old numbers.
                SaveStructure(code, name, (int)numStart.Value, parent);
                MasterData = master;
                DialogResult = DialogResult.Yes;
                Close();
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        private static string Cell(DataRow row, int columnNumber)
        {
            // Column numbers are 1-based: number 3 reads index 2. A number of 0, or one past the
            // last column, gives an empty string.
            return columnNumber >= 1 && columnNumber <= row.Table.Columns.Count ? NullReplace.NStr(row[columnNumber - 1]) : string.Empty;
        }

        private void SaveStructure(int code, int name, int start, int parent)
        {
            DataSet ds = new DataSet();
            DataTable table = ds.Tables.Add("M_CmmPckaikeiCsvStructure");
            foreach (string column in new[] { "PackageID", "HenkanCode", "CodeColumnNumber", "NameColumnNumber", "BeginningLineNumber", "ParentKamokuCodeColumnNumber" })
            {
                table.Columns.Add(column, typeof(int));
            }
            // The values follow the order of the six column names above.
            table.Rows.Add(packageID, HenkanCode, code, name, start, parent);
            // Top-menu calls save with SetCsvStructureGenpon and other calls with SetCsvStructure,
            // matching how packageID was chosen in OnLoad.
            if (IsTopMenuCall) PackageGW.SetCsvStructureGenpon(UserContext, ds);
            else PackageGW.SetCsvStructure(UserContext, ds);
        }
    }
}
