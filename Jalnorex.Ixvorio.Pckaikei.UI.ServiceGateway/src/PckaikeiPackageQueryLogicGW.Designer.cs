namespace Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway
{
    using Jalnorex.Ixvorio.Framework.Data;
    using Jalnorex.Ixvorio.Framework.Library.Attribute;
    using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
    using Jalnorex.Ixvorio.Pckaikei.Data;
    using System.Data;

    #region Designer Information
 
    //------------------------------------------------------
    //クラスメソッド概略 概略
    //
    //全クラスメソッド数（内）        19    P
    //クラスメソッド設計書作成数        19    P
    //未作成数                    0    P
    //未作成理由                        
    //------------------------------------------------------
    //クラスメソッド一覧（クラスメソッド名／概要／未作成理由）
    //１．SelectPackageDef            ／パッケージ一覧全取得
    //２．InsertPackageDef            ／パッケージ登録
    //３．UpdatePackageDef            ／パッケージ更新
    //４．DeletePackageDef            ／パッケージ削除
    //５．SelectPackageDtl            ／パッケージ明細一覧取得
    //６．InsertPackageDtl            ／パッケージ明細登録
    //７．UpdatePackageDtl            ／パッケージ明細更新
    //８．DeletePackageDtl            ／パッケージ明細削除
    //９．BuildPackageDefData           ／パッケージ定義Collection作成処理(不使用)

    //１０．BuildPackageDefDataCollection　／パッケージ定義Collection作成処理
    //１１．InsertPackageAll            ／パッケージ定義一括登録
    //１２．DeletePackageAll            ／パッケージ定義一括削除
    //１３．MargeShiwakeMapping        ／消し込みマッピングのマージ
    //１４．GetDateFormat            ／日付フォーマットを取得
    //１５．SaveDateFormat            ／日付フォーマットを保存
    //１６．GetCsvStructure            ／通貨出力対象マスタ情報を取得
    //１７．SetCsvStructure            ／横一列形式のデータを縦一列形式で登録

    //１８．DeleteCsvStructure            ／パッケージIDに紐付く出力対象マスターのデータを削除する。



    //--------------
    #region History
    //Ver1.0.0     2008.05.26      【FIX】    新規
    //Ver1.0.1     2008.07.25      【FIX】    - フレームワーク１次課題対応
    //Ver1.2.0     2008.12.02      【検証】   CSV変更構造取得メソッドを一括取得に変更。
    //Ver1.2.0     2008.12.02      【検証】   変更構造取得メソッドの追加
    //Ver1.2.0     2008.12.02      【検証】   変更構造登録メソッドの追加
    //Ver2.0.0     2008.12.02      【検証】   フレームワーク３次対応（UserContext返却対応）
    #endregion
    //------------------------------------------------------
    #endregion
    #region 部品機能概説

    /// <summary>
    /// 部品機能概説
    /// </summary>
    [ClassVersion("1.2.0")]
    public class PckaikeiPackageQueryLogicGW : ServiceGatewayBase
    {
        #region クラスメソッド

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ情報一式を取得する
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">存在しない名称の場合</exception>
        /// <returns>パッケージ情報一式取得結果セット</returns>
        public DataSet SelectPackageDef(UserContextData userContext, params int[] packageID)
        {
            return (DataSet)Invoke(userContext, "SelectPackageDef", packageID);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ情報登録
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ情報DBの登録エラー</exception>
        public void InsertPackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "InsertPackageDef", packageDef);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ情報更新
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ情報DBの更新エラー</exception>
        public void UpdatePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "UpdatePackageDef", packageDef);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ情報削除
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ情報DBの削除エラー</exception>
        public void DeletePackageDef(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "DeletePackageDef", packageDef);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ明細情報一式を取得する
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">存在しない名称の場合</exception>
        /// <returns>パッケージ明細情報一式取得結果セット</returns>
        public DataSet SelectPackageDtl(UserContextData userContext, int packageID)
        {
            return (DataSet)Invoke(userContext, "SelectPackageDtl", packageID);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ明細情報登録
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ明細情報DBの登録エラー</exception>
        public void InsertPackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            Invoke(userContext, "InsertPackageDtl", packageID, row);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ明細情報更新
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ明細情報DBの更新エラー</exception>
        public void UpdatePackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            Invoke(userContext, "UpdatePackageDtl", packageID, row);
        }

        /// <summary>
        /// (PckaikeiPackageQueryLogicGW)パッケージ明細情報削除
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <exception cref="CommonException">パッケージ明細情報DBの削除エラー</exception>
        public void DeletePackageDtl(UserContextData userContext, int packageID, DataRow row)
        {
            Invoke(userContext, "DeletePackageDtl", packageID, row);
        }

        /// <summary>
        /// この部品を途中から使用する場合の メソッド
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public PckaikeiPackageDef BuildPackageDefData(UserContextData userContext,int packageID)
        {
            return (PckaikeiPackageDef)Invoke(userContext, "BuildPackageDefData", packageID);
        }

        /// <summary>
        /// この部品を途中から使用する場合の メソッド
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public PckaikeiPackageDefCollection BuildPackageDefDataCollection(UserContextData userContext)
        {
            return (PckaikeiPackageDefCollection)Invoke(userContext, "BuildPackageDefDataCollection");
        }

        /// <summary>
        /// 新規登録
        /// </summary>
        /// <param name="packageDef"></param>
        public void InsertPackageAll(UserContextData userContext,PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "InsertPackageAll", packageDef);
        }

        /// <summary>
        /// この定義を削除し
        /// 流用をして使用している変換定義があればその使用者も同時に削除します
        /// </summary>
        /// <param name="packageDef"></param>
        public void DeletePackageAll(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "DeletePackageAll", packageDef);
        }

        /// <summary>
        /// 消し込みマッピングをマージする
        /// </summary>
        /// <param name="packageDef"></param>
        public void MargeShiwakeMapping(UserContextData userContext, PckaikeiPackageDef packageDef)
        {
            Invoke(userContext, "MargeShiwakeMapping", packageDef);
        }

        /// <summary>
        /// 日付フォーマットを取得する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public DataTable GetDateFormat(UserContextData userContext, int packageID)
        {
            return (DataTable)Invoke(userContext, "GetDateFormat", packageID);

        }

        /// <summary>
        /// 日付の可能性がある全入力フォーマットを返却する
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataTable GetDateFormatAll(UserContextData userContext)
        {
            return (DataTable)Invoke(userContext, "GetDateFormatAll");
        }


        /// <summary>
        /// 日付フォーマットを保存
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="datasource"></param>
        public void SaveDateFormat(UserContextData userContext, int packageID, DataTable datasource)
        {
            Invoke(userContext, "SaveDateFormat", packageID, datasource);
        }
        
        ///<summary>
        /// 通貨出力対象マスタ情報を取得する
        /// </summary>
        /// <example>パッケージIDと変換コードを指定して</example>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <param name="henkanCode"></param>
        /// <returns></returns>
        public DataSet GetCsvStructure(UserContextData userContext,int packageID,int henkanCode)
        {
            return (DataSet)Invoke(userContext, "GetCsvStructure", packageID, henkanCode);
        }

        /// <summary>
        /// 通貨出力対象マスタ情報を取得する
        /// </summary>
        /// <example>パッケージIDで部分抽出</example>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataSet GetCsvStructureByPackage(UserContextData userContext, int packageID)
        {
            return (DataSet)Invoke(userContext, "GetCsvStructureByPackage", packageID);
        }

        /// <summary>
        /// 横軸一列のデータを縦軸一列形式で登録を行う
        /// </summary>
        /// <example>下記に登録対象となるテーブルの情報を記載する</example>
        /// <remarks>下記にテーブル登録の説明を記述する</remarks>
        /// <param name="userContext"></param>
        public void SetCsvStructure(UserContextData userContext, DataSet ds)
        {
            Invoke(userContext, "SetCsvStructure", ds);
        }
        
        /// <summary>
        /// 横軸一列のデータを縦軸一列形式で登録を行う
        /// </summary>
        /// <example>下記に登録対象となるテーブルの情報を記載する</example>
        /// <remarks>下記にテーブル登録の説明を記述する</remarks>
        /// <param name="userContext"></param>
        public void SetCsvStructureGenpon(UserContextData userContext, DataSet ds)
        {
            Invoke(userContext, "SetCsvStructureGenpon", ds);
        }

        /// <summary>
        /// 通貨出力対象マスタ情報を削除する
        /// </summary>
        /// <example>下記に登録対象となるテーブルの情報を記載する</example>
        /// <remarks>下記にテーブル登録の説明を記述する</remarks>
        /// <param name="userContext"></param>
        public void DeleteCsvStructure(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "DeleteCsvStructure", packageID);
        }

        /// <summary>
        /// 通貨出力対象マスタ情報を削除する
        /// </summary>
        /// <example>下記に登録対象となるテーブルの情報を記載する</example>
        /// <remarks>下記にテーブル登録の説明を記述する</remarks>
        /// <param name="userContext"></param>
        public void DeleteCsvStructureGenpon(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "DeleteCsvStructureGenpon", packageID);
        }

        /// <summary>
        /// 紐付くすべての変更構造マスタデータを削除する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void DeleteCsvStructureAllKomonsaki(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "DeleteCsvStructureAllKomonsaki", packageID);
        }

        #endregion

    }
    #endregion
}
