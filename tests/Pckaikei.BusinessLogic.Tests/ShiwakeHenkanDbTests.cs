/*
 * Tests the journal conversion gateways against Pap05DB for office TestH15. Each test first
 * deletes its own rows, so reruns start alike. The first test saves EPAP column definitions,
 * package 1501 with its client assignment, a mapping and an account conversion for client 915. It
 * converts a three-line Shift_JIS CSV and writes the good row back as CSV. The second seeds
 * template mapping for package 1502 and has client 934 take it. The third checks that a failed
 * package header insert leaves no details.
 */
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>Journal conversion through the gateways: a package, its mapping and account conversion saved for a client, then a CSV converted and saved.</summary>
    public class ShiwakeHenkanDbTests
    {
        private const string Office = "TestH15";
        private const int Package = 1501;
        /// <summary>
        /// Used both to write the input file and to read the output, so both sides use the same
        /// code page.
        /// </summary>
        private static readonly Encoding ShiftJis = Encoding.GetEncoding("shift_jis");

        private static void Sql(string sql)
        {
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                SqlCommand cmd = new SqlCommand(sql, con);
                cmd.Parameters.AddWithValue("@J", Office);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Counts office rows of package 1502 only; the where text is appended as raw SQL after
        /// AND.
        /// </summary>
        private static int Count(string table, string where)
        {
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                SqlCommand cmd = new SqlCommand("SELECT COUNT(*) FROM " + table + " WHERE JimushoID = @J AND PackageID = 1502 AND " + where, con);
                cmd.Parameters.AddWithValue("@J", Office);
                return (int)cmd.ExecuteScalar();
            }
        }

        /// <summary>
        /// A detail of package 1501 mapping EPAP column epapColumn to the given file column.
        /// </summary>
        private static PckaikeiShiwakeDtl Part(int epapColumn, int column)
        {
            return new PckaikeiShiwakeDtl(Package, epapColumn) { TorikomiFileColumnNumber = column };
        }

        [Fact]
        public void ClientCsvIsConvertedWithItsSavedMappingAndWritten()
        {
            foreach (string table in new[] { "EPAPShiwakeDataDef", "PackageDef", "PackageDefDtl", "KomonsakiPackage", "ShiwakeCol", "ShiwakeColDtl", "Henkan", "HenkanDtl" })
            {
                Sql("DELETE FROM M_CmmPckaikei" + table + " WHERE JimushoID = @J");
            }
            // Defines three EPAP journal columns, 3, 6 and 20; their names become the output
            // header compared in the last assertion.
            Sql("INSERT INTO M_CmmPckaikeiEPAPShiwakeDataDef (JimushoID, ShiwakeKbn, ColumnNumber, ColumnName, InputType, Type, LengthB) VALUES "
                + "(@J, 1, 3, N'年月日', 1, 3, 10), (@J, 1, 6, N'借方勘定科目コード', 1, 1, 10), (@J, 1, 20, N'借方金額', 1, 2, 15)");
            UserContextData ctx = new UserContextData { JimushoID = Office, SubSystemID = "Zai" };
            ctx.User.UserID = "h15";
            ctx.Komonsaki.NaibuID = 915;

            // Three file columns, with data from row 2 because row 1 of the input is its header.
            // SelectPackageDtl supplies the detail table's shape, which then gets one row.
            PckaikeiPackageDef package = new PckaikeiPackageDef(Package) { PackageName = "テスト会計", TorikomiFileColumnCount = 3, TorikomiKaishiRowNumber = 2 };
            package.DataSource = new PckaikeiPackageQueryLogicGW().SelectPackageDtl(ctx, Package).Tables[0];
            package.DataSource.Rows.Add("日付", 1);
            new PckaikeiPackageQueryLogicGW().InsertPackageAll(ctx, package);
            new PckaikeiKomonsakiPackageSelectLogicGW().InsertKomonsakiPckaikeiPackageID(ctx, Package);

            PckaikeiShiwakeDefCollection mapping = new PckaikeiShiwakeDefCollection(Package);
            // Format code "02" reads 20200401 as the 2020/04/01 of the first result.
            PckaikeiShiwakeDefDate date = new PckaikeiShiwakeDefDate(Package, 3) { DateFormat = "02" };
            date.DtlList.Add(Part(3, 1));
            PckaikeiShiwakeDefText kamoku = new PckaikeiShiwakeDefText(Package, 6) { IsHenkan = true, HenkanCode = 1 };
            kamoku.DtlList.Add(Part(6, 2));
            // With this rounding kind, 1000.5 becomes 1001 in the result.
            PckaikeiShiwakeDefNumber amount = new PckaikeiShiwakeDefNumber(Package, 20) { NumberMarumeKbn = PckaikeiConst.MarumeKbnShisyagonyu };
            amount.DtlList.Add(Part(20, 3));
            mapping.Add(date);
            mapping.Add(kamoku);
            mapping.Add(amount);
            new PckaikeiShiwakeQueryLogicGW().InsertShiwakeAll(ctx, mapping);

            // Conversion code 1 is the HenkanCode the account column uses. Source 100 becomes 111,
            // and 999 has no rule.
            PckaikeiHenkanDef henkan = new PckaikeiHenkanDef(Package, 1, "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
            henkan.DataSource = new DataTable();
            foreach (string c in new[] { "HenkanMotoCode", "HenkanMotoName", "EPAPCode", "EPAPName", "YosoKbn" }) henkan.DataSource.Columns.Add(c);
            henkan.DataSource.Rows.Add("100", "現金", "111", "現金", "1");
            new PckaikeiHenkanQueryLogicGW().InsertHenkanAll(ctx, henkan);

            PckaikeiShiwakeHenkanBatchGW batch = new PckaikeiShiwakeHenkanBatchGW();
            DataRow komonsaki = batch.GetKomonsakiPackage(ctx).Tables["KomonsakiPackage"].Rows[0];
            // Reading the start row back as 2 shows that the package saved above is the one
            // assigned to client 915.
            Assert.Equal(2, (int)komonsaki["TorikomiKaishiRowNumber"]);
            string input = Path.GetTempFileName(), output = Path.GetTempFileName();
            File.WriteAllText(input, "日付,科目,金額\r\n20200401,100,1000.5\r\n20200402,999,20\r\n", ShiftJis);
            // Start row 2 skips the header, leaving two data lines.
            DataTable csv = batch.LoadCsvData(ctx, input, 2).Tables[0];
            PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();
            DataTable result = batch.RunBatch(ctx, csv, new PckaikeiShiwakeQueryLogicGW().BuildShiwakeDataCollection(ctx, Package), validator, null)
                .Tables["EPAPShiwakeData"];

            Assert.Equal(new object[] { "2020/04/01", "111", "1001" }, result.Rows[0].ItemArray);
            // Only the 999 line fails. Its error targets row 1, the second row, which the result
            // still holds and which is removed before saving.
            Assert.Equal(1, validator.ErrorList.Rows.Count);
            Assert.Equal(1, ((PckaikeiShiwakeHenkanErrorData)validator.ErrorList.Rows[0][0]).Target.Row);
            result.Rows.RemoveAt(1);
            batch.SaveShiwakeCSV(ctx, result, output);
            // SaveShiwakeCSV writes the column names as the header and then each row,
            // comma-separated.
            Assert.Equal(new[] { "年月日,借方勘定科目コード,借方金額", "2020/04/01,111,1001" }, File.ReadAllLines(output, ShiftJis));
        }

        /// <summary>The client's package choice copies the office template mapping (INSERT ... (SELECT ...)); the template stays.</summary>
        [Fact]
        public void ClientTakesTheTemplateMappingAndTheTemplateStays()
        {
            // Both template and client tables are cleared for the package, so the counts of 1
            // below show one copy and one kept template row, not left-overs.
            foreach (string table in new[] { "ShiwakeColGenpon", "ShiwakeColDtlGenpon", "ShiwakeCol", "ShiwakeColDtl" })
            {
                Sql("DELETE FROM M_CmmPckaikei" + table + " WHERE JimushoID = @J AND PackageID = 1502");
            }
            Sql("INSERT INTO M_CmmPckaikeiShiwakeColGenpon (JimushoID, PackageID, EPAPShiwakeColumnNumber, DateColumnInputFormat) VALUES (@J, 1502, 3, '01')");
            Sql("INSERT INTO M_CmmPckaikeiShiwakeColDtlGenpon (JimushoID, PackageID, EPAPShiwakeColumnNumber, KetugoJunjo, KoteitiKbn, TorikomiFileColumnNumber) VALUES (@J, 1502, 3, 1, 1, 4)");
            UserContextData ctx = new UserContextData { JimushoID = Office, SubSystemID = "Zai" };
            ctx.User.UserID = "h15";
            ctx.Komonsaki.NaibuID = 934;

            // Copies for ctx's client only, keeping column 3, format '01' and file column 4 as
            // asserted below.
            new PckaikeiShiwakeQueryLogicGW().InyoTemplateShiwakeDataCollection(ctx, 1502);

            Assert.Equal(1, Count("M_CmmPckaikeiShiwakeCol", "NaibuID = 934 AND EPAPShiwakeColumnNumber = 3 AND DateColumnInputFormat = '01'"));
            Assert.Equal(1, Count("M_CmmPckaikeiShiwakeColDtl", "NaibuID = 934 AND TorikomiFileColumnNumber = 4"));
            Assert.Equal(1, Count("M_CmmPckaikeiShiwakeColGenpon", "EPAPShiwakeColumnNumber = 3"));
            Assert.Equal(1, Count("M_CmmPckaikeiShiwakeColDtlGenpon", "TorikomiFileColumnNumber = 4"));
        }

        /// <summary>A package whose header fails to be stored (its ID is taken) leaves none of its details stored.</summary>
        [Fact]
        public void PackageWhoseHeaderFailsLeavesNoDetails()
        {
            // Details go before the header. The header 1503 seeded next makes the package insert
            // below fail on a taken ID.
            Sql("DELETE FROM M_CmmPckaikeiPackageDefDtl WHERE JimushoID = @J AND PackageID = 1503");
            Sql("DELETE FROM M_CmmPckaikeiPackageDef WHERE JimushoID = @J AND PackageID = 1503");
            Sql("INSERT INTO M_CmmPckaikeiPackageDef (JimushoID, PackageID, PackageName) VALUES (@J, 1503, N'既存')");
            UserContextData ctx = new UserContextData { JimushoID = Office, SubSystemID = "Zai" };
            ctx.User.UserID = "h15";
            PckaikeiPackageDef package = new PckaikeiPackageDef(1503) { PackageName = "新規", TorikomiFileColumnCount = 1, TorikomiKaishiRowNumber = 1 };
            package.DataSource = new PckaikeiPackageQueryLogicGW().SelectPackageDtl(ctx, 1503).Tables[0];
            package.DataSource.Rows.Add("日付", 1);

            // Any exception will do; what matters is the detail count after it.
            Assert.ThrowsAny<System.Exception>(() => new PckaikeiPackageQueryLogicGW().InsertPackageAll(ctx, package));
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                SqlCommand cmd = new SqlCommand("SELECT COUNT(*) FROM M_CmmPckaikeiPackageDefDtl WHERE JimushoID = @J AND PackageID = 1503", con);
                cmd.Parameters.AddWithValue("@J", Office);
                Assert.Equal(0, (int)cmd.ExecuteScalar());
            }
            // Removes the seeded header. If an assertion fails first, the deletes at the start of
            // the next run clear it.
            Sql("DELETE FROM M_CmmPckaikeiPackageDef WHERE JimushoID = @J AND PackageID = 1503");
        }
    }
}
