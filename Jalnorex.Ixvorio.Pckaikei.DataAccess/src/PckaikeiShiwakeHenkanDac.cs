/*
 * Reads and writes SQL Server rows used when converting journal data from accounting packages:
 * client package assignments, account master rows, office details and code-mapping rows. It also
 * writes account usage flags and a placeholder sub-account, logging changes to a history table.
 * Every read builds a parameterized SQL string scoped by the user context's JimushoID, and most
 * also use the current client's NaibuID. Each read hands ExecSelect, from DacBase, a delegate that
 * builds a fresh DataSet with one named, case-sensitive table. The two writers take an optional
 * connection and transaction. Every method rethrows any failure as an Exception carrying a
 * PckaikeiMessage "E013" text, with the original exception kept as the inner exception.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Text;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
	public class PckaikeiShiwakeHenkanDac : Jalnorex.Ixvorio.Framework.DataAccess.DacBase
	{
		/// <summary>
		/// Table names for the DataSet factories at the end of the class. DtKanjoKamoku is also
		/// used as the real database table name in SelectKanjoKamokuInfo's generated query.
		/// </summary>
		public const string DtKomonsakiPackage		= "KomonsakiPackage";
		public const string DtKanjoKamoku			= "M_ZaiKanjoKamoku";
		public const string DtJimushoInfo			= "M_CmmJimushoInfo";
		public const string DtShiwakeCol			= "ShiwakeCol";
		public const string DtShiwakeColDtl			= "ShiwakeColDtl";
		public const string DtEPapCode				= "EPapCode";
		public const string DtPackageDefDtl			= "PackageDefDtl";
		public const string DtHenkanDtl				= "HenkanDtl";

		public PckaikeiShiwakeHenkanDac() {}	
	
		#region データ取得
		/// <summary>
		/// Returns the package rows assigned to the client identified by naibuID, each with the
		/// package's name, column count and start row. Unlike most reads here, the client comes
		/// from the argument rather than userContext.Komonsaki. A client with no assignment yields
		/// an empty table, not an exception.
		/// </summary>
		public System.Data.DataSet GetKomonsakiPackage( UserContextData userContext,
														int naibuID )
		{
			try
			{
				StringBuilder query = new StringBuilder();
				query.Append("select ");
				query.Append(" M_CmmPckaikeiKomonsakiPackage.PackageID as PackageID ");
				query.Append(",M_CmmPckaikeiPackageDef.PackageName as PackageName ");
				query.Append(",M_CmmPckaikeiPackageDef.TorikomiFileColumnCount as TorikomiFileColumnCount ");
				query.Append(",M_CmmPckaikeiPackageDef.TorikomiKaishiRowNumber as TorikomiKaishiRowNumber ");
				query.Append("from M_CmmPckaikeiKomonsakiPackage ");
				query.Append(" inner join M_CmmPckaikeiPackageDef ");
				// The join matches on JimushoID as well as PackageID because package definitions
				// are keyed per office. Joining on PackageID alone could pair a row with another
				// office's definition that has the same ID.
				query.Append("  on  M_CmmPckaikeiKomonsakiPackage.JimushoID = M_CmmPckaikeiPackageDef.JimushoID ");
				query.Append("  and M_CmmPckaikeiKomonsakiPackage.PackageID = M_CmmPckaikeiPackageDef.PackageID ");
				query.Append("where M_CmmPckaikeiKomonsakiPackage.JimushoID = @JimushoID ");
				query.Append("and   M_CmmPckaikeiKomonsakiPackage.NaibuID = @NaibuID ");
			
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", naibuID);

				// The delegate supplies a new DataSet whose only table is named by
				// DtKomonsakiPackage, so callers can look the table up by that constant.
				return ExecSelect(query.ToString(), parameter, new GetDataSet(KomonsakiPackageDS), 0);
			}
			catch(System.Exception exp)
			{
				// Any failure, from SQL or from reading userContext, is rethrown with the E013
				// message, and the original is kept as the inner exception.
				throw new System.Exception(PckaikeiMessage.Message("E013", "顧問先会計パッケージ情報", "取得"), exp);
			}			
		}

		/// <summary>
		/// Fetches one account master row of the current client by its internal account ID. NaibuID
		/// is read from userContext.Komonsaki. If Komonsaki is null, the dereference fails inside
		/// the try and surfaces as the E013 exception.
		/// </summary>
		public System.Data.DataSet GetKanjoKamoku( UserContextData userContext,
													int kamokuNaibuID )
		{
			try
			{
				StringBuilder query = new StringBuilder();

				query.Append("select ");
				query.Append(" ShiyoKbn ");
				query.Append(",KamokuCode ");
				query.Append(",KamokuCodeChar ");
				query.Append(",KamokuName ");
				query.Append(",HyojiName ");
				query.Append(",Furigana ");
				query.Append(",KubunHenkoKbn ");
				query.Append(",YosoKbn ");
				query.Append(",KariKashiKbn ");
				query.Append(",BSPLKbn ");
				query.Append(",TotalHyoKbn ");
				query.Append(",TotalGyoKbn ");
				query.Append(",TotalLevelKbn ");
				query.Append(",TotalSeifuKbn ");
				query.Append(",ShukeisakiNaibuID ");
				query.Append(",BumonShiyoKbn ");
				query.Append(",KazeiKbn ");
				query.Append(",ZeirituKbn ");
				query.Append(",ZeiritsuHenkoKbn ");
				query.Append(",InputKbn ");
				query.Append(",SeikyuKbn ");
				query.Append(",GokeiTenkiKbn ");
				query.Append(",HojoShiyoKbn ");
				query.Append(",HojoNameTenkiKbn ");
				query.Append(",GuideDispKbn ");
				query.Append(",ShuyoChangeKbn ");
				query.Append("from M_ZaiKanjoKamoku ");
				query.Append("where JimushoID = @JimushoID ");
				query.Append("and   NaibuID = @NaibuID ");
				query.Append("and   KamokuNaibuID = @KamokuNaibuID ");
			
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				parameter.Add("@KamokuNaibuID", kamokuNaibuID);

				return ExecSelect(query.ToString(), parameter, new GetDataSet(KanjoKamokuDS), 0);
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "勘定科目情報", "取得"), exp);
			}			
		}
		#endregion	

		#region　便利メソッド
		/// <summary>
		/// Filters on the current office's JimushoID, the current client's NaibuID and the
		/// given YosoKbn.
		/// </summary>
		public DataTable SelectKanjoKamokuInfo(	UserContextData userContext,
												object yosoKbn )
		{
			try
			{
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				parameter.Add("@YosoKbn", yosoKbn);

				string		query;
				// DtKanjoKamoku serves here as the FROM table. The listed columns include the key
				// columns JimushoID, NaibuID and KamokuNaibuID, which GetKanjoKamoku does not
				// select.
				query = PckaikeiDacUtil.MakeSimpleSelectQuery( DtKanjoKamoku, new string[]{
							"JimushoID",
							"NaibuID",
							"KamokuNaibuID",
							"ShiyoKbn",
							"KamokuCode",
							"KamokuCodeChar",
							"KamokuName",
							"HyojiName",
							"Furigana",
							"KubunHenkoKbn",
							"YosoKbn",
							"KariKashiKbn",
							"BSPLKbn",
							"TotalHyoKbn",
							"TotalGyoKbn",
							"TotalLevelKbn",
							"TotalSeifuKbn",
							"ShukeisakiNaibuID",
							"BumonShiyoKbn"});

				// Copies each parameter into a Hashtable keyed by its name; for example,
				// "@YosoKbn" maps to the yosoKbn argument. AppendWhererQuery receives the query by
				// ref, so the string comes back extended.
				Hashtable ht = new Hashtable(parameter.Length);
				int i;
				for (i=0; i<parameter.Length; i++)
				{
					ht.Add(parameter[i].ParameterName, parameter[i].Value);
				}

				PckaikeiDacUtil.AppendWhererQuery(ref query, ht, new string[]{});
				// Copy returns a new DataTable holding the first table's schema and rows. That
				// copy belongs to no DataSet, so callers can add it to their own.
				return ExecSelect(query, parameter, new GetDataSet(PckaikeiDacUtil.CreateDataSet),0).Tables[0].Copy();
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "勘定科目情報", "取得"), exp);
			}			
		}

		//科目使用区分の更新
		public int UpdateKanjoKamokuInfo(	UserContextData userContext,
											DataSet ds,
											SqlConnection con,
											SqlTransaction tran )
		{
			// Each row of ds.Tables[0] must carry JimushoID, NaibuID, KamokuNaibuID, ShiyoKbn and
			// SpaceHojoShiyoKbn columns. The office and client come from the row, not from
			// userContext.
			try
			{
				int	sumCnt = 0;

				string query = "";
				// The table variable holds, for each updated row, the new and the old ShiyoKbn,
				// taken through the OUTPUT clause below. The history insert at the end of the
				// batch reads it.
				query += "DECLARE @UpdateData TABLE(KamokuNaibuID INT,ShiyoKbn CHAR(1),BeforeShiyoKbn CHAR(1))";
				query += "UPDATE M_ZaiKanjoKamoku ";
				query += "SET ";
				query += " ShiyoKbn=@ShiyoKbn, ";
				query += " SpaceHojoShiyoKbn=@SpaceHojoShiyoKbn ";
				query += "OUTPUT INSERTED.KamokuNaibuID, INSERTED.ShiyoKbn, DELETED.ShiyoKbn INTO @UpdateData ";
				query += "WHERE ";
				query += " JimushoID=@JimushoID AND ";
				query += " NaibuID=@NaibuID AND ";
				query += " KamokuNaibuID=@KamokuNaibuID AND ";
				// Only rows whose ShiyoKbn or SpaceHojoShiyoKbn actually differs are updated. An
				// unchanged row is left untouched and adds nothing to the table variable.
				query += " (ShiyoKbn<>@ShiyoKbn OR ";
				query += " SpaceHojoShiyoKbn<>@SpaceHojoShiyoKbn) ";
				//データベース変更ログの出力
				query += "IF EXISTS(SELECT * FROM sys.tables WHERE name='M_ZaiHistoryMaster')";
				query += "  INSERT INTO M_ZaiHistoryMaster";
				query += "    SELECT	@JimushoID AS JimushoID, @NaibuID AS NaibuID, '0' AS MasterKbn,";
				query += "	    	GETDATE() AS TimeStampDate,";
				query += "	    	'03' AS ActionKbn,";
				query += "	    	@UserID AS UserID,";
				query += "	    	t0.KamokuNaibuID, NULL AS HojoNaibuID, NULL AS BumonNaibuID,";
				query += "	    	t1.KamokuCodeChar AS Code, t1.HyojiName AS Name,";
				query += "	    	NULL AS [RowVersion], @UserID AS LastUpdateUserID, GETDATE() AS LastUpdateTime ";
				query += "    FROM	@UpdateData AS t0 ";
				query += "    INNER JOIN M_ZaiKanjoKamoku AS t1 ON ";
				query += "    	t1.JimushoID=@JimushoID AND t1.NaibuID=@NaibuID AND ";
				query += "    	t1.KamokuNaibuID=t0.KamokuNaibuID ";
				// Only a change of ShiyoKbn is logged. For example, old ShiyoKbn '1', new '1',
				// with SpaceHojoShiyoKbn going from '0' to '1': the row is updated, but
				// BeforeShiyoKbn equals ShiyoKbn, so no history row is written.
				query += "    WHERE	t0.ShiyoKbn<>t0.BeforeShiyoKbn;";

				// The parameters are created once without values and are refilled for each row.
				// Their names must match the placeholders in the batch above.
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID");
				parameter.Add("@NaibuID");
				parameter.Add("@KamokuNaibuID");
				parameter.Add("@ShiyoKbn");
				parameter.Add("@SpaceHojoShiyoKbn");
				parameter.Add("@UserID");

				// Each row runs the whole batch as its own command. An empty table runs nothing
				// and returns 0.
				foreach ( DataRow dRow in ds.Tables[0].Rows )
				{
					parameter["@JimushoID"].Value		= NullReplace.NStr(dRow["JimushoID"]);
					parameter["@NaibuID"].Value			= NullReplace.NInt(dRow["NaibuID"]);
					parameter["@KamokuNaibuID"].Value	= NullReplace.NInt(dRow["KamokuNaibuID"]);
					parameter["@ShiyoKbn"].Value		= NullReplace.NInt(dRow["ShiyoKbn"]);
					parameter["@SpaceHojoShiyoKbn"].Value	= NullReplace.NInt(dRow["SpaceHojoShiyoKbn"]);
					parameter["@UserID"].Value			= userContext.User.UserID;

					// With a null con, the overload without a connection is used for every row.
					// Otherwise all rows run on the caller's connection and transaction, which
					// this method neither opens, commits nor closes.
					if ( con == null )
					{
						//接続を行い、実行する
						sumCnt += ExecUpdate(query, parameter, 0);
					}
					else
					{
						sumCnt += ExecUpdate(con, tran, query, parameter, 0);
					}
				}

				return sumCnt;
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "科目使用区分、空白補助使用区分", "更新"), exp);
			}
		}

		//空白補助科目情報の追加
		public int InsertSpaceHojoKamoku(	UserContextData userContext,
											int kamokuNaibuID,
											SqlConnection con,
											SqlTransaction tran )
		{
			// Inserts, under the given account of the current client, a sub-account row with
			// HojoNaibuID 0, an empty HojoCode and the name '補助ｺｰﾄﾞ指定なし'. It then writes a history
			// row when M_ZaiHistoryMaster exists.
			try
			{
				int	sumCnt = 0;

				string query = "";
				query += "INSERT INTO M_ZaiHojoKamoku ( ";
				query += "JimushoID, ";
				query += "NaibuID, ";
				query += "KamokuNaibuID, ";
				query += "HojoNaibuID, ";
				query += "HojoCode, ";
				query += "HojoName, ";
				query += "HyojiName, ";
				query += "Furigana, ";
				query += "KazeiKbn, ";
				query += "ZeirituKbn, ";
				query += "ZeiritsuHenkoKbn, ";
				query += "InputKbn, ";
				query += "SeikyuKbn, ";
				query += "LastUpdateUserID, ";
				query += "LastUpdateTime ";
				query += ") VALUES (";
				query += "@JimushoID, ";
				query += "@NaibuID, ";
				query += "@KamokuNaibuID, ";
				query += "0, ";
				query += "'', ";
				query += "'補助ｺｰﾄﾞ指定なし', ";
				query += "'補助ｺｰﾄﾞ指定なし', ";
				query += "'ﾎｼﾞｮｺｰﾄﾞｼﾃ', ";
				query += "NULL, ";
				query += "'0', ";
				query += "'0', ";
				query += "'0', ";
				query += "'2', ";
				query += "@LastUpdateUserID, ";
				query += "@LastUpdateTime)";
				//データベース変更ログの出力
				query += "IF EXISTS(SELECT * FROM sys.tables WHERE name='M_ZaiHistoryMaster')";
				// The history row uses positional VALUES, so it relies on the table's column
				// order. That order matches the select list used for the history insert in
				// UpdateKanjoKamokuInfo.
				query += "  INSERT INTO M_ZaiHistoryMaster VALUES(";
				query += "    @JimushoID, @NaibuID , '1',	GETDATE(),'00', @LastUpdateUserID,";
				query += "	@KamokuNaibuID, 0, NULL,";
				query += "	'', '補助ｺｰﾄﾞ指定なし',";
				query += "	NULL, @LastUpdateUserID, @LastUpdateTime);";

				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				parameter.Add("@KamokuNaibuID", kamokuNaibuID);
				parameter.Add("@LastUpdateUserID", userContext.User.UserID);
				// LastUpdateTime is sent as the client clock's DateTime.ToString text in the
				// current culture, while the history row's TimeStampDate comes from the server's
				// GETDATE(). The two times can therefore differ.
				parameter.Add("@LastUpdateTime", DateTime.Now.ToString());

				// The connection choice is the same as in UpdateKanjoKamokuInfo, but here there is
				// a single insert rather than one per row.
				if ( con == null )
				{
					//接続を行い、実行する
					sumCnt += ExecInsert(query, parameter, 0);
				}
				else
				{
					sumCnt += ExecInsert(con, tran, query, parameter, 0);
				}

				return sumCnt;
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "空白補助", "追加"), exp);
			}
		}
		#endregion

		#region　データ取得
		/// <summary>
		/// Office details are scoped by JimushoID alone, so the result does not depend on the
		/// selected client.
		/// </summary>
		public System.Data.DataSet GetJimushoInfo( UserContextData userContext )
		{
			try
			{
				StringBuilder query = new StringBuilder();
				query.Append("select ");
				query.Append(" JimushoID ");
				query.Append(",ZeirishiHoujinKbn ");
				query.Append(",ShikibetsuNumber ");
				query.Append(",ZeirishiName ");
				query.Append(",Furigana ");
				query.Append(",JimushoName ");
				query.Append(",ZipCode ");
				query.Append(",Address1 ");
				query.Append(",Address2 ");
				query.Append(",Tel ");
				query.Append(",Fax ");
				query.Append(",ContactAddress1 ");
				query.Append(",ContactAddress2 ");
				query.Append(",ContactTel ");
				query.Append(",ShozokuZeirishikai ");
				query.Append(",Shibu ");
				query.Append(",ZeirishiNumber ");
				query.Append(",HomePageAddress ");
				query.Append(",MailAddress ");
				query.Append(",Todofuken ");
				query.Append(",ZeimushoCode ");
				query.Append(",ZeimushoName ");
				query.Append(",ZeirishiSelect ");
				query.Append(",ZeirishiEntryKbn ");
				query.Append(",KanryoHyojiKbn ");
				query.Append(",ExportFolderPath ");
				query.Append(",RiyoshaID ");
				query.Append("from M_CmmJimushoInfo ");
				query.Append("where JimushoID = @JimushoID ");

				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);

				return ExecSelect(query.ToString(), parameter, new GetDataSet(JimushoInfoDS), 0);
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "事務所情報", "取得"), exp);
			}			
		}

		/// <summary>
		/// Looks up the EPAP code and name that one source code maps to, for the given package,
		/// HenkanCode and HenkanMotoCode of the current client. A missing mapping gives an empty
		/// table.
		/// </summary>
		public System.Data.DataSet GetEPapCode( UserContextData userContext,
												int packageID,
												string henkanCode,
												string henkanMotoCode )
		{
			try
			{
				StringBuilder query = new StringBuilder();
				query.Append("select ");
				query.Append(" EPAPCode ");
				query.Append(",EPAPName ");
				query.Append("from M_CmmPckaikeiHenkanDtl ");
				query.Append("where JimushoID = @JimushoID ");
				query.Append("and   NaibuID = @NaibuID ");
				query.Append("and   PackageID = @PackageID ");
				query.Append("and   HenkanCode = @HenkanCode ");
				query.Append("and   HenkanMotoCode = @HenkanMotoCode ");
			
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				parameter.Add("@PackageID", packageID);
				parameter.Add("@HenkanCode", henkanCode);
				parameter.Add("@HenkanMotoCode", henkanMotoCode);

				return ExecSelect(query.ToString(), parameter, new GetDataSet(EPapCodeDS), 0);
			}
			catch(System.Exception exp)
			{
				throw new System.Exception(PckaikeiMessage.Message("E013", "ePAPコード", "取得"), exp);
			}			
		}

		/// <summary>
		/// Returns every mapping row of the package for the current client, including the
		/// HenkanCode and HenkanMotoCode keys. Callers can then resolve many codes in memory
		/// instead of calling GetEPapCode once per code.
		/// </summary>
		public System.Data.DataSet GetHenkanDtl( UserContextData userContext,
												int packageID )
		{
			try
			{
				StringBuilder query = new StringBuilder();
				query.Append("select ");
				query.Append("HenkanCode ");
				query.Append(",HenkanMotoCode ");
				query.Append(",EPAPCode ");
				query.Append(",EPAPName ");
				query.Append("from M_CmmPckaikeiHenkanDtl ");
				query.Append("where JimushoID = @JimushoID ");
				query.Append("and   NaibuID = @NaibuID ");
				query.Append("and   PackageID = @PackageID ");
			
				ParameterCollection parameter = new ParameterCollection();
				parameter.Add("@JimushoID", userContext.JimushoID);
				parameter.Add("@NaibuID", userContext.Komonsaki.NaibuID);
				parameter.Add("@PackageID", packageID);

				return ExecSelect(query.ToString(), parameter, new GetDataSet(HenkanDtlDS), 0);
			}
			catch(System.Exception exp)
			{
				// The failure message is the same one GetEPapCode uses.
				throw new System.Exception(PckaikeiMessage.Message("E013", "ePAPコード", "取得"), exp);
			}			
		}
		#endregion	

		#region　データセットの作成
		/// <summary>
		/// Each factory below returns a new DataSet holding one empty table named by its constant,
		/// with case-sensitive comparison turned on through DataSetUtil.
		/// </summary>
		private DataSet KomonsakiPackageDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtKomonsakiPackage);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet JimushoInfoDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtJimushoInfo);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet KanjoKamokuDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtKanjoKamoku);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet ShiwakeColDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtShiwakeCol);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet ShiwakeColDtlDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtShiwakeColDtl);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet EPapCodeDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtEPapCode);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		private DataSet PackageDefDtlDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtPackageDefDtl);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}

		/// <summary>
		/// This table name is the one GetHenkanDtl's callers find in the returned DataSet.
		/// </summary>
		private DataSet HenkanDtlDS()
		{
			DataSet ds = new DataSet();
			ds.Tables.Add(DtHenkanDtl);
			DataSetUtil.SetCaseSensitive(ds, true);
			return ds;
		}
		#endregion	
	}
}
