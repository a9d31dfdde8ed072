/*
 * Reads and writes the setup of accounting-package import definitions: package header rows, their
 * detail column rows, the user-defined date formats that share the detail table, the column
 * mappings in the Shiwake column tables, and CSV structure rows. Each method builds a parameter
 * collection and turns the parameter names into SQL through the PckaikeiDacUtil helpers. The SET
 * or INSERT column lists come from a names array, and the WHERE clause comes from a name-to-value
 * Hashtable. The SQL then runs through the base class's Exec methods. Detail column numbers up to
 * 1000 are read as file columns and numbers above 1000 as date formats. Methods with a genpon flag
 * or a naibuID switch between a Genpon table and a per-client table filtered by NaibuID.
 */
using System;
using System.Collections;
using System.Data;
using System.Text;
using System.Data.SqlClient;

using Jalnorex.Ixvorio.Framework.Library.Attribute;
using static Jalnorex.Ixvorio.Framework.DataAccess.DacBase;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
	/// <summary>
	/// 会計パッケージ設定（パッケージ定義）画面にバインディングするデータを取得・更新するクラス
	/// </summary>
	[ClassVersionAttribute("1.2.0")]
	public class PckaikeiPackageQueryDac : PckaikeiDataAccessBase
	{
		#region パッケージ定義
		public PckaikeiPackageQueryDac()
		{

		}

	
		/// <summary>
		/// パッケージ定義情報を取得する。
		/// </summary>
		/// <param name="userContext">ユーザ情報</param>
		/// <param name="packageID">パッケージID</param>
		public DataSet SelectPackageDef(UserContextData userContext, params int[] packageID)
		{
			string sql;
			ParameterCollection parameterCollection;
			Hashtable ht;
			int i;
			DataSet ds;

			try
			{
				// Selects the four header columns of the package definition table; no JimushoID
				// condition is added, so rows are narrowed only by the optional package ID.
				sql = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiPackageDef",
                    "PackageID",
                    "PackageName",
                    "TorikomiFileColumnCount",
                    "TorikomiKaishiRowNumber");
        
				parameterCollection = new ParameterCollection();
				// packageID is a params array: called with no IDs the query returns every package,
				// and when several IDs are passed only the first one becomes a condition.
				if(packageID.Length > 0)
				{
					parameterCollection.Add("@PackageID", packageID[0]);

					// The WHERE helper takes a name-to-value Hashtable, so the collection's
					// entries are copied into one; the same collection is still bound when the
					// query runs.
					ht = new Hashtable();
					for(i = 0; i < parameterCollection.Length; i++)
					{
						ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
					}
					PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
				}
			
				// The ORDER BY is added in both cases, so results always come back sorted by
				// PackageID.
				PckaikeiDacUtil.AppendOrederBy(ref sql, "PackageID");		

				ds = ExecSelect(sql,
				                parameterCollection,
				                new GetDataSet(PckaikeiDacUtil.CreateDataSet));

			}
			catch(Exception ex)
			{
				// Any failure while building or running the query is rethrown as the E013 message
				// for the package definition, with the original exception kept as InnerException.
				throw new Exception(PckaikeiMessage.Message("E013",
				                                            "会計パッケージ定義",
				                                            "取得"),
				                    ex);
			}

			return ds;
		}

		
		/// <summary>
		/// パッケージ定義登録
		/// </summary>
		/// <param name="packageDef">パッケージ定義</param>
		/// <param name="con">呼び出し元のコネクション（省略時は単独で登録）</param>
		/// <param name="tran">呼び出し元のトランザクション</param>
		public void InsertPackageDef(UserContextData userContext, PckaikeiPackageDef packageDef, SqlConnection con = null, SqlTransaction tran = null)
		{
			string sql;
			ParameterCollection parameterCollection;
			string[] names;
			int i;

			try
			{
				parameterCollection = new ParameterCollection();
				// The existence check gets PackageID as its only condition, so an ID already
				// present is refused whatever JimushoID it was stored under.
				parameterCollection.Add("@PackageID", packageDef.PackageID);

				// con and tran go to both the check and the insert, so both run on the caller's
				// connection and transaction when these are given.
				if(ExistRecord("M_CmmPckaikeiPackageDef", parameterCollection, con, tran))
				{
					// This E008 exception is thrown inside the try, so the caller receives it as
					// the inner exception of the E013 error, not directly.
					throw new Exception(PckaikeiMessage.Message("E008",
						"会計パッケージ定義"));
				}

				// The remaining columns are added only after the check so they do not become
				// conditions of ExistRecord; the INSERT then covers all seven parameters.
				parameterCollection.Add("@JimushoID", userContext.JimushoID);
				parameterCollection.Add("@PackageName", packageDef.PackageName);
				parameterCollection.Add("@TorikomiFileColumnCount", packageDef.TorikomiFileColumnCount);
                parameterCollection.Add("@TorikomiKaishiRowNumber", packageDef.TorikomiKaishiRowNumber);
				parameterCollection.Add("@LastUpdateUserID", userContext.User.UserID);
				parameterCollection.Add("@LastUpdateTime", DateTime.Now);
		
				// The INSERT column list is derived from the parameter names, so a new column
				// means a new parameter with a matching name here.
				names = new string[parameterCollection.Length];
				for(i = 0; i < parameterCollection.Length; i++)
				{
					names[i] = parameterCollection[i].ParameterName;
				}			
				sql = PckaikeiDacUtil.MakeSimpleInsertQuery("M_CmmPckaikeiPackageDef", names);
			
				ExecInsert(con, tran, sql, parameterCollection);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"会計パッケージ定義",
					"登録"),
					ex);
			}
		}
		
		/// <summary>
		/// パッケージ定義更新
		/// </summary>
		/// <param name="packageDef">パッケージ定義</param>
		public void UpdatePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
		{
			string sql;
			ParameterCollection parameterCollection;
			string[] names;
			int i;
			Hashtable ht;

			try
			{
				parameterCollection = new ParameterCollection();
				// Only these five parameters go into the SET list; PackageID and JimushoID are
				// never updated by this method.
				parameterCollection.Add("@PackageName", packageDef.PackageName);
				parameterCollection.Add("@TorikomiFileColumnCount", packageDef.TorikomiFileColumnCount);
                parameterCollection.Add("@TorikomiKaishiRowNumber", packageDef.TorikomiKaishiRowNumber);
				parameterCollection.Add("@LastUpdateUserID", userContext.User.UserID);
				parameterCollection.Add("@LastUpdateTime", DateTime.Now);
		
				// The names array is taken before the key parameters are appended, which keeps
				// JimushoID and PackageID out of the SET list; building it after the keys would
				// put them into SET as well.
				names = new string[parameterCollection.Length];
				for(i = 0; i < parameterCollection.Length; i++)
				{
					names[i] = parameterCollection[i].ParameterName;
				}			
				sql = PckaikeiDacUtil.MakeSimpleUpdateQuery("M_CmmPckaikeiPackageDef", names);

				ht = new Hashtable();
				// Each key goes into the collection for binding and into the Hashtable for the
				// WHERE clause, read back from the entry just added at Length - 1.
				parameterCollection.Add("@JimushoID", userContext.JimushoID);
				ht.Add(parameterCollection[parameterCollection.Length - 1].ParameterName,
					   parameterCollection[parameterCollection.Length - 1].Value);
				parameterCollection.Add("@PackageID", packageDef.PackageID);
				ht.Add(parameterCollection[parameterCollection.Length - 1].ParameterName,
					   parameterCollection[parameterCollection.Length - 1].Value);
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

				ExecUpdate(sql, parameterCollection);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"会計パッケージ定義",
					"更新"),
					ex);
			}
		}

		/// <summary>
		/// パッケージ定義削除
		/// </summary>
		/// <param name="packageDef">パッケージ定義</param>
		public void DeletePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
		{
			string sql;
			ParameterCollection parameterCollection;
			Hashtable ht;
			int i;

			try
			{
				parameterCollection = new ParameterCollection();
				// The existence check and the DELETE both use PackageID alone; a missing row
				// raises E017, which reaches the caller wrapped in E013.
				parameterCollection.Add("@PackageID", packageDef.PackageID);
	
				if(!ExistRecord("M_CmmPckaikeiPackageDef", parameterCollection))
				{
					throw new Exception(PckaikeiMessage.Message("E017",
						"会計パッケージ定義"));
				}

				sql = PckaikeiDacUtil.MakeSimpleDeleteQuery("M_CmmPckaikeiPackageDef");
				ht = new Hashtable();
				for(i = 0; i < parameterCollection.Length; i++)
				{
					ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
				}
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

				this.ExecUpdate(sql, parameterCollection);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"会計パッケージ定義",
					"削除"),
					ex);
			}
		}
        #endregion

        #region パッケージ定義詳細
        /// <summary>
        /// パッケージ定義詳細を取得する。
        /// </summary>
        /// <param name="userContext">ユーザ情報</param>
        /// <param name="packageID">パッケージID</param>
        public DataSet SelectPackageDtl(UserContextData userContext, int packageID)
        {
            ParameterCollection parameterCollection;
            string sql;
            Hashtable ht;
            int i;

            try
            {
                parameterCollection = new ParameterCollection();
                parameterCollection.Add("@PackageID", packageID);

                sql = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiPackageDefDtl",
                    "TorikomiFileColumnName",
                    "TorikomiFileColumnNumber");
          
                ht = new Hashtable();
                for (i = 0; i < parameterCollection.Length; i++)
                {
                    ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
                }
                // After this call the SQL already has a WHERE clause, which is why the next
                // condition is appended with a bare AND.
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
                //日付カラムは除く。
                sql += " AND TorikomiFileColumnNumber <= 1000";
                PckaikeiDacUtil.AppendOrederBy(ref sql, "TorikomiFileColumnNumber");

                DataSet dt = ExecSelect(sql,
                                parameterCollection,
                                new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                return dt;
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                                                            "会計パッケージ定義詳細",
                                                            "取得"),
                                    ex);
            }
        }

        /// <summary>
        /// 会計パッケージ定義詳細登録
        /// </summary>
        /// <param name="packageID">パッケージID</param>
        /// <param name="row">登録対象の行</param>
        /// <param name="con">呼び出し元のコネクション（省略時は単独で登録）</param>
        /// <param name="tran">呼び出し元のトランザクション</param>
        public void InsertPackageDtl(UserContextData userContext, int packageID, DataRow row, SqlConnection con = null, SqlTransaction tran = null)
        {
            try
            {
                ParameterCollection parameterCollection = new ParameterCollection();
                parameterCollection.Add("@PackageID", packageID);
                // The column number is read from whatever column is last in the row's table, so
                // callers must put the number column last; SaveDateFormat passes rows from
                // SelectDateFormat, which selects TorikomiFileColumnNumber last.
                string columnName = row.Table.Columns[row.Table.Columns.Count - 1].ColumnName;
                parameterCollection.Add("@TorikomiFileColumnNumber", row[columnName]);

                // The duplicate check uses PackageID and the column number only, before JimushoID
                // and the column name are added.
                if (ExistRecord("M_CmmPckaikeiPackageDefDtl", parameterCollection, con, tran))
                {
                    throw new Exception(PckaikeiMessage.Message("E008", "会計パッケージ定義詳細"));
                }

                parameterCollection.Add("@JimushoID", userContext.JimushoID);
                parameterCollection.Add("@TorikomiFileColumnName", row["TorikomiFileColumnName"]);
                parameterCollection.Add("@LastUpdateUserID", userContext.User.UserID);
                parameterCollection.Add("@LastUpdateTime", DateTime.Now);

                string[] names = new string[parameterCollection.Length];
                for (int i = 0; i < parameterCollection.Length; i++)
                {
                    names[i] = parameterCollection[i].ParameterName;
                }
                string sql = PckaikeiDacUtil.MakeSimpleInsertQuery("M_CmmPckaikeiPackageDefDtl", names);

                // With con and tran left null the insert runs on its own, as the other
                // single-statement methods do.
                ExecInsert(con, tran, sql, parameterCollection);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                    "会計パッケージ定義詳細",
                    "登録"),
                    ex);
            }
        }

        /// <summary>
        /// 会計パッケージ定義詳細更新
        /// </summary>
        /// <param name="packageID">パッケージID</param>
        /// <param name="row">更新対象の行</param>
        public void UpdatePackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            string sql;
            ParameterCollection parameterCollection;
            string[] names;
            int i;
            Hashtable ht;

            try
            {
                // SET list: the column name, the update user and time, and the column number,
                // which may be a new one.
                parameterCollection = new ParameterCollection();
                parameterCollection.Add("@TorikomiFileColumnName", row["TorikomiFileColumnName"]);
                parameterCollection.Add("@LastUpdateUserID", userContext.User.UserID);
                parameterCollection.Add("@LastUpdateTime", DateTime.Now);
                // When the row's last column is NewTorikomiFileColumnNumber it carries the new
                // position, but if NInt turns it into 0 the stored number is kept. Example: New =
                // 0 and TorikomiFileColumnNumber = 5 writes 5 again; New = 7 moves the row from 5
                // to 7.
                string columnName = row.Table.Columns[row.Table.Columns.Count - 1].ColumnName;
                if (columnName == "NewTorikomiFileColumnNumber" &&
                    NullReplace.NInt(row[columnName]) == 0)
                {
                    columnName = "TorikomiFileColumnNumber";
                }
                parameterCollection.Add("@TorikomiFileColumnNumber",
                    NullReplace.NInt(row[columnName]));
		
				// The names array is taken before the key parameters so that JimushoID, PackageID
				// and the old number stay out of the SET list.
				names = new string[parameterCollection.Length];
				for(i = 0; i < parameterCollection.Length; i++)
				{
					names[i] = parameterCollection[i].ParameterName;
				}			
                sql = PckaikeiDacUtil.MakeSimpleUpdateQuery("M_CmmPckaikeiPackageDefDtl", names);

				ht = new Hashtable();
				parameterCollection.Add("@JimushoID", userContext.JimushoID);
				ht.Add(parameterCollection[parameterCollection.Length - 1].ParameterName,
					   parameterCollection[parameterCollection.Length - 1].Value);
				parameterCollection.Add("@PackageID", packageID);
				ht.Add(parameterCollection[parameterCollection.Length - 1].ParameterName,
					   parameterCollection[parameterCollection.Length - 1].Value);
                // The current number is bound under a name with the old suffix because
                // @TorikomiFileColumnNumber is already taken by the SET value; the same suffix is
                // handed to AppendWhererQuery.
                parameterCollection.Add("@TorikomiFileColumnNumberold", NullReplace.NInt(row["TorikomiFileColumnNumber"]));
                ht.Add(parameterCollection[parameterCollection.Length - 1].ParameterName,
                       parameterCollection[parameterCollection.Length - 1].Value); 
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht, "old");

				ExecUpdate(sql, parameterCollection);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"会計パッケージ定義詳細",
					"更新"),
					ex);
			}
		}

		/// <summary>
        /// 会計パッケージ定義詳細削除
		/// </summary>
        public void DeletePackageDtl(UserContextData userContext, int packageID, DataRow row)
		{
			string sql;
			ParameterCollection parameterCollection;
			Hashtable ht;
			int i;

			try
			{
				parameterCollection = new ParameterCollection();
                parameterCollection.Add("@PackageID", packageID);
                // The row must have a TorikomiFileColumnNumber column; the delete uses that value
                // as it stands, not the last-column lookup used by insert and update.
                parameterCollection.Add("@TorikomiFileColumnNumber", row["TorikomiFileColumnNumber"]);
	
				// A missing detail row raises E017, which the catch below wraps in E013.
				if(!ExistRecord("M_CmmPckaikeiPackageDefDtl", parameterCollection))
				{
					throw new Exception(PckaikeiMessage.Message("E017",
						"会計パッケージ定義詳細"));
				}

				sql = PckaikeiDacUtil.MakeSimpleDeleteQuery("M_CmmPckaikeiPackageDefDtl");
				ht = new Hashtable();
				for(i = 0; i < parameterCollection.Length; i++)
				{
					ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
				}
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

				this.ExecUpdate(sql, parameterCollection);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"会計パッケージ定義詳細",
					"削除"),
					ex);
			}
		}
		#endregion

        #region マッピング
        /// <summary>
        /// マッピングを更新する。
        /// </summary>
        public void UpdateShiwakeMapping(UserContextData userContext, 
		                                 object before, 
		                                 object after, 
		                                 ArrayList keys,
		                                 int packageID, 
		                                 bool genpon)
		{
			try
			{
				// Starts with the Genpon table; genpon false switches to the per-client table and
				// adds the client's NaibuID to the conditions.
				string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";
				ParameterCollection pc = new ParameterCollection();
				// SET columns are the new file column number (after) and the update stamp; names
				// is taken before any key parameter is added.
				pc.Add("@TorikomiFileColumnNumber", after);
				pc.Add("@LastUpdateUserID", userContext.User.UserID);
				pc.Add("@LastUpdateTime", DateTime.Now);
				string[] names = new string[pc.Length];
				for(int i = 0; i < pc.Length; i++)
				{
					names[i] = pc[i].ParameterName;
				}

				Hashtable ht = new Hashtable();
				pc.Add("@PackageID", packageID);
				ht.Add(pc[pc.Length - 1].ParameterName, pc[pc.Length - 1].Value);
				// before is bound with a before suffix because @TorikomiFileColumnNumber already
				// holds the after value; AppendWhererQuery receives the same suffix.
				pc.Add("@TorikomiFileColumnNumberbefore", before);
				ht.Add(pc[pc.Length - 1].ParameterName, pc[pc.Length - 1].Value);
				
				if (!genpon)
				{
					pc.Add("@NaibuID", userContext.Komonsaki.NaibuID);
					ht.Add(pc[pc.Length - 1].ParameterName, pc[pc.Length - 1].Value);
					tableName = "M_CmmPckaikeiShiwakeColDtl";
				}

				string sql = PckaikeiDacUtil.MakeSimpleUpdateQuery(tableName, names);
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht, "before");

				StringBuilder ands;
				// Each key is an object[] whose first two items are EPAPShiwakeColumnNumber and
				// KetugoJunjo, as GetEPAPShiwakeColumnNumber returns them. With two keys the SQL
				// gains AND ((EPAPShiwakeColumnNumber = @EPAPShiwakeColumnNumberkey0 AND
				// KetugoJunjo = @KetugoJunjokey0) OR (...key1...)). With an empty list nothing is
				// added, and every row matching package, before and NaibuID is updated.
				if (keys.Count > 0)
				{
					ands = new StringBuilder();
					int keyIndex = 0;
					foreach(object[] key in keys)
					{
						// The key index is part of each parameter name so every key gets its own
						// unique pair of names.
						string columnParam = "@EPAPShiwakeColumnNumberkey" + keyIndex.ToString();
						string junjoParam = "@KetugoJunjokey" + keyIndex.ToString();
						// Key values are bound as strings through ToString, whatever type the list
						// holds.
						pc.Add(columnParam, key[0].ToString());
						pc.Add(junjoParam, key[1].ToString());
						if (ands.Length > 0) ands.Append(" OR ");
						ands.Append("(");
						ands.Append("EPAPShiwakeColumnNumber").Append(" = ");
						ands.Append(columnParam).Append(" AND ");
						ands.Append("KetugoJunjo").Append(" = ");
						ands.Append(junjoParam);
						ands.Append(")");
						keyIndex++;
					}
					sql += " AND (" + ands.ToString() + ")";
				}

				ExecInsert(sql, pc);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"出力仕訳伝票列設定詳細",
					"更新"),
					ex);
			}
		}

		/// <summary>
		/// 現マッピングのFromColへ編集したToColに条件が一致するK,JのArrayを取得する。
		/// </summary>
		public ArrayList GetEPAPShiwakeColumnNumber(UserContextData userContext, 
		                                            object before, 
		                                            int packageID, 
		                                            bool genpon)
		{
			try
			{
                string sql;
				string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";
				ParameterCollection pc = new ParameterCollection();
				// genpon false switches to the per-client table and puts NaibuID first among the
				// conditions.
				if (!genpon)
				{
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                    pc.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				}

				sql = PckaikeiDacUtil.MakeSimpleSelectQuery(tableName, 
					"EPAPShiwakeColumnNumber",
					"KetugoJunjo");

				pc.Add("@PackageID", packageID);
				// before is the file column number the mapping points to now; rows mapped to it
				// are the ones returned.
				pc.Add("@TorikomiFileColumnNumber", before);

				Hashtable ht = new Hashtable();
				for(int i = 0; i < pc.Length; i++)
				{
					ht.Add(pc[i].ParameterName, pc[i].Value);
				}
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
				
				DataSet ds = this.ExecSelect(sql,
					pc,
					new GetDataSet(PckaikeiDacUtil.CreateDataSet));

			    ArrayList ret = new ArrayList();
				// Each row becomes object[] {EPAPShiwakeColumnNumber, KetugoJunjo} as strings
				// through NStr, the shape UpdateShiwakeMapping reads as key[0] and key[1]; no rows
				// gives an empty list, not null.
				if (ds.Tables.Count !=0 && ds.Tables[0].Rows.Count != 0)
                {
					DataTable dt = ds.Tables[0];
					foreach(DataRow row in dt.Rows)
					{
						object[] itm = {NullReplace.NStr(row["EPAPShiwakeColumnNumber"]),
									   NullReplace.NStr(row["KetugoJunjo"])};
						ret.Add(itm);
					}
				}
				return ret;
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"出力仕訳伝票列設定詳細",
					"更新"),
					ex);
			}
		}
        
        /// <summary>
		/// マッピングを削除する。
		/// </summary>
		public void DeleteShiwakeMapping(UserContextData userContext, 
		                                 object colNumber, 
		                                 int packageID, 
		                                 bool genpon)
		{
			try
			{
				string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";
				ParameterCollection pc = new ParameterCollection();
				pc.Add("@PackageID", packageID);
				pc.Add("@TorikomiFileColumnNumber", colNumber);

				if (!genpon)
				{
					tableName = "M_CmmPckaikeiShiwakeColDtl";
					pc.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				}

				// A missing mapping is not an error here: the method just returns, while the
				// package deletes above raise E017.
				if (!base.ExistRecord(tableName, pc))
				{
					return;
				}

				string sql = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);

				Hashtable ht = new Hashtable();
				for(int i = 0; i < pc.Length; i++)
				{
					ht.Add(pc[i].ParameterName, pc[i].Value);
				}
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
				
				ExecInsert(sql, pc);
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"出力仕訳伝票列設定詳細",
					"削除"),
					ex);
			}
		}

        /// <summary>
        /// マッピングを削除する。
        /// </summary>
        public void DeleteShiwakeMappingNotExistPackage(UserContextData userContext,
                                         int packageID,
                                         bool genpon)
        {
            try
            {
                string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";
                ParameterCollection pc = new ParameterCollection();
                // Deletes the package's mappings whose file column is positive and no longer
                // listed in the package detail table.
                pc.Add("@PackageID", packageID);

                if (!genpon)
                {
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                    pc.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                }

                // If the package has no mapping rows at all, nothing runs.
                if (!base.ExistRecord(tableName, pc))
                {
                    return;
                }

                string sql = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);

                Hashtable ht = new Hashtable();
                for (int i = 0; i < pc.Length; i++)
                {
                    ht.Add(pc[i].ParameterName, pc[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

                
                // The subquery takes its WHERE from the same Hashtable, so it uses the same
                // parameter names as the outer DELETE and the single collection binds both.
                string subQuery = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiPackageDefDtl", "TorikomiFileColumnNumber");

                PckaikeiDacUtil.AppendWhererQuery(ref subQuery, ht);

                // Mappings numbered 0 or below are never deleted by this method. Example: detail
                // rows 1 and 3, mappings on 0, 2 and 3: only the mapping on 2 is removed.
                sql += " AND TorikomiFileColumnNumber > 0";
                sql += " AND TorikomiFileColumnNumber NOT IN(" + subQuery +")";

                ExecInsert(sql, pc);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                    "出力仕訳伝票列設定詳細",
                    "削除"),
                    ex);
            }
        }

        #endregion

        #region ユーザ定義日付フォーマット
		/// <summary>
		/// Returns one package's date-format rows, the detail rows numbered above 1000 in number
		/// order, as the first table of the result; SaveDateFormat diffs against it.
		/// </summary>
		public DataTable SelectDateFormat(UserContextData userContext, int packageID)
		{
			try
			{
                ParameterCollection parameterCollection;
                string sql;
                Hashtable ht;
                int i;
                parameterCollection = new ParameterCollection();
                parameterCollection.Add("@PackageID", packageID);
                
                sql = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiPackageDefDtl",
                    "TorikomiFileColumnName",
                    "TorikomiFileColumnNumber");

                ht = new Hashtable();
                for (i = 0; i < parameterCollection.Length; i++)
                {
                    ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
                // This 1000 boundary must stay in step with the <= 1000 condition in
                // SelectPackageDtl and the numbering in SaveDateFormat.
                sql += " AND TorikomiFileColumnNumber > " + 1000;
                PckaikeiDacUtil.AppendOrederBy(ref sql, "TorikomiFileColumnNumber");


                //SQLを生成して実行し、フォーマットを取得する。
                DataSet ds = ExecSelect(sql,
                    parameterCollection,
                    new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                DataTable dt = ds.Tables[0];
                return dt;
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"ユーザ定義日付フォーマット",
					"取得"),
					ex);
			}
		}

		/// <summary>
		/// ユーザ定義日付フォーマットを保存する。
		/// </summary>
		public void SaveDateFormat(UserContextData userContext, int packageID, DataTable datasource)
		{
			// Diffs the edited list against the stored one and writes the differences through the
			// detail methods; it has no catch of its own, so errors arrive already wrapped in
			// E013, and no connection or transaction is shared between the calls.
			string filter = "TorikomiFileColumnNumber='{0}'";

			//元エンティティを取得開始
			DataTable dt = SelectDateFormat(userContext, packageID);
			//元エンティティを取得終了

			dt.AcceptChanges();

			//DB上のColumnNumberが上書きされないようリナンバリングする。				
			int colNumber = 1;
			// This renumbering writes into the caller's datasource: non-deleted rows get
			// consecutive numbers from 1001 + DefaultMaxFormatKbn, so the third kept row gets 1003
			// + DefaultMaxFormatKbn; deleted rows take no number.
			foreach(DataRow row in datasource.Rows)
			{
				if (row.RowState != DataRowState.Deleted)
				{
					row[0] = colNumber + 1000 + PckaikeiDateFormatDictionary.DefaultMaxFormatKbn;
					colNumber += 1;
				}
			}

			//比較削除
			foreach(DataRow row in datasource.Rows)
			{
				// Rows are read as [0] column number, [1] a number and [2] a format; deleted rows
				// are skipped here too.
				if (row.RowState != DataRowState.Deleted)
				{
					int number = NullReplace.NInt(row[1]);
					string format = NullReplace.NStr(row[2]);
					// The stored name joins number and format with '#': number 3 and format
					// yyyy/MM/dd become 3#yyyy/MM/dd.
					string newColName = string.Concat(number.ToString(), 
						                              '#',
						                              format);
					// The edited row is looked up in the stored table by its new number; the
					// (string) cast requires row[0] to hold a string.
					DataRow[] array = dt.Select(string.Format(filter, Strings.EscapeQ((string)row[0], false)));
					if (array.Length > 0)
					{
						// A match with a different name becomes Modified; a match with the same
						// name is removed from dt, so none of the later loops touch it.
						if (NullReplace.NStr(array[0]["TorikomiFileColumnName"]) != newColName) 
						{
							array[0]["TorikomiFileColumnName"] = newColName;
						}
						else
						{
							//変更なし
							dt.Rows.Remove(array[0]);
						}
					}
					else
					{
						//新規
						DataRow saveRow  = dt.NewRow();
						// With no stored row at this number, a new row is added and ends up Added.
						saveRow["TorikomiFileColumnNumber"] = row[0];
						saveRow["TorikomiFileColumnName"] = newColName;
						dt.Rows.Add(saveRow);
					}
				}
			}

			//一度の削除
			foreach(DataRow row in dt.Rows)
			{
				// Because dt had AcceptChanges called, rows still Unchanged are stored formats
				// with no counterpart in the edited list, so they are deleted in the database; dt
				// itself is not changed, which keeps this foreach valid.
				if (row.RowState == DataRowState.Unchanged)
				{
					//削除処理
					DeletePackageDtl(userContext, packageID, row);
				}
			}

			//登録・更新
			foreach(DataRow row in dt.Rows)
			{
				// All deletes run before any insert; Added rows are inserted and Modified rows
				// updated, one statement per row.
				if (row.RowState == DataRowState.Added)
				{
					InsertPackageDtl(userContext, packageID, row);
				}
				else if(row.RowState == DataRowState.Modified)
				{
					// The row's last column is TorikomiFileColumnNumber, so UpdatePackageDtl keeps
					// the number and rewrites only the name.
					UpdatePackageDtl(userContext, packageID, row);
				}
			}
		}
		
        /// <summary>
        /// Same date-format query as SelectDateFormat but over all packages of the user's
        /// JimushoID, ordered by package, then column number.
        /// </summary>
        public DataTable SelectDateFormatAll(UserContextData userContext)
		{
			try
			{
                ParameterCollection parameterCollection;
                string sql;
                Hashtable ht;
                int i;
                parameterCollection = new ParameterCollection();
                parameterCollection.Add("@JimushoID", userContext.JimushoID);
                
                sql = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiPackageDefDtl",
                    "PackageID",
                    "TorikomiFileColumnName",
                    "TorikomiFileColumnNumber");

                ht = new Hashtable();
                for (i = 0; i < parameterCollection.Length; i++)
                {
                    ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
                sql += " AND TorikomiFileColumnNumber > " + 1000;
                PckaikeiDacUtil.AppendOrederBy(ref sql, "PackageID", "TorikomiFileColumnNumber");


                //SQLを生成して実行し、フォーマットを取得する。
                DataSet ds = ExecSelect(sql,
                    parameterCollection,
                    new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                DataTable dt = ds.Tables[0];
                return dt;
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"ユーザ定義日付フォーマット",
					"取得"),
					ex);
			}
		}        
        #endregion

        #region CSV構造
        /// <summary>
        /// CSV構造を取得する。
        /// </summary>
        /// <param name="jimushoID">事務所ID</param>
        /// <param name="packageID">パッケージID</param>
		public DataSet SelectCsvStructure(string jimushoID, 
		                                  int naibuID, 
		                                  int packageID, 
		                                  int henkanCode,
                                          SqlConnection con,
                                          SqlTransaction tran)
        {
            ParameterCollection parameterCollection;
            string sql;
            Hashtable ht;
            int i;

            try
            {
                // naibuID above 0 switches to the per-client table and adds NaibuID; henkanCode -1
                // drops the HenkanCode condition, so every code of the package is returned.
                string table = "M_CmmPckaikeiCsvStructureGenpon";
                parameterCollection = new ParameterCollection();
                parameterCollection.Add("@JimushoID", jimushoID);
                parameterCollection.Add("@PackageID", packageID);
                if(henkanCode != -1)
                {
                    parameterCollection.Add("@HenkanCode", henkanCode);
                }
                if (naibuID > 0)
                {
                    parameterCollection.Add("@NaibuID", naibuID);
                    table = "M_CmmPckaikeiCsvStructure";
                }

                sql = PckaikeiDacUtil.MakeSimpleSelectQuery(table,
					"PackageID",
					"HenkanCode",
					"CodeColumnNumber",
					"NameColumnNumber",
					"BeginningLineNumber",
                    "ParentKamokuCodeColumnNumber");
          
                ht = new Hashtable();
                for (i = 0; i < parameterCollection.Length; i++)
                {
                    ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);
                PckaikeiDacUtil.AppendOrederBy(ref sql, "PackageID", "HenkanCode");

                DataSet ds;
                // Without a connection the base class runs the query by itself; otherwise it runs
                // on the caller's connection and transaction.
                if (con == null)
                {
                    ds = ExecSelect(sql,
                                    parameterCollection,
                                    new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                }
                else
                {
                    ds = ExecSelect(con, 
                                    tran,
                                    sql,
                                    parameterCollection,
                                    new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                }

                // The result table is renamed to the per-client name whichever table was read, so
                // InsertCsvStructure, which looks only for that name, accepts either result.
                ds.Tables[0].TableName = "M_CmmPckaikeiCsvStructure";

                return ds;
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                                                            "CSV構造定義",
                                                            "取得"),
                                    ex);
            }
        }





        /// <summary>
        /// CSV構造定義登録
        /// </summary>
        /// <param name="jimushoID">事務所ID</param>
        /// <param name="ds">登録対象のデータセット</param>
        public void InsertCsvStructure(string jimushoID, 
            int naibuID,
            DataSet ds, 
            SqlConnection con, 
            SqlTransaction tran)
        {
            try
            {

                // A null set, a set with no tables, or one without a table named
                // M_CmmPckaikeiCsvStructure is not an error; the method returns without inserting.
                if(ds == null || ds.Tables.Count == 0 || ds.Tables.IndexOf("M_CmmPckaikeiCsvStructure") == -1)
                {
                    return;
                }
                string tableName = "M_CmmPckaikeiCsvStructureGenpon";
				// naibuID above 0 targets the per-client table; otherwise rows go into the Genpon
				// table.
				if (naibuID > 0)
				{
					tableName = "M_CmmPckaikeiCsvStructure";
                }
                // One INSERT per row, each with its own parameter collection; PackageID and
                // HenkanCode come from the row, JimushoID from the argument.
                foreach(DataRow row in ds.Tables["M_CmmPckaikeiCsvStructure"].Rows)
                {
                    ParameterCollection parameterCollection = new ParameterCollection();
                    parameterCollection.Add("@JimushoID", jimushoID);
                    if (naibuID != 0)
                    {
                        parameterCollection.Add("@NaibuID", naibuID);
                    }
                    parameterCollection.Add("@PackageID", row["PackageID"]);
                    parameterCollection.Add("@HenkanCode", row["HenkanCode"]);
                    parameterCollection.Add("@CodeColumnNumber", row["CodeColumnNumber"]);
                    parameterCollection.Add("@NameColumnNumber", row["NameColumnNumber"]);
                    parameterCollection.Add("@BeginningLineNumber", row["BeginningLineNumber"]);
                    parameterCollection.Add("@ParentKamokuCodeColumnNumber", row["ParentKamokuCodeColumnNumber"]);

                    string[] names = new string[parameterCollection.Length];
                    for (int i = 0; i < parameterCollection.Length; i++)
                    {
                        names[i] = parameterCollection[i].ParameterName;
                    }
                    string sql = PckaikeiDacUtil.MakeSimpleInsertQuery(tableName, names);

                    // Without a connection each row is inserted by itself; otherwise all rows
                    // share the caller's transaction.
                    if (con == null)
                    {
                        ExecInsert(sql, parameterCollection);
                    }
                    else
                    {
                        ExecInsert(con, tran, sql, parameterCollection);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                    "CSV構造定義",
                    "登録"),
                    ex);
            }
        }

        /// <summary>
        /// CSV構造定義削除
        /// </summary>
        /// <param name="jimushoID">事務所ID</param>
        /// <param name="packageID">パッケージID</param>
        public void DeleteCsvStructure(string jimushoID, 
            int naibuID, 
            int packageID, 
            int henkanCode, 
            SqlConnection con, 
            SqlTransaction tran)
        {
            try
            {
                string tableName = "M_CmmPckaikeiCsvStructureGenpon";
                ParameterCollection parameterCollection = new ParameterCollection();
                parameterCollection.Add("@JimushoID", jimushoID);
                parameterCollection.Add("@PackageID", packageID);
                // henkanCode -1 leaves out the HenkanCode condition, deleting every code of the
                // package.
                if (henkanCode != -1)
                {
                    parameterCollection.Add("@HenkanCode", henkanCode);
                }
                // naibuID above 0 targets the per-client table and limits the delete to that
                // client.
                if (naibuID > 0)
                {
                    parameterCollection.Add("@NaibuID", naibuID);
                    tableName = "M_CmmPckaikeiCsvStructure";
                }

                string sql = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);
                Hashtable ht = new Hashtable();
                for (int i = 0; i < parameterCollection.Length; i++)
                {
                    ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

                // No existence check is made first; the delete runs whether or not rows match.
                if (con == null)
                {
                    ExecDelete(sql, parameterCollection);
                }
                else
                {
                    ExecDelete(con, tran, sql, parameterCollection);
                }
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013",
                    "CSV構造定義詳細",
                    "削除"),
                    ex);
            }
        }

        /// <summary>
		/// CSV構造定義削除（全顧問先）
		/// </summary>
		/// <param name="jimushoID">事務所ID</param>
		/// <param name="packageID">パッケージID</param>
        public void DeleteCsvStructureAllKomonsaki(string jimushoID,
            int packageID, 
            SqlConnection con, 
            SqlTransaction tran)
		{
			try
			{
				// Always the per-client table with no NaibuID condition, so the rows of every
				// client for this package and office are deleted.
				string tableName = "M_CmmPckaikeiCsvStructure";
				ParameterCollection parameterCollection = new ParameterCollection();
				parameterCollection.Add("@JimushoID", jimushoID);
				parameterCollection.Add("@PackageID", packageID);

				string sql = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);
				Hashtable ht = new Hashtable();
				for(int i = 0; i < parameterCollection.Length; i++)
				{
					ht.Add(parameterCollection[i].ParameterName, parameterCollection[i].Value);
				}
				PckaikeiDacUtil.AppendWhererQuery(ref sql, ht);

				if (con == null)
				{
					base.ExecDelete(sql, parameterCollection);
				}
				else
				{
					base.ExecDelete(con, tran, sql, parameterCollection);			
				}
			}
			catch(Exception ex)
			{
				throw new Exception(PckaikeiMessage.Message("E013",
					"CSV構造定義詳細",
					"削除"),
					ex);
			}
		}
        #endregion
	}
}
