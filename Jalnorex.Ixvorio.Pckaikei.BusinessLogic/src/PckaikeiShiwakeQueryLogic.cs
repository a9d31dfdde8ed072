/*
 * Exposes journal-entry (shiwake) column definitions and their detail rows for a package through
 * PckaikeiShiwakeQueryDac, for both live package data and template data. Most public methods
 * create a new DAC for each call and pass their arguments through unchanged, so the class keeps no
 * state between calls. The Build methods turn column rows into a PckaikeiShiwakeDefCollection,
 * choosing a Text, Number or Date definition from each row's column number and then attaching that
 * column's detail rows. The live path queries the database for each column's details. The template
 * path instead filters two DataSets the caller has already loaded, which must contain PackageID
 * and EPAPShiwakeColumnNumber columns.
 */
using System;
using System.Data.SqlClient;
using System.Data;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// PCKAIKEI_SHIWAKEのビジネスロジック層を担当するクラス
    /// </summary>
    [Framework.Library.Attribute.ClassVersion("11.2.0")]
    public class PckaikeiShiwakeQueryLogic : BusinessLogicBase
    {
        #region コンストラクタ

        /// <summary>
        /// パッケージ仕訳連携ファイルビジネスロジックのデフォルトコンストラクタ
        /// </summary>
        public PckaikeiShiwakeQueryLogic()
        {
        }

        #endregion コンストラクタ

        #region 公開メソッド

        /// <summary>
        /// 仕訳連携列マスタ情報を該当するパッケージでを取り出す
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectShiwakeCol( UserContextData userContext, int packageID )
        {
            // A new DAC is created for every call and nothing is cached on the logic object, so
            // each call stands alone.
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // BuildShiwakeDataCollection uses this result and reads only its first table.
            return dac.SelectShiwakeCol( userContext, packageID );
        }

        /// <summary>
        /// パッケージのテンプレートから仕訳の保存用情報を取得する
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectTemplateShiwakeCol( UserContextData userContext, int packageID )
        {
            // The template build path does not call this method;
            // BuildTemplateShiwakeDataCollection takes already-loaded DataSets instead.
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            return dac.SelectTemplateShiwakeCol(userContext, packageID);
        }

        /// <summary>
        /// パッケージのテンプレートから仕訳の保存用情報を取得する
        /// <br/>パッケージIDを指定せずにすべて取得
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectTemplateShiwakeColAll( UserContextData userContext )
        {
            // Returns template column rows for every package. BuildTemplateShiwakeDataCollection
            // filters its input by PackageID in memory, so a set like this can be loaded once and
            // reused for several packages.
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            return dac.SelectTemplateShiwakeColAll(userContext);
        }

        /// <summary>
        /// 仕訳連携列マスタ情報を挿入
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeDef">仕訳連携定義情報</param>
        public void InsertShiwakeCol(UserContextData userContext, PckaikeiShiwakeDefBase shiwakeDef)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Writes a single column definition; the detail rows have their own insert, update and
            // delete methods below.
            dac.InsertShiwakeCol( userContext, shiwakeDef );
        }

        /// <summary>
        /// 仕訳連携列マスタ情報を更新
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeDef">仕訳連携定義情報</param>
        public void UpdateShiwakeCol(UserContextData userContext, PckaikeiShiwakeDefBase shiwakeDef)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Updates the column definition row identified by shiwakeDef.
            dac.UpdateShiwakeCol( userContext, shiwakeDef );
        }

        /// <summary>
        /// 仕訳連携列マスタ情報を削除
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeDef">仕訳連携定義情報</param>
        public void DeleteShiwakeCol(UserContextData userContext, PckaikeiShiwakeDefBase shiwakeDef)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Removes one column definition; DeleteShiwakeAll below works on the whole package
            // instead.
            dac.DeleteShiwakeCol( userContext, shiwakeDef);
        }


        /// <summary>
        /// 仕訳連携詳細情報を該当するパッケージと列番号で取り出す
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="epapShiwakeColumnNumber">対象の仕訳連携列番号</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectShiwakeColDtl(UserContextData userContext, int packageID, int epapShiwakeColumnNumber)
        {
            // BuildShiwakeData calls this once for each column row, using the package ID and
            // column number taken from the constructed definition.
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            return dac.SelectShiwakeColDtl(userContext, packageID, epapShiwakeColumnNumber);
        }

        /// <summary>
        /// パッケージのテンプレートから仕訳の保存用詳細情報を該当するパッケージと列番号で取り出す
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="epapShiwakeColumnNumber">対象の仕訳連携列番号</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectTemplateShiwakeColDtl(UserContextData userContext, int packageID, int epapShiwakeColumnNumber)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Single-column template detail read; the template build path instead filters the
            // DataSet from SelectTemplateShiwakeColDtlAll.
            return dac.SelectTemplateShiwakeColDtl(userContext, packageID, epapShiwakeColumnNumber);
        }

        /// <summary>
        /// パッケージのテンプレートから仕訳の保存用詳細情報を該当するパッケージと列番号で取り出す
        /// <br/>パッケージIDを指定せずにすべて取得
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <returns>ユーザー情報群</returns>
        public DataSet SelectTemplateShiwakeColDtlAll(UserContextData userContext)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // BuildTemplateShiwakeData filters this unfiltered set by PackageID and
            // EPAPShiwakeColumnNumber for each column.
            return dac.SelectTemplateShiwakeColDtlAll(userContext);
        }

        /// <summary>
        /// 仕訳連携詳細情報を挿入
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeDtl">仕訳連携詳細</param>
        public void InsertShiwakeColDtl(UserContextData userContext, PckaikeiShiwakeDtl shiwakeDtl)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Inserts one detail row for a column that is already defined.
            dac.InsertShiwakeColDtl( userContext, shiwakeDtl );
        }

        /// <summary>
        /// 仕訳連携詳細情報を更新
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeDtl">仕訳連携詳細</param>
        public void UpdateShiwakeColDtl(UserContextData userContext, PckaikeiShiwakeDtl shiwakeDtl)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Updates a single detail row.
            dac.UpdateShiwakeColDtl( userContext, shiwakeDtl );
        }

		/// <summary>
		/// 仕訳連携詳細情報を削除
		/// </summary>
		/// <param name="userContext">ユーザー権限情報</param>
		/// <param name="shiwakeDtl">仕訳連携詳細</param>
		public void DeleteShiwakeColDtl( UserContextData userContext, PckaikeiShiwakeDtl shiwakeDtl )
		{
			PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
			// Deletes a single detail row.
			dac.DeleteShiwakeColDtl( userContext, shiwakeDtl );
		}

        /// <summary>
        /// 該当パッケージ全体の情報を一発で取り出すフィルタを作る
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">該当パッケージ</param>
        /// <returns>仕訳定義情報リスト</returns>
        public PckaikeiShiwakeDefCollection BuildShiwakeDataCollection( UserContextData userContext, int packageID )
        {
            // The collection carries the package ID from the start; the column definitions are
            // added afterwards, in row order.
            PckaikeiShiwakeDefCollection shiwakeCol = new PckaikeiShiwakeDefCollection(packageID);
            // パッケージ仕訳定義列を一括取り出し
            DataTable packageShiwakeDt = this.SelectShiwakeCol(userContext, packageID).Tables[0];
            // If the package has no column rows, the loop does not run and an empty collection is
            // returned.
            PckaikeiShiwakeDefBase shiwakeDef;
            // 列数分繰り返す
            foreach (DataRow row in packageShiwakeDt.Rows)
            {
                // 仕訳定義を作成する
                shiwakeDef = this.BuildShiwakeData(userContext, row);
                // 仕訳定義を追加する
                shiwakeCol.Add( shiwakeDef );
            }
            // Each BuildShiwakeData call runs its own detail query. For example, 5 column rows
            // cost 1 column query plus 5 detail queries, which is 6 database round trips.
            return shiwakeCol;
        }

        /// <summary>
        /// 該当パッケージのテンプレート全体の情報を一発で取り出すフィルタを作る
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">該当パッケージ</param>
        /// <param name="shiwakeColDs">セットされた仕訳定義列情報</param>
        /// <param name="shiwakeColDtlDs">セットされた仕訳定義列詳細情報</param>
        /// <returns>仕訳定義情報リスト</returns>
        public PckaikeiShiwakeDefCollection BuildTemplateShiwakeDataCollection( UserContextData userContext, int packageID
            , DataSet shiwakeColDs , DataSet shiwakeColDtlDs )
        {
            // The collection is seeded with the requested package ID, even though the rows come
            // from a caller-supplied set that may hold many packages.
            PckaikeiShiwakeDefCollection shiwakeCol = new PckaikeiShiwakeDefCollection(packageID);
            // パッケージ仕訳定義列を一括取り出し
            DataRow[] selectList = shiwakeColDs.Tables[0].Select(string.Format("{0}='{1}'", "PackageID", packageID));
            // The whole detail DataSet is passed to each call, and each call filters it again for
            // its own column.
            PckaikeiShiwakeDefBase shiwakeDef;
            // 列数分繰り返す
            foreach (DataRow row in selectList)
            {
                // 仕訳定義を作成する
                shiwakeDef = this.BuildTemplateShiwakeData(userContext, row, shiwakeColDtlDs );
                // 仕訳定義を追加する
                shiwakeCol.Add( shiwakeDef );
            }
            return shiwakeCol;
        }

        /// <summary>
        /// 該当パッケージの仕訳の情報を一発で取り出すフィルタを作る
        /// <br>（想定）
        ///     <br>主にインポート時のプレチェック用</br>
        ///     <br>主にパッケージインポート時のデータ投入前の確認用</br>
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="row">行情報</param>
        /// <returns>仕訳定義情報リスト</returns>
        private PckaikeiShiwakeDefBase BuildShiwakeData(UserContextData userContext, DataRow row)
        {
            PckaikeiShiwakeDefBase shiwakeDef = null;
            // The column number drives both the choice of definition type below and the detail
            // lookup.
            int epapShiwakeColumnNumber = NullReplace.NInt(row["EPAPShiwakeColumnNumber"]);
            // 仕訳定義の作成
            PckaikeiColumnType colType = PckaikeiShiwakeDefBase.GetColumnType(epapShiwakeColumnNumber);
            // Any enum value other than these three leaves shiwakeDef null, and reading
            // shiwakeDef.PackageID below then throws a NullReferenceException.
            switch (colType)
            {
                case PckaikeiColumnType.Text:
                    shiwakeDef = new PckaikeiShiwakeDefText(row);
                    break;
                case PckaikeiColumnType.Number:
                    shiwakeDef = new PckaikeiShiwakeDefNumber(row);
                    break;
                case PckaikeiColumnType.Date:
                    shiwakeDef = new PckaikeiShiwakeDefDate(row);
                    break;
            }
            // 詳細情報の取り出し
            DataTable shiwakeColDtlDt = this.SelectShiwakeColDtl(userContext, shiwakeDef.PackageID, shiwakeDef.EPAPShiwakeColumnNumber).Tables[0];
            // 詳細情報数分繰り返す
            PckaikeiShiwakeDtl dtl;
            // The details were fetched with the PackageID and column number read back from the
            // built definition, not taken directly from the raw row.
            foreach (DataRow dtlRow in shiwakeColDtlDt.Rows)
            {
                // Each detail row is wrapped and appended to DtlList in the order the query
                // returned it.
                dtl = new PckaikeiShiwakeDtl(dtlRow);
                // 詳細情報を追加する
                shiwakeDef.DtlList.Add(dtl);
            }

            // The definition is returned with DtlList filled, or with it left as the constructor
            // set it when no detail rows exist.
            return shiwakeDef;
        }

        /// <summary>
        /// 該当パッケージのテンプレートの仕訳の情報を一発で取り出すフィルタを作る
        /// <br>（想定）
        ///     <br>主にインポート時のプレチェック用</br>
        ///     <br>主にパッケージインポート時のデータ投入前の確認用</br>
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="row">行情報</param>
        /// <param name="shiwakeColDtlDs">セットされた仕訳定義列詳細情報</param>
        /// <returns>仕訳定義情報リスト</returns>
        private PckaikeiShiwakeDefBase BuildTemplateShiwakeData(UserContextData userContext, DataRow row, DataSet shiwakeColDtlDs)
        {
            PckaikeiShiwakeDefBase shiwakeDef = null;
            // Reads the column number the same way as BuildShiwakeData, so live and template rows
            // map to the same definition types.
            int epapShiwakeColumnNumber = NullReplace.NInt(row["EPAPShiwakeColumnNumber"]);
            // 仕訳定義の作成
            PckaikeiColumnType colType = PckaikeiShiwakeDefBase.GetColumnType(epapShiwakeColumnNumber);
            // As in BuildShiwakeData, an unmatched type leaves shiwakeDef null, and the filter
            // below then fails when it reads shiwakeDef.PackageID.
            switch (colType)
            {
                case PckaikeiColumnType.Text:
                    shiwakeDef = new PckaikeiShiwakeDefText(row);
                    break;
                case PckaikeiColumnType.Number:
                    shiwakeDef = new PckaikeiShiwakeDefNumber(row);
                    break;
                case PckaikeiColumnType.Date:
                    shiwakeDef = new PckaikeiShiwakeDefDate(row);
                    break;
            }
            // 詳細情報の取り出し
            DataTable shiwakeColDtlDt = shiwakeColDtlDs.Tables[0];
            // For package 12 and column 3 the filter is "PackageID='12' AND
            // EPAPShiwakeColumnNumber='3'". It runs in memory against the first table, so no
            // database call is made for each column.
            DataRow[] selectList = shiwakeColDtlDt.Select(string.Format("{0}='{1}' AND {2}='{3}'"
                        , "PackageID", shiwakeDef.PackageID
                        , "EPAPShiwakeColumnNumber", shiwakeDef.EPAPShiwakeColumnNumber));
            // 詳細情報数分繰り返す
            PckaikeiShiwakeDtl dtl;
            foreach (DataRow dtlRow in selectList)
            {
                // Matching detail rows are appended in the order Select returns them.
                dtl = new PckaikeiShiwakeDtl(dtlRow);
                // 詳細情報を追加する
                shiwakeDef.DtlList.Add(dtl);
            }

            // Returns the template definition with its details attached, with the same shape as
            // BuildShiwakeData's result.
            return shiwakeDef;
        }

        /// <summary>
        /// パッケージIDでの紐づく仕訳情報をすべて削除する
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        public void DeleteShiwakeAll(UserContextData userContext, int packageID)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // The deletion is keyed only by package ID; which tables it clears is decided inside
            // the DAC.
            dac.DeleteShiwakeAll(userContext, packageID);
        }

        /// <summary>
        /// 仕訳定義リストの情報をすべて挿入
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="shiwakeList">仕訳定義一覧</param>
        public void InsertShiwakeAll(UserContextData userContext, PckaikeiShiwakeDefCollection shiwakeList )
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Passes a null connection and a null transaction, cast to SqlConnection and
            // SqlTransaction, so the DAC handles opening and committing itself. The whole
            // collection, definitions plus DtlList details, is handed over in one call.
            dac.BulkInsertShiwakeColDtl(userContext, shiwakeList, (SqlConnection)null, (SqlTransaction)null );
        }

        /// <summary>
        /// パッケージIDとパッケージ項番で値が設定されているか確認する
        /// <br>（ユニークキーなので取り出し）</br>
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <param name="torikomiFileColumnNumber">パッケージ項番</param>
        /// <returns>true;有り, false:なし</returns>
        public bool UsePackageDtl(UserContextData userContext, int packageID, int torikomiFileColumnNumber)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Returns true when a detail row exists for the package and import-file column number;
            // the summary describes this pair as a unique key.
            return dac.UsePackageDtl(userContext, packageID, torikomiFileColumnNumber);
        }



        /// <summary>
        /// パッケージIDで仕訳設定があるか
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">パッケージID</param>
        /// <returns>true:ある</returns>
        public bool HasShiwakeMapping(UserContextData userContext, int packageID)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // Returns true when the package has any shiwake mapping.
            return dac.HasShiwakeMapping(userContext, packageID);
        }


        /// <summary>
        /// 仕訳テンプレートを該当パッケージにコピーする
        /// </summary>
        /// <param name="userContext">ユーザー権限情報</param>
        /// <param name="packageID">該当パッケージ</param>
        public void InyoTemplateShiwakeDataCollection(UserContextData userContext, int packageID)
        {
            PckaikeiShiwakeQueryDac dac = new PckaikeiShiwakeQueryDac();
            // The template-to-package copy runs entirely in the DAC; nothing is built in memory
            // here, unlike BuildTemplateShiwakeDataCollection.
            dac.InyoTemplateShiwakeDataCollection(userContext, packageID);
        }
        
        #endregion
    }
}
