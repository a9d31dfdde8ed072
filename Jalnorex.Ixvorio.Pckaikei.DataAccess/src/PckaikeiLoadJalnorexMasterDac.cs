/*
 * Loads master rows from the M_Zai tables, the client department table and the Genpon tables, and
 * returns each set as a DataTable. Most queries alias their columns into one five-column shape and
 * fill it through CreateHenkanDataSet, so callers can treat every list alike. That shape is
 * HenkanMotoCode and HenkanMotoName as NULL VARCHAR placeholders, plus EPAPCode, EPAPName and
 * YosoKbn. Client tables are filtered by the context's JimushoID and Komonsaki.NaibuID, while the
 * Genpon, tax-rate and KamokuTaikei tables are read without that filter. Each method returns a
 * copy of the first table of the DataSet that ExecSelect produces, or a value taken from it, and
 * rethrows any failure as an E013 message naming the data.
 */
using System;
using System.Collections;
using System.Data;
using System.Text;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    /// <summary>
    /// E-PAP勘定科目情報登録ＤＡＣクラスです。
    /// </summary>
    [ClassVersion("1.3.0")]
    public class PckaikeiLoadJalnorexMasterDac : DacBase
    {
        #region コンストラクタ

        /// <summary>
        /// [PckaikeiLoadJalnorexMasterDac]クラスのインスタンスを初期化します。
        /// 継承元クラスのデフォルトコンストラクタを実行するだけです。
        /// </summary>
        public PckaikeiLoadJalnorexMasterDac()
        {
        }

        #endregion

        #region メソッド

        /// <summary>
        /// 勘定科目情報を取得填します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>勘定科目情報テーブル</returns>
        public DataTable SelectKanjoKamokuInfo(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            // Both parameters become entries here by name, so the rows are limited to the
            // JimushoID and NaibuID of the context.
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // 内部ID
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                // HenkanMotoCode and HenkanMotoName come back as typed NULL columns, so the table
                // has the shared five-column shape even though this query fills neither of them.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKanjoKamoku",                      // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "KamokuCode as EPAPCode",
                                "KamokuName as EPAPName",
                                "YosoKbn"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);
                PckaikeiDacUtil.AppendOrederBy(ref strSQL, new string[] { "KamokuCode" });

                // Copy() gives a new DataTable with the same schema and rows that belongs to no
                // DataSet, so the caller can add it to another DataSet or change it without
                // touching the one ExecSelect filled.
                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "勘定科目情報", "取得" }), ex);
            }

            // rtDataTable is still null only when an exception was thrown, and that path never
            // reaches this return, so a successful call always yields a table.
            return rtDataTable;
        }

        /// <summary>
        /// EPAP勘定科目原本情報を取得埴す。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="kamokutaikeNaibuID">科目体系内部ID</param>
        /// <returns>勘定科目情報テーブル</returns>
        public DataTable SelectEPAPKanjoKamokuGenpon(UserContextData userContext, int kamokutaikeNaibuID)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // 科目体系内部ID
                paramList.Add("@KamokuTaikeiNaibuID", kamokutaikeNaibuID);

                // The Genpon table is filtered only by the KamokuTaikeiNaibuID argument;
                // userContext is not used, so every client gets the same result for the same ID.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKanjoKamokuGenpon",                      // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "KamokuCode as EPAPCode",
                                "KamokuName as EPAPName",
                                "YosoKbn"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);
                PckaikeiDacUtil.AppendOrederBy(ref strSQL, new string[] { "KamokuCode" });

                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "勘定科目原本情報", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// 補助科目情報を取得填します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>補助勘定科目情報テーブル</returns>
        public DataTable SelectHojoKamokuInfo(UserContextData userContext)
        {
            DataTable rtDataTable = null;
            try
            {
                // The query is written by hand as a join of M_ZaiHojoKamoku (A) with
                // M_ZaiKanjoKamoku (B), and the numeric columns are cast to VARCHAR so that +
                // joins them as text.
                StringBuilder strSQL = new StringBuilder();
                strSQL.Append("SELECT ");
                strSQL.Append("CAST(NULL as VARCHAR) as HenkanMotoCode").Append(",");
                strSQL.Append("CAST(NULL as VARCHAR) as HenkanMotoName").Append(",");
                // EPAPCode joins the account code and the sub code with a hyphen: KamokuCode 100
                // with HojoCode 2 gives '100-2'.
                strSQL.Append("CAST(B.").Append("KamokuCode").Append(" as VARCHAR)").Append("+'-'+");
                strSQL.Append("CAST(A.").Append("HojoCode").Append(" as VARCHAR)").Append(" AS ").Append("EPAPCode").Append(",");
                // EPAPName is built the same way from the two names, so 'Cash' and 'Petty' give
                // 'Cash-Petty'.
                strSQL.Append("B.").Append("KamokuName").Append("+'-'+");
                strSQL.Append("A.").Append("HojoName").Append(" AS ").Append("EPAPName").Append(",");
                // In this query YosoKbn carries both the parent's YosoKbn and the HojoNaibuID:
                // YosoKbn 3 with HojoNaibuID 15 becomes '3-15', so a caller reading YosoKbn from
                // this table gets that composite string.
                strSQL.Append("CAST(B.").Append("YosoKbn").Append(" as VARCHAR)").Append("+'-'+");
                strSQL.Append("CAST(A.").Append("HojoNaibuID").Append(" as VARCHAR) AS ").Append("YosoKbn");
                strSQL.Append(" FROM ").Append("M_ZaiHojoKamoku").Append(" AS A ");
                strSQL.Append("INNER JOIN ").Append("M_ZaiKanjoKamoku").Append(" AS B ");
                // The join matches on JimushoID and NaibuID as well as KamokuNaibuID, so a
                // sub-account is only paired with an account belonging to the same client.
                strSQL.Append("ON A.").Append("KamokuNaibuID").Append(" = B.").Append("KamokuNaibuID").Append(" AND ");
                strSQL.Append("A.JimushoID = B.JimushoID AND A.NaibuID = B.NaibuID ");

                //パラメーター
                ParameterCollection paramList = new ParameterCollection();
                // 抽出条件
                strSQL.Append("WHERE ").Append("A.HojoCode <> ''");
                // Sub rows whose HojoCode is an empty string are left out, and the client filter
                // is applied to A's columns, which the join ties to B's.
                strSQL.Append(" AND ");
                strSQL.Append("A.JimushoID = @JimushoID AND A.NaibuID = @NaibuID");
                // The parameters are added after the text that names them; only their names have
                // to match the placeholders, so the order of these steps does not matter.
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                // Rows are sorted by internal IDs rather than by codes: first by KamokuNaibuID,
                // then by HojoNaibuID within each account.
                strSQL.Append(" ORDER BY A.").Append("KamokuNaibuID").Append(",").Append("A.").Append("HojoNaibuID");
                // 取得
                rtDataTable = ExecSelect(strSQL.ToString(), paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "補助科目情報", "取得" }), ex);
            }

            return rtDataTable;
        }


        /// <summary>
        /// 課税区分情報を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>課税区分情報テーブル</returns>
        public DataTable SelectKazeiKbn(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // 内部ID
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                // This table has no YosoKbn, so that column is a NULL placeholder; no ORDER BY is
                // added, so the database decides the row order.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKazeiKbn",                         // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "KazeiKbn as EPAPCode",
                                "ShiwakeKazeiName as EPAPName",
                                "CAST(NULL as VARCHAR) as YosoKbn"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);
                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "課税区分", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// EPAP課税区分原本情報を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>課税区分情報テーブル</returns>
        public DataTable SelectEPAPKazeiKbnGenpon(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // There is no WHERE clause and the parameter collection is empty, so every row of
                // M_ZaiKazeiKbnGenpon is returned and userContext is not used.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKazeiKbnGenpon",                         // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "KazeiKbn as EPAPCode",
                                "ShiwakeKazeiName as EPAPName",
                                "CAST(NULL as VARCHAR) as YosoKbn"});

                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "課税区分原本", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// 部門情報を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>部門情報情報テーブル</returns>
        public DataTable SelectBumonInfo(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // 内部ID
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmZaiKomonsakiBumonInfo",                         // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "BumonCode as EPAPCode",
                                "BumonName as EPAPName",
                                "CAST(NULL as VARCHAR) as YosoKbn"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);
                // This AND assumes that strSQL already holds the WHERE clause built from the two
                // entries above; a department is listed only when KyotsuhiBumon is 0 or 1.
                strSQL = string.Format("{0} AND {1} IN(0,1)", strSQL, "KyotsuhiBumon");
                // 部門は並び順で表示する
                strSQL = string.Format("{0} ORDER BY {1} ASC", strSQL, "SortNumber");

                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "部門情報", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// 確認マーク情報を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>確認マーク情報テーブル</returns>
        public DataTable SelectKakuninMarkInfo(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            try
            {
                paramList = new ParameterCollection();

                // 内部ID
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                // EPAPCode here is the internal KakuninMarkNaibuID rather than a code column, so
                // callers match marks by that internal ID.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKakuninMark",                         // テーブル項目名
                    new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "KakuninMarkNaibuID as EPAPCode",
                                "KakuninMarkName as EPAPName",
                                "CAST(NULL as VARCHAR) as YosoKbn"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);

                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "確認マーク", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// 税率区分を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>税率区分情報テーブル</returns>
        public DataTable SelectZeiritsuKbn(UserContextData userContext)
        {
            string strSQL = null;
            DataTable rtDataTable = null;

            try
            {
                // The tax-rate table is read without any client filter, and userContext is not
                // used.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiZeiritsu",                        // テーブル項目名
                new string[]{"CAST(NULL as VARCHAR) as HenkanMotoCode",
                                "CAST(NULL as VARCHAR) as HenkanMotoName",
                                "ZeiritsuKbn as EPAPCode",
                                "ZeiritsuName as EPAPName",
                                "CAST(NULL as VARCHAR) as YosoKbn"});

                // GROUP BY folds repeated ZeiritsuKbn/ZeiritsuName pairs into one row, so three
                // identical rows give one, while the same ZeiritsuKbn under two names gives two
                // rows. The NULL constants in the select list are accepted because they reference
                // no column.
                string groupByStr = " GROUP BY " + "ZeiritsuKbn" + ",";
                groupByStr += "ZeiritsuName";
                strSQL += groupByStr;
                //取得
                rtDataTable = ExecSelect(strSQL,
                new ParameterCollection(), new GetDataSet(PckaikeiDacUtil.CreateHenkanDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "税率区分", "取得" }), ex);
            }

            return rtDataTable;
        }

        /// <summary>
        /// 勘定科目内部IDを取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="yosoKbn">予測区分</param>
        /// <returns>勘定科目内部ID</returns>
        public int GetKamokuNaibuID(UserContextData userContext, object yosoKbn)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            Hashtable htWhere = new Hashtable();
            DataTable rtDataTable = null;

            int rtInt = 0;

            try
            {
                paramList = new ParameterCollection();

                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                // yosoKbn is added as the object the caller passed, so its runtime type decides
                // how the database compares it with the YosoKbn column.
                paramList.Add("@YosoKbn", yosoKbn);

                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKanjoKamoku",
                    new string[]{"KamokuNaibuID"});

                // 検索条件
                for (int index = 0; index < paramList.Length; index++)
                {
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);

                // The plain CreateDataSet is used here, matching the single KamokuNaibuID column,
                // instead of the five-column shape.
                rtDataTable = ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateDataSet), 0).Tables[0].Copy();

                // Rows[0] throws when no row matches, and Convert.ToInt32 throws on a DBNull
                // value; both reach the catch and come back as E013. With several matches the
                // first row is used, and with no ORDER BY the database decides which row is first.
                rtInt = Convert.ToInt32(rtDataTable.Rows[0]["KamokuNaibuID"]);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "勘定科目内部ID", "取得" }), ex);
            }
            return rtInt;
        }

        /// <summary>
        /// [PckaikeiLoadJalnorexMasterDac].[科目体系]の情報を取得する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <returns>科目体系</returns>
        public DataTable SelectKamokuTaikei(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;

            string strSQL = null;
            DataTable resultTable = null;

            try
            {
                paramList = new ParameterCollection();

                // Every M_ZaiKamokuTaikei row is read under its real column names rather than the
                // five-column shape, which is why CreateDataSet fills it; userContext is not used.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_ZaiKamokuTaikei",                 // テーブル項目名
                    new string[]{
                    "KamokuTaikeiName",                      // 科目体系名称
                    "KamokuTaikeiNaibuID"});         // 科目体系内部ID

                PckaikeiDacUtil.AppendOrederBy(ref strSQL, new string[] { "KamokuTaikeiNaibuID" });  // 科目体系内部ID

                // 取得
                resultTable = ExecSelect(strSQL,
                paramList, new GetDataSet(PckaikeiDacUtil.CreateDataSet), 0).Tables[0].Copy();
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "科目体系", "取得" }), ex);
            }

            return resultTable;
        }

        #endregion
    }
}
