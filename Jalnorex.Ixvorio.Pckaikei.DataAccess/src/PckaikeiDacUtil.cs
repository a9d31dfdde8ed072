/*
 * Builds DataSets and plain SELECT, INSERT, UPDATE and DELETE strings for the Pckaikei data access
 * classes. Column names come from parameter names with every "@" removed, so one "@Col" string
 * serves as both the column name and its placeholder. AppendWhererQuery and AppendOrederBy extend
 * a query string passed by ref, so a SELECT or DELETE from the Make methods takes a WHERE clause
 * first and then ORDER BY. Only keys and names are written into the SQL text; values are never
 * embedded.
 */
namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    using System;
    using System.Collections;
    using System.Data;
    using System.Text;

    using Jalnorex.Ixvorio.Framework.DataAccess;
    using Jalnorex.Ixvorio.Framework.Library;

    /// <summary>
    /// 会計概要Daoの共通処理を定義したクラスです
    /// </summary>
    [Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.3.0")]
    public class PckaikeiDacUtil : DacBase
    {
        /// <summary>
        /// DataSetを生成します
        /// </summary>
        /// <returns>DataSet</returns>
        public static DataSet CreateDataSet()
        {
            DataSet ds = new DataSet();
            // Tables.Add() with no arguments adds one table with a default name and no columns, so
            // callers can use Tables[0] directly.
            ds.Tables.Add();
            DataSetUtil.SetCaseSensitive(ds, true);
            return ds;
        }

        /// <summary>
        /// HenkanDataSetを生成します
        /// </summary>
        /// <returns>DataSet</returns>
        public static DataSet CreateHenkanDataSet()
        {
            DataSet ds = new DataSet();
            DataTable table = new DataTable();
            table.Columns.Add("HenkanMotoCode");
            table.Columns.Add("HenkanMotoName");
            table.Columns.Add("EPAPCode");
            table.Columns.Add("EPAPName");
            table.Columns.Add("YosoKbn");
            ds.Tables.Add(table);
            DataSetUtil.SetCaseSensitive(ds, true);
            return ds;
        }

        /// <summary>
        /// WHERE句を追加します
        /// </summary>
        /// <param name="sql">SQLクエリ</param>
        /// <param name="valTbl">条件指定用データ</param>
        /// <param name="substitutes">クエリ生成時の置き換え文字列</param>
        public static void AppendWhererQuery(ref string sql, Hashtable valTbl, params string[] substitutes)
        {
            // A null or empty table returns with sql unchanged, so no " WHERE " is added.
            if (valTbl == null || valTbl.Count == 0)
            {
                return;
            }

            sql = sql + " WHERE ";

            StringBuilder whereSql = new StringBuilder();

            // Hashtable enumeration order is not defined, so the order of the conditions can vary
            // between runs; joined by AND, they select the same rows.
            IDictionaryEnumerator enumerator = valTbl.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (whereSql.Length > 0)
                {
                    whereSql.Append(" AND ");
                }

                // Removing each substitute lets distinct keys map to one column, e.g. key "@Kbn_2"
                // with substitute "_2" gives "Kbn=@Kbn_2". Replace removes every occurrence of a
                // substitute anywhere in the name, not just a suffix.
                string column = enumerator.Key.ToString().Replace("@", string.Empty);
                if (substitutes.Length > 0)
                {
                    foreach (string substitute in substitutes)
                    {
                        column = column.Replace(substitute, string.Empty);
                    }
                }

                whereSql.Append(column);
                // A DBNull value becomes "col IS NULL", because an equality test against NULL is
                // not true in SQL. A C# null is not DBNull, so it still takes the "=" branch.
                if (enumerator.Value != DBNull.Value)
                {
                    // The placeholder is the full key, with its "@" and substitutes kept, so it
                    // matches the parameter name passed to the command.
                    whereSql.Append("=").Append(enumerator.Key);
                }
                else
                {
                    whereSql.Append(" IS NULL");
                }
            }

            sql = sql + whereSql.ToString();
        }

        /// <summary>
        /// ORDER BY句を追加します
        /// </summary>
        /// <param name="sql">SQLクエリ</param>
        /// <param name="items">並び順指定</param>
        public static void AppendOrederBy(ref string sql, params string[] items)
        {
            StringBuilder orderSql = new StringBuilder();

            orderSql.Append(" ORDER BY ");
            // Items are joined as given, so each one can carry its own direction, e.g.
            // "ColumnNumber DESC".
            orderSql.Append(string.Join(",", items));

            sql = sql + orderSql.ToString();
        }

        /// <summary>
        /// 単純な情報検索SQLを生成します
        /// </summary>
        /// <param name="tableName">対象テーブル名</param>
        /// <param name="columns">項目名</param>
        /// <returns>SQLクエリ文字列</returns>
        public static string MakeSimpleSelectQuery(string tableName, params string[] columns)
        {
            StringBuilder sql = new StringBuilder();

            sql.Append("SELECT ");
            sql.Append(string.Join(",", columns));
            sql.Append(" FROM ").Append(tableName);

            return sql.ToString();
        }

        /// <summary>
        /// 単純な情報登録SQLを生成します
        /// </summary>
        /// <param name="tableName">対象テーブル名</param>
        /// <param name="columns">項目名</param>
        /// <returns>SQLクエリ文字列</returns>
        public static string MakeSimpleInsertQuery(string tableName, string[] columns)
        {
            StringBuilder sql = new StringBuilder();

            // Only the column list has "@" removed; the VALUES list uses the names as given. For
            // example, {"@A","@B"} on T gives "INSERT T (A,B )VALUES  (@A,@B )".
            sql.Append("INSERT ").Append(tableName).Append(" (");
            for (int i = 0; i < columns.Length; i++)
            {
                if (i > 0)
                {
                    sql.Append(",");
                }

                sql.Append(columns[i].Replace("@", string.Empty));
            }

            sql.Append(" )");

            sql.Append("VALUES ").Append(" (");
            sql.Append(string.Join(",", columns));
            sql.Append(" )");

            return sql.ToString();
        }

        /// <summary>
        /// 単純な情報更新SQLを生成します
        /// </summary>
        /// <param name="tableName">対象テーブル名</param>
        /// <param name="columns">項目名</param>
        /// <returns>SQLクエリ文字列</returns>
        public static string MakeSimpleUpdateQuery(string tableName, string[] columns)
        {
            StringBuilder sql = new StringBuilder();

            sql.Append("UPDATE ").Append(tableName);
            sql.Append(" SET ");

            // Each entry becomes "Col=@Col", e.g. {"@A","@B"} on T gives "UPDATE T SET A=@A,B=@B".
            // The string has no WHERE clause; a caller appends one with AppendWhererQuery.
            for (int i = 0; i < columns.Length; i++)
            {
                if (i > 0)
                {
                    sql.Append(",");
                }

                sql.Append(columns[i].Replace("@", string.Empty));
                sql.Append("=" + columns[i]);
            }

            return sql.ToString();
        }

        /// <summary>
        /// 単純な情報削除SQLを生成します
        /// </summary>
        /// <param name="tableName">対象テーブル名</param>
        /// <returns>SQLクエリ文字列</returns>
        public static string MakeSimpleDeleteQuery(string tableName)
        {
            StringBuilder sql = new StringBuilder();

            // With no WHERE clause this deletes every row of the table, unless the caller appends
            // one with AppendWhererQuery.
            sql.Append("DELETE ");
            sql.Append("FROM ").Append(tableName);

            return sql.ToString();
        }
    }
}
