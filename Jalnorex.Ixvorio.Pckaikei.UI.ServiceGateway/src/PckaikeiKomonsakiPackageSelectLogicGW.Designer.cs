namespace Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway
{
    using Jalnorex.Ixvorio.Framework.Data;
    using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
    using Jalnorex.Ixvorio.Pckaikei.Data;

    #region Designer Information
 
    //--------------
    //属性
    //
    //------------------------------------------------------
    //クラスメソッド概略 概略
    //
    //全クラスメソッド数（内）        8     P
    //クラスメソッド設計書作成数        6     P
    //未作成数                    0     P
    //未作成理由                        
    //------------------------------------------------------
    //クラスメソッド一覧（クラスメソッド名／概要／未作成理由）
    //１．SelectKomonsakiPckaikei          ／対象決算を初期化
    //２．InsertKomonsakiPckaikeiPackageID  ／対象決算PackageIDを登録
    //３．UpdateKomonsakiPckaikeiPackageID  ／対象決算PackageIDを更新
    //４．DeletePackageInfo                ／パッケージを削除する
    //５．CheckKomonsakiPckaikeiPackageID    ／変更が保存されていないかをチェックする
    //６．IsUsePackage                     ／存在チェックをする
    //--------------
    #region History
    //Ver1.0.0     2008.08.08      【FIX】    新規
    //Ver1.1.0     2008.11.04      【改造】    検証ツール対応に伴うメソッドの変更。
    #endregion
    //------------------------------------------------------
    #endregion
    #region 部品機能概説

    /// <summary>
    /// 部品機能概説
    /// </summary>
    public class PckaikeiKomonsakiPackageSelectLogicGW : ServiceGatewayBase
    {
        #region クラスメソッド

        /// <summary>
        /// 対象分録を取得する
        /// </summary>
        public int SelectKomonsakiPckaikei(UserContextData userContext)
        {
            return (int)Invoke(userContext, "SelectKomonsakiPckaikei");
        }

        /// <summary>
        /// 対象分録を登録する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void InsertKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "InsertKomonsakiPckaikeiPackageID", packageID);
        }

        /// <summary>
        /// 対象分録を更新する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void UpdateKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "UpdateKomonsakiPckaikeiPackageID", packageID);
        }

        /// <summary>
        /// パッケージを削除する
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void DeletePackageInfo(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "DeletePackageInfo", packageID);
        }

        /// <summary>
        /// 変更が保存されていないかをチェックする
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public bool CheckKomonsakiPckaikeiPackageID(UserContextData userContext)
        {
            return (bool)Invoke(userContext, "CheckKomonsakiPckaikeiPackageID");
        }
        
        /// <summary>
        /// 存在チェック
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public bool IsUsePackage(UserContextData userContext, int packageID)
        {
            return (bool)Invoke(userContext, "IsUsePackage", packageID);
        }

        #endregion
    }
    #endregion
}
