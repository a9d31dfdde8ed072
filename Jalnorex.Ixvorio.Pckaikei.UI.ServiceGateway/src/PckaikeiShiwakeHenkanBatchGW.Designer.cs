namespace Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway
{
    using System.Data;
        
    using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
    using Jalnorex.Ixvorio.Framework.Data;
    using Jalnorex.Ixvorio.Pckaikei.Data;
    using Jalnorex.Ixvorio.Framework.Library.Attribute;

    #region Designer Information
 
    //------------------------------------------------------
    //クラスメソッド概略 概略
    //
    //全クラスメソッド数（内）      6     P
    //クラスメソッド設計書作成数    6     P
    //未作成数                    0     P
    //未作成理由                          設計書申請済み
    //------------------------------------------------------
    //クラスメソッド一覧（クラスメソッド名／概要／未作成理由）
    //１．GetKomonsakiPackage              ／対象決算一覧
    //２．GetExportFolderPath              ／出力フォルダパス取得
    //３．LoadCsvData                      ／指定CSVの読み込み
    //４．RunBatch                         ／流用をして変換
    //５．ValidateSaveData                 ／データチェック
    //６．SaveShiwakeCSV                   ／スクリーン画面を保存
    //--------------
    #region History
    //Ver1.0.0     2008.06.06      【FIX】    新規
    //Ver2.0.0     2009.01.01      フレームワーク3次対応（SetMessageIdでのUIメッセージ出力)
    #endregion
    //------------------------------------------------------
    #endregion
    #region 部品機能概説

    /// <summary>
    /// 部品機能概説
    /// </summary>
    public class PckaikeiShiwakeHenkanBatchGW : ServiceGatewayBase
    {
        #region クラスメソッド

        /// <summary>
        /// 対象分録一覧を取得
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <returns>対象分録一覧</returns>
        public DataSet GetKomonsakiPackage(UserContextData userContext)
        {
            return (DataSet)Invoke(userContext, "GetKomonsakiPackage");
        }

        /// <summary>
        /// 出力フォルダパスを取得
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <returns>出力するフォルダパス</returns>
        public string GetExportFolderPath(UserContextData userContext)
        {
            return (string)Invoke(userContext, "GetExportFolderPath");
        }

        /// <summary>
        /// データCSVファイルを読み込む
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="filePath">CSVファイルパス</param>
        /// <param name="startRow">開始行番号</param>
        /// <returns></returns>
        public DataSet LoadCsvData(UserContextData userContext, string filePath, int startRow)
        {
            return (DataSet)Invoke(userContext, "LoadCsvData", filePath, startRow);
        }

        /// <summary>
        /// 仕訳データ変換処理
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="csvData">CSVファイルの内容</param>
        /// <param name="shiwakeList">仕訳定義情報</param>
        /// <param name="validator">変換結果データのバリデーションオブジェクト</param>
        /// <param name="progressData">進捗用データオブジェクト</param>
        /// <returns>バッチ実行結果</returns>
        public DataSet RunBatch(UserContextData userContext, DataTable csvData, PckaikeiShiwakeDefCollection shiwakeList, PckaikeiShiwakeHenkanValidator validator, PckaikeiProgressData progressData)
        {
            return (DataSet)Invoke(userContext, "RunBatch", csvData, shiwakeList, validator, progressData);
        }

        /// <summary>
        /// データチェックを行う
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="shiwakeCsvDT">仕訳CSVのデータテーブル</param>
        public void ValidateSaveData(UserContextData userContext, DataTable shiwakeCsvDT, PckaikeiShiwakeHenkanValidator validator, bool trimText)
        {
            Invoke(userContext, "ValidateSaveData", shiwakeCsvDT, validator, trimText);
        }
        
        /// <summary>
        /// 仕訳CSVを書き出す
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="shiwakeCsvDT">仕訳CSV</param>
        /// <param name="outputFilepath">ファイルパス</param>
        /// <returns>共通メッセージが複数あるDataSet(継承先でExceptionをcatchしてメッセージIDを取得後にMessageBoxを表示する)</returns>
        public DataSet SaveShiwakeCSV(UserContextData userContext, DataTable shiwakeCsvDT, string outputFilepath)
        {
            return (DataSet)Invoke(userContext, "SaveShiwakeCSV", shiwakeCsvDT, outputFilepath);
        }

        /// <summary>
        /// 勘定科目生原CSVを書き出す
        /// 
        /// ※対象処理はSaveShiwakeCSVで行っているため郡連絡標準外の回避系が含まれる。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="kanjoKamokuMappingDT">生原CSV</param>
        /// <param name="outputFilepath">ファイルパス</param>
        public void SaveKanjoKamoku(UserContextData userContext, DataTable kanjoKamokuMappingDT, string outputFilepath)
        {
            Invoke(userContext, "SaveKanjoKamoku", kanjoKamokuMappingDT, outputFilepath);
        }

        #endregion
        
    }
    #endregion
    
}
