namespace Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway
{
    using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
    using System.Data;
    using Jalnorex.Ixvorio.Pckaikei.Data;
    using Jalnorex.Ixvorio.Framework.Library.Attribute;
    using Jalnorex.Ixvorio.Framework.Data;


    #region Designer Information
 
    //------------------------------------------------------
    //クラスメソッド概略 概略
    //
    //全クラスメソッド数（内）      9     P
    //クラスメソッド設計書作成数    7     P
    //未作成数                    2     P
    //未作成理由                          検証ツール対応に伴うメソッドの変更。
    //------------------------------------------------------
    //クラスメソッド一覧（クラスメソッド名／概要／未作成理由）
    //１．SelectOtherJalnorexMaster        ／その他のマスタ取得
    //２．SelectEPAPKanjoKamoku            ／該当決算用の勘定科目を取得（金額マスタ用）
    //３．SelectEPAPHojoKamoku            ／保証科目SQL
    //４．SelectEPAPKazeiKbn            ／税区分取得
    //５．GetKamokuNaibuID                ／科目変更の科目を変更するﾒｿｯﾄﾞ

    //--------------
    #region History
    //Ver1.0.0      2008.5.20       【FIX】    新規
    //Ver1.0.1      2008.07.03      【対応】    フレームワーク対応（DB間項目名をコンストラクタから渡すように）
    //Ver1.1.0      2008.11.04      【改造】    検証ツール対応に伴うメソッドの変更。
    #endregion


    #endregion
    #region 部品機能概説

    /// <summary>
    /// 部品機能概説
    /// </summary>
    public class PckaikeiLoadJalnorexMasterBusinessLogicGW : ServiceGatewayBase
    {
        #region クラスメソッド

        /// <summary>
        /// その他のマスタ取得
        /// </summary>
        /// <param name="userContext">入力パラメータ</param>
        /// <returns>その他科目情報取得結果セット</returns>
        public DataSet SelectOtherJalnorexMaster(UserContextData userContext, params int[] kamokuTaikeiNaibuID)
        {
            return (DataSet)base.Invoke(userContext, "SelectOtherJalnorexMaster", kamokuTaikeiNaibuID);
        }

        /// <summary>
        /// 該当決算用の勘定科目を取得（金額マスタ用）
        /// </summary>
        /// <param name="userContext">ログインユーザ情報</param>
        /// <returns>勘定科目取得結果のデータテーブル</returns>
        public DataTable SelectEPAPKanjoKamoku(UserContextData userContext)
        {
            return (DataTable)base.Invoke(userContext, "SelectEPAPKanjoKamoku");
        }
        /// <summary>
        /// 該当決算用の勘定科目を取得（金額マスタ用）
        /// </summary>
        /// <param name="userContext">ログインユーザ情報</param>
        /// <returns>勘定科目取得結果のデータテーブル</returns>
        public DataTable SelectEPAPKanjoKamokuGenpon(UserContextData userContext,int kamokuTaikeiNaibuID)
        {
            return (DataTable)base.Invoke(userContext, "SelectEPAPKanjoKamokuGenpon", kamokuTaikeiNaibuID);
        }

        /// <summary>
        /// 該当決算用の保証科目を取得（金額マスタ用）
        /// </summary>
        /// <param name="userContext">ログインユーザ情報</param>
        /// <returns>勘定科目取得結果のデータテーブル</returns>
        public DataTable SelectEPAPHojoKamoku(UserContextData userContext)
        {
            return (DataTable)base.Invoke(userContext, "SelectEPAPHojoKamoku");
        }
        
        /// <summary>
        /// 税区分を取得（金額マスタ用）
        /// </summary>
        /// <param name="userContext">ログインユーザ情報</param>
        /// <returns>勘定科目取得結果のデータテーブル</returns>
        public DataTable SelectEPAPKazeiKbn(UserContextData userContext)
        {
            return (DataTable)base.Invoke(userContext, "SelectEPAPKazeiKbn");
        }

        /// <summary>
        /// SelectEPAPKanjoKamokuよりSelectKamokuTaikeiで取得
        /// 科目変更の科目を変更する必要があるため
        /// 
        /// GetKamokuNaibuID
        /// </summary>
        /// <remarks>引数として渡った値によって、対象の科目を取得</remarks>
        /// <param name="userContext">"ユーザ情報"</param>
        /// <param name="yosoKbn">値区分</param>
        /// <returns></returns>
        public int GetKamokuNaibuID(UserContextData userContext, object yosoKbn)
        {
            return (int)Invoke(userContext, "GetKamokuNaibuID", yosoKbn);
        }
        
        /// <summary>
        /// 科目体系より科目取得を実行する
        /// </summary>
        /// <param name="userContext">"ユーザ情報"</param>
        /// <returns></returns>
        public DataTable SelectKamokuTaikei(UserContextData userContext)
        {
            return (DataTable)Invoke(userContext, "SelectKamokuTaikei");
        }

        #region 検証ツール対応
        /// <summary>
        /// 保証科目入力確定時の更新予約処理
        /// 
        /// 留意事項：履歴インサートの条件を一時的にPRIMARYKEYを外しているため。
        /// </summary>
        /// <param name="userContext">"ユーザ情報"</param>
        /// <param name="hojoKamokuData">保証科目入力データ</param>
        /// <returns></returns>
        public int InsertHojoKamokuData(UserContextData userContext, DataSet hojoKamokuData, DataSet historyMasterData)
        {
            return (int)Invoke(userContext, "InsertHojoKamokuData", hojoKamokuData, historyMasterData);
        }

        /// <summary>
        /// 補助科目入力確定時の更新予約処理
        /// 
        /// 留意事項：履歴インサートの条件を一時的にPRIMARYKEYを外しているため。
        /// </summary>
        /// <param name="userContext">"ユーザ情報"</param>
        /// <param name="bumonInfoData">補助科目入力データ</param>
        /// <returns></returns>
        public int InsertBumonInfoData(UserContextData userContext, DataSet bumonInfoData, DataSet historyMasterData)
        {
            return (int)Invoke(userContext, "InsertBumonInfoData", bumonInfoData, historyMasterData);
        }

        /// <summary>
        /// 科目マスタ入力確定時の更新予約処理
        /// 
        /// 留意事項：履歴インサートの条件を一時的にPRIMARYKEYを外しているため。
        /// </summary>
        /// <param name="userContext">"ユーザ情報"</param>
        /// <param name="kamokuInfoData">科目マスタ入力データ</param>
        /// <returns></returns>
        public int UpdateKanjoKamokuInfoData(UserContextData userContext, DataSet kamokuInfoData, DataSet historyMasterData)
        {
            return (int)Invoke(userContext, "UpdateKanjoKamokuInfoData", kamokuInfoData, historyMasterData);
        }
        #endregion

        #endregion
    }
    #endregion
    
}
