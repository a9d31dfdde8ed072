/*
 * Clears the client's package, mapping and conversion rows in Pap05DB, then works only through the
 * gateways. It assigns package 10, saves an account conversion and a five-column mapping, and
 * converts a month's journal CSV fetched from freee. The downloaded text goes to a temp file in
 * Shift_JIS and is loaded from the package's start row. It is then run through the batch with a
 * fresh validator. The test passes when no error is reported and the two entries come out with
 * converted account codes.
 */
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>The shipped freee package (ID 10) taken by a client, its columns mapped and its accounts converted, converts the journal file that the freee import downloads.</summary>
    public class FreeePackageTests
    {
        private const int Freee = 10;

        /// <summary>
        /// Adds one detail linking the rule's EPAP column to the given file column and hands the
        /// rule back, so a rule is built and registered in one expression.
        /// </summary>
        private static PckaikeiShiwakeDefBase Rule(PckaikeiShiwakeDefBase rule, int column)
        {
            rule.DtlList.Add(new PckaikeiShiwakeDtl(Freee, rule.EPAPShiwakeColumnNumber) { TorikomiFileColumnNumber = column });
            return rule;
        }

        [Fact]
        public void FreeeJournalFileIsConvertedWithTheShippedPackage()
        {
            UserContextData ctx = new UserContextData { JimushoID = "Jalnorex00", SubSystemID = "Zai" };
            ctx.User.UserID = "h38";
            ctx.Komonsaki.NaibuID = 938;
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                foreach (string table in new[] { "KomonsakiPackage", "ShiwakeCol", "ShiwakeColDtl", "Henkan", "HenkanDtl" })
                {
                    new SqlCommand("DELETE FROM M_CmmPckaikei" + table + " WHERE JimushoID = 'Jalnorex00' AND NaibuID = 938", con).ExecuteNonQuery();
                }
            }
            new PckaikeiKomonsakiPackageSelectLogicGW().InsertKomonsakiPckaikeiPackageID(ctx, Freee);
            // GetNewHenkanCode supplies the conversion code, and the text rules below reuse
            // accounts.HenkanCode, so they point at the conversion saved here.
            PckaikeiHenkanDef accounts = new PckaikeiHenkanDef(Freee, new PckaikeiHenkanQueryLogicGW().GetNewHenkanCode(ctx, Freee), "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
            accounts.DataSource = new DataTable();
            foreach (string c in new[] { "HenkanMotoCode", "HenkanMotoName", "EPAPCode", "EPAPName", "YosoKbn" }) accounts.DataSource.Columns.Add(c);
            // Source codes are the account names as the CSV writes them; 消耗品費 maps to 761 and 現金
            // to 111, the codes the last assertion reads.
            accounts.DataSource.Rows.Add("普通預金", "普通預金", "131", "普通預金", "1");
            accounts.DataSource.Rows.Add("売上高", "売上高", "511", "売上高", "1");
            accounts.DataSource.Rows.Add("消耗品費", "消耗品費", "761", "消耗品費", "1");
            accounts.DataSource.Rows.Add("現金", "現金", "111", "現金", "1");
            new PckaikeiHenkanQueryLogicGW().InsertHenkanAll(ctx, accounts);
            PckaikeiShiwakeDefCollection mapping = new PckaikeiShiwakeDefCollection(Freee);
            // File columns 1 to 5 feed EPAP columns 3 (date), 6 and 21 (debit and credit account,
            // both converted) and 20 and 35 (debit and credit amount), the order of the columns
            // read at the end.
            mapping.Add(Rule(new PckaikeiShiwakeDefDate(Freee, 3) { DateFormat = "01" }, 1));
            mapping.Add(Rule(new PckaikeiShiwakeDefText(Freee, 6) { IsHenkan = true, HenkanCode = accounts.HenkanCode }, 2));
            mapping.Add(Rule(new PckaikeiShiwakeDefNumber(Freee, 20), 3));
            mapping.Add(Rule(new PckaikeiShiwakeDefText(Freee, 21) { IsHenkan = true, HenkanCode = accounts.HenkanCode }, 4));
            mapping.Add(Rule(new PckaikeiShiwakeDefNumber(Freee, 35), 5));
            new PckaikeiShiwakeQueryLogicGW().InsertShiwakeAll(ctx, mapping);

            // The freee import (F2): the period's journal file from the service, written in Shift_JIS, read from the package's start row.
            PckaikeiFreeeApi api = new PckaikeiFreeeApi("app", "secret", "urn:ietf:wg:oauth:2.0:oob") { RefreshToken = "rt-standin-office01" };
            int company = api.GetCompanies().companies[0].id;
            string file = Path.GetTempFileName();
            File.WriteAllText(file, api.DownloadCsv(api.RequestCsv(company, "csv", "2026-04-01", "2026-04-30").journals.id, company).csv_data, Encoding.GetEncoding("Shift_JIS"));
            PckaikeiShiwakeHenkanBatchGW batch = new PckaikeiShiwakeHenkanBatchGW();
            DataRow package = batch.GetKomonsakiPackage(ctx).Tables["KomonsakiPackage"].Rows[0];
            DataTable csv = batch.LoadCsvData(ctx, file, (int)package["TorikomiKaishiRowNumber"]).Tables[0];
            Assert.Equal((int)package["TorikomiFileColumnCount"], csv.Columns.Count);
            PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();
            DataTable result = batch.RunBatch(ctx, csv, new PckaikeiShiwakeQueryLogicGW().BuildShiwakeDataCollection(ctx, Freee), validator, null).Tables["EPAPShiwakeData"];

            Assert.False(validator.IsErrorExist);
            // Two rows for the two entries show that the header line before the start row was not
            // converted.
            Assert.Equal(2, result.Rows.Count);
            DataRow row = result.Rows[1];
            Assert.Equal(new object[] { "2026/04/15", "761", "3300", "111", "3300" },
                new[] { row["年月日"], row["借方勘定科目コード"], row["借方金額"], row["貸方勘定科目コード"], row["貸方金額"] });
        }
    }
}
