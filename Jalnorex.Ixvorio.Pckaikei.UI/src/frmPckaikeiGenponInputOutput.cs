/*
 * Exports and imports the package master data as one XML file that carries its schema. Export
 * gathers every package definition, each package's column details stamped with its PackageID, each
 * package's CSV structure, and the template journal and conversion tables into a DataSet under
 * fixed table names. Import reads those names back and handles one package at a time. Any package
 * already stored under the same ID is deleted first, then the file's rows for that ID are
 * inserted. The constant names tie both sides together, so changing one makes files already
 * written unreadable by name.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// PC会計データ取込情報原本の出力・取込画面です(特殊処理メニュー)。原本(パッケージ定義と取込列、
    /// 仕訳情報、マスタ取込情報、CSV構造)を1つの XML ファイルに出力し、また取り込みます。
    /// 取込では、ファイルにあるパッケージの原本を置き換えます。
    /// </summary>
    public class frmPckaikeiGenponInputOutput : FormBase
    {
        private const string PackageDef = "PackageDef", PackageDefDtl = "PackageDefDtl", ShiwakeCol = "ShiwakeCol",
            ShiwakeColDtl = "ShiwakeColDtl", Henkan = "Henkan", HenkanDtl = "HenkanDtl", CsvStructure = "M_CmmPckaikeiCsvStructure";

        private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();
        private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
        private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();

        public frmPckaikeiGenponInputOutput()
        {
            Text = "PC会計データ取込情報原本出力・取込";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            ClientSize = new Size(360, 120);
            Button output = new Button { Text = "原本出力", Location = new Point(20, 20), Size = new Size(150, 36) };
            Button input = new Button { Text = "原本取込", Location = new Point(190, 20), Size = new Size(150, 36) };
            Button close = new Button { Text = "閉じる", Location = new Point(260, 76), Size = new Size(80, 28) };
            output.Click += btnOutput_Click;
            input.Click += btnInput_Click;
            close.Click += (s, e) => CloseMe();
            Controls.AddRange(new Control[] { output, input, close });
        }

        private void btnOutput_Click(object sender, EventArgs e)
        {
            try
            {
                string path;
                using (SaveFileDialog dialog = new SaveFileDialog { Filter = "XMLファイル (*.xml)|*.xml", FileName = "PckaikeiGenpon.xml" })
                {
                    if (dialog.ShowDialog(this) != DialogResult.OK) return;
                    path = dialog.FileName;
                }
                DataSet ds = new DataSet("PckaikeiGenpon");
                // Each AddTable call copies the first table of the returned set and gives it its
                // fixed name.
                DataTable defs = AddTable(ds, PackageDef, PackageGW.SelectPackageDef(UserContext));
                DataTable dtls = null;
                DataTable structures = null;
                foreach (DataRow row in defs.Rows)
                {
                    int packageID = NullReplace.NInt(row[PckaikeiConst.ColPackageID]);
                    DataTable dtl = PackageGW.SelectPackageDtl(UserContext, packageID).Tables[0].Copy();
                    // If the detail table has no PackageID column, one is added. Every row is
                    // stamped with the ID either way, because the import selects each package's
                    // rows by this column.
                    if (!dtl.Columns.Contains(PckaikeiConst.ColPackageID)) dtl.Columns.Add(PckaikeiConst.ColPackageID, typeof(int)).DefaultValue = packageID;
                    foreach (DataRow d in dtl.Rows) d[PckaikeiConst.ColPackageID] = packageID;
                    // The combined table takes its shape from the first package's details, and
                    // Merge then adds each package's rows. With no packages, no PackageDefDtl
                    // table is written.
                    if (dtls == null) dtls = AddTable(ds, PackageDefDtl, dtl.Clone());
                    dtls.Merge(dtl);
                    DataTable structure = PackageGW.GetCsvStructureByPackage(UserContext, packageID).Tables[CsvStructure];
                    // A package with no CSV structure table adds nothing.
                    if (structure == null) continue;
                    if (structures == null) structures = AddTable(ds, CsvStructure, structure.Clone());
                    structures.Merge(structure);
                }
                AddTable(ds, ShiwakeCol, ShiwakeGW.SelectTemplateShiwakeColAll(UserContext));
                AddTable(ds, ShiwakeColDtl, ShiwakeGW.SelectTemplateShiwakeColDtlAll(UserContext));
                AddTable(ds, Henkan, HenkanGW.SelectTemplateHenkanDefAll(UserContext));
                AddTable(ds, HenkanDtl, HenkanGW.SelectTemplateHenkanDtlAll(UserContext));
                // WriteSchema stores the column types so that ReadSchema can restore them on
                // import.
                ds.WriteXml(path, XmlWriteMode.WriteSchema);
                PckaikeiUIUtil.ShowMessage("I003", MessageState.Information, "原本の出力");
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        private void btnInput_Click(object sender, EventArgs e)
        {
            try
            {
                string path;
                using (OpenFileDialog dialog = new OpenFileDialog { Filter = "XMLファイル (*.xml)|*.xml" })
                {
                    if (dialog.ShowDialog(this) != DialogResult.OK) return;
                    path = dialog.FileName;
                }
                // The confirmation comes after a file is picked and before it is read. Anything
                // but Yes stops the import without changes.
                if (PckaikeiUIUtil.ShowMessage("C012", MessageState.Confirm, "取り込んだ原本") != DialogResult.Yes) return;
                DataSet ds = new DataSet();
                ds.ReadXml(path, XmlReadMode.ReadSchema);
                // The existing packages are loaded once, before the loop, to decide which IDs must
                // be deleted first.
                PckaikeiPackageDefCollection existing = PackageGW.BuildPackageDefDataCollection(UserContext);
                foreach (DataRow row in ds.Tables[PackageDef].Rows)
                {
                    ImportPackage(ds, new PckaikeiPackageDef(row), existing);
                }
                PckaikeiUIUtil.ShowMessage("I003", MessageState.Information, "原本の取込");
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        private void ImportPackage(DataSet ds, PckaikeiPackageDef def, PckaikeiPackageDefCollection existing)
        {
            int packageID = def.PackageID;
            // The filter compares ColPackageID with this ID, for example ID 7 gives "<column>=7".
            // It selects both the detail rows and the CSV structure rows of this package.
            string filter = string.Format("{0}={1}", PckaikeiConst.ColPackageID, packageID);
            PckaikeiPackageDef old = existing.Find(packageID);
            // A package already in the database is removed first: its journal, conversion and
            // CSV-structure data, then the package itself. The file's version then replaces it
            // instead of sitting beside it.
            if (old != null)
            {
                ShiwakeGW.DeleteShiwakeAll(UserContext, packageID);
                HenkanGW.DeletePackageHenkanAll(UserContext, packageID);
                PackageGW.DeleteCsvStructureGenpon(UserContext, packageID);
                PackageGW.DeletePackageAll(UserContext, old);
            }
            def.DataSource = Rows(ds, PackageDefDtl, filter);
            // InsertPackageDtl reads the column number from the table's last column.
            def.DataSource.Columns["TorikomiFileColumnNumber"].SetOrdinal(def.DataSource.Columns.Count - 1);
            PackageGW.InsertPackageAll(UserContext, def);

            // Wrap gives each builder a new DataSet holding a copy of one table, so the builders
            // cannot change the file's DataSet.
            PckaikeiShiwakeDefCollection shiwake = ShiwakeGW.BuildTemplateShiwakeDataCollection(UserContext, packageID,
                Wrap(ds, ShiwakeCol), Wrap(ds, ShiwakeColDtl));
            // The insert runs only when the builder produced at least one journal definition.
            if (shiwake.Count > 0) ShiwakeGW.InsertShiwakeAll(UserContext, shiwake);

            foreach (PckaikeiHenkanDef henkan in HenkanGW.BuildTemplateHenkanDataCollectionAllDBLess(UserContext, packageID, Wrap(ds, Henkan), Wrap(ds, HenkanDtl)))
            {
                HenkanGW.InsertHenkanAll(UserContext, henkan);
            }

            DataTable structure = Rows(ds, CsvStructure, filter);
            if (structure.Rows.Count > 0)
            {
                DataSet structureDs = new DataSet();
                // The table made by Rows belongs to no DataSet yet, so it can be added here.
                structureDs.Tables.Add(structure);
                PackageGW.SetCsvStructureGenpon(UserContext, structureDs);
            }
        }

        /// <summary>
        /// A table of the source set cannot be added to a second DataSet, hence the copy.
        /// </summary>
        private static DataTable AddTable(DataSet ds, string name, DataSet source)
        {
            return AddTable(ds, name, source.Tables[0].Copy());
        }

        /// <summary>
        /// Renaming before adding gives the fixed names that the import looks up.
        /// </summary>
        private static DataTable AddTable(DataSet ds, string name, DataTable table)
        {
            table.TableName = name;
            ds.Tables.Add(table);
            return table;
        }

        /// <summary>表 name の filter に合う行の写し(表がなければ空の表)。</summary>
        private static DataTable Rows(DataSet ds, string name, string filter)
        {
            DataTable source = ds.Tables[name];
            if (source == null) return new DataTable(name);
            DataTable ret = source.Clone();
            // ImportRow keeps the values of each matched row in the new table.
            foreach (DataRow row in source.Select(filter)) ret.ImportRow(row);
            return ret;
        }

        /// <summary>表 name だけを持つ DataSet。</summary>
        private static DataSet Wrap(DataSet ds, string name)
        {
            DataSet ret = new DataSet();
            ret.Tables.Add(ds.Tables[name].Copy());
            return ret;
        }
    }
}
