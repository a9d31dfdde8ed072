/*
 * Reads, adds, changes and removes rows of M_CmmPckaikeiKomonsakiPackage, which ties the client
 * given by the user context's Komonsaki.NaibuID to a PackageID. Each method fills a
 * ParameterCollection and has PckaikeiDacUtil build the SQL text from the table and column names.
 * The same parameters are then turned into WHERE entries or column lists, so the SQL text and its
 * parameters match by name. The select, insert, update and delete methods wrap any failure in an
 * E013 exception that names the operation and keeps the cause as InnerException, including their
 * own duplicate and missing-row checks. The two bool checks let exceptions through unchanged.
 */
#region using句

using System;
using System.Collections;
using System.Data;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Pckaikei.Data;

#endregion

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    /// <summary>
    ///  顧問先パッケージダックを提供します。
    /// </summary>
    public class PckaikeiKomonsakiPackageDac : PckaikeiDataAccessBase
    {
        /// <summary>
        /// インスタンスを初期化します。
        /// </summary>
        public PckaikeiKomonsakiPackageDac()
            : base()
        { }

        /// <summary>
        /// データベースから顧問先パッケージデータを取得します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <returns>パッケージデータ</returns>
        public DataSet SelectKomonsakiPackage(UserContextData userContext)
        {
            //　パラメーターリスト
            ParameterCollection paramList = null;
            string strSQL = null;
            // Maps each parameter name to its value, and AppendWhererQuery turns these entries
            // into the WHERE clause, so the query is limited to the current client's NaibuID.
            Hashtable htWhere = new Hashtable();
            try
            {
                paramList = new ParameterCollection();
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                // Only the PackageID column is read; inserts made through this class refuse a
                // second row per NaibuID, so the result normally holds one row or none.
                strSQL = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiKomonsakiPackage", new string[] { "PackageID" });
                for (int index = 0; index < paramList.Length; index++)
                {
                    // A Hashtable key can be added only once, so every parameter here needs a
                    // distinct name or Add throws, which the catch below reports as E013.
                    htWhere.Add(paramList[index].ParameterName, paramList[index].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, htWhere);
                // The whole DataSet from ExecSelect is returned as it is, with no table copied out
                // of it.
                return ExecSelect(strSQL, paramList, new GetDataSet(PckaikeiDacUtil.CreateDataSet), 0);
            }
            catch (Exception ex)
            {
                // Any failure, including a null Komonsaki in the context, reaches the caller as
                // this E013 message with the original exception kept as InnerException.
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "顧問先パッケージ情報", "取得" }), ex);
            }
        }

        /// <summary>
        /// データベースにパッケージデータを登録します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <param name="packageID">パッケージID</param>
        public void InsertKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            try
            {
                ParameterCollection paramList = new ParameterCollection();
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

                // Only the client's NaibuID is checked, so a second package for the same client is
                // refused with E008, and that exception is itself caught below and rethrown as
                // E013 with E008 inside.
                if (ExistRecord("M_CmmPckaikeiKomonsakiPackage", paramList))
                {
                    throw new Exception(PckaikeiMessage.Message("E008", new string[] { "顧問先パッケージ情報" }));
                }
                // The key parameter comes first and the data parameters after it, so the order of
                // these Add calls fixes the column order of the INSERT.
                paramList.Add("@JimushoID", userContext.JimushoID);
                paramList.Add("@PackageID", packageID);
                paramList.Add("@LastUpdateUserID", userContext.User.UserID);
                paramList.Add("@LastUpdateTime", DateTime.Now);

                // The column list is copied from the parameter names, @ prefix included, so the
                // INSERT names exactly the five values added above, in the same order.
                string[] columnNames = new string[paramList.Length];
                for (int index = 0; index < paramList.Length; index++)
                {
                    columnNames[index] = paramList[index].ParameterName;
                }
                string strSQL = PckaikeiDacUtil.MakeSimpleInsertQuery("M_CmmPckaikeiKomonsakiPackage", columnNames);
                ExecInsert(strSQL, paramList);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "顧問先パッケージ情報", "登録" }), ex);
            }
        }

        /// <summary>
        /// データベースのパッケージデータを更新します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <param name="packageID">パッケージID</param>
        public void UpdateKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            try
            {
                ParameterCollection paramList = new ParameterCollection();
                // Only these three parameters become SET columns; @NaibuID is added after the list
                // is built, so it goes into the WHERE clause instead.
                paramList.Add("@PackageID", packageID);
                paramList.Add("@LastUpdateUserID", userContext.User.UserID);
                paramList.Add("@LastUpdateTime", DateTime.Now);

                string[] updateColumnNames = new string[paramList.Length];
                for (int index = 0; index < paramList.Length; index++)
                {
                    updateColumnNames[index] = paramList[index].ParameterName;
                }

                string strSQL = PckaikeiDacUtil.MakeSimpleUpdateQuery("M_CmmPckaikeiKomonsakiPackage", updateColumnNames);

                Hashtable whereColumns = new Hashtable();
                // Length - 1 indexes the entry just added, so the WHERE holds only @NaibuID and
                // the update touches only this client's row.
                paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                whereColumns.Add(paramList[paramList.Length - 1].ParameterName, paramList[paramList.Length - 1].Value);
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, whereColumns);
                // The UPDATE text is run through ExecInsert with all four parameters: the three
                // SET values and the NaibuID key.
                ExecInsert(strSQL, paramList);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "顧問先パッケージ情報", "更新" }), ex);
            }
        }

        /// <summary>
        /// データベースから顧問先パッケージデータを削除します。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <param name="packageID">パッケージID</param>
        public void DeletePackageInfo(UserContextData userContext, int packageID)
        {
            try
            {
                ParameterCollection paramList = new ParameterCollection();
                // Here the key is the PackageID rather than the NaibuID, and userContext is not
                // used at all.
                paramList.Add("@PackageID", packageID);
                // E017 is raised when no row carries the package ID, and the catch below then
                // wraps it as E013.
                if (!ExistRecord("M_CmmPckaikeiKomonsakiPackage", paramList))
                {
                    throw new Exception(PckaikeiMessage.Message("E017", new string[] { "顧問先パッケージ情報" }));
                }

                string strSQL = PckaikeiDacUtil.MakeSimpleDeleteQuery("M_CmmPckaikeiKomonsakiPackage");
                Hashtable whereColumns = new Hashtable();
                // paramList holds only @PackageID, so Length - 1 picks it, and every row with that
                // package ID is deleted, whichever client it belongs to.
                whereColumns.Add(paramList[paramList.Length - 1].ParameterName, paramList[paramList.Length - 1].Value);
                PckaikeiDacUtil.AppendWhererQuery(ref strSQL, whereColumns);

                ExecDelete(strSQL, paramList);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", new string[] { "顧問先パッケージ情報", "削除" }), ex);
            }
        }

        /// <summary>
        /// 顧問先パッケージ情報の存在チックを行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <returns>顧問先パッケージ情報の存在：true</returns>
        public bool CheckKomonsakiPckaikeiPackageID(UserContextData userContext)
        {
            ParameterCollection paramList = new ParameterCollection();
            // There is no try/catch here, so a failure in ExistRecord or a null Komonsaki reaches
            // the caller as the original exception.
            paramList.Add("@NaibuID", userContext.Komonsaki.NaibuID);

            return ExistRecord("M_CmmPckaikeiKomonsakiPackage", paramList);
        }

        /// <summary>
        /// パッケージが使用されている場合、trueを返却する。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキストデータ</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>パッケージが使用される：true</returns>
        public bool IsUsePackage(UserContextData userContext, int packageID)
        {
            ParameterCollection paramList = new ParameterCollection();
            // The package counts as used when any row in the table, for any client, holds this
            // PackageID; userContext is ignored.
            paramList.Add("@PackageID", packageID);

            return ExistRecord("M_CmmPckaikeiKomonsakiPackage", paramList);
        }
    }
}
