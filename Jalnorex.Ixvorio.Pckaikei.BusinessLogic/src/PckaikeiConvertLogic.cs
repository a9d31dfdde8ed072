/*
 * Runs the two version-up conversion steps against the Pap05DB connection as one unit of work.
 */
using System.Data.SqlClient;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;

using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// PC会計のバージョンアップコンバートです。コンバート管理(M_FwkConvertManagement)の行が
    /// このクラスとメソッドを指し、トップメニューの起動時コンバートが実行します。
    /// </summary>
    public class PckaikeiConvertLogic : BusinessLogicBase
    {
        /// <summary>ConvertTo001、ConvertTo002 の順に1つのトランザクションで実行します。</summary>
        public void Convert(UserContextData userContext)
        {
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                con.Open();
                using (SqlTransaction tran = con.BeginTransaction())
                {
                    PckaikeiConvertDac dac = new PckaikeiConvertDac();
                    dac.ConvertTo001(userContext, con, tran);
                    dac.ConvertTo002(userContext, con, tran);
                    // Commit is reached only when both steps succeed. If either step throws,
                    // disposing the uncommitted transaction rolls back ConvertTo001's changes too.
                    tran.Commit();
                }
            }
        }
    }
}
