/*
 * Drives the master conversion screen as a user would. The first test resets office TestH35 and
 * seeds a package, a conversion header and an account scheme with a single account. It opens the
 * mapping form, lets a timer answer the dialogs it raises, types a source code and name into the
 * grid, closes the form, and reads back the saved conversion detail. The second test checks that a
 * client's accounts for conversion come only from its own office. The forms' private fields and
 * handlers are reached by reflection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>
    /// Master conversion from the top menu (office TestH35): the package dialog is answered, a source code and
    /// name are typed into the account mapping grid as a user types them, and closing saves them.
    /// </summary>
    public class MasterMappingTypingTests
    {
        private const string Office = "TestH35";
        /// <summary>
        /// The same number serves as the package ID, the account scheme's internal ID and, in the
        /// second test, the client's internal ID.
        /// </summary>
        private const int Package = 3501;
        private const BindingFlags Own = BindingFlags.Instance | BindingFlags.NonPublic;

        private static object Sql(string sql)
        {
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                SqlCommand cmd = new SqlCommand(sql, con);
                cmd.Parameters.AddWithValue("@J", Office);
                cmd.Parameters.AddWithValue("@P", Package);
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>
        /// Reads a private instance field by name. GetField returns null for an unknown name, so a
        /// renamed field fails here with a NullReferenceException.
        /// </summary>
        private static T Field<T>(object form, string name) => (T)form.GetType().GetField(name, Own).GetValue(form);

        [Fact]
        public void CodesTypedIntoTheMappingGridAreSaved()
        {
            foreach (string table in new[] { "M_CmmPckaikeiPackageDef", "M_CmmPckaikeiHenkanGenpon", "M_CmmPckaikeiHenkanDtlGenpon", "T_FwkExclusion", "T_FwkVersionControl" })
            {
                Sql("DELETE FROM " + table + " WHERE JimushoID = @J");
            }
            Sql("DELETE FROM M_ZaiKamokuTaikei WHERE KamokuTaikeiNaibuID = @P");
            Sql("DELETE FROM M_ZaiKanjoKamokuGenpon WHERE KamokuTaikeiNaibuID = @P");
            Sql("INSERT INTO M_CmmPckaikeiPackageDef (JimushoID, PackageID, PackageName, TorikomiFileColumnCount, TorikomiKaishiRowNumber) VALUES (@J, @P, N'テスト35', 2, 1)");
            Sql("INSERT INTO M_CmmPckaikeiHenkanGenpon (JimushoID, PackageID, HenkanCode, HenkanName, InyoMasterKbn) VALUES (@J, @P, 1, N'勘定科目', 0)");
            Sql("INSERT INTO M_ZaiKamokuTaikei (KamokuTaikeiNaibuID, KamokuTaikeiName) VALUES (@P, N'体系35')");
            // This is the scheme's only account, code 110. The saved detail is expected to carry
            // 110 as its EPAPCode, although the typed name differs.
            Sql("INSERT INTO M_ZaiKanjoKamokuGenpon (KamokuTaikeiNaibuID, KamokuNaibuID, KamokuCode, KamokuCodeChar, KamokuName, HyojiName, YosoKbn, SortNumber) VALUES (@P, 1, 110, '110', N'普通預金', N'普通預金', 2, 1)");
            Sql("INSERT INTO T_FwkVersionControl (JimushoID, SubSystemID, DataVersion, Revision, DisplayVersion) VALUES (@J, 'Zai', 2026, '34.0.0', '34.0.0')");
            UserContextData ctx = new UserContextData { JimushoID = Office, SubSystemID = "Cmm" };
            ctx.User.UserID = "admin";

            // A Windows Forms timer ticks on the UI thread through whatever message loop is
            // running, modal dialogs included. Every 100 ms it can therefore answer a dialog or
            // message box the form is waiting on.
            using (Timer timer = new Timer { Interval = 100 })
            using (frmPckaikeiMasterParamMapping form = new frmPckaikeiMasterParamMapping { UserContext = ctx })
            {
                // The package dialog: the office's package and account scheme clicked, then confirmed; each message answered Yes.
                timer.Tick += (s, e) =>
                {
                    frmPckaikeiSelectMasterPackage dialog = Application.OpenForms.OfType<frmPckaikeiSelectMasterPackage>().FirstOrDefault();
                    // Only a shown dialog is answered; the ticks keep coming, so a dialog not yet
                    // visible is handled on a later tick.
                    if (dialog != null && dialog.Visible)
                    {
                        Pick(dialog, "shtPackage", row => ((PckaikeiPackageDef)row[0]).PackageID == Package);
                        Pick(dialog, "shtKamokuTaikei", row => Convert.ToInt32(row[1]) == Package);
                        typeof(frmPckaikeiSelectMasterPackage).GetMethod("btnBaseAffirmation_Click", Own).Invoke(dialog, new object[] { null, EventArgs.Empty });
                    }
                    Form box = Application.OpenForms.OfType<frmFwkMessageInfo>().FirstOrDefault();
                    // Setting DialogResult on a modally shown form closes it with that answer.
                    if (box != null) box.DialogResult = DialogResult.Yes;
                };
                timer.Start();
                form.Show();
                Field<JalnorexComboEditor>(form, "cboMaster").SelectedIndex = 0;

                JalnorexSheetEx sheet = Field<JalnorexSheetEx>(form, "shtMasterMapping");
                Type(sheet, 0, "A10");
                Type(sheet, 1, "普通預金A");
                sheet.ActivePosition = new Position(0, 0);
                form.Close();
            }
            // The three values are joined in SQL so one scalar compares them. No row gives null
            // and fails, and only the first of several rows is seen.
            Assert.Equal("A10|普通預金A|110", Sql("SELECT HenkanMotoCode + '|' + HenkanMotoName + '|' + EPAPCode FROM M_CmmPckaikeiHenkanDtlGenpon WHERE JimushoID = @J AND PackageID = @P"));
        }

        [Fact]
        public void AClientsAccountsAreOnlyThoseOfItsOwnOffice()
        {
            // The delete clears every office's rows for this client ID. Then one account is seeded
            // for TestH35 and one, code 999, for another office; only 110 may come back.
            Sql("DELETE FROM M_ZaiKanjoKamoku WHERE NaibuID = @P");
            Sql("INSERT INTO M_ZaiKanjoKamoku (JimushoID, NaibuID, KamokuNaibuID, KamokuCode, KamokuName, YosoKbn) VALUES (@J, @P, 1, 110, N'普通預金', 2)");
            Sql("INSERT INTO M_ZaiKanjoKamoku (JimushoID, NaibuID, KamokuNaibuID, KamokuCode, KamokuName, YosoKbn) VALUES ('TestH35X', @P, 1, 999, N'他事務所', 2)");
            UserContextData ctx = new UserContextData { JimushoID = Office, SubSystemID = "Zai" };
            ctx.Komonsaki.NaibuID = Package;

            DataTable accounts = new PckaikeiLoadJalnorexMasterBusinessLogicGW().SelectEPAPKanjoKamoku(ctx);

            Assert.Equal("110", string.Join(",", accounts.Rows.Cast<DataRow>().Select(row => row["EPAPCode"].ToString())));
        }

        /// <summary>A click on the dialog sheet's row that fits.</summary>
        private static void Pick(Form dialog, string name, Func<DataRow, bool> fits)
        {
            // Finds the first row the predicate accepts (First throws if none does) and makes it
            // the active cell in column 0. It then calls the dialog's private CellClick handler
            // for that sheet, as a click would. The table's row index is taken as the sheet row.
            JalnorexSheetEx sheet = Field<JalnorexSheetEx>(dialog, name);
            DataTable table = (DataTable)sheet.DataSource;
            int row = table.Rows.IndexOf(table.Rows.Cast<DataRow>().First(fits));
            sheet.ActivePosition = new Position(0, row);
            dialog.GetType().GetMethod(name + "_CellClick", Own).Invoke(dialog, new object[] { sheet, new ClickEventArgs(0, row) });
        }

        /// <summary>A click into the cell of the first row, the text typed, and Enter.</summary>
        private static void Type(JalnorexSheetEx sheet, int column, string text)
        {
            // EditState true opens the cell editor, and the text is set on the grid's editing
            // control. EditState false then ends the edit, so the grid takes the value as it would
            // after Enter.
            sheet.ActivePosition = new Position(column, 0);
            sheet.EditState = true;
            ((DataGridView)sheet.Controls[0]).EditingControl.Text = text;
            sheet.EditState = false;
        }
    }
}
