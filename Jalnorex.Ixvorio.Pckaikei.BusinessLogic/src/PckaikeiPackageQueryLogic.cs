/*
 * Business logic for package definitions: header rows ("Def"), detail rows ("Dtl"), the shiwake
 * mapping tied to detail columns, the date format list and the CSV structure definitions. Nearly
 * every method builds a fresh PckaikeiPackageQueryDac and forwards to it, so the class keeps no
 * state between calls. InsertPackageAll and SetCsvStructureMain open their own "Pap05DB"
 * connection and run all their writes in one transaction. MargeShiwakeMapping reads the
 * DataRowState of the package's DataSource rows, so it has to run before anything calls
 * AcceptChanges on that table. CSV structure reads try the client's NaibuID first and fall back to
 * NaibuID 0, and the Genpon variants write or delete at NaibuID 0.
 */
using System;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.DataAccess;
using Jalnorex.Ixvorio.Framework.Library.CSV;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;
using System.Data;
using System.Data.SqlClient;
using System.Collections;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// パッケージ照会ビジネスロジックです。
    /// </summary>
    [ClassVersion("1.3.0")]
    public class PckaikeiPackageQueryLogic : BusinessLogicBase
    {
        #region コンストラクタ
        /// <summary>
        /// 各初期処理を行う
        /// </summary>
        public PckaikeiPackageQueryLogic()
        {
        }
        #endregion

        /// <summary>
        /// パッケージヘッダデータを取得します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>DataSet packageDef</returns>
        public DataSet SelectPackageDef(UserContextData userContext, params int[] packageID)
        {
            // A DAC is created for each call and never shared. When no IDs are given, params
            // yields an empty array rather than null, and that array is passed on unchanged.
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            return packageDac.SelectPackageDef(userContext, packageID);
        }

        /// <summary>
        /// パッケージヘッダデータを登録します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">PckaikeiPackageDef packageDef</param>
        public void InsertPackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.InsertPackageDef(userContext, packageDef);
        }

        /// <summary>
        /// パッケージヘッダデータを更新します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">PckaikeiPackageDef packageDef</param>
        public void UpdatePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.UpdatePackageDef(userContext, packageDef);
        }

        /// <summary>
        /// パッケージヘッダデータを削除します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">PckaikeiPackageDef packageDef</param>
        public void DeletePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.DeletePackageDef(userContext, packageDef);
        }

        /// <summary>
        /// パッケージ明細データを取得します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>DataSet dataset</returns>
        public DataSet SelectPackageDtl(UserContextData userContext, int packageID)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            return packageDac.SelectPackageDtl(userContext, packageID);
        }

        /// <summary>
        /// パッケージ明細データを登録します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="row">登録データ</param>
        public void InsertPackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.InsertPackageDtl(userContext, packageID, row);
        }

        /// <summary>
        /// パッケージ明細データを更新します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="row">更新データ</param>
        public void UpdatePackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.UpdatePackageDtl(userContext, packageID, row);
        }

        /// <summary>
        /// パッケージ明細データを削除します。
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="row">削除データ</param>
        public void DeletePackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
            packageDac.DeletePackageDtl(userContext, packageID, row);
        }

        //Select Packageの結果をPckaikeiPackageDefクラスの
        //プロパティに排出する
        /// <summary>
        /// パッケージデータをオブジェクトに格納する
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>パッケージデータオブジェクト</returns>
        public PckaikeiPackageDef BuildPackageDefData(
            UserContextData userContext,
            int packageID)
        {
            PckaikeiPackageQueryDac packageHeaderDac = new PckaikeiPackageQueryDac();

            // Only the first row of the first table is used. An unknown packageID leaves the table
            // empty, and Rows[0] then throws rather than returning null.
            DataRow dr = packageHeaderDac.SelectPackageDef(userContext, packageID).Tables[0].Rows[0];
            // The detail query below takes PackageID as read back from the header row, not the
            // packageID argument.
            PckaikeiPackageDef packageHeaderData = new PckaikeiPackageDef(dr);
            // レコード取得とDataTableおよびDataSetの生成
            packageHeaderData.DataSource = packageHeaderDac.SelectPackageDtl(userContext, packageHeaderData.PackageID).Tables[0];

            return packageHeaderData;
        }

        //Select Packageの結果をPckaikeiPackageDefCollectionクラスの
        //プロパティに排出する
        /// <summary>
        /// パッケージデータをコレクションに格納する
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <returns>パッケージデータコレクション</returns>
        public PckaikeiPackageDefCollection BuildPackageDefDataCollection(UserContextData userContext)
        {
            // If the header query returns no rows, an empty collection is returned.
            PckaikeiPackageDefCollection packageHeaderCollection = new PckaikeiPackageDefCollection();
            PckaikeiPackageQueryDac packageHeaderDac = new PckaikeiPackageQueryDac();
            // 設定データを取得
            DataTable headerTable = packageHeaderDac.SelectPackageDef(userContext).Tables[0];
            // Each header row costs one more detail query, so N packages mean N+1 DAC calls on a
            // single DAC instance.
            foreach (DataRow headerRow in headerTable.Rows)
            {
                PckaikeiPackageDef packageHeaderData = new PckaikeiPackageDef(headerRow);

                // レコード取得とDataTableおよびDataSetの生成
                packageHeaderData.DataSource = packageHeaderDac.SelectPackageDtl(userContext, packageHeaderData.PackageID).Tables[0];

                packageHeaderCollection.Add(packageHeaderData);
            }
            return packageHeaderCollection;
        }

        /// <summary>
        /// パッケージ定義の明細とヘッダを登録する
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">パッケージ定義</param>
        public void InsertPackageAll(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            // Details are inserted before the header, all in one transaction. A failure partway
            // rolls back the details already written.
            using (SqlConnection con = Connection.Create("Pap05DB"))
            {
                // The connection must be open before BeginTransaction, and the same con/tran pair
                // goes to every DAC call below so they all join one transaction.
                con.Open();
                using (SqlTransaction tran = con.BeginTransaction())
                {
                    PckaikeiPackageQueryDac packageDac = new PckaikeiPackageQueryDac();
                    foreach (DataRow row in packageDef.DataSource.Rows)
                    {
                        // Every row of DataSource is inserted under the header's PackageID. With
                        // an empty DataSource, only the header is written.
                        packageDac.InsertPackageDtl(userContext, packageDef.PackageID, row, con, tran);
                    }
                    packageDac.InsertPackageDef(userContext, packageDef, con, tran);
                    // Commit is reached only after the header insert succeeds. If anything throws
                    // first, leaving the using block disposes the uncommitted transaction, and
                    // that rolls it back.
                    tran.Commit();
                }
            }
        }

        /// <summary>
        /// パッケージ定義の明細とヘッダを削除する
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">パッケージ定義</param>
        public void DeletePackageAll(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            // Details are deleted before the header, each call on its own, without a transaction
            // around the whole set.
            foreach (DataRow row in packageDef.DataSource.Rows)
            {
                // This calls the class's own DeletePackageDtl, which builds a new DAC for each
                // row. An exception stops the loop, and the header delete below is then never
                // reached.
                DeletePackageDtl(userContext, packageDef.PackageID, row);
            }
            DeletePackageDef(userContext, packageDef);
        }

        /// <summary>
        /// 振分け情報が存在する場合（パッケージIDに変更が無い）明細更新ではマッピング情報
        /// の更新も行い、明細を更新するとマッピング情報が取れなくなるためマッピング更新時は振分け情報の更新を行わず、
        /// マッピング情報の更新のみを行う
        /// </summary>
        /// <param name="userContext">UserContextData</param>
        /// <param name="packageDef">パッケージ定義</param>
        public void MargeShiwakeMapping(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            // Works in three phases: clear mappings for deleted detail rows, renumber mappings for
            // rows whose import column number changed, then drop mappings that no longer match the
            // package. Only pending row states in DataSource drive the first two phases.
            PckaikeiPackageQueryDac dac = new PckaikeiPackageQueryDac();
            // <!---- 削除データ処理 --->
            DataTable deleteTable = packageDef.DataSource.GetChanges(DataRowState.Deleted);
            // GetChanges returns null when nothing matches, so both the null check and the count
            // check are needed before looping.
            if (deleteTable != null && deleteTable.Rows.Count > 0)
            {
                foreach (DataRow row in deleteTable.Rows)
                {
                    // The rows in deleteTable are a copy made by GetChanges. A deleted row throws
                    // when its current values are read, so RejectChanges first brings back its
                    // original values to make TorikomiFileColumnNumber readable.
                    row.RejectChanges();
                    // 通常会計と一般会計が対象、現行で特別会計はあり得ない
                    dac.DeleteShiwakeMapping(userContext, row["TorikomiFileColumnNumber"], packageDef.PackageID, true);
                    dac.DeleteShiwakeMapping(userContext, row["TorikomiFileColumnNumber"], packageDef.PackageID, false);
                    // This marks the copied row deleted again. Because it is a copy,
                    // packageDef.DataSource keeps its own row states either way.
                    row.Delete();
                }
            }
            // <!---- 既存データ処理 --->
            DataTable changesTable = packageDef.DataSource.GetChanges(DataRowState.Modified | DataRowState.Added);
            // Each entry queued here is an object[] of {original number, new number, normal-side
            // mapping numbers, SP-side mapping numbers}. The loop below reads it back by those
            // positions.
            ArrayList arrayList = new ArrayList();
            if (changesTable != null)
            {
                foreach (DataRow row in changesTable.Rows)
                {
                    //ここで振分け処理を実施するかを決定する
                    int orgTorikomiFileColumnNumber = NullReplace.NInt(row["TorikomiFileColumnNumber"]);
                    // A value of 0, which the check below treats as unset, skips the row. For
                    // example, original 3 and new 5 is queued, 3 and 3 is skipped, and 3 and 0 is
                    // skipped.
                    int newTorikomiFileColumnNumber = NullReplace.NInt(row["NewTorikomiFileColumnNumber"]);
                    // 取込順が更新対象かつ変更が前提
                    if (orgTorikomiFileColumnNumber != 0 &&
                        newTorikomiFileColumnNumber!=0 &&
                        orgTorikomiFileColumnNumber != newTorikomiFileColumnNumber)
                    {
                        // 現在取込順を指定した場合に更新対象となるマッピング番号を事前取得
                        ArrayList changeNumberByNormal = dac.GetEPAPShiwakeColumnNumber(userContext, orgTorikomiFileColumnNumber, packageDef.PackageID, false);
                        // The mapping numbers for both flag values are read before any update
                        // runs. If two rows swap columns 3 and 5 and the 3→5 update ran first, the
                        // later lookup for 5 would also pick up the entries just moved there.
                        // Prefetching all lists first avoids that.
                        ArrayList changeNumberBySP = dac.GetEPAPShiwakeColumnNumber(userContext, orgTorikomiFileColumnNumber, packageDef.PackageID, true);
                        object[] shiwakeData = { orgTorikomiFileColumnNumber, newTorikomiFileColumnNumber, changeNumberByNormal, changeNumberBySP };
                        arrayList.Add(shiwakeData);
                    }
                }
            }
            // Updates start only after every changed row has been examined, so each one uses the
            // numbers fetched before any mapping changed.
            foreach (object[] shiwakeData in arrayList)
            {
                // These casts depend on the element order built in shiwakeData above. Changing
                // that order means changing these indexes too.
                ArrayList numberByNormal = (ArrayList)shiwakeData[2];
                ArrayList numberBySP = (ArrayList)shiwakeData[3];
                // For a flag with no mapping numbers found, no update call is made for that flag.
                if (numberByNormal.Count > 0)
                {
                    dac.UpdateShiwakeMapping(userContext, shiwakeData[0], shiwakeData[1], numberByNormal, packageDef.PackageID, false);
                }
                if (numberBySP.Count > 0)
                {
                    dac.UpdateShiwakeMapping(userContext, shiwakeData[0], shiwakeData[1], numberBySP, packageDef.PackageID, true);
                }
            }
            // パッケージ定義に存在しないマッピング情報（削除データ含む）は削除
            dac.DeleteShiwakeMappingNotExistPackage(userContext, packageDef.PackageID, true);
            // These two deletes run on every call, both flag values included, even when DataSource
            // has no pending changes.
            dac.DeleteShiwakeMappingNotExistPackage(userContext, packageDef.PackageID, false);
        }

        /// <summary>
        /// 日付を一覧データを作成する。
        ///   (通常会計と一般会計は同じマッピングを使用する為、通常会計を代表して取得する。)
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>ビューステート用の日付データが格納されたテーブル</returns>
        public DataTable GetDateFormat(UserContextData userContext, int packageID)
        {
            // The normal-account mapping stands in for both normal and general accounts, as the
            // summary notes, so one DAC query per package is enough.
            PckaikeiPackageQueryDac dac = new PckaikeiPackageQueryDac();
            DataTable shimakeTable = dac.SelectDateFormat(userContext, packageID);
            
            // ビュー格納テーブル定義
            DataTable viewStateTable = new DataTable();
            // The columns are added without a type, so they are string columns, and the ints added
            // below are stored as their string form.
            viewStateTable.Columns.Add("id");
            viewStateTable.Columns.Add("type");
            viewStateTable.Columns.Add("format");
            // CaseSensitive makes later string comparisons on this table, such as Select on
            // format, respect letter case.
            viewStateTable.CaseSensitive = true;

            // ビュー格納
            foreach (DataRow row in shimakeTable.Rows)
            {
                // Stored column numbers are offset by 1000, so 1003 becomes id 3.
                int id = NullReplace.NInt(row["TorikomiFileColumnNumber"])-1000;
                string format = NullReplace.NStr(row["TorikomiFileColumnName"]);
                // TorikomiFileColumnName holds "type#format". For example, "1#abc" gives type 1
                // and format "abc". Any first part other than 1, such as "2#abc", gives type 0.
                string[] spStr = format.Split('#');
                int type = (NullReplace.NInt(spStr[0]) == 1) ? 1 : 0;
                // A value with no '#' splits into one element, and spStr[1] then throws
                // IndexOutOfRangeException.
                string dataFormat = spStr[1];
                viewStateTable.Rows.Add(id,type,dataFormat );
            }
            // AcceptChanges marks every added row Unchanged, so a later GetChanges on the returned
            // table sees only edits made after this call.
            viewStateTable.AcceptChanges();

            return viewStateTable;
        }

        /// <summary>
        /// 日付を一覧データを作成する。
        ///   すべてのパッケージのデータを取得する。
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <returns>ビューステート用の日付データが格納されたテーブル</returns>
        public DataTable GetDateFormatAll(UserContextData userContext)
        {
            // Same as GetDateFormat but covers all packages, with PackageID kept as the first
            // column so rows from different packages can be told apart.
            PckaikeiPackageQueryDac dac = new PckaikeiPackageQueryDac();
            DataTable shimakeTable = dac.SelectDateFormatAll(userContext);

            // ビュー格納テーブル定義
            DataTable viewStateTable = new DataTable();
            viewStateTable.Columns.Add("PackageID");
            viewStateTable.Columns.Add("id");
            viewStateTable.Columns.Add("type");
            viewStateTable.Columns.Add("format");
            viewStateTable.CaseSensitive = true;

            // ビュー格納
            foreach (DataRow row in shimakeTable.Rows)
            {
                int packageId = NullReplace.NInt(row["PackageID"]);
                // The same 1000 offset and "type#format" split as in GetDateFormat apply here, and
                // a format without '#' fails the same way.
                int id = NullReplace.NInt(row["TorikomiFileColumnNumber"]) - 1000;
                string format = NullReplace.NStr(row["TorikomiFileColumnName"]);
                string[] spStr = format.Split('#');
                int type = (NullReplace.NInt(spStr[0]) == 1) ? 1 : 0;
                string dataFormat = spStr[1];
                viewStateTable.Rows.Add(packageId, id, type, dataFormat);
            }
            // The rows start out Unchanged, as in GetDateFormat.
            viewStateTable.AcceptChanges();

            return viewStateTable;
        }

        /// <summary>
        /// 日付を一覧データを保存する。
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="datasource">日付を一覧データ</param>
        public void SaveDateFormat(UserContextData userContext, int packageID, DataTable datasource)
        {
            PckaikeiPackageQueryDac dac = new PckaikeiPackageQueryDac();
            // The whole table is handed to the DAC, which decides how its rows are written for
            // this packageID.
            dac.SaveDateFormat(userContext, packageID, datasource);
        }

        /// <summary>
        /// パッケージのCSV構造定義を取得する
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="henkanCode">変換コード</param>
        /// <returns>CSV構造定義</returns>
        public DataSet GetCsvStructure(UserContextData userContext, int packageID, int henkanCode)
        {
            DataSet retDs = null;
            // henkanCode -1 makes no query. It returns the DataSet built by
            // PckaikeiDacUtil.CreateDataSet, with its first table renamed to the name that
            // SetCsvStructureMain later looks up.
            if (henkanCode == -1)
            {
                retDs = PckaikeiDacUtil.CreateDataSet();
                retDs.Tables[0].TableName = "M_CmmPckaikeiCsvStructure";
            }
            else
            {
                PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();                
                // A client-specific definition is tried only for NaibuID above 0. Otherwise retDs
                // stays null and the fallback below runs.
                if (userContext.Komonsaki.NaibuID > 0)
                {
                    retDs = pckaikeiPackageQueryDac.SelectCsvStructure(userContext.JimushoID, userContext.Komonsaki.NaibuID, packageID, henkanCode, null, null);
                }
                // The fallback runs when the DAC returned null, the named table is missing, or it
                // has no rows. For example, NaibuID 12 with no rows leads to a second query with
                // NaibuID 0. That result is returned even if it is empty as well.
                if (retDs == null || retDs.Tables.IndexOf("M_CmmPckaikeiCsvStructure") == -1 || retDs.Tables["M_CmmPckaikeiCsvStructure"].Rows.Count == 0)
                {
                    retDs = pckaikeiPackageQueryDac.SelectCsvStructure(userContext.JimushoID, 0, packageID, henkanCode, null, null);
                }
            }
            return retDs;
        }

        /// <summary>
        /// パッケージのCSV構造定義を取得する
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>CSV構造定義</returns>
        public DataSet GetCsvStructureByPackage(UserContextData userContext, int packageID)
        {
            DataSet retDs = null;
            PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();
            // Unlike GetCsvStructure, -1 is passed on to SelectCsvStructure here instead of
            // short-circuiting. The NaibuID-then-0 fallback is the same.
            if (userContext.Komonsaki.NaibuID > 0)
            {
                retDs = pckaikeiPackageQueryDac.SelectCsvStructure(userContext.JimushoID, userContext.Komonsaki.NaibuID, packageID, -1, null, null);
            }
            if (retDs == null || retDs.Tables.IndexOf("M_CmmPckaikeiCsvStructure") == -1 || retDs.Tables["M_CmmPckaikeiCsvStructure"].Rows.Count == 0)
            {
                retDs = pckaikeiPackageQueryDac.SelectCsvStructure(userContext.JimushoID, 0, packageID, -1, null, null);
            }
            return retDs;
        }

        /// <summary>
        /// パッケージのCSV構造定義を設定する
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="ds">CSV構造定義</param>
        public void SetCsvStructure(UserContextData userContext, DataSet ds)
        {
            // With NaibuID 0 or below this returns without writing. Writing at NaibuID 0 goes only
            // through SetCsvStructureGenpon.
            if (userContext.Komonsaki.NaibuID <= 0)
            {
                return;
            }

            SetCsvStructureMain(userContext.JimushoID, userContext.Komonsaki.NaibuID, ds);
        }

        /// <summary>
        /// パッケージのCSV構造定義を設定する(元本用)
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="ds">CSV構造定義</param>
        public void SetCsvStructureGenpon(UserContextData userContext, DataSet ds)
        {
            // No NaibuID check here. The definition is always written at NaibuID 0 under the
            // user's JimushoID.
            SetCsvStructureMain(userContext.JimushoID, 0, ds);
        }

        /// <summary>
        /// For each row in M_CmmPckaikeiCsvStructure it deletes the stored definition for that
        /// row's (PackageID, HenkanCode), then inserts the whole DataSet, all in one transaction.
        /// Any failure rolls back and is rethrown wrapped in an E013 message.
        /// </summary>
        private void SetCsvStructureMain(string jimushoID, int naibuID, DataSet ds)
        {
            // A null DataSet or one with no tables returns before any connection is opened.
            if (ds == null || ds.Tables.Count == 0)
            {
                return;
            }

            using (SqlConnection conn = Connection.Create("Pap05DB"))
            {
                try
                {
                    conn.Open();
                    using (SqlTransaction sqlTran = conn.BeginTransaction())
                    {
                        try
                        {
                            PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();
                            // If the DataSet lacks a table with this name, the indexer gives null
                            // and .Rows throws. The outer catch wraps that like any other failure.
                            // The (int) casts need PackageID and HenkanCode to hold boxed ints.
                            foreach (DataRow row in ds.Tables["M_CmmPckaikeiCsvStructure"].Rows)
                            {
                                pckaikeiPackageQueryDac.DeleteCsvStructure(jimushoID, naibuID, (int)row["PackageID"], (int)row["HenkanCode"], conn, sqlTran);
                            }
                            // Deletes run before the insert so rows being replaced do not sit next
                            // to their new versions. The DataSet goes to the DAC whole, and the
                            // DAC picks the rows it inserts.
                            pckaikeiPackageQueryDac.InsertCsvStructure(jimushoID, naibuID, ds, conn, sqlTran);
                            sqlTran.Commit();
                        }
                        catch (Exception e)
                        {
                            // A rollback is made here before rethrowing, so a failed delete or
                            // insert leaves the stored definitions as they were.
                            sqlTran.Rollback();
                            throw e;
                        }
                    }
                }
                catch (Exception e)
                {
                    // Every failure, a failed Open included, reaches the caller as a new Exception
                    // carrying the E013 message, with the original as InnerException.
                    throw new Exception(PckaikeiMessage.Message(
                                "E013",
                                new object[] { "CSV構造定義", "更新処理" }), e);
                }
                finally
                {
                    if (conn != null)
                    {
                        conn.Close();
                    }
                }
            }
        }

        /// <summary>
        /// パッケージのCSV構造定義を削除する。
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        public void DeleteCsvStructure(UserContextData userContext, int packageID)
        {
            // As in SetCsvStructure, NaibuID 0 or below is ignored. Deleting at NaibuID 0 needs
            // DeleteCsvStructureGenpon.
            if (userContext.Komonsaki.NaibuID <= 0)
            {
                return;
            }

            PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();
            // -1 is passed as the conversion code, and the null connection and transaction leave
            // the DAC to run this outside any caller transaction.
            pckaikeiPackageQueryDac.DeleteCsvStructure(userContext.JimushoID, userContext.Komonsaki.NaibuID, packageID, -1, null, null);
        }

        /// <summary>
        /// パッケージのCSV構造定義を削除する。(元本用パラメータ)
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        public void DeleteCsvStructureGenpon(UserContextData userContext, int packageID)
        {
            PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();
            // Same delete as DeleteCsvStructure, but fixed at NaibuID 0 and with no check on the
            // user's NaibuID.
            pckaikeiPackageQueryDac.DeleteCsvStructure(userContext.JimushoID, 0, packageID, -1, null, null);
        }

        /// <summary>
        /// パッケージのCSV構造定義を削除する。(全顧問先共通化定義の削除)
        /// </summary>
        /// <param name="userContext">ユーザコンテキスト</param>
        /// <param name="packageID">パッケージID</param>
        public void DeleteCsvStructureAllKomonsaki(UserContextData userContext, int packageID)
        {
            PckaikeiPackageQueryDac pckaikeiPackageQueryDac = new PckaikeiPackageQueryDac();
            // No NaibuID argument at all. The DAC removes the package's definitions across clients
            // under the user's JimushoID, again without a caller transaction.
            pckaikeiPackageQueryDac.DeleteCsvStructureAllKomonsaki(userContext.JimushoID, packageID, null, null);
        }
    }
}
