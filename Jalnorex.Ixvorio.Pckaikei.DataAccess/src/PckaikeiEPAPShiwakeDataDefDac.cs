/*
 * Reads the column definitions for the user's JimushoID and a given ShiwakeKbn from
 * M_CmmPckaikeiEPAPShiwakeDataDef. GetAllData builds a parameterized query and passes it to the
 * inherited ExecSelect. Along with the query, it passes a delegate to
 * PckaikeiEPAPShiwakeDataDefDS, which supplies an empty DataSet holding one table named
 * "PckaikeiEPAPShiwakeDataDef".
 */
namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    using System;
    using System.Data;
    using System.Text;

    using Jalnorex.Ixvorio.Framework.Data;
    using Jalnorex.Ixvorio.Framework.DataAccess;
    using Jalnorex.Ixvorio.Framework.Library;
    using Jalnorex.Ixvorio.Pckaikei.Data;
    using static Jalnorex.Ixvorio.Pckaikei.Data.PckaikeiShiwakeDataProperty;

    /// <summary>
    /// M_CmmPckaikeiEPAPShiwakeDataDefデータアクセスクラスです
    /// </summary>
    [Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.3.0")]
    public class PckaikeiEPAPShiwakeDataDefDac : DacBase
    {
        /// <summary>
        /// PckaikeiEPAPShiwakeDataDefデータDAC
        /// </summary>
        public PckaikeiEPAPShiwakeDataDefDac()
        {
        }

        /// <summary>
        /// M_CmmPckaikeiEPAPShiwakeDataDefから仕訳データ定義を取得します
        /// </summary>
        /// <param name="userContext">ユーザー情報</param>
        /// <param name="kbn">仕訳区分</param>
        /// <returns>検索データテーブル</returns>
        public DataSet GetAllData(UserContextData userContext, ShiwakeKbn kbn)
        {
            ParameterCollection parameters = new ParameterCollection();

            StringBuilder sql = new StringBuilder();

            sql.Append("select ");
            sql.Append(" ColumnNumber ");
            sql.Append(",ColumnName ");
            sql.Append(",InputType ");
            sql.Append(",Type ");
            sql.Append(",LengthB ");
            sql.Append("from M_CmmPckaikeiEPAPShiwakeDataDef ");
            sql.Append("where JimushoID = @JimushoID ");
            sql.Append("and ShiwakeKbn = @ShiwakeKbn ");
            // Rows are sorted by ColumnNumber, so they come back in column-definition order.
            sql.Append("order by ColumnNumber asc ");

            parameters.Add("@JimushoID", userContext.JimushoID);
            // The enum is bound as its underlying int value, not as the enum type.
            parameters.Add("@ShiwakeKbn", (int)kbn);

            return this.ExecSelect(
                                    sql.ToString(),
                                    parameters,
                                    new GetDataSet(this.PckaikeiEPAPShiwakeDataDefDS),
                                    0);
        }

        /// <summary>
        /// PckaikeiEPAPShiwakeDataDefDataSetを返します
        /// </summary>
        /// <returns>データテーブルスキーマ定義されたデータセット</returns>
        private DataSet PckaikeiEPAPShiwakeDataDefDS()
        {
            DataSet returnDs = new DataSet();

            // Only the table name is set here; the table has no columns defined, so no schema
            // beyond the name is fixed by this method.
            returnDs.Tables.Add("PckaikeiEPAPShiwakeDataDef");

            DataSetUtil.SetCaseSensitive(returnDs, true);

            return returnDs;
        }
    }
}
