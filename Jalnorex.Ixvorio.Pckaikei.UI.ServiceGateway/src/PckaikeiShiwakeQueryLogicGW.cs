/*
 * Forwards seventeen shiwake-related operations to the inherited Invoke: column definitions, their
 * detail rows, templates and package-wide data. Each call passes the caller's user context, an
 * operation-name string identical to the method's own name, and the remaining arguments in
 * declared order. Where a result is needed it is cast to DataSet, PckaikeiShiwakeDefCollection or
 * bool, and the void methods ignore it. The class declares no fields, so calls share no state and
 * the context must be passed each time. BuildShiwakeDataCollection returns the collection type
 * that InsertShiwakeAll accepts, and the two template select methods return DataSets of the type
 * BuildTemplateShiwakeDataCollection takes.
 */
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using System.Data;

using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway
{
    #region PckaikeiShiwakeQueryLogicGW クラス

    /// <summary>
    /// 仕訳情報クエリロジックのサービスゲートウェイクラスです。
    /// </summary>
    public class PckaikeiShiwakeQueryLogicGW : ServiceGatewayBase
    {
        #region メソッド (17)

        #region 仕訳列定義 (4)

        /// <summary>
        /// 仕訳列定義参照
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        public DataSet SelectShiwakeCol(
                        UserContextData userContext,
                        int packageID
                        )
        {
            // The operation name is a plain string the compiler never checks, so renaming this
            // method leaves the string as it was. The (DataSet) reference cast gives null when
            // Invoke returns null and throws InvalidCastException for any other type.
            return (DataSet)this.Invoke(userContext,
                            "SelectShiwakeCol", packageID);
        }

        /// <summary>
        /// 仕訳列定義登録
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDef">仕訳列定義</param>
        public void InsertShiwakeCol(
                        UserContextData userContext, 
                        PckaikeiShiwakeDefBase shiwakeDef
                        )
        {
            // The definition object is the only argument after the operation name. Invoke's return
            // value is dropped, so this method reports no result to its caller.
            this.Invoke(userContext,
                "InsertShiwakeCol",
                shiwakeDef
                );
        }

        /// <summary>
        /// 仕訳列定義更新
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDef">仕訳列定義</param>
        public void UpdateShiwakeCol(
                        UserContextData userContext,
                        PckaikeiShiwakeDefBase shiwakeDef
                        )
        {
            // This matches InsertShiwakeCol except for the string literal, so that literal alone
            // decides which operation runs. A copy made for a new operation must change it too.
            this.Invoke(userContext,
                "UpdateShiwakeCol",
                shiwakeDef
                );
        }


        /// <summary>
        /// 仕訳列定義削除
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDef">仕訳列定義</param>
        public void DeleteShiwakeCol(
                        UserContextData userContext,
                        PckaikeiShiwakeDefBase shiwakeDef
                        )
        {
            // Delete is given the whole PckaikeiShiwakeDefBase rather than a key, unlike
            // DeleteShiwakeAll, which passes only packageID.
            this.Invoke(userContext,
                "DeleteShiwakeCol",
                shiwakeDef
                );
        }

        #endregion

        #region 仕訳列内訳定義 (4)

        /// <summary>
        /// 仕訳列内訳定義参照
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        /// <param name="epapShiwakeColumnNumber">仕訳列番号</param>
        public DataSet SelectShiwakeColDtl(
                        UserContextData userContext,
                        int packageID,
                        int epapShiwakeColumnNumber
                        )
        {
            // Both ints reach Invoke by position in this order. For packageID 5 and column 2,
            // swapping them here still compiles but sends 2 first and 5 second.
            return (DataSet)this.Invoke(userContext,
                            "SelectShiwakeColDtl",
                             packageID,
                             epapShiwakeColumnNumber);
        }

        /// <summary>
        /// 仕訳列内訳定義登録
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDtl">仕訳列内訳定義</param>
        public void InsertShiwakeColDtl(
                        UserContextData userContext,
                        PckaikeiShiwakeDtl shiwakeDtl
                        )
        {
            // The detail methods pass a PckaikeiShiwakeDtl where the column methods pass a
            // PckaikeiShiwakeDefBase. Mixing the two up fails to compile here, because each
            // parameter has its own declared type.
            this.Invoke(userContext,
                "InsertShiwakeColDtl",
                shiwakeDtl
                );
        }

        /// <summary>
        /// 仕訳列内訳定義更新
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDtl">仕訳列内訳定義</param>
        public void UpdateShiwakeColDtl(
                        UserContextData userContext,
                        PckaikeiShiwakeDtl shiwakeDtl
                        )
        {
            // This is the same shape as InsertShiwakeColDtl and differs only in the operation
            // string, which must stay in step with the method's name.
            this.Invoke(userContext,
                "UpdateShiwakeColDtl",
                shiwakeDtl
                );
        }


        /// <summary>
        /// 仕訳列内訳定義削除
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeDtl">仕訳列内訳定義</param>
        public void DeleteShiwakeColDtl(
                        UserContextData userContext,
                        PckaikeiShiwakeDtl shiwakeDtl
                        )
        {
            // As with DeleteShiwakeCol, the full detail object is sent rather than packageID plus
            // a column number.
            this.Invoke(userContext,
                "DeleteShiwakeColDtl",
                shiwakeDtl
                );
        }

        #endregion

        #region 仕訳設定情報 (2)

        /// <summary>
        /// データ取込から仕訳形式反映オブジェクトを作成する
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="packageID">パッケージＩＤ</param>
        /// <returns>仕訳形式反映</returns>
        public PckaikeiShiwakeDefCollection BuildShiwakeDataCollection(
                        UserContextData userContext,
                        int packageID
                        )
        {
            // Only packageID is sent. The cast to PckaikeiShiwakeDefCollection throws
            // InvalidCastException if Invoke hands back another type, and returns null if Invoke
            // returns null.
            return (PckaikeiShiwakeDefCollection)this.Invoke(userContext,
                            "BuildShiwakeDataCollection",
                             packageID);
        }

        /// <summary>
        /// 仕訳情報クエリロジックからテンプレートの仕訳形式反映オブジェクトを作成する
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="packageID">パッケージＩＤ</param>
        /// <param name="shiwakeColDs">テンプレートデータ列情報データセット</param>
        /// <param name="shiwakeColDtlDs">テンプレートデータ内訳情報データセット</param>
        /// <returns>仕訳形式反映</returns>
        public PckaikeiShiwakeDefCollection BuildTemplateShiwakeDataCollection(
                        UserContextData userContext,
                        int packageID,
                        DataSet shiwakeColDs,
                        DataSet shiwakeColDtlDs
                        )
        {
            // The column-definition DataSet goes before the detail DataSet. Both are typed
            // DataSet, so swapping them compiles unnoticed and changes the order Invoke receives.
            return (PckaikeiShiwakeDefCollection)this.Invoke(userContext,
                            "BuildTemplateShiwakeDataCollection",
                             packageID,
                             shiwakeColDs,
                             shiwakeColDtlDs);
        }

        #endregion

        #region 仕訳情報クエリ (5)

        /// <summary>
        /// 仕訳情報全削除
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        public void DeleteShiwakeAll(
                        UserContextData userContext,
                        int packageID
                        )
        {
            // Only packageID is sent, so this call cannot be narrowed to one column the way
            // DeleteShiwakeCol can.
            this.Invoke(userContext,
                "DeleteShiwakeAll",
                packageID
                );
        }

        /// <summary>
        /// データ取込から仕訳情報全登録
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="shiwakeList">仕訳情報一覧</param>
        public void InsertShiwakeAll(
                        UserContextData userContext,
                        PckaikeiShiwakeDefCollection shiwakeList
                        )
        {
            // The whole collection goes as a single argument, whose type is the one
            // BuildShiwakeDataCollection and BuildTemplateShiwakeDataCollection return.
            this.Invoke(userContext,
                "InsertShiwakeAll",
                shiwakeList
                );
        }

        /// <summary>
        /// 仕訳情報に依存的指定されているかを確認する
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        /// <param name="torikomiFileColumnNumber">データ取込ファイル列番号</param>
        /// <returns>True:指定する False:指定しない</returns>
        public bool UsePackageDtl(
                        UserContextData userContext,
                        int packageID,
                        int torikomiFileColumnNumber
                        )
        {
            // (bool) is an unboxing cast. A null from Invoke throws NullReferenceException and any
            // other boxed type throws InvalidCastException, so there is no silent false.
            return (bool)this.Invoke(userContext,
                            "UsePackageDtl",
                             packageID,
                             torikomiFileColumnNumber);
        }

        /// <summary>
        /// 仕訳情報を持っているかどうか
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        /// <returns>True:持っている False:持っていない</returns>
        public bool HasShiwakeMapping(
                        UserContextData userContext,
                        int packageID
                       )
        {
            // The same unboxing rule applies: only a boxed bool from Invoke yields a value, and
            // anything else throws rather than returning false.
            return (bool)this.Invoke(userContext,
                "HasShiwakeMapping",
                packageID
                );
        }

        /// <summary>
        /// テンプレートから仕訳情報静コードとして作成する
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト</param>
        /// <param name="packageID">パッケージＩＤ</param>
        public void InyoTemplateShiwakeDataCollection(
                        UserContextData userContext,
                        int packageID)
        {
            // Unlike BuildTemplateShiwakeDataCollection, this sends only packageID with no
            // DataSets, and it returns nothing.
            this.Invoke(userContext,
                "InyoTemplateShiwakeDataCollection",
                 packageID);
        }

        #endregion

        #region 仕訳列定義テンプレート (1)

        /// <summary>
        /// 仕訳列定義テンプレート全件参照
        /// </summary>
        public DataSet SelectTemplateShiwakeColAll(
                        UserContextData userContext
                        )
        {
            // No arguments follow the operation name, so the user context is the only input Invoke
            // gets, and the result is cast to DataSet.
            return (DataSet)this.Invoke(userContext,
                            "SelectTemplateShiwakeColAll");
        }

        #endregion

        #region 仕訳列内訳定義テンプレート (1)

        /// <summary>
        /// 仕訳列内訳定義テンプレート全件参照
        /// </summary>
        public DataSet SelectTemplateShiwakeColDtlAll(
                        UserContextData userContext
                        )
        {
            // This has the same shape as SelectTemplateShiwakeColAll. Its DataSet has the type
            // expected by the detail argument of BuildTemplateShiwakeDataCollection.
            return (DataSet)this.Invoke(userContext,
                            "SelectTemplateShiwakeColDtlAll");
        }

        #endregion

        #endregion
    }
    #endregion
}
