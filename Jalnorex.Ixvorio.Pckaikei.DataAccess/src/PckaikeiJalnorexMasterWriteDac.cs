/*
 * Writes master rows and their change history for one operation inside a single ReadCommitted
 * transaction on the "Pap05DB" connection, so they are committed or rolled back together. Only
 * columns that exist in both the passed table and the destination table are written. Each
 * destination's columns are read once from an empty query before its rows are processed. The
 * returned count covers master rows only and does not include history rows.
 */
namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;

    using Jalnorex.Ixvorio.Framework.DataAccess;
    using Jalnorex.Ixvorio.Pckaikei.Data;

    /// <summary>
    /// マスタ自動登録で作った財務マスタの行(補助科目・部門の追加、勘定科目の更新)と
    /// マスタ変更履歴を、1トランザクションで書き込むデータアクセスクラスです。
    /// 書き込む列は、渡された表と書込み先の表の両方にある列です。
    /// </summary>
    public class PckaikeiJalnorexMasterWriteDac : DacBase
    {
        /// <summary>
        /// table の各行を書き込みます。update が false なら同じキーの行を置き換え(削除して追加)、
        /// true ならキー以外の列を更新します。history の行は M_ZaiHistoryMaster に追加します。
        /// </summary>
        /// <returns>書き込んだマスタ行の数</returns>
        public int WriteRows(DataTable table, string dstTable, string[] keyColumns, bool update, DataSet history, string masterName)
        {
            SqlConnection con = Connection.Create("Pap05DB");
            con.Open();
            SqlTransaction tran = con.BeginTransaction(IsolationLevel.ReadCommitted);
            try
            {
                int count = 0;
                // A null table skips the master write, so the call can be used to write history
                // alone.
                if (table != null)
                {
                    List<string> cols = CommonColumns(con, tran, table, dstTable);
                    foreach (DataRow row in table.Rows)
                    {
                        // Deleted rows are skipped because reading their current values through
                        // the row indexer would throw.
                        if (row.RowState == DataRowState.Deleted) continue;
                        count += WriteRow(con, tran, row, dstTable, cols, keyColumns, update);
                    }
                }
                if (history != null && history.Tables.Count > 0)
                {
                    // History rows are always inserted with no key columns, so nothing is deleted
                    // or updated first.
                    List<string> hcols = CommonColumns(con, tran, history.Tables[0], "M_ZaiHistoryMaster");
                    foreach (DataRow row in history.Tables[0].Rows)
                    {
                        if (row.RowState == DataRowState.Deleted) continue;
                        WriteRow(con, tran, row, "M_ZaiHistoryMaster", hcols, new string[0], false);
                    }
                }
                tran.Commit();
                return count;
            }
            catch (Exception ex)
            {
                // Any failure rolls back both the master rows and the history. The error message
                // names the master and says either update or registration.
                tran.Rollback();
                throw new Exception(PckaikeiMessage.Message("E013", masterName, update ? "更新" : "登録"), ex);
            }
            finally
            {
                con.Close();
                con.Dispose();
            }
        }

        private int WriteRow(SqlConnection con, SqlTransaction tran, DataRow row, string dstTable, List<string> cols, string[] keyColumns, bool update)
        {
            ParameterCollection p = new ParameterCollection();
            // Every common column, key columns included, is bound by its own name. Each key column
            // must therefore be among cols for its parameter to exist.
            foreach (string col in cols) p.Add("@" + col, row[col]);
            string where = string.Empty;
            // For example, keys {"A","B"} produce " WHERE A = @A AND B = @B". No keys produce an
            // empty string.
            foreach (string key in keyColumns) where += (where.Length == 0 ? " WHERE " : " AND ") + key + " = @" + key;

            if (update)
            {
                string set = string.Empty;
                foreach (string col in cols)
                {
                    // Key columns are left out of SET, so they serve only to find the row.
                    if (Array.IndexOf(keyColumns, col) >= 0) continue;
                    set += (set.Length == 0 ? "" : ", ") + col + " = @" + col;
                }
                return ExecUpdate(con, tran, "UPDATE " + dstTable + " SET " + set + where, p, 0);
            }
            // Without update, a row with the same key is deleted before the insert, so the insert
            // replaces it. When there are no keys, the insert happens alone.
            if (keyColumns.Length > 0) ExecDelete(con, tran, "DELETE FROM " + dstTable + where, p, 0);
            return ExecInsert(con, tran, "INSERT INTO " + dstTable + " (" + string.Join(", ", cols) + ") VALUES (@"
                + string.Join(", @", cols) + ")", p, 0);
        }

        /// <summary>table と書込み先の両方にある列(RowVersion を除く)。</summary>
        private List<string> CommonColumns(SqlConnection con, SqlTransaction tran, DataTable table, string dstTable)
        {
            // "WHERE 1 = 0" returns the destination's columns with no rows. It runs inside the
            // transaction on the same connection.
            DataSet schema = ExecSelect(con, tran, "SELECT * FROM " + dstTable + " WHERE 1 = 0", new ParameterCollection(),
                new GetDataSet(PckaikeiDacUtil.CreateDataSet), 0);
            List<string> cols = new List<string>();
            foreach (DataColumn c in table.Columns)
            {
                // RowVersion is never written, even when the destination has it. The order of cols
                // follows the passed table.
                if (c.ColumnName == "RowVersion") continue;
                if (schema.Tables[0].Columns.Contains(c.ColumnName)) cols.Add(c.ColumnName);
            }
            return cols;
        }
    }
}
