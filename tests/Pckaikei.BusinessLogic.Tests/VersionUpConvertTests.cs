/*
 * Runs the start-up version conversions against a live Pap05DB database for one test office and
 * checks the resulting rows. The test first clears the office's rows and copies the conversion
 * list from the Jalnorex00 office. It then seeds package, template and client code rows, with
 * duplicates that differ only in YosoKbn spacing. Finally it runs every listed conversion through
 * the gateways, as the top menu does, and checks the outcome.
 */
using System.Data;
using System.Data.SqlClient;
using Jalnorex.Ixvorio.Common.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>バージョンアップコンバート: 導入時のコンバート管理の行をトップメニューと同じく実行します。</summary>
    public class VersionUpConvertTests
    {
        private const string Office = "TestC27";

        private static object Sql(string sql)
        {
            // Each call opens its own connection, binds @J to the test office and returns the
            // first cell; that cell is null for DELETE and INSERT.
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                SqlCommand cmd = new SqlCommand(sql, con);
                cmd.Parameters.AddWithValue("@J", Office);
                return cmd.ExecuteScalar();
            }
        }

        [Fact]
        public void StartUpConversionBringsTheOlderLayoutToTheNew()
        {
            foreach (string table in new[] { "M_CmmPckaikeiPackageDef", "M_CmmPckaikeiHenkanDtlGenpon", "M_CmmPckaikeiHenkanDtl", "M_FwkConvertManagement" })
            {
                // Removing the office's earlier rows first lets the test be rerun on the same
                // database.
                Sql("DELETE FROM " + table + " WHERE JimushoID = @J");
            }
            // The copied conversions start with ConvertFlg 0, so they are listed as pending for
            // this office.
            Sql("INSERT INTO M_FwkConvertManagement (JimushoID, ConvertID, ConvertName, ConvertDllName, ConvertLogicClassName, ConvertMethodName, SubSystemID, SubSystemVersion, ConvertFlg, ConvertOrder) "
                + "SELECT @J, ConvertID, ConvertName, ConvertDllName, ConvertLogicClassName, ConvertMethodName, SubSystemID, SubSystemVersion, 0, ConvertOrder FROM M_FwkConvertManagement WHERE JimushoID = 'Jalnorex00'");
            Sql("INSERT INTO M_CmmPckaikeiPackageDef (JimushoID, PackageID, PackageName) VALUES (@J, 5, N'会計王11PRO'), (@J, 10, N'freee')");
            // These two rows differ only in the trailing spaces of YosoKbn ('2' versus '1  ').
            Sql("INSERT INTO M_CmmPckaikeiHenkanDtlGenpon (JimushoID, PackageID, HenkanCode, HenkanMotoCode, YosoKbn) VALUES (@J, 5, 1, '100', '2'), (@J, 5, 1, '100', '1  ')");
            Sql("INSERT INTO M_CmmPckaikeiHenkanDtl (JimushoID, NaibuID, PackageID, HenkanCode, HenkanMotoCode, YosoKbn) VALUES (@J, 7, 5, 1, '100', '1 '), (@J, 7, 5, 1, '100', '2'), (@J, 7, 10, 3, 'x', NULL)");

            UserContextData ctx = new UserContextData { JimushoID = Office };
            ctx.User.UserID = "c27";
            foreach (DataRow row in new CmmConvertManagementLogicGW().GetConvertManagementInfo(ctx).Tables["ConvertManagement"].Rows)
            {
                // Each conversion is run with its own DLL, class and method names taken from the
                // management row.
                new CmmConvertControlLogicGW().SetConvertControl(ctx, (int)row["ConvertID"], (string)row["ConvertDllName"], (string)row["ConvertLogicClassName"],
                    (string)row["ConvertMethodName"], (string)row["SubSystemID"], (int)row["SubSystemVersion"]);
            }

            // 001: the source code kept once, with its trimmed YosoKbn; package 5 renamed.
            foreach (string table in new[] { "M_CmmPckaikeiHenkanDtlGenpon", "M_CmmPckaikeiHenkanDtl" })
            {
                // "1/1" means one row remains per table and its YosoKbn is the trimmed '1'.
                Assert.Equal("1/1", Sql("SELECT MIN(YosoKbn) + '/' + CAST(COUNT(*) AS varchar) FROM " + table + " WHERE JimushoID = @J AND PackageID = 5"));
            }
            Assert.Equal("会計王11・11PRO", Sql("SELECT PackageName FROM M_CmmPckaikeiPackageDef WHERE JimushoID = @J AND PackageID = 5"));
            // 002: the 10% tax codes of package 10 in the templates and for the client that uses package 10.
            int added = (int)Sql("SELECT COUNT(*) FROM M_CmmPckaikeiHenkanDtlGenpon WHERE JimushoID = @J AND PackageID = 10");
            Assert.True(added > 0);
            // Client 7 must receive exactly as many package-10 rows, stamped by the conversion
            // user, as the templates gained.
            Assert.Equal(added, Sql("SELECT COUNT(*) FROM M_CmmPckaikeiHenkanDtl WHERE JimushoID = @J AND NaibuID = 7 AND PackageID = 10 AND LastUpdateUserID = 'Convert_Zai313'"));
            // After the run, the management list for the office has no rows left.
            Assert.Equal(0, new CmmConvertManagementLogicGW().GetConvertManagementInfo(ctx).Tables["ConvertManagement"].Rows.Count);
        }
    }
}
