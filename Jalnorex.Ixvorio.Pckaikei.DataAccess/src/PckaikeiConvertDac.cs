/*
 * Runs one-off SQL conversions on an office's PC accounting mapping tables, and every statement is
 * limited to userContext.JimushoID. ConvertTo001 trims YosoKbn in the two detail tables, deletes
 * HenkanCode 1 rows that duplicate a key, and renames package 5. ConvertTo002 either borrows or
 * creates a connection and transaction, then runs ConvertTo002_PackageDef and
 * ConvertTo002_HenkanDtl inside that one transaction. Those two steps rename packages 10 and 15
 * and seed new mapping rows. Both detail tables are handled in parallel:
 * M_CmmPckaikeiHenkanDtlGenpon has no NaibuID, while M_CmmPckaikeiHenkanDtl holds a copy per
 * NaibuID. Each public method returns the summed ExecUpdate results.
 */
using System;
using System.Data.SqlClient;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    /// <summary>
    /// PC会計Convert用Dc
    /// </summary>
    public class PckaikeiConvertDac : DacBase
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PckaikeiConvertDac()
        {
        }

        /// <summary>
        /// 会計王Ver11にコンバートする
        /// </summary>
        /// <param name="userContext">利用者情報</param>
        /// <param name="con">Connection</param>
        /// <param name="tran">Transaction</param>
        /// <returns>件数</returns>
        public int ConvertTo001(UserContextData userContext, SqlConnection con, SqlTransaction tran)
        {
            // Any failure in the statements below is rethrown wrapped in a generic Exception, with
            // the original kept as InnerException. This method performs no rollback itself, so
            // whether earlier statements persist depends on the caller's transaction or on
            // ExecUpdate.
            try
            {
                // Accumulates the value returned by every ExecUpdate call, across both tables and
                // all three phases.
                int cnt = 0;
                // Index order matters. mTables[0] is the table without NaibuID and mTables[1] the
                // one with it, and the DELETE step below formats each one differently by index.
                string[] mTables = { "M_CmmPckaikeiHenkanDtlGenpon", "M_CmmPckaikeiHenkanDtl" };

                ParameterCollection param = new ParameterCollection();
                // One parameter set is reused by every statement in this method, so @JimushoID is
                // the only parameter the SQL texts may reference.
                param.Add("@JimushoID", userContext.JimushoID);

                string strSQL = string.Empty;
                // The {0} placeholder is filled with each table name through string.Format,
                // because a table name cannot be passed as a SQL parameter.
                strSQL += "UPDATE {0} ";
                // RTRIM strips trailing blanks, so 'A  ' is stored as 'A'. This normalizes the
                // values before the duplicate step below takes MIN(YosoKbn) and compares against
                // it.
                strSQL += "SET   YosoKbn = RTRIM(YosoKbn) ";
                strSQL += "WHERE JimushoID = @JimushoID ";
                strSQL += "AND   HenkanCode=1 ";
                foreach (string mTable in mTables)
                {
                    // With no connection, the connection-less ExecUpdate overload is used.
                    // Otherwise the statement runs on the caller's connection with tran, which is
                    // passed on unchanged even when it is null.
                    if (con == null)
                    {
                        cnt += base.ExecUpdate(string.Format(strSQL, mTable), param, userContext.SubSystemVersion);
                    }
                    else
                    {
                        cnt += base.ExecUpdate(con, tran, string.Format(strSQL, mTable), param, userContext.SubSystemVersion);
                    }
                }

                //PackageIDが5 のときだけ、11と11PROの選択肢があるので。11と11PROの選択肢が出るように重複しているのを削除
                strSQL = string.Empty;
                // {0} receives the table name, {1} an extra grouping column and {2} an extra join
                // predicate. Rows of {0} are deleted by joining them to the derived table t1.
                strSQL += " DELETE {0} ";
                // t1 yields one row per key that occurs more than once. The key is PackageID,
                // HenkanCode and HenkanMotoCode (plus NaibuID for the main table), and each t1 row
                // carries the smallest YosoKbn of its group.
                strSQL += " FROM (";
                strSQL += "		SELECT ";
                strSQL += "			{1} ";
                strSQL += "			PackageID, ";
                strSQL += "			HenkanCode, ";
                strSQL += "			HenkanMotoCode, ";
                // MIN ignores NULL. A group whose YosoKbn values are all NULL yields NULL, and the
                // != test below is then never true, so nothing in that group is deleted.
                strSQL += "			MIN(YosoKbn) as YosoKbn ";
                strSQL += "		FROM {0} ";
                strSQL += "		WHERE ";
                strSQL += "			JimushoID=@JimushoID AND ";
                strSQL += "			HenkanCode=1 ";
                strSQL += "		GROUP BY ";
                strSQL += "			JimushoID, ";
                strSQL += "			{1} ";
                strSQL += "			PackageID, ";
                strSQL += "			HenkanCode, ";
                strSQL += "			HenkanMotoCode ";
                strSQL += "		HAVING ";
                // COUNT > 1 restricts the step to keys that appear more than once, so a key held
                // by a single row is never touched.
                strSQL += "			COUNT(HenkanMotoCode) > 1 ";
                strSQL += "	  ) as t1 ";
                strSQL += " WHERE ";
                strSQL += "	{0}.JimushoID = @JimushoID AND ";
                strSQL += "	{2} ";
                strSQL += "	{0}.PackageID = t1.PackageID AND ";
                strSQL += "	{0}.HenkanCode = t1.HenkanCode AND ";
                strSQL += "	{0}.HenkanMotoCode = t1.HenkanMotoCode AND ";
                // Keeps the rows equal to the minimum and deletes the rest. Example: one key with
                // YosoKbn '1', '2' and '2' gives MIN '1', so both '2' rows are deleted. If all
                // duplicates share the same YosoKbn, != is false and all of them stay. Rows with
                // NULL YosoKbn also stay, since a comparison with NULL is never true.
                strSQL += "	{0}.YosoKbn != t1.YosoKbn ";

                // The Genpon table has no NaibuID, so {1} and {2} are empty and duplicates are
                // counted across the whole office per key.
                var strSQLGenpon = string.Format(strSQL, mTables[0], "", "");
                if (con == null)
                {
                    cnt += base.ExecUpdate(strSQLGenpon, param, userContext.SubSystemVersion);
                }
                else
                {
                    cnt += base.ExecUpdate(con, tran, strSQLGenpon, param, userContext.SubSystemVersion);
                }

                // For the main table, NaibuID is added to the select list, the GROUP BY and the
                // join. Duplicates are therefore found within each NaibuID separately, and the
                // same key under two NaibuIDs is not a duplicate. The trailing comma and the
                // trailing AND keep the SQL valid against the fixed text that follows each
                // placeholder.
                var strSQLMain = string.Format(strSQL, mTables[1], "NaibuID,", mTables[1] + ".NaibuID = t1.NaibuID AND");
                if (con == null)
                {
                    cnt += base.ExecUpdate(strSQLMain, param, userContext.SubSystemVersion);
                }
                else
                {
                    cnt += base.ExecUpdate(con, tran, strSQLMain, param, userContext.SubSystemVersion);
                }

                //パッケージ名も11と11PROの選択肢が出るように昔は11PROと思われる。
                strSQL = string.Empty;
                // PackageID 5 and the name are literals; only @JimushoID comes from the parameter
                // set. Only this office's row changes, and running the statement again writes the
                // same name.
                strSQL += "UPDATE M_CmmPckaikeiPackageDef ";
                strSQL += "SET    PackageName = '会計王11・11PRO' ";
                strSQL += "WHERE  JimushoID = @JimushoID ";
                strSQL += "AND    PackageID = 5  ";
                if (con == null)
                {
                    cnt += base.ExecUpdate(strSQL, param, userContext.SubSystemVersion);
                }
                else
                {
                    cnt += base.ExecUpdate(con, tran, strSQL, param, userContext.SubSystemVersion);
                }

                return cnt;
            }
            catch (Exception ex)
            {
                // Uses the same message as ConvertTo002, so callers cannot tell which conversion
                // failed without reading InnerException.
                throw new Exception("PC会計のコンバートに失敗しました。", ex);
            }
        }

        /// <summary>
        /// 消費税10%対応にコンバートする
        /// </summary>
        /// <param name="userContext">利用者情報</param>
        /// <param name="con">Connection</param>
        /// <param name="tran">Transaction</param>
        /// <returns>件数</returns>
        public int ConvertTo002(UserContextData userContext, SqlConnection con, SqlTransaction tran)
        {
            // These flags record whether this method created con or tran. It commits, rolls back
            // and disposes only what it owns, and leaves caller-supplied objects to the caller.
            bool bCreateConnection = false;
            bool bCreateTransaction = false;
            int cnt = 0;

            try
            {
                if (con == null)
                {
                    bCreateConnection = true;
                    // Connection.Create receives a configuration key. The connection is opened
                    // here because SqlConnection.BeginTransaction below requires an open
                    // connection.
                    con = Connection.Create("Pap05DB");
                    con.Open();
                }

                // A caller may pass an open connection without a transaction. A transaction is
                // then begun on it and committed here, but the connection is not disposed because
                // bCreateConnection stays false.
                if (tran == null)
                {
                    bCreateTransaction = true;
                    tran = con.BeginTransaction();
                }

                // Both steps share con and tran. When this method owns the transaction, the
                // renames and the inserted rules commit together or roll back together.
                cnt += this.ConvertTo002_PackageDef(userContext, con, tran);
                cnt += this.ConvertTo002_HenkanDtl(userContext, con, tran);

                // A transaction supplied by the caller is not committed here; the caller decides
                // its outcome.
                if (bCreateTransaction)
                {
                    tran.Commit();
                }

                return cnt;
            }
            catch (Exception ex)
            {
                // bCreateTransaction is set before BeginTransaction runs. If BeginTransaction
                // throws, the flag is true while tran is still null, so the null check prevents a
                // second exception here.
                if (bCreateTransaction && tran != null)
                {
                    tran.Rollback();
                }
                throw new Exception("PC会計のコンバートに失敗しました。", ex);
            }
            finally
            {
                // Runs on both the success and the failure path, and disposes the transaction
                // before the connection it belongs to.
                if (bCreateTransaction && tran != null)
                {
                    tran.Dispose();
                }
                if (bCreateConnection && con != null)
                {
                    con.Dispose();
                }
            }
        }

        /// <summary>
        /// ConvertTo002（消費税10%対応の為のパッケージ修正）
        /// </summary>
        /// <param name="userContext">利用者情報</param>
        /// <param name="con">Connection</param>
        /// <param name="tran">Transaction</param>
        /// <returns>件数</returns>
        private int ConvertTo002_PackageDef(UserContextData userContext, SqlConnection con, SqlTransaction tran)
        {
            // One fixed SQL text is executed twice, with different parameter values each time.
            int updateCnt = 0;
            string sql = "";
            sql += "UPDATE	M_CmmPckaikeiPackageDef ";
            sql += "SET		PackageName = @PackageName ";
            sql += "WHERE	JimushoID = @JimushoID AND PackageID = @PackageID";

            ParameterCollection param = new ParameterCollection();
            param.Add("@JimushoID", userContext.JimushoID);
            // @PackageName and @PackageID are added without values and assigned before each
            // execution. The second assignment replaces the first, so the collection holds only
            // the last package's values.
            param.Add("@PackageName");
            param.Add("@PackageID");

            param["@PackageID"].Value = 10;
            param["@PackageName"].Value = "クラウド会計ソフトfreee 消費税10％対応版";
            // con and tran are passed straight to ExecUpdate, so this method relies on
            // ConvertTo002 having made both non-null.
            updateCnt += base.ExecUpdate(con, tran, sql, param, 0);

            // Only this office's rows with PackageID 10 or 15 change. If such a row is missing,
            // the UPDATE matches nothing and no row is added.
            param["@PackageID"].Value = 15;
            param["@PackageName"].Value = "STREAMED（ストリームド） 消費税10％対応版";
            updateCnt += base.ExecUpdate(con, tran, sql, param, 0);

            return updateCnt;
        }

        /// <summary>
        /// ConvertTo002（消費税10%対応の為の変換ルール登録）
        /// </summary>
        /// <param name="userContext">利用者情報</param>
        /// <param name="con">Connection</param>
        /// <param name="tran">Transaction</param>
        /// <returns>件数</returns>
        private int ConvertTo002_HenkanDtl(UserContextData userContext, SqlConnection con, SqlTransaction tran)
        {
            // The whole method is one SQL batch that declares a staging table, fills it and runs
            // two INSERT ... SELECT statements, sent in a single ExecUpdate call.
            int updateCnt = 0;
            string sql = "";
            // The table variable exists only for this batch, so no cleanup statement is needed.
            sql += "DECLARE @NewHenkanDtl TABLE(";
            sql += "	PackageID int,";
            sql += "	HenkanCode int,";
            // The text columns carry an explicit collation, so the staging data does not take the
            // database's default collation.
            sql += "	HenkanMotoCode varchar(255) COLLATE Japanese_BIN,";
            sql += "	HenkanMotoName varchar(255) COLLATE Japanese_BIN,";
            sql += "	EPAPCode varchar(255) COLLATE Japanese_BIN,";
            sql += "	EPAPName varchar(255) COLLATE Japanese_BIN) ";
            sql += "INSERT INTO @NewHenkanDtl ";
            // Columns are PackageID, HenkanCode, HenkanMotoCode, HenkanMotoName, EPAPCode and
            // EPAPName, and the source code and name are identical in every row. For PackageID 10
            // with HenkanCode 3, the 8%（軽） and 10% variants of a code share one target, e.g. both
            // 課売上一 rows go to '11'.
            sql += "VALUES	(10,3,'課税売上8%（軽）','課税売上8%（軽）','10','課税売上'),";
            sql += "		(10,3,'課税売上10%','課税売上10%','10','課税売上'),";
            sql += "		(10,3,'課売上一8%（軽）','課売上一8%（軽）','11','課税売上(第１種事業)'),";
            sql += "		(10,3,'課売上一10%','課売上一10%','11','課税売上(第１種事業)'),";
            sql += "		(10,3,'簡売一8%（軽）','簡売一8%（軽）','11','課税売上(第１種事業)'),";
            sql += "		(10,3,'簡売一10%','簡売一10%','11','課税売上(第１種事業)'),";
            sql += "		(10,3,'課売上二8%（軽）','課売上二8%（軽）','12','課税売上(第２種事業)'),";
            sql += "		(10,3,'課売上二10%','課売上二10%','12','課税売上(第２種事業)'),";
            sql += "		(10,3,'簡売二8%（軽）','簡売二8%（軽）','12','課税売上(第２種事業)'),";
            sql += "		(10,3,'簡売二10%','簡売二10%','12','課税売上(第２種事業)'),";
            sql += "		(10,3,'課売上三8%（軽）','課売上三8%（軽）','13','課税売上(第３種事業)'),";
            sql += "		(10,3,'課売上三10%','課売上三10%','13','課税売上(第３種事業)'),";
            sql += "		(10,3,'簡売三8%（軽）','簡売三8%（軽）','13','課税売上(第３種事業)'),";
            sql += "		(10,3,'簡売三10%','簡売三10%','13','課税売上(第３種事業)'),";
            sql += "		(10,3,'課売上四8%（軽）','課売上四8%（軽）','14','課税売上(第４種事業)'),";
            sql += "		(10,3,'課売上四10%','課売上四10%','14','課税売上(第４種事業)'),";
            sql += "		(10,3,'簡売四8%（軽）','簡売四8%（軽）','14','課税売上(第４種事業)'),";
            sql += "		(10,3,'簡売四10%','簡売四10%','14','課税売上(第４種事業)'),";
            sql += "		(10,3,'課売上五8%（軽）','課売上五8%（軽）','15','課税売上(第５種事業)'),";
            sql += "		(10,3,'課売上五10%','課売上五10%','15','課税売上(第５種事業)'),";
            sql += "		(10,3,'簡売五8%（軽）','簡売五8%（軽）','15','課税売上(第５種事業)'),";
            sql += "		(10,3,'簡売五10%','簡売五10%','15','課税売上(第５種事業)'),";
            sql += "		(10,3,'課売上六8%（軽）','課売上六8%（軽）','16','課税売上(第６種事業)'),";
            sql += "		(10,3,'課売上六10%','課売上六10%','16','課税売上(第６種事業)'),";
            sql += "		(10,3,'簡売六8%（軽）','簡売六8%（軽）','16','課税売上(第６種事業)'),";
            sql += "		(10,3,'簡売六10%','簡売六10%','16','課税売上(第６種事業)'),";
            sql += "		(10,3,'課税売返8%（軽）','課税売返8%（軽）','20','対価の返還(課税売上)'),";
            sql += "		(10,3,'課税売返10%','課税売返10%','20','対価の返還(課税売上)'),";
            sql += "		(10,3,'課売返一8%（軽）','課売返一8%（軽）','21','対価の返還(第１種事業売上)'),";
            sql += "		(10,3,'課売返一10%','課売返一10%','21','対価の返還(第１種事業売上)'),";
            sql += "		(10,3,'簡返一8%（軽）','簡返一8%（軽）','21','対価の返還(第１種事業売上)'),";
            sql += "		(10,3,'簡返一10%','簡返一10%','21','対価の返還(第１種事業売上)'),";
            sql += "		(10,3,'課売返二8%（軽）','課売返二8%（軽）','22','対価の返還(第２種事業売上)'),";
            sql += "		(10,3,'課売返二10%','課売返二10%','22','対価の返還(第２種事業売上)'),";
            sql += "		(10,3,'簡返二8%（軽）','簡返二8%（軽）','22','対価の返還(第２種事業売上)'),";
            sql += "		(10,3,'簡返二10%','簡返二10%','22','対価の返還(第２種事業売上)'),";
            sql += "		(10,3,'課売返三8%（軽）','課売返三8%（軽）','23','対価の返還(第３種事業売上)'),";
            sql += "		(10,3,'課売返三10%','課売返三10%','23','対価の返還(第３種事業売上)'),";
            sql += "		(10,3,'簡返三8%（軽）','簡返三8%（軽）','23','対価の返還(第３種事業売上)'),";
            sql += "		(10,3,'簡返三10%','簡返三10%','23','対価の返還(第３種事業売上)'),";
            sql += "		(10,3,'課売返四8%（軽）','課売返四8%（軽）','24','対価の返還(第４種事業売上)'),";
            sql += "		(10,3,'課売返四10%','課売返四10%','24','対価の返還(第４種事業売上)'),";
            sql += "		(10,3,'簡返四8%（軽）','簡返四8%（軽）','24','対価の返還(第４種事業売上)'),";
            sql += "		(10,3,'簡返四10%','簡返四10%','24','対価の返還(第４種事業売上)'),";
            sql += "		(10,3,'課売返五8%（軽）','課売返五8%（軽）','25','対価の返還(第５種事業売上)'),";
            sql += "		(10,3,'課売返五10%','課売返五10%','25','対価の返還(第５種事業売上)'),";
            sql += "		(10,3,'簡返五8%（軽）','簡返五8%（軽）','25','対価の返還(第５種事業売上)'),";
            sql += "		(10,3,'簡返五10%','簡返五10%','25','対価の返還(第５種事業売上)'),";
            sql += "		(10,3,'課売返六8%（軽）','課売返六8%（軽）','26','対価の返還(第６種事業売上)'),";
            sql += "		(10,3,'課売返六10%','課売返六10%','26','対価の返還(第６種事業売上)'),";
            sql += "		(10,3,'簡返六8%（軽）','簡返六8%（軽）','26','対価の返還(第６種事業売上)'),";
            sql += "		(10,3,'簡返六10%','簡返六10%','26','対価の返還(第６種事業売上)'),";
            sql += "		(10,3,'有価譲渡8%（軽）','有価譲渡8%（軽）','36','有価証券等の譲渡'),";
            sql += "		(10,3,'有価譲渡10%','有価譲渡10%','36','有価証券等の譲渡'),";
            sql += "		(10,3,'課税売回8%（軽）','課税売回8%（軽）','37','課税売上に係る貸倒れ回収'),";
            sql += "		(10,3,'課税売回10%','課税売回10%','37','課税売上に係る貸倒れ回収'),";
            sql += "		(10,3,'課対仕入8%（軽）','課対仕入8%（軽）','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(10,3,'課対仕入10%','課対仕入10%','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(10,3,'課対仕返8%（軽）','課対仕返8%（軽）','41','対価の返還(課税売上に係る仕入)'),";
            sql += "		(10,3,'課対仕返10%','課対仕返10%','41','対価の返還(課税売上に係る仕入)'),";
            sql += "		(10,3,'課対輸税8%（軽）','課対輸税8%（軽）','45','課税貨物(課税売上に係る課税貨物)'),";
            sql += "		(10,3,'課対輸税10%','課対輸税10%','45','課税貨物(課税売上に係る課税貨物)'),";
            sql += "		(10,3,'非対仕入8%（軽）','非対仕入8%（軽）','50','課税仕入(非課税売上に係る仕入)'),";
            sql += "		(10,3,'非対仕入10%','非対仕入10%','50','課税仕入(非課税売上に係る仕入)'),";
            sql += "		(10,3,'非対仕返8%（軽）','非対仕返8%（軽）','51','対価の返還(非課税売上に係る仕入)'),";
            sql += "		(10,3,'非対仕返10%','非対仕返10%','51','対価の返還(非課税売上に係る仕入)'),";
            sql += "		(10,3,'非対輸税8%（軽）','非対輸税8%（軽）','55','課税貨物(非課税売上に係る課税貨物)'),";
            sql += "		(10,3,'非対輸税10%','非対輸税10%','55','課税貨物(非課税売上に係る課税貨物)'),";
            sql += "		(10,3,'共対仕入8%（軽）','共対仕入8%（軽）','60','課税仕入(課税・非課税売上共通仕入)'),";
            sql += "		(10,3,'共対仕入10%','共対仕入10%','60','課税仕入(課税・非課税売上共通仕入)'),";
            sql += "		(10,3,'共対仕返8%（軽）','共対仕返8%（軽）','61','対価の返還(課税・非課税売上共通仕入)'),";
            sql += "		(10,3,'共対仕返10%','共対仕返10%','61','対価の返還(課税・非課税売上共通仕入)'),";
            sql += "		(10,3,'共対輸税8%（軽）','共対輸税8%（軽）','65','課税貨物(課税・非課税売上共通課税貨物)'),";
            sql += "		(10,3,'共対輸税10%','共対輸税10%','65','課税貨物(課税・非課税売上共通課税貨物)'),";
            sql += "		(10,3,'課税売倒8%（軽）','課税売倒8%（軽）','70','課税売上に係る貸倒損失'),";
            sql += "		(10,3,'課税売倒10%','課税売倒10%','70','課税売上に係る貸倒損失'),";
            sql += "		(10,3,'地消貨割8%（軽）','地消貨割8%（軽）','47','課税売上に係る課税貨物 地方消費税'),";
            sql += "		(10,3,'地消貨割10%','地消貨割10%','47','課税売上に係る課税貨物 地方消費税'),";
            sql += "		(10,3,'課税8%（軽）','課税8%（軽）','99','未確定'),";
            sql += "		(10,3,'課税10%','課税10%','99','未確定'),";
            // '非資輸出' appears only under HenkanCode 3 and has no HenkanCode 6 row.
            sql += "		(10,3,'非資輸出','非資輸出','33','対価の返還(非課税輸出)'),";
            // Under HenkanCode 6 for PackageID 10, every 8%（軽） code maps to '4' (軽8.00%) and every
            // 10% code to '5' (10.00%).
            sql += "		(10,6,'課税売上8%（軽）','課税売上8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課税売上10%','課税売上10%','5','10.00%'),";
            sql += "		(10,6,'課売上一8%（軽）','課売上一8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上一10%','課売上一10%','5','10.00%'),";
            sql += "		(10,6,'簡売一8%（軽）','簡売一8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売一10%','簡売一10%','5','10.00%'),";
            sql += "		(10,6,'課売上二8%（軽）','課売上二8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上二10%','課売上二10%','5','10.00%'),";
            sql += "		(10,6,'簡売二8%（軽）','簡売二8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売二10%','簡売二10%','5','10.00%'),";
            sql += "		(10,6,'課売上三8%（軽）','課売上三8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上三10%','課売上三10%','5','10.00%'),";
            sql += "		(10,6,'簡売三8%（軽）','簡売三8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売三10%','簡売三10%','5','10.00%'),";
            sql += "		(10,6,'課売上四8%（軽）','課売上四8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上四10%','課売上四10%','5','10.00%'),";
            sql += "		(10,6,'簡売四8%（軽）','簡売四8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売四10%','簡売四10%','5','10.00%'),";
            sql += "		(10,6,'課売上五8%（軽）','課売上五8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上五10%','課売上五10%','5','10.00%'),";
            sql += "		(10,6,'簡売五8%（軽）','簡売五8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売五10%','簡売五10%','5','10.00%'),";
            sql += "		(10,6,'課売上六8%（軽）','課売上六8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売上六10%','課売上六10%','5','10.00%'),";
            sql += "		(10,6,'簡売六8%（軽）','簡売六8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡売六10%','簡売六10%','5','10.00%'),";
            sql += "		(10,6,'課税売返8%（軽）','課税売返8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課税売返10%','課税売返10%','5','10.00%'),";
            sql += "		(10,6,'課売返一8%（軽）','課売返一8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返一10%','課売返一10%','5','10.00%'),";
            sql += "		(10,6,'簡返一8%（軽）','簡返一8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返一10%','簡返一10%','5','10.00%'),";
            sql += "		(10,6,'課売返二8%（軽）','課売返二8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返二10%','課売返二10%','5','10.00%'),";
            sql += "		(10,6,'簡返二8%（軽）','簡返二8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返二10%','簡返二10%','5','10.00%'),";
            sql += "		(10,6,'課売返三8%（軽）','課売返三8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返三10%','課売返三10%','5','10.00%'),";
            sql += "		(10,6,'簡返三8%（軽）','簡返三8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返三10%','簡返三10%','5','10.00%'),";
            sql += "		(10,6,'課売返四8%（軽）','課売返四8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返四10%','課売返四10%','5','10.00%'),";
            sql += "		(10,6,'簡返四8%（軽）','簡返四8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返四10%','簡返四10%','5','10.00%'),";
            sql += "		(10,6,'課売返五8%（軽）','課売返五8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返五10%','課売返五10%','5','10.00%'),";
            sql += "		(10,6,'簡返五8%（軽）','簡返五8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返五10%','簡返五10%','5','10.00%'),";
            sql += "		(10,6,'課売返六8%（軽）','課売返六8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課売返六10%','課売返六10%','5','10.00%'),";
            sql += "		(10,6,'簡返六8%（軽）','簡返六8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'簡返六10%','簡返六10%','5','10.00%'),";
            sql += "		(10,6,'有価譲渡8%（軽）','有価譲渡8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'有価譲渡10%','有価譲渡10%','5','10.00%'),";
            sql += "		(10,6,'課税売回8%（軽）','課税売回8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課税売回10%','課税売回10%','5','10.00%'),";
            sql += "		(10,6,'課対仕入8%（軽）','課対仕入8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課対仕入10%','課対仕入10%','5','10.00%'),";
            sql += "		(10,6,'課対仕返8%（軽）','課対仕返8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課対仕返10%','課対仕返10%','5','10.00%'),";
            sql += "		(10,6,'課対輸税8%（軽）','課対輸税8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課対輸税10%','課対輸税10%','5','10.00%'),";
            sql += "		(10,6,'非対仕入8%（軽）','非対仕入8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'非対仕入10%','非対仕入10%','5','10.00%'),";
            sql += "		(10,6,'非対仕返8%（軽）','非対仕返8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'非対仕返10%','非対仕返10%','5','10.00%'),";
            sql += "		(10,6,'非対輸税8%（軽）','非対輸税8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'非対輸税10%','非対輸税10%','5','10.00%'),";
            sql += "		(10,6,'共対仕入8%（軽）','共対仕入8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'共対仕入10%','共対仕入10%','5','10.00%'),";
            sql += "		(10,6,'共対仕返8%（軽）','共対仕返8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'共対仕返10%','共対仕返10%','5','10.00%'),";
            sql += "		(10,6,'共対輸税8%（軽）','共対輸税8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'共対輸税10%','共対輸税10%','5','10.00%'),";
            sql += "		(10,6,'課税売倒8%（軽）','課税売倒8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課税売倒10%','課税売倒10%','5','10.00%'),";
            sql += "		(10,6,'地消貨割8%（軽）','地消貨割8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'地消貨割10%','地消貨割10%','5','10.00%'),";
            sql += "		(10,6,'課税8%（軽）','課税8%（軽）','4','軽8.00%'),";
            sql += "		(10,6,'課税10%','課税10%','5','10.00%'),";
            // PackageID 15 rows cover the 内, 外, 別 and 込 variants of reduced 8% codes. Under
            // HenkanCode 3 they map by category to '10', '40' or '70'.
            sql += "		(15,3,'課税売上内軽減8%','課税売上内軽減8%','10','課税売上'),";
            sql += "		(15,3,'課税売上外軽減8%','課税売上外軽減8%','10','課税売上'),";
            sql += "		(15,3,'課税売上別軽減8%','課税売上別軽減8%','10','課税売上'),";
            sql += "		(15,3,'課税売上込軽減8%','課税売上込軽減8%','10','課税売上'),";
            sql += "		(15,3,'課対仕入内軽減8%','課対仕入内軽減8%','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(15,3,'課対仕入外軽減8%','課対仕入外軽減8%','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(15,3,'課対仕入別軽減8%','課対仕入別軽減8%','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(15,3,'課対仕入込軽減8%','課対仕入込軽減8%','40','課税仕入(課税売上に係る仕入)'),";
            sql += "		(15,3,'課税売倒内軽減8%','課税売倒内軽減8%','70','課税売上に係る貸倒損失'),";
            sql += "		(15,3,'課税売倒外軽減8%','課税売倒外軽減8%','70','課税売上に係る貸倒損失'),";
            sql += "		(15,3,'課税売倒別軽減8%','課税売倒別軽減8%','70','課税売上に係る貸倒損失'),";
            sql += "		(15,3,'課税売倒込軽減8%','課税売倒込軽減8%','70','課税売上に係る貸倒損失'),";
            // Under HenkanCode 5, the 別 variants map to '1' (税抜き方式) and the 内, 外 and 込 variants to
            // '2' (税込み方式).
            sql += "		(15,5,'課税売上内軽減8%','課税売上内軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課税売上外軽減8%','課税売上外軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課税売上別軽減8%','課税売上別軽減8%','1','税抜き方式'),";
            sql += "		(15,5,'課税売上込軽減8%','課税売上込軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課税売倒内軽減8%','課税売倒内軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課税売倒外軽減8%','課税売倒外軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課税売倒別軽減8%','課税売倒別軽減8%','1','税抜き方式'),";
            sql += "		(15,5,'課税売倒込軽減8%','課税売倒込軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課対仕入内軽減8%','課対仕入内軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課対仕入外軽減8%','課対仕入外軽減8%','2','税込み方式'),";
            sql += "		(15,5,'課対仕入別軽減8%','課対仕入別軽減8%','1','税抜き方式'),";
            sql += "		(15,5,'課対仕入込軽減8%','課対仕入込軽減8%','2','税込み方式'),";
            // Under HenkanCode 6, every PackageID 15 code maps to '4' (軽8.00%).
            sql += "		(15,6,'課対仕入内軽減8%','課対仕入内軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課対仕入外軽減8%','課対仕入外軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課対仕入別軽減8%','課対仕入別軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課対仕入込軽減8%','課対仕入込軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売上内軽減8%','課税売上内軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売上外軽減8%','課税売上外軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売上別軽減8%','課税売上別軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売上込軽減8%','課税売上込軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売倒内軽減8%','課税売倒内軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売倒外軽減8%','課税売倒外軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売倒別軽減8%','課税売倒別軽減8%','4','軽8.00%'),";
            sql += "		(15,6,'課税売倒込軽減8%','課税売倒込軽減8%','4','軽8.00%') ";
            // Copies each staging row into the office's Genpon table with YosoKbn null, a fixed
            // LastUpdateUserID and the server's current time.
            sql += "INSERT INTO M_CmmPckaikeiHenkanDtlGenpon ";
            sql += "	(JimushoID,PackageID,HenkanCode,HenkanMotoCode,HenkanMotoName,EPAPCode,EPAPName,YosoKbn,LastUpdateUserID,LastUpdateTime) ";
            sql += "		SELECT	@JimushoID AS JimushoID, ";
            sql += "				t1.PackageID AS PackageID, ";
            sql += "				t1.HenkanCode AS HenkanCode, ";
            sql += "				t1.HenkanMotoCode AS HenkanMotoCode, ";
            sql += "				t1.HenkanMotoName AS HenkanMotoName, ";
            sql += "				t1.EPAPCode AS EPAPCode, ";
            sql += "				t1.EPAPName AS EPAPName, ";
            sql += "				null AS YosoKbn, ";
            sql += "				'Convert_Zai313' AS LastUpdateUserID, ";
            sql += "				CURRENT_TIMESTAMP AS LastUpdateTime";
            sql += "		FROM	@NewHenkanDtl AS T1 ";
            // A row is skipped when the office already has the same PackageID, HenkanCode and
            // HenkanMotoCode. A rerun therefore adds nothing, and existing mappings keep their
            // values.
            sql += "		WHERE	NOT EXISTS (SELECT * FROM M_CmmPckaikeiHenkanDtlGenpon ";
            sql += "							WHERE	JimushoID = @JimushoID AND";
            sql += "									PackageID = t1.PackageID AND";
            sql += "									HenkanCode = t1.HenkanCode AND";
            sql += "									HenkanMotoCode = t1.HenkanMotoCode)";
            // Inserts one copy of each staging row per NaibuID that already uses the row's package
            // in the main table.
            sql += "INSERT INTO M_CmmPckaikeiHenkanDtl ";
            sql += "	(JimushoID,NaibuID,PackageID,HenkanCode,HenkanMotoCode,HenkanMotoName,EPAPCode,EPAPName,YosoKbn,LastUpdateUserID,LastUpdateTime) ";
            sql += "		SELECT	@JimushoID AS JimushoID, ";
            sql += "				t3.NaibuID AS NaibuID,";
            sql += "				t3.PackageID AS PackageID, ";
            sql += "				t3.HenkanCode AS HenkanCode, ";
            sql += "				t3.HenkanMotoCode AS HenkanMotoCode, ";
            sql += "				t3.HenkanMotoName AS HenkanMotoName, ";
            sql += "				t3.EPAPCode AS EPAPCode, ";
            sql += "				t3.EPAPName AS EPAPName, ";
            sql += "				null AS YosoKbn, ";
            sql += "				'Convert_Zai313' AS LastUpdateUserID, ";
            sql += "				CURRENT_TIMESTAMP AS LastUpdateTime";
            sql += "		FROM (	SELECT	*";
            sql += "				FROM @NewHenkanDtl AS t1";
            // t2 lists each distinct JimushoID, NaibuID and PackageID in the main table. PackageID
            // is renamed packageID2 so that SELECT * in t3 does not yield two PackageID columns,
            // which a derived table does not allow.
            sql += "				INNER JOIN (SELECT JimushoID, NaibuID, PackageID AS packageID2 FROM M_CmmPckaikeiHenkanDtl";
            sql += "							GROUP BY JimushoID, NaibuID, PackageID) AS t2 ON ";
            // Example: NaibuIDs 1 and 2 hold package 10 rows and NaibuID 3 holds only package 15
            // rows. The package 10 staging rows go to 1 and 2, and the package 15 rows go to 3. A
            // NaibuID with neither package gets nothing.
            sql += "					t2.JimushoID = @JimushoID AND t2.packageID2 = t1.PackageID) AS t3";
            // NaibuID is part of this check, so a rule already present under one NaibuID does not
            // block its insertion under another.
            sql += "		WHERE	NOT EXISTS (SELECT * FROM M_CmmPckaikeiHenkanDtl AS t4";
            sql += "							WHERE	JimushoID = @JimushoID AND";
            sql += "									NaibuID = t3.NaibuID AND";
            sql += "									PackageID = t3.PackageID AND";
            sql += "									HenkanCode = t3.HenkanCode AND";
            sql += "									HenkanMotoCode = t3.HenkanMotoCode)";

            // @JimushoID is the only parameter; every other value in the batch is a literal.
            ParameterCollection param = new ParameterCollection();
            param.Add("@JimushoID", userContext.JimushoID);
            updateCnt += base.ExecUpdate(con, tran, sql, param, 0);
            return updateCnt;
        }
    }
}
