/*
 * Reads and writes conversion definitions and their detail rows, choosing between the original
 * "Genpon" tables (naibuID 0) and the per-client tables on every call. Most methods build their
 * filter through Keys, which adds each SQL condition and its parameter together, so the WHERE text
 * and the parameters always match. Passing -1 for packageID or henkanCode drops that condition and
 * widens the statement to all packages or codes. Failures in the select, insert, update, delete
 * and copy methods are rethrown with an E013 message that names the entity and the operation, with
 * the original exception as the inner one.
 */
namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    using System;
    using System.Data;
    using System.Text;

    using Jalnorex.Ixvorio.Framework.Data;
    using Jalnorex.Ixvorio.Framework.Library;
    using Jalnorex.Ixvorio.Pckaikei.Data;

    /// <summary>
    /// 変換定義(M_CmmPckaikeiHenkan)と変換明細(M_CmmPckaikeiHenkanDtl)のデータアクセスクラスです。
    /// naibuID 0 は原本(…Genpon)、それ以外はその顧問先の表を指します。
    /// </summary>
    public class PckaikeiHenkanQueryDac : PckaikeiDataAccessBase
    {
        private const string Henkan = "M_CmmPckaikeiHenkan";
        private const string HenkanDtl = "M_CmmPckaikeiHenkanDtl";

        /// <summary>書込み先の内部ID: 財務("Zai")からは顧問先、それ以外は原本(0)。</summary>
        public static int WriteNaibuID(UserContextData userContext)
        {
            // The "Zai" subsystem writes to the current client's NaibuID. Every other subsystem
            // gets 0, which TableName and Keys read as the original table.
            return userContext.SubSystemID == "Zai" ? userContext.Komonsaki.NaibuID : 0;
        }

        /// <summary>
        /// For example, naibuID 0 turns "M_CmmPckaikeiHenkan" into "M_CmmPckaikeiHenkanGenpon". Any
        /// other value leaves the name as it is.
        /// </summary>
        private static string TableName(string name, int naibuID)
        {
            return naibuID == 0 ? name + "Genpon" : name;
        }

        /// <summary>JimushoID, NaibuID(顧問先のみ), PackageID(0以上), HenkanCode(0以上)の条件を作ります。</summary>
        private static ParameterCollection Keys(UserContextData userContext, int naibuID, int packageID, int henkanCode, StringBuilder where)
        {
            // The caller's builder receives the clause while the parameters are returned, so both
            // must come from one call. JimushoID is always present, so later conditions can start
            // with AND. For example, naibuID 0, packageID 3 and henkanCode -1 give " WHERE
            // JimushoID = @JimushoID AND PackageID = @PackageID".
            ParameterCollection p = new ParameterCollection();
            p.Add("@JimushoID", userContext.JimushoID);
            where.Append(" WHERE JimushoID = @JimushoID");
            // The original table is filtered without NaibuID, so 0 means "no client condition" and
            // not "NaibuID = 0".
            if (naibuID != 0)
            {
                p.Add("@NaibuID", naibuID);
                where.Append(" AND NaibuID = @NaibuID");
            }
            // Any negative value drops the condition, not only -1. A packageID of 0 is still
            // applied.
            if (packageID >= 0)
            {
                p.Add("@PackageID", packageID);
                where.Append(" AND PackageID = @PackageID");
            }
            if (henkanCode >= 0)
            {
                p.Add("@HenkanCode", henkanCode);
                where.Append(" AND HenkanCode = @HenkanCode");
            }
            return p;
        }

        #region 取得

        /// <summary>変換定義を取得します(packageID -1 は全パッケージ)。</summary>
        public DataSet SelectHenkanDef(UserContextData userContext, int naibuID, int packageID)
        {
            try
            {
                StringBuilder where = new StringBuilder();
                // Passing -1 as the code lists every definition of the selected packages. Rows
                // come back ordered by package and then by code.
                ParameterCollection p = Keys(userContext, naibuID, packageID, -1, where);
                string sql = "SELECT PackageID, HenkanCode, HenkanName, InyoMasterKbn FROM " + TableName(Henkan, naibuID)
                    + where + " ORDER BY PackageID, HenkanCode";
                return ExecSelect(sql, p, new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換定義", "取得"), ex);
            }
        }

        /// <summary>変換明細を取得します(packageID, henkanCode の -1 は全件)。</summary>
        public DataSet SelectHenkanDtl(UserContextData userContext, int naibuID, int packageID, int henkanCode)
        {
            try
            {
                StringBuilder where = new StringBuilder();
                // When both filters are -1, every detail row for the office (and for the client,
                // if there is one) comes back, ordered down to the source code.
                ParameterCollection p = Keys(userContext, naibuID, packageID, henkanCode, where);
                string sql = "SELECT HenkanMotoCode, HenkanMotoName, EPAPCode, EPAPName, YosoKbn, PackageID, HenkanCode FROM "
                    + TableName(HenkanDtl, naibuID) + where + " ORDER BY PackageID, HenkanCode, HenkanMotoCode";
                return ExecSelect(sql, p, new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換明細", "取得"), ex);
            }
        }

        /// <summary>パッケージの最大変換定義コードを返します(なければ0)。</summary>
        public int GetMaxHenkanCode(UserContextData userContext, int naibuID, int packageID)
        {
            StringBuilder where = new StringBuilder();
            ParameterCollection p = Keys(userContext, naibuID, packageID, -1, where);
            // MAX returns SQL NULL when the package has no definitions, so the scalar goes through
            // NInt instead of a direct cast. Errors here are not wrapped in an E013 message.
            object ret = ExecScalar("SELECT MAX(HenkanCode) FROM " + TableName(Henkan, naibuID) + where, p, 0);
            return NullReplace.NInt(ret);
        }

        /// <summary>顧問先の変換定義があるかを返します。</summary>
        public bool HasHenkan(UserContextData userContext, int packageID)
        {
            // Unlike the other methods, this always uses the client's NaibuID from the context and
            // the per-client table, so it cannot check the original.
            ParameterCollection p = new ParameterCollection();
            p.Add("@JimushoID", userContext.JimushoID);
            p.Add("@NaibuID", userContext.Komonsaki.NaibuID);
            p.Add("@PackageID", packageID);
            return ExistRecord(Henkan, p);
        }

        /// <summary>仕訳列設定がこの変換定義を使っているかを返します。</summary>
        public bool UseHenkanDef(UserContextData userContext, int naibuID, int packageID, int henkanCode)
        {
            // The search looks in the journal column settings, not in the conversion tables, for
            // rows with the conversion flag set to true and this code. The original settings table
            // is searched without NaibuID, following the same rule as Keys.
            ParameterCollection p = new ParameterCollection();
            p.Add("@JimushoID", userContext.JimushoID);
            if (naibuID != 0) p.Add("@NaibuID", naibuID);
            p.Add("@PackageID", packageID);
            p.Add("@TextColumnHenkanFlg", true);
            p.Add("@TextColumnHenkanCode", henkanCode);
            return ExistRecord(naibuID == 0 ? "M_CmmPckaikeiShiwakeColGenpon" : "M_CmmPckaikeiShiwakeCol", p);
        }

        #endregion

        #region 更新

        /// <summary>変換定義を1件登録します。</summary>
        public void InsertHenkanDef(UserContextData userContext, int naibuID, PckaikeiHenkanDef henkanDef)
        {
            try
            {
                ParameterCollection p = new ParameterCollection();
                p.Add("@JimushoID", userContext.JimushoID);
                // NaibuID is added only for a client table, so the original row is keyed by
                // office, package and code alone.
                if (naibuID != 0) p.Add("@NaibuID", naibuID);
                p.Add("@PackageID", henkanDef.PackageID);
                p.Add("@HenkanCode", henkanDef.HenkanCode);
                p.Add("@HenkanName", henkanDef.HenkanName);
                // The InyoMasterKbn column is filled from the definition's InyoKamokuKbn, cast to
                // int.
                p.Add("@InyoMasterKbn", (int)henkanDef.InyoKamokuKbn);
                p.Add("@LastUpdateUserID", userContext.User.UserID);
                p.Add("@LastUpdateTime", DateTime.Now);
                // The column list is taken from the parameter names in the order they were added.
                // Any parameter added above therefore becomes an inserted column, and the order of
                // additions sets the column order.
                string[] cols = new string[p.Length];
                for (int i = 0; i < p.Length; i++) cols[i] = p[i].ParameterName;
                ExecInsert(PckaikeiDacUtil.MakeSimpleInsertQuery(TableName(Henkan, naibuID), cols), p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換定義", "登録"), ex);
            }
        }

        /// <summary>変換定義を削除します(henkanCode -1 はパッケージの全定義)。明細も消します。</summary>
        public void DeleteHenkanDef(UserContextData userContext, int naibuID, int packageID, int henkanCode)
        {
            try
            {
                StringBuilder where = new StringBuilder();
                // Both statements reuse the same WHERE text and parameters in one batch, and
                // details are deleted before definitions. With henkanCode -1 every definition of
                // the package and all their details are removed.
                ParameterCollection p = Keys(userContext, naibuID, packageID, henkanCode, where);
                ExecDelete("DELETE FROM " + TableName(HenkanDtl, naibuID) + where + ";"
                    + " DELETE FROM " + TableName(Henkan, naibuID) + where, p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換定義", "削除"), ex);
            }
        }

        /// <summary>変換明細を1件登録します。values は HenkanMotoCode, HenkanMotoName, EPAPCode, EPAPName, YosoKbn の値です。</summary>
        public void InsertHenkanDtl(UserContextData userContext, int naibuID, int packageID, int henkanCode, object[] values)
        {
            try
            {
                ParameterCollection p = new ParameterCollection();
                p.Add("@JimushoID", userContext.JimushoID);
                // Same rule as InsertHenkanDef: the NaibuID column is written only for a client
                // table.
                if (naibuID != 0) p.Add("@NaibuID", naibuID);
                p.Add("@PackageID", packageID);
                p.Add("@HenkanCode", henkanCode);
                // The values must hold at least five items, in the order given in the summary.
                // Each item is passed through NStr before binding.
                p.Add("@HenkanMotoCode", NullReplace.NStr(values[0]));
                p.Add("@HenkanMotoName", NullReplace.NStr(values[1]));
                p.Add("@EPAPCode", NullReplace.NStr(values[2]));
                p.Add("@EPAPName", NullReplace.NStr(values[3]));
                p.Add("@YosoKbn", NullReplace.NStr(values[4]));
                p.Add("@LastUpdateUserID", userContext.User.UserID);
                p.Add("@LastUpdateTime", DateTime.Now);
                string[] cols = new string[p.Length];
                // As in InsertHenkanDef, the parameter names set both which columns are inserted
                // and their order.
                for (int i = 0; i < p.Length; i++) cols[i] = p[i].ParameterName;
                ExecInsert(PckaikeiDacUtil.MakeSimpleInsertQuery(TableName(HenkanDtl, naibuID), cols), p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換明細", "登録"), ex);
            }
        }

        /// <summary>変換元コード henkanMotoCode の明細を書き換えます。</summary>
        public void UpdateHenkanDtl(UserContextData userContext, int naibuID, int packageID, int henkanCode, string henkanMotoCode, object[] values)
        {
            try
            {
                StringBuilder where = new StringBuilder();
                ParameterCollection p = Keys(userContext, naibuID, packageID, henkanCode, where);
                // The old code gets its own parameter, separate from @HenkanMotoCode. This lets
                // the update find the row by its current source code while also changing that
                // code.
                p.Add("@OldHenkanMotoCode", henkanMotoCode);
                p.Add("@HenkanMotoCode", NullReplace.NStr(values[0]));
                p.Add("@HenkanMotoName", NullReplace.NStr(values[1]));
                p.Add("@EPAPCode", NullReplace.NStr(values[2]));
                p.Add("@EPAPName", NullReplace.NStr(values[3]));
                p.Add("@YosoKbn", NullReplace.NStr(values[4]));
                p.Add("@LastUpdateUserID", userContext.User.UserID);
                p.Add("@LastUpdateTime", DateTime.Now);
                ExecUpdate("UPDATE " + TableName(HenkanDtl, naibuID) + " SET HenkanMotoCode = @HenkanMotoCode,"
                    + " HenkanMotoName = @HenkanMotoName, EPAPCode = @EPAPCode, EPAPName = @EPAPName, YosoKbn = @YosoKbn,"
                    + " LastUpdateUserID = @LastUpdateUserID, LastUpdateTime = @LastUpdateTime"
                    + where + " AND HenkanMotoCode = @OldHenkanMotoCode", p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換明細", "更新"), ex);
            }
        }

        /// <summary>変換元コード henkanMotoCode の明細を削除します。</summary>
        public void DeleteHenkanDtl(UserContextData userContext, int naibuID, int packageID, int henkanCode, string henkanMotoCode)
        {
            try
            {
                StringBuilder where = new StringBuilder();
                // The target detail row is identified by the definition keys from Keys plus the
                // source code.
                ParameterCollection p = Keys(userContext, naibuID, packageID, henkanCode, where);
                p.Add("@HenkanMotoCode", henkanMotoCode);
                ExecDelete("DELETE FROM " + TableName(HenkanDtl, naibuID) + where + " AND HenkanMotoCode = @HenkanMotoCode", p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換明細", "削除"), ex);
            }
        }

        /// <summary>原本の変換定義と明細を顧問先へ複写します。</summary>
        public void InyoTemplateHenkan(UserContextData userContext, int packageID)
        {
            try
            {
                // NaibuID is bound here only to be written into the copied rows. The SELECT reads
                // the original tables by office and package alone.
                ParameterCollection p = new ParameterCollection();
                p.Add("@JimushoID", userContext.JimushoID);
                p.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                p.Add("@PackageID", packageID);
                p.Add("@LastUpdateUserID", userContext.User.UserID);
                p.Add("@LastUpdateTime", DateTime.Now);
                // Both INSERT ... SELECT statements are sent as one command. Every definition and
                // detail row of the package is copied with the client's NaibuID and stamped with
                // the current user and time. Rows that already exist for the client are not
                // removed first.
                ExecInsert("INSERT INTO " + Henkan + " (JimushoID, NaibuID, PackageID, HenkanCode, HenkanName, InyoMasterKbn, LastUpdateUserID, LastUpdateTime)"
                    + " SELECT JimushoID, @NaibuID, PackageID, HenkanCode, HenkanName, InyoMasterKbn, @LastUpdateUserID, @LastUpdateTime"
                    + " FROM " + Henkan + "Genpon WHERE JimushoID = @JimushoID AND PackageID = @PackageID;"
                    + " INSERT INTO " + HenkanDtl + " (JimushoID, NaibuID, PackageID, HenkanCode, HenkanMotoCode, HenkanMotoName, EPAPCode, EPAPName, YosoKbn, LastUpdateUserID, LastUpdateTime)"
                    + " SELECT JimushoID, @NaibuID, PackageID, HenkanCode, HenkanMotoCode, HenkanMotoName, EPAPCode, EPAPName, YosoKbn, @LastUpdateUserID, @LastUpdateTime"
                    + " FROM " + HenkanDtl + "Genpon WHERE JimushoID = @JimushoID AND PackageID = @PackageID", p);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "変換定義", "引用"), ex);
            }
        }

        #endregion
    }
}
