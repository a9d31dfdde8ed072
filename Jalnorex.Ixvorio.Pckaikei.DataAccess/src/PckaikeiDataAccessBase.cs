namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    using System;
    using System.Collections;
    using System.Data;
    using System.Text;
    
    using Jalnorex.Ixvorio.Framework.DataAccess;

    /// <summary>
    /// 会計DacBaseの共通処理を定義したクラスです
    /// </summary>
    [Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.2.0")]
    public class PckaikeiDataAccessBase : DacBase
    {
        /// <summary>
        /// Connection
        /// </summary>
        private System.Data.SqlClient.SqlConnection con;

        /// <summary>
        /// System.Data.SqlClient.SqlTransaction
        /// </summary>
        private System.Data.SqlClient.SqlTransaction trans;

        /// <summary>
        /// データベースに接続します
        /// </summary>
        private void DBConnect()
        {
            // Each call opens its own connection and transaction, so every Exec method commits on
            // its own and separate calls never share one transaction.
            this.con = Jalnorex.Ixvorio.Framework.DataAccess.Connection.Create("Pap05DB");
            this.con.Open();
            // ReadCommitted stops the statement from reading changes other sessions have not yet
            // committed.
            this.trans = this.con.BeginTransaction(IsolationLevel.ReadCommitted);
        }

        /// <summary>
        /// データベースとの接続を解放します
        /// </summary>
        private void DBDisConnect()
        {
            if (this.con != null)
            {
                // Only the connection is closed. Any transaction still pending is rolled back by
                // the server when the connection closes.
                this.con.Close();
                this.con.Dispose();
            }
        }

        /// <summary>
        /// レコードの存在を確認します
        /// </summary>
        /// <param name="tableName">テーブル名</param>
        /// <param name="parameters">パラメータ</param>
        /// <param name="con">呼び出し元のコネクション（省略時は単独で確認）</param>
        /// <param name="tran">呼び出し元のトランザクション</param>
        /// <returns>true:存在　false:存在しない</returns>
        protected bool ExistRecord(string tableName, DacBase.ParameterCollection parameters, System.Data.SqlClient.SqlConnection con = null, System.Data.SqlClient.SqlTransaction tran = null)
        {
            StringBuilder sql = new StringBuilder();
            
            // Without con, the count query runs through the base class on its own, without the
            // connection or transaction of this class; with con, it runs in the caller's
            // transaction and so sees the rows that transaction has written.
            sql.Append("SELECT COUNT(*) FROM ").Append(tableName);

            string where = string.Empty;
            Hashtable paramTable = new Hashtable();
            for (int i = 0; i < parameters.Length; i++)
            {
                // Hashtable.Add throws if two parameters have the same name.
                paramTable.Add(parameters[i].ParameterName, parameters[i].Value);
            }

            // The WHERE text is built into a separate string so that an empty parameter set adds
            // nothing. The count then covers the whole table.
            PckaikeiDacUtil.AppendWhererQuery(ref where, paramTable);

            sql.Append(@where);

            // COUNT(*) returns an int in SQL Server, so the cast holds. Any matching row makes
            // this true.
            return ((int)this.ExecScalar(con, tran, sql.ToString(), parameters, 0) > 0);
        }

        /// <summary>
        /// 削除を行います
        /// </summary>
        /// <param name="sql">SQLクエリ</param>
        /// <param name="parameters">パラメータ</param>
        /// <returns>削除件数</returns>
        protected int ExecDelete(string sql, DacBase.ParameterCollection parameters)
        {
            try
            {
                this.DBConnect();

                int cnt = this.ExecDelete(this.con, this.trans, sql, parameters, 0);

                // Commit runs only after the statement succeeds. On failure the catch block rolls
                // back instead.
                this.trans.Commit();

                return cnt;
            }
            catch (Exception e)
            {
                // If DBConnect failed before the transaction was created, trans may be null here
                // or hold an earlier call's object.
                this.trans.Rollback();
                // Rethrowing this way resets the exception's stack trace to this line.
                throw e;
            }
            finally
            {
                // The connection is released on success and on failure alike.
                this.DBDisConnect();
            }
        }

        /// <summary>
        /// 登録を行います
        /// </summary>
        /// <param name="sql">SQLクエリ</param>
        /// <param name="parameters">パラメータ</param>
        /// <returns>登録件数</returns>
        protected int ExecInsert(string sql, DacBase.ParameterCollection parameters)
        {
            try
            {
                this.DBConnect();

                int cnt = this.ExecInsert(this.con, this.trans, sql, parameters, 0);

                this.trans.Commit();

                return cnt;
            }
            catch (Exception e)
            {
                this.trans.Rollback();
                throw e;
            }
            finally
            {
                this.DBDisConnect();
            }
        }

        /// <summary>
        /// 更新を行います
        /// </summary>
        /// <param name="sql">SQLクエリ</param>
        /// <param name="parameters">パラメータ</param>
        /// <returns>更新件数</returns>
        protected int ExecUpdate(string sql, DacBase.ParameterCollection parameters)
        {
            try
            {
                this.DBConnect();

                int cnt = this.ExecUpdate(this.con, this.trans, sql, parameters, 0);

                this.trans.Commit();

                return cnt;
            }
            catch (Exception e)
            {
                this.trans.Rollback();
                throw e;
            }
            finally
            {
                this.DBDisConnect();
            }
        }
    }
}
