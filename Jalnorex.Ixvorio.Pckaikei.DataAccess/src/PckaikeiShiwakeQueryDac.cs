/*
 * Reads, inserts, updates and deletes rows of two header/detail table pairs:
 * M_CmmPckaikeiShiwakeCol with M_CmmPckaikeiShiwakeColDtl, and the matching pair with the Genpon
 * suffix. Each method picks one pair. The private select helpers decide by the naibuID they
 * receive: a non-zero value picks the pair without the suffix and adds a NaibuID filter. The other
 * methods decide by whether userContext.SubSystemID equals "Zai", which picks the same pair plus
 * NaibuID, and otherwise use the Genpon pair. Queries are built as text by PckaikeiDacUtil
 * helpers, while values go in as named parameters whose names also serve as column names and as
 * the keys of the Hashtable that drives the WHERE part. Single-row writes check the key with
 * ExistRecord first, while BulkInsertShiwakeColDtl and InyoTemplateShiwakeDataCollection copy many
 * rows at once, and failures are rethrown as a new Exception carrying a PckaikeiMessage text with
 * the original as inner exception.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using Jalnorex.Ixvorio.Framework.Data;
using static Jalnorex.Ixvorio.Framework.DataAccess.DacBase;
using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.DataAccess
{
    /// <summary>
    /// Declares no fields, so each method builds its parameters and SQL from scratch and shares
    /// nothing with other calls; execution goes through the ExecSelect, ExecInsert, ExecUpdate and
    /// ExistRecord members reached through this.
    /// </summary>
    public class PckaikeiShiwakeQueryDac : PckaikeiDataAccessBase
    {

        /// <summary>
        /// Needs no setup, since all working data lives in each call's local parameters.
        /// </summary>
        public PckaikeiShiwakeQueryDac()
        {
        }

        #region Select

        /// <summary>
        /// 仕訳伝票列設定テーブルを取得
        /// </summary>
        /// <param name="naibuID"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        private DataSet SelectShiwakeColImple(int naibuID, int packageID)
        {
            try
            {
                // The Genpon table is the default; a naibuID of 0 keeps it and adds no NaibuID
                // condition, which is how SelectTemplateShiwakeCol reads it for the package alone.
                string tableName = "M_CmmPckaikeiShiwakeColGenpon";
                ParameterCollection paramCol = new ParameterCollection();
                // Example: naibuID 12 with packageID 5 reads M_CmmPckaikeiShiwakeCol filtered on
                // NaibuID 12 and PackageID 5; naibuID 0 with packageID 5 reads the Genpon table
                // filtered on PackageID 5 only. Any non-zero value, negative ones included, takes
                // the first path.
                if (naibuID != 0)
                {
                    paramCol.Add("@NaibuID", naibuID);
                    tableName = "M_CmmPckaikeiShiwakeCol";
                }
                paramCol.Add("@PackageID", packageID);

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleSelectQuery(tableName, "PackageID",
                    "EPAPShiwakeColumnNumber", "TextColumnKetaShiteiFlg", "TextColumnKetaShiteiBegin",
                    "TextColumnKetaShiteiEnd", "TextColumnHenkanFlg", "TextColumnHenkanCode",
                    "NumberColumnMarumeKbn", "DateColumnInputFormat");
                // Copies each parameter's name and value into a Hashtable, the form the WHERE
                // helper takes; names must be unique, because Hashtable.Add throws on a duplicate
                // key.
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                // Called before AppendOrederBy so that the condition text comes ahead of the sort
                // in the same string.
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);
                // Rows of the package come back sorted by column number.
                PckaikeiDacUtil.AppendOrederBy(ref sqlStr, "EPAPShiwakeColumnNumber");

                //【実行】
                return this.ExecSelect(sqlStr, paramCol, new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                // Any failure, from the helpers or from execution, is rethrown with message E013
                // and the original exception as inner exception.
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "取得"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public DataSet SelectShiwakeCol(UserContextData userContext, int packageID)
        {
            //ブラインド(代理)ログインの時、Fromもしくは代理帳票に対し、Fromの内部IDで参照を行うため
            //代理帳票は直接設定を行わないことになるため、参照時の内部IDはFromの内部IDを指定。
            return SelectShiwakeColImple(userContext.Komonsaki.NaibuID, packageID);
        }

        /// <summary>
        /// テンプレート登録:仕訳伝票列設定テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public DataSet SelectTemplateShiwakeCol(UserContextData userContext, int packageID)
        {
            // Passing 0 forces the Genpon table with no NaibuID filter; userContext is not read
            // here.
            return SelectShiwakeColImple(0, packageID);
        }

        /// <summary>
        /// テンプレート登録:仕訳伝票列設定テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataSet SelectTemplateShiwakeColAll(UserContextData userContext)
        {
            try
            {
                ParameterCollection paramCol = new ParameterCollection();
                // JimushoID is the only filter, so the result covers every package of that
                // JimushoID in the Genpon table, with no NaibuID condition even for "Zai".
                paramCol.Add("@JimushoID", userContext.JimushoID);

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiShiwakeColGenpon", "PackageID",
                    "EPAPShiwakeColumnNumber", "TextColumnKetaShiteiFlg", "TextColumnKetaShiteiBegin",
                    "TextColumnKetaShiteiEnd", "TextColumnHenkanFlg", "TextColumnHenkanCode",
                    "NumberColumnMarumeKbn", "DateColumnInputFormat");
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                // Sorted by package first and then by column number, so the rows of one package
                // stay together.
                PckaikeiDacUtil.AppendOrederBy(ref sqlStr, "PackageID", "EPAPShiwakeColumnNumber");

                //【実行】
                return this.ExecSelect(sqlStr, paramCol
                    , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "取得"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定テーブルを登録
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDef"></param>
        public void InsertShiwakeCol(UserContextData userContext
            , PckaikeiShiwakeDefBase shiwakeDef)
        {
            try
            {
                // The Genpon table is used unless SubSystemID is exactly "Zai" (a case-sensitive
                // comparison), which switches to the per-NaibuID table and makes NaibuID part of
                // the key.
                string tableName = "M_CmmPckaikeiShiwakeColGenpon";

                ParameterCollection paramCol = new ParameterCollection();

                if(userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    tableName = "M_CmmPckaikeiShiwakeCol";
                }

                // At this point paramCol holds only key parameters, so ExistRecord matches on
                // NaibuID (for "Zai"), PackageID and column number alone; adding the value columns
                // first would make the check compare those as well.
                paramCol.Add("@PackageID", shiwakeDef.PackageID);
                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDef.EPAPShiwakeColumnNumber);

                //【整合性チェック】
                if (this.ExistRecord(tableName, paramCol))
                {
                    // A duplicate key raises E008 here; the catch below wraps it, so callers see
                    // it as the inner exception of an E013 exception.
                    throw new Exception(PckaikeiMessage.Message("E008", "仕訳伝票列設定"));
                }

                // Value columns are added only after the check; JimushoID is stored but takes no
                // part in the duplicate test.
                paramCol.Add("@JimushoID", userContext.JimushoID);
                paramCol.Add("@TextColumnKetaShiteiFlg", shiwakeDef.UseTextKetaShitei);
                paramCol.Add("@TextColumnKetaShiteiBegin", shiwakeDef.TextKetaShiteiFrom);
                paramCol.Add("@TextColumnKetaShiteiEnd", shiwakeDef.TextKetaShiteiTo);
                paramCol.Add("@TextColumnHenkanFlg", shiwakeDef.IsHenkan);
                paramCol.Add("@TextColumnHenkanCode", shiwakeDef.HenkanCode);
                paramCol.Add("@NumberColumnMarumeKbn", shiwakeDef.NumberMarumeKbn);
                paramCol.Add("@DateColumnInputFormat", shiwakeDef.DateFormat);
                paramCol.Add("@LastUpdateUserID", userContext.User.UserID);
                // DateTime.Now is the local time at the moment the parameter is built.
                paramCol.Add("@LastUpdateTime", DateTime.Now);

                // The parameter names themselves, @ included, are passed as the column list, so
                // each parameter must be named after its column; the order follows paramCol, key
                // columns first.
                string[] colNames = new string[paramCol.Length];
                for (int i = 0; i < paramCol.Length; i++)
                {
                    colNames[i] = paramCol[i].ParameterName;
                }
                string sqlStr = PckaikeiDacUtil.MakeSimpleInsertQuery(tableName, colNames);
                this.ExecInsert(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "取得"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定テーブルを更新
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDef"></param>
        public void UpdateShiwakeCol(UserContextData userContext
            , PckaikeiShiwakeDefBase shiwakeDef)
        {
            try
            {
                string tableName = "M_CmmPckaikeiShiwakeColGenpon";

                ParameterCollection paramCol = new ParameterCollection();
                // Only value columns are added before the names are captured, so the SET list
                // covers these nine columns and never the key columns or JimushoID.
                paramCol.Add("@TextColumnKetaShiteiFlg", shiwakeDef.UseTextKetaShitei);
                paramCol.Add("@TextColumnKetaShiteiBegin", shiwakeDef.TextKetaShiteiFrom);
                paramCol.Add("@TextColumnKetaShiteiEnd", shiwakeDef.TextKetaShiteiTo);
                paramCol.Add("@TextColumnHenkanFlg", shiwakeDef.IsHenkan);
                paramCol.Add("@TextColumnHenkanCode", shiwakeDef.HenkanCode);
                paramCol.Add("@NumberColumnMarumeKbn", shiwakeDef.NumberMarumeKbn);
                paramCol.Add("@DateColumnInputFormat", shiwakeDef.DateFormat);
                paramCol.Add("@LastUpdateUserID", userContext.User.UserID);
                paramCol.Add("@LastUpdateTime", DateTime.Now);

                // Must run before the key parameters are appended below, otherwise the keys would
                // also appear in the SET list.
                string[] colNames = new string[paramCol.Length];
                for (int i = 0; i < paramCol.Length; i++)
                {
                    colNames[i] = paramCol[i].ParameterName;
                }
                // The table is chosen after the names are captured but before the query is built,
                // by the same rule as in InsertShiwakeCol.
                if (userContext.SubSystemID == "Zai")
                {
                    tableName = "M_CmmPckaikeiShiwakeCol";
                }
                // The statement is built before the key parameters are added to paramCol, so at
                // this point the helper sees only the SET columns.
                string sqlStr = PckaikeiDacUtil.MakeSimpleUpdateQuery(tableName, colNames);
                Hashtable param = new Hashtable();
                // Each key is added to paramCol and then read back from its last slot into the
                // WHERE Hashtable, so paramCol ends up holding both SET and WHERE values for
                // execution.
                paramCol.Add("@PackageID", shiwakeDef.PackageID);
                param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);
                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDef.EPAPShiwakeColumnNumber);
                param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);

                // For "Zai", NaibuID joins the WHERE keys; in the Genpon table the update matches
                // on PackageID and column number only.
                if(userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);
                }

                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);
                // Unlike DeleteShiwakeCol, no ExistRecord check comes before this call.
                this.ExecInsert(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "更新"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定テーブルを削除
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDef"></param>
        public void DeleteShiwakeCol(UserContextData userContext
            , PckaikeiShiwakeDefBase shiwakeDef)
        {
            try
            {
                // Only the header table is touched; detail rows with the same PackageID and column
                // number stay unless DeleteShiwakeColDtl or DeleteShiwakeAll removes them.
                string tableName = "M_CmmPckaikeiShiwakeColGenpon";

                ParameterCollection paramCol = new ParameterCollection();

                // Same table rule as the insert; for "Zai", NaibuID is the first key, so a delete
                // only reaches that NaibuID's rows.
                if (userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    tableName = "M_CmmPckaikeiShiwakeCol";
                }

                paramCol.Add("@PackageID", shiwakeDef.PackageID);
                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDef.EPAPShiwakeColumnNumber);

                //【整合性チェック】
                if (!this.ExistRecord(tableName, paramCol))
                {
                    // A missing row raises E017, which the catch wraps in an E013 delete message.
                    throw new Exception(PckaikeiMessage.Message("E017", "仕訳伝票列設定"));
                }

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);
                // The key parameters that passed the existence check become the WHERE condition
                // unchanged, so the check and the delete match the same rows.
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                //【実行】
                this.ExecUpdate(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "削除"), ex);
            }
        }

        #endregion

        #region Select(仕訳伝票列設定詳細テーブル)

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを取得
        /// </summary>
        /// <param name="naibuID"></param>
        /// <param name="packageID"></param>
        /// <param name="epapShiwakeColumnNumber"></param>
        /// <returns></returns>
        private DataSet SelectShiwakeColDtlImple(int naibuID, int packageID, int epapShiwakeColumnNumber)
        {
            try
            {
                // Same naibuID rule as SelectShiwakeColImple, applied to the detail tables.
                string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";

                ParameterCollection paramCol = new ParameterCollection();
                if (naibuID != 0)
                {
                    paramCol.Add("@NaibuID", naibuID);
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                }
                paramCol.Add("@PackageID", packageID);
                // The column number is a required key here, so one call returns the detail rows of
                // a single column.
                paramCol.Add("@EPAPShiwakeColumnNumber", epapShiwakeColumnNumber);

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleSelectQuery(tableName, 
                    "PackageID", "EPAPShiwakeColumnNumber", "KetugoJunjo", "KoteitiKbn"
                    , "TorikomiFileColumnNumber", "TextColumnKoteiti", "NumberColumnKoteiti"
                    , "DateColumnKoteiti" ,"NumberColumnFugouKbn");

                // Every parameter, the column number included, feeds the WHERE condition.
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                // Sorted by KetugoJunjo, which together with the package and column number forms
                // the detail key used by the insert and delete methods.
                PckaikeiDacUtil.AppendOrederBy(ref sqlStr, "KetugoJunjo");

                //【実行】
                return this.ExecSelect(sqlStr, paramCol
                    , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "取得"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="epapShiwakeColumnNumber"></param>
        /// <returns></returns>
        public DataSet SelectShiwakeColDtl(UserContextData userContext
            , int packageID, int epapShiwakeColumnNumber)
        {
            //ブラインド(代理)ログインの時、Fromもしくは代理帳票に対し、Fromの内部IDで参照を行うため
            //代理帳票は直接設定を行わないことになるため、参照時の内部IDはFromの内部IDを指定。
            return SelectShiwakeColDtlImple(userContext.Komonsaki.NaibuID, packageID, epapShiwakeColumnNumber);
        }

        /// <summary>
        /// テンプレート登録:仕訳伝票列設定詳細テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="epapShiwakeColumnNumber"></param>
        /// <returns></returns>
        public DataSet SelectTemplateShiwakeColDtl(UserContextData userContext, int packageID, int epapShiwakeColumnNumber)
        {
            // As with the header template read, 0 forces the Genpon detail table; userContext is
            // unused.
            return SelectShiwakeColDtlImple(0, packageID, epapShiwakeColumnNumber);
        }

        /// <summary>
        /// テンプレート登録:仕訳伝票列設定詳細テーブルを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataSet SelectTemplateShiwakeColDtlAll(UserContextData userContext)
        {
            try
            {
                ParameterCollection paramCol = new ParameterCollection();
                // JimushoID is the only filter; no package or column number is given, so all
                // Genpon detail rows of that JimushoID come back.
                paramCol.Add("@JimushoID", userContext.JimushoID);

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleSelectQuery("M_CmmPckaikeiShiwakeColDtlGenpon", 
                    "PackageID", "EPAPShiwakeColumnNumber", "KetugoJunjo", "KoteitiKbn"
                    , "TorikomiFileColumnNumber", "TextColumnKoteiti", "NumberColumnKoteiti"
                    , "DateColumnKoteiti", "NumberColumnFugouKbn");

                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                // Sorted by PackageID and then KetugoJunjo; column number is not a sort key, so
                // rows of different columns in one package can interleave.
                PckaikeiDacUtil.AppendOrederBy(ref sqlStr, "PackageID", "KetugoJunjo");

                //【実行】
                return this.ExecSelect(sqlStr, paramCol
                    , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "取得"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを登録
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDtl"></param>
        public void InsertShiwakeColDtl(UserContextData userContext
            , PckaikeiShiwakeDtl shiwakeDtl)
        {
            try
            {
                // Same table rule as InsertShiwakeCol, applied to the detail tables.
                string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";

                ParameterCollection paramCol = new ParameterCollection();

                if (userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                }

                paramCol.Add("@PackageID", shiwakeDtl.PackageID);
                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDtl.EpapShiwakeColumnNumber);
                // KetugoJunjo extends the header key, so several detail rows can share one
                // PackageID and column number; ExistRecord runs on these three keys, or four with
                // NaibuID.
                paramCol.Add("@KetugoJunjo", shiwakeDtl.KetsugoJunjo);

                //【整合性チェック】
                if (this.ExistRecord(tableName, paramCol))
                {
                    // A duplicate raises E008, which the catch wraps as an E013 registration
                    // error.
                    throw new Exception(PckaikeiMessage.Message("E008", "仕訳伝票列設定詳細"));
                }

                // Value columns follow the check as in InsertShiwakeCol; this method does not
                // check that a matching header row exists.
                paramCol.Add("@JimushoID", userContext.JimushoID);
                paramCol.Add("@KoteitiKbn", shiwakeDtl.KoteiKbn);
                paramCol.Add("@TorikomiFileColumnNumber", shiwakeDtl.TorikomiFileColumnNumber);
                paramCol.Add("@TextColumnKoteiti", shiwakeDtl.KoteiText);
                paramCol.Add("@NumberColumnKoteiti", shiwakeDtl.KoteiNumber);
                paramCol.Add("@DateColumnKoteiti", shiwakeDtl.KoteiDate);
                paramCol.Add("@NumberColumnFugouKbn", shiwakeDtl.FugouKbn);
                paramCol.Add("@LastUpdateUserID", userContext.User.UserID);
                paramCol.Add("@LastUpdateTime", DateTime.Now);

                // Parameter names become the insert column list, key columns first.
                string[] colNames = new string[paramCol.Length];
                for (int i = 0; i < paramCol.Length; i++)
                {
                    colNames[i] = paramCol[i].ParameterName;
                }
                string sqlStr = PckaikeiDacUtil.MakeSimpleInsertQuery(tableName, colNames);
                this.ExecInsert(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "登録"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを一括登録
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeList"></param>
        /// <param name="con"></param>
        /// <param name="tran"></param>
        public void BulkInsertShiwakeColDtl(UserContextData userContext
            , PckaikeiShiwakeDefCollection shiwakeList, SqlConnection con, SqlTransaction tran)
        {
            try
            {
                // Any SubSystemID other than "Zai", null included, selects the Genpon tables;
                // "Zai" selects the per-NaibuID tables and adds NaibuID columns and filters
                // throughout.
                bool isGenpon = userContext.SubSystemID != "Zai";

                #region 登録用データテーブル

                // Writes both the header table and the detail table of the chosen pair.
                string tableName = isGenpon ? "M_CmmPckaikeiShiwakeColGenpon" : "M_CmmPckaikeiShiwakeCol";
                string dtlTableName = isGenpon ? "M_CmmPckaikeiShiwakeColDtlGenpon" : "M_CmmPckaikeiShiwakeColDtl";
                // In-memory staging tables whose column names, without @, match the target table,
                // because the whole table is handed to ExecInsert. Columns.Add with only a name
                // creates string columns, so every value below is stored in string form.
                DataSet newShiwakeCol = new DataSet();
                newShiwakeCol.Tables.Add(tableName);
                newShiwakeCol.Tables[tableName].Columns.Add("JimushoID");

                // NaibuID exists only in the non-Genpon layout.
                if (!isGenpon)
                {
                    newShiwakeCol.Tables[tableName].Columns.Add("NaibuID");
                }

                newShiwakeCol.Tables[tableName].Columns.Add("PackageID");
                newShiwakeCol.Tables[tableName].Columns.Add("EPAPShiwakeColumnNumber");
                newShiwakeCol.Tables[tableName].Columns.Add("TextColumnKetaShiteiFlg");
                newShiwakeCol.Tables[tableName].Columns.Add("TextColumnKetaShiteiBegin");
                newShiwakeCol.Tables[tableName].Columns.Add("TextColumnKetaShiteiEnd");
                newShiwakeCol.Tables[tableName].Columns.Add("TextColumnHenkanFlg");
                newShiwakeCol.Tables[tableName].Columns.Add("TextColumnHenkanCode");
                newShiwakeCol.Tables[tableName].Columns.Add("NumberColumnMarumeKbn");
                newShiwakeCol.Tables[tableName].Columns.Add("DateColumnInputFormat");
                newShiwakeCol.Tables[tableName].Columns.Add("LastUpdateUserID");
                newShiwakeCol.Tables[tableName].Columns.Add("LastUpdateTime");

                // The detail staging table is built the same way, with KetugoJunjo and the
                // fixed-value columns.
                DataSet newShiwakeColDtl = new DataSet();
                newShiwakeColDtl.Tables.Add(dtlTableName);
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("JimushoID");

                if (!isGenpon)
                {
                    newShiwakeColDtl.Tables[dtlTableName].Columns.Add("NaibuID");
                }

                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("PackageID");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("EPAPShiwakeColumnNumber");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("KetugoJunjo");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("KoteitiKbn");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("TorikomiFileColumnNumber");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("TextColumnKoteiti");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("NumberColumnKoteiti");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("DateColumnKoteiti");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("NumberColumnFugouKbn");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("LastUpdateUserID");
                newShiwakeColDtl.Tables[dtlTableName].Columns.Add("LastUpdateTime");
                #endregion

                #region Select

                // Loads only the existing header keys for this JimushoID, plus NaibuID for "Zai",
                // so duplicates can be skipped in memory; for "Zai" the text reads SELECT
                // PackageID,EPAPShiwakeColumnNumber FROM M_CmmPckaikeiShiwakeCol WHERE
                // JimushoID=@JimushoID AND NaibuID=@NaibuID.
                String shiwakeColSelectSql = "SELECT PackageID,EPAPShiwakeColumnNumber "
                    + string.Format("FROM {0} ", tableName)
                    + "WHERE JimushoID=@JimushoID"
                    + (isGenpon ? "" : " AND NaibuID=@NaibuID") + " ";

                // Detail keys add KetugoJunjo; because only rows of this JimushoID are loaded, the
                // duplicate test does not see rows stored under other JimushoID values.
                String shiwakeColDtlSelectSql = "SELECT PackageID,EPAPShiwakeColumnNumber,KetugoJunjo "
                    + string.Format("FROM {0} ", dtlTableName)
                    + "WHERE JimushoID=@JimushoID"
                    + (isGenpon ? "" : " AND NaibuID=@NaibuID") + " ";

                // One parameter set serves both selects, since both use the same conditions.
                ParameterCollection param = new ParameterCollection();
                param.Add("@JimushoID", userContext.JimushoID);
                if (!isGenpon)
                {
                    param.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                }
                DataSet registedShiwakeCol;
                DataSet registedShiwakeColDtl;
                // With no connection the plain overloads are used; otherwise con and tran are
                // passed through, as they are again for the inserts below.
                if (con == null)
                {
                    registedShiwakeCol = this.ExecSelect(shiwakeColSelectSql, param
                        , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                    registedShiwakeColDtl = this.ExecSelect(shiwakeColDtlSelectSql, param
                        , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                }
                else
                {
                    registedShiwakeCol = this.ExecSelect(con, tran, shiwakeColSelectSql, param
                        , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                    registedShiwakeColDtl = this.ExecSelect(con, tran, shiwakeColDtlSelectSql, param
                        , new GetDataSet(PckaikeiDacUtil.CreateDataSet));
                }
                #endregion

                #region データ作成

                // Builds a DataTable.Select template in two steps: this Format only places the
                // column names and quoted placeholders, giving PackageID='{0}' AND
                // EPAPShiwakeColumnNumber='{1}', which a second Format later fills with values.
                string selectshiwakeColFilter0 = string.Format("{0}={1} AND {2}={3}"
                    , "PackageID", "'{0}'", "EPAPShiwakeColumnNumber", "'{1}'");
                // Adds the detail key; for PackageID 7, column 2 and KetugoJunjo 1 the detail
                // filter becomes PackageID='7' AND EPAPShiwakeColumnNumber='2' AND
                // KetugoJunjo='1'.
                string selectshiwakeColFilter = selectshiwakeColFilter0
                    + string.Format(" AND {0}={1} ", "KetugoJunjo", "'{2}'");

                // An empty shiwakeList still runs both selects above but stages no rows, so no
                // insert follows.
                foreach (PckaikeiShiwakeDefBase shiwakeDef in shiwakeList)
                {
                    string filter;

                    #region 個別情報作成
                    // Details are handled before the header check because the header branch uses
                    // continue; in the other order, an already registered header would skip its
                    // details too.
                    foreach (PckaikeiShiwakeDtl shiwakeDtl in shiwakeDef.DtlList)
                    {
                        // Detail keys come from the detail object itself, not from its parent
                        // definition.
                        filter = string.Format(selectshiwakeColFilter, shiwakeDtl.PackageID
                            , shiwakeDtl.EpapShiwakeColumnNumber, shiwakeDtl.KetsugoJunjo);

                        // A detail already stored for this scope is skipped and left unchanged.
                        if (registedShiwakeColDtl.Tables[0].Select(filter).Length > 0)
                        {//登録済みならスルー
                            continue;
                        }
                        else if (newShiwakeColDtl.Tables[0].Select(filter).Length > 0)
                        {//未登録だが今回の登録に含めるならスルー(projectDef内に同じ仕訳伝票列配下に更に同じ相生の仕訳伝票列である為)
                            // Also skipped when an earlier item in this same call already staged
                            // that key, so a list with repeated keys inserts one row, built from
                            // the first occurrence.
                            continue;
                        }

                        // Rows are built through Tables[dtlTableName] while the checks use
                        // Tables[0]; both name the single table of the staging DataSet.
                        DataRow newShiwakeColDtlRow = newShiwakeColDtl.Tables[dtlTableName].NewRow();
                        newShiwakeColDtlRow["JimushoID"] = userContext.JimushoID;

                        if (!isGenpon)
                        {
                            newShiwakeColDtlRow["NaibuID"] = userContext.Komonsaki.NaibuID;
                        }

                        newShiwakeColDtlRow["PackageID"] = shiwakeDtl.PackageID;
                        newShiwakeColDtlRow["EPAPShiwakeColumnNumber"] = shiwakeDtl.EpapShiwakeColumnNumber;
                        newShiwakeColDtlRow["KetugoJunjo"] = shiwakeDtl.KetsugoJunjo;
                        newShiwakeColDtlRow["KoteitiKbn"] = shiwakeDtl.KoteiKbn;
                        newShiwakeColDtlRow["TorikomiFileColumnNumber"] = shiwakeDtl.TorikomiFileColumnNumber;
                        newShiwakeColDtlRow["TextColumnKoteiti"] = shiwakeDtl.KoteiText;
                        newShiwakeColDtlRow["NumberColumnKoteiti"] = shiwakeDtl.KoteiNumber;
                        newShiwakeColDtlRow["DateColumnKoteiti"] = shiwakeDtl.KoteiDate;
                        newShiwakeColDtlRow["NumberColumnFugouKbn"] = shiwakeDtl.FugouKbn;
                        newShiwakeColDtlRow["LastUpdateUserID"] = userContext.User.UserID;
                        // Each row takes its own DateTime.Now, so times within one batch can
                        // differ slightly.
                        newShiwakeColDtlRow["LastUpdateTime"] = DateTime.Now;

                        newShiwakeColDtl.Tables[dtlTableName].Rows.Add(newShiwakeColDtlRow);
                    }
                    #endregion

                    #region 共通情報作成
                    // The header filter uses only PackageID and column number from the definition.
                    filter = string.Format(selectshiwakeColFilter0
                        , shiwakeDef.PackageID, shiwakeDef.EPAPShiwakeColumnNumber);

                    if (registedShiwakeCol.Tables[0].Select(filter).Length > 0)
                    {//登録済みならスルー
                        // Here continue moves on to the next definition; its details were already
                        // handled above.
                        continue;
                    }
                    else if (newShiwakeCol.Tables[0].Select(filter).Length > 0)
                    {//未登録だが今回の登録に含めるならスルー(projectDef内に同じ仕訳伝票列配下に更に同じ相生の仕訳伝票列である為)
                        // Repeated definitions within the list stage one header row, built from
                        // the first occurrence.
                        continue;
                    }

                    // The header row takes its values from the definition, with NaibuID only for
                    // "Zai".
                    DataRow newShiwakeColRow = newShiwakeCol.Tables[tableName].NewRow();
                    newShiwakeColRow["JimushoID"] = userContext.JimushoID;

                    if (!isGenpon)
                    {
                        newShiwakeColRow["NaibuID"] = userContext.Komonsaki.NaibuID;
                    }

                    newShiwakeColRow["PackageID"] = shiwakeDef.PackageID;
                    newShiwakeColRow["EPAPShiwakeColumnNumber"] = shiwakeDef.EPAPShiwakeColumnNumber;
                    newShiwakeColRow["TextColumnKetaShiteiFlg"] = shiwakeDef.UseTextKetaShitei;
                    newShiwakeColRow["TextColumnKetaShiteiBegin"] = shiwakeDef.TextKetaShiteiFrom;
                    newShiwakeColRow["TextColumnKetaShiteiEnd"] = shiwakeDef.TextKetaShiteiTo;
                    newShiwakeColRow["TextColumnHenkanFlg"] = shiwakeDef.IsHenkan;
                    newShiwakeColRow["TextColumnHenkanCode"] = shiwakeDef.HenkanCode;
                    newShiwakeColRow["NumberColumnMarumeKbn"] = shiwakeDef.NumberMarumeKbn;
                    newShiwakeColRow["DateColumnInputFormat"] = shiwakeDef.DateFormat;
                    newShiwakeColRow["LastUpdateUserID"] = userContext.User.UserID;
                    newShiwakeColRow["LastUpdateTime"] = DateTime.Now;

                    newShiwakeCol.Tables[tableName].Rows.Add(newShiwakeColRow);
                    #endregion
                }
                #endregion

                #region 一括登録

                // Headers are inserted before details, and each insert runs only when rows were
                // staged.
                if (newShiwakeCol.Tables[tableName].Rows.Count > 0)
                {
                    if (con == null)
                    {
                        this.ExecInsert(newShiwakeCol, tableName, tableName);
                    }
                    else
                    {
                        this.ExecInsert(newShiwakeCol, tableName, tableName, con, tran);
                    }
                }

                if (newShiwakeColDtl.Tables[dtlTableName].Rows.Count != 0)
                {
                    if (con == null)
                    {
                        this.ExecInsert(newShiwakeColDtl, dtlTableName, dtlTableName);
                    }
                    else
                    {
                        this.ExecInsert(newShiwakeColDtl, dtlTableName, dtlTableName, con, tran);
                    }
                }
                #endregion
            }
            catch (Exception ex)
            {
                // Wrapped the same way as the single-row detail insert.
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "登録"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを更新
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDtl"></param>
        public void UpdateShiwakeColDtl(UserContextData userContext, PckaikeiShiwakeDtl shiwakeDtl)
        {
            try
            {
                string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";

                ParameterCollection paramCol = new ParameterCollection();
                // Eight value columns form the SET list; JimushoID and the key columns are never
                // updated.
                paramCol.Add("@KoteitiKbn", shiwakeDtl.KoteiKbn);
                paramCol.Add("@TorikomiFileColumnNumber", shiwakeDtl.TorikomiFileColumnNumber);
                paramCol.Add("@TextColumnKoteiti", shiwakeDtl.KoteiText);
                paramCol.Add("@NumberColumnKoteiti", shiwakeDtl.KoteiNumber);
                paramCol.Add("@DateColumnKoteiti", shiwakeDtl.KoteiDate);
                paramCol.Add("@NumberColumnFugouKbn", shiwakeDtl.FugouKbn);
                paramCol.Add("@LastUpdateUserID", userContext.User.UserID);
                paramCol.Add("@LastUpdateTime", DateTime.Now);

                // Names are captured before any key is appended, which keeps the keys out of the
                // SET list.
                string[] colNames = new string[paramCol.Length];
                for (int i = 0; i < paramCol.Length; i++)
                {
                    colNames[i] = paramCol[i].ParameterName;
                }
                if (userContext.SubSystemID == "Zai")
                {
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                }
                string sqlStr = PckaikeiDacUtil.MakeSimpleUpdateQuery(tableName, colNames);
                Hashtable param = new Hashtable();
                // PackageID, column number and KetugoJunjo each go to paramCol for execution and
                // to the Hashtable for WHERE, read back from the last slot after each Add.
                paramCol.Add("@PackageID", shiwakeDtl.PackageID);
                param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);

                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDtl.EpapShiwakeColumnNumber);
                param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);

                paramCol.Add("@KetugoJunjo", shiwakeDtl.KetsugoJunjo);
                param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);

                // NaibuID narrows the WHERE only for "Zai".
                if(userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    param.Add(paramCol[paramCol.Length - 1].ParameterName, paramCol[paramCol.Length - 1].Value);
                }

                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);
                this.ExecInsert(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "更新"), ex);
            }
        }

        /// <summary>
        /// 仕訳伝票列設定詳細テーブルを削除
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="shiwakeDtl"></param>
        public void DeleteShiwakeColDtl(UserContextData userContext, PckaikeiShiwakeDtl shiwakeDtl)
        {
            try
            {
                string tableName = "M_CmmPckaikeiShiwakeColDtlGenpon";

                ParameterCollection paramCol = new ParameterCollection();

                // Same key set as InsertShiwakeColDtl; both the existence check and the WHERE use
                // it unchanged.
                if (userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    tableName = "M_CmmPckaikeiShiwakeColDtl";
                }

                paramCol.Add("@PackageID", shiwakeDtl.PackageID);
                paramCol.Add("@EPAPShiwakeColumnNumber", shiwakeDtl.EpapShiwakeColumnNumber);
                paramCol.Add("@KetugoJunjo", shiwakeDtl.KetsugoJunjo);

                //【整合性チェック】
                if (!this.ExistRecord(tableName, paramCol))
                {
                    // E017 when no row matches, wrapped as an E013 delete error; only one detail
                    // row is removed and the header is untouched.
                    throw new Exception(PckaikeiMessage.Message("E017", "仕訳伝票列設定詳細"));
                }

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                //【実行】
                this.ExecUpdate(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定詳細", "削除"), ex);
            }
        }

        /// <summary>
        /// 出力仕訳伝票列設定情報を全削除する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void DeleteShiwakeAll(UserContextData userContext, int packageID)
        {
            // The non-Genpon tables are always cleared for this package; for "Zai" that covers
            // only the user's NaibuID, otherwise every NaibuID, because DeleteShiwakeAllImple adds
            // the NaibuID filter only for "Zai".
            this.DeleteShiwakeAllImple(userContext, packageID, "M_CmmPckaikeiShiwakeCol");
            // Each delete is a separate call; if one throws, the later ones do not run and earlier
            // deletes are not undone by this method.
            this.DeleteShiwakeAllImple(userContext, packageID, "M_CmmPckaikeiShiwakeColDtl");
            // Only outside "Zai" are the Genpon tables cleared as well.
            if (userContext.SubSystemID != "Zai")
            {
                this.DeleteShiwakeAllImple(userContext, packageID, "M_CmmPckaikeiShiwakeColGenpon");
                this.DeleteShiwakeAllImple(userContext, packageID, "M_CmmPckaikeiShiwakeColDtlGenpon");
            }
        }
        /// <summary>
        /// 出力仕訳伝票列設定情報を全削除する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="tableName"></param>
        private void DeleteShiwakeAllImple(UserContextData userContext, int packageID, string tableName)
        {
            try
            {
                ParameterCollection paramCol = new ParameterCollection();

                // NaibuID is added only for "Zai"; the Genpon tables are passed in only outside
                // "Zai", so they never get a NaibuID condition.
                if (userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                }
                // There is no JimushoID or column number condition, so every row of the package in
                // the given table is removed, within the NaibuID scope above.
                paramCol.Add("@PackageID", packageID);

                //【SQL作成】
                string sqlStr = PckaikeiDacUtil.MakeSimpleDeleteQuery(tableName);
                Hashtable param = new Hashtable();
                for (int i = 0; i < paramCol.Length; i++)
                {
                    param.Add(paramCol[i].ParameterName, paramCol[i].Value);
                }
                PckaikeiDacUtil.AppendWhererQuery(ref sqlStr, param);

                //【実行】
                this.ExecUpdate(sqlStr, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "削除"), ex);
            }
        }
        #endregion

        #region その他
        /// <summary>
        /// 指定したフィールドに対してUpdate可能か
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="torikomiFileColumnNumber"></param>
        /// <returns></returns>
        public bool UsePackageDtl(UserContextData userContext, int packageID
            , int torikomiFileColumnNumber)
        {
            try
            {
                ParameterCollection param = new ParameterCollection();
                // Neither userContext nor NaibuID is used, so the check spans all rows of both
                // detail tables for the package.
                param.Add("@PackageID", packageID);
                param.Add("@TorikomiFileColumnNumber", torikomiFileColumnNumber);

                // The result is true when any detail row in either table refers to this
                // TorikomiFileColumnNumber for the package; the Genpon table is checked first, and
                // the second query runs only if that finds nothing.
                bool retVal = this.ExistRecord("M_CmmPckaikeiShiwakeColDtlGenpon", param);

                if (!retVal)
                {
                    retVal = this.ExistRecord("M_CmmPckaikeiShiwakeColDtl", param);
                }
                return retVal;
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "取得"), ex);
            }
        }

        /// <summary>
        /// 指定帳票に対して出力仕訳伝票列設定がマッピングを作成してるか判定
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public bool HasShiwakeMapping(UserContextData userContext, int packageID)
        {
            try
            {
                string tableName = "M_CmmPckaikeiShiwakeColGenpon";

                ParameterCollection paramCol = new ParameterCollection();

                // Same table rule as the single-row methods; only the header table is checked, so
                // a package with detail rows but no header row reports false.
                if (userContext.SubSystemID == "Zai")
                {
                    paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                    tableName = "M_CmmPckaikeiShiwakeCol";
                }

                paramCol.Add("@PackageID", packageID);

                // True when at least one header row exists for the package, scoped to the NaibuID
                // for "Zai".
                return ExistRecord(tableName, paramCol);
            }
            catch (Exception ex)
            {
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定", "取得"), ex);
            }
        }

        #endregion

        /// <summary>
        /// テンプレート登録　原本からのご契約帳票の登録
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void InyoTemplateShiwakeDataCollection(UserContextData userContext, int packageID)
        {
            try
            {
                //出力仕訳伝票列設定
                StringBuilder sql = new StringBuilder();
                // Copies the package's Genpon header rows into M_CmmPckaikeiShiwakeCol with one
                // INSERT ... SELECT, stamping each copy with the caller's NaibuID and this update
                // user and time, while JimushoID and all settings come from the source rows.
                sql.Append("INSERT INTO ").Append("M_CmmPckaikeiShiwakeCol");
                sql.Append("(");
                sql.Append("JimushoID").Append(",");
                sql.Append("NaibuID").Append(",");
                sql.Append("PackageID").Append(",");
                sql.Append("EPAPShiwakeColumnNumber").Append(",");
                sql.Append("TextColumnKetaShiteiFlg").Append(",");
                sql.Append("TextColumnKetaShiteiBegin").Append(",");
                sql.Append("TextColumnKetaShiteiEnd").Append(",");
                sql.Append("TextColumnHenkanFlg").Append(",");
                sql.Append("TextColumnHenkanCode").Append(",");
                sql.Append("NumberColumnMarumeKbn").Append(",");
                sql.Append("DateColumnInputFormat").Append(",");
                sql.Append("LastUpdateUserID").Append(",");
                sql.Append("LastUpdateTime").Append(")");

                // The SELECT column list must stay in the same order as the INSERT column list
                // above, because values are matched by position.
                sql.Append("(");
                sql.Append("SELECT ");
                sql.Append("JimushoID").Append(",");
                // NaibuID comes from a parameter, because the Genpon layouts this class writes
                // have no NaibuID column.
                sql.Append("@").Append("NaibuID").Append(" AS ").Append("NaibuID").Append(",");
                sql.Append("PackageID").Append(",");
                sql.Append("EPAPShiwakeColumnNumber").Append(",");
                sql.Append("TextColumnKetaShiteiFlg").Append(",");
                sql.Append("TextColumnKetaShiteiBegin").Append(",");
                sql.Append("TextColumnKetaShiteiEnd").Append(",");
                sql.Append("TextColumnHenkanFlg").Append(",");
                sql.Append("TextColumnHenkanCode").Append(",");
                sql.Append("NumberColumnMarumeKbn").Append(",");
                sql.Append("DateColumnInputFormat").Append(",");
                sql.Append("@").Append("LastUpdateUserID").Append(" AS ").Append("LastUpdateUserID").Append(",");
                sql.Append("@").Append("LastUpdateTime").Append(" AS ").Append("LastUpdateTime");
                
                sql.Append(" FROM ").Append("M_CmmPckaikeiShiwakeColGenpon");
                // Every row of the package is copied, and no ExistRecord check comes before the
                // copy.
                sql.Append(" WHERE ").Append("PackageID").Append(" = ").Append("@").Append("PackageID");
                sql.Append(")");

                // One parameter set, with a single DateTime.Now value, serves both statements, so
                // header and detail copies carry the same LastUpdateTime.
                ParameterCollection paramCol = new ParameterCollection();
                paramCol.Add("@NaibuID", userContext.Komonsaki.NaibuID);
                paramCol.Add("@PackageID", packageID);
                paramCol.Add("@LastUpdateUserID", userContext.User.UserID);
                paramCol.Add("@LastUpdateTime", DateTime.Now);
                // The header copy runs before the detail copy; if the detail copy fails, the
                // header rows already inserted are not removed by this method.
                this.ExecInsert(sql.ToString(), paramCol);

                //出力仕訳伝票列設定明細
                sql = new StringBuilder();
                // The detail copy mirrors the header copy and adds KetugoJunjo and the fixed-value
                // columns.
                sql.Append("INSERT INTO ").Append("M_CmmPckaikeiShiwakeColDtl");
                sql.Append("(");
                sql.Append("JimushoID").Append(",");
                sql.Append("NaibuID").Append(",");
                sql.Append("PackageID").Append(",");
                sql.Append("EPAPShiwakeColumnNumber").Append(",");
                sql.Append("KetugoJunjo").Append(",");
                sql.Append("KoteitiKbn").Append(",");
                sql.Append("TorikomiFileColumnNumber").Append(",");
                sql.Append("TextColumnKoteiti").Append(",");
                sql.Append("NumberColumnKoteiti").Append(",");
                sql.Append("DateColumnKoteiti").Append(",");
                sql.Append("NumberColumnFugouKbn").Append(",");
                sql.Append("LastUpdateUserID").Append(",");
                sql.Append("LastUpdateTime").Append(")");

                sql.Append("(");
                sql.Append("SELECT ");
                sql.Append("JimushoID").Append(",");
                sql.Append("@").Append("NaibuID").Append(" AS ").Append("NaibuID").Append(",");
                sql.Append("PackageID").Append(",");
                sql.Append("EPAPShiwakeColumnNumber").Append(",");
                sql.Append("KetugoJunjo").Append(",");
                sql.Append("KoteitiKbn").Append(",");
                sql.Append("TorikomiFileColumnNumber").Append(",");
                sql.Append("TextColumnKoteiti").Append(",");
                sql.Append("NumberColumnKoteiti").Append(",");
                sql.Append("DateColumnKoteiti").Append(",");
                sql.Append("NumberColumnFugouKbn").Append(",");
                sql.Append("@").Append("LastUpdateUserID").Append(" AS ").Append("LastUpdateUserID").Append(",");
                sql.Append("@").Append("LastUpdateTime").Append(" AS ").Append("LastUpdateTime");

                sql.Append(" FROM ").Append("M_CmmPckaikeiShiwakeColDtlGenpon");
                sql.Append(" WHERE ").Append("PackageID").Append(" = ").Append("@").Append("PackageID");
                sql.Append(")");

                // Reuses the header statement's parameters, since @NaibuID, @PackageID,
                // @LastUpdateUserID and @LastUpdateTime all appear in this statement too.
                this.ExecInsert(sql.ToString(), paramCol);

            }
            catch (Exception ex)
            {
                // A failure in either copy is rethrown as E013 with the original exception inside.
                throw new Exception(PckaikeiMessage.Message("E013", "出力仕訳伝票列設定原本", "引用"), ex);
            }
        }

    }
}
