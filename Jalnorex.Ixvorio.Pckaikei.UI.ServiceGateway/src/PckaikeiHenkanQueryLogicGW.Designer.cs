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
    //全クラスメソッド数（内）        28P
    //クラスメソッド設計書作成数        28P
    //未作成数                    0P
    //未作成理由                申請済み
    //------------------------------------------------------
    //クラスメソッド一覧（クラスメソッド名／概要／未作成理由）
    //１．SelectHenkanDef                        ／変換一覧取得処理
    //２．InsertHenkanDef                        ／変換定義登録処理
    //３．DeleteHenkanDef                        ／変換定義削除処理

    //４．SelectHenkanDtl                        ／変換明細一覧取得処理
    //５．SelectHenkanDtl_NoDuplex                ／変換明細一覧取得処理（重複可）

    //６．InsertHenkanDtl                        ／変換明細新規登録処理
    //７．SetHenkanDtl                            ／変換明細一括登録処理
    //８．UpdateHenkanDtl                        ／変換明細更新処理
    //９．DeleteHenkanDtl                        ／変換明細削除処理

    //１０．BuildHenkanDataCollection            ／変換定義Collection作成処理

    //１１．InsertHenkanAll                        ／変換定義登録処理
    //１２．DeleteHenkanAll                        ／変換定義（変換条件含）削除処理
    //１３．DeletePackageHenkanAll                ／対象確理に紐付く変換定義を削除
    //１４．GetNewHenkanCode                    ／新規変換コードを取得
    //１５．UseHenkanDef                        ／変換定義が対象経理で使用されているかどうか
    //１６．HasHenkan                            ／変換定義が対象経理を使用しているかどうか

    //１７．InyoTemplateHenkanDataCollection    ／金額マスターから対象確理に紐付く引用数データを反映する処理
    //１９．SelectTemplateHenkanDefAll            ／定義(テンプレート対象のCodeでフィルタ）
    //２０．SelectTemplateHenkanDtlAll            ／定義(テンプレート対象のCodeでフィルタ）
    //２１．BuildTemplateHenkanDataCollectionAll       ／インポートデータの取得(すべて)
    //２２．BuildTemplateHenkanDataCollectionAllDBLess ／ロカールでのデータ取得（DBアクセスしない)
    //--------------
    #region History

    //Ver1.0.0     2008.04.23      【FIX】    新規
    //Ver1.0.1     2008.07.04      【FIX】    フレームワーク１次課題対応
    //Ver1.1.0     2008.11.04      【改造】   検証ツール対応に伴うメソッドの追加。
    //Ver1.2.0     2008.12.10      【検証】    引用数データのインポートメソッド追加
    #endregion
    //------------------------------------------------------

    #endregion
    #region 部品機能概説

    /// <summary>
    /// 部品機能概説
    /// </summary>
    [ClassVersion("1.2.1")]
    public class PckaikeiHenkanQueryLogicGW : ServiceGatewayBase
    {

        #region クラスメソッド

        /// <summary>
        /// 変換定義(ビジネスロジック）の変換一覧取得処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <returns>変換一覧データセット</returns>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換データ取得メソッド[ SelectHenkanDef を呼び出す]<br/>
        /// </code>
        /// </example>
        public DataSet SelectHenkanDef(UserContextData userContext, int packageID)
        {
            return (DataSet)Invoke(userContext, "SelectHenkanDef", packageID);
        }

        /// <summary>
        /// 変換定義(ビジネスロジック）の変換定義登録処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanDef">変換コードを含む変換定義データ</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換定義登録メソッド[ InsertHenkanDef を呼び出す]<br/>
        /// </code>
        /// </example>
        public void InsertHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            Invoke(userContext, "InsertHenkanDef", henkanDef);
        }

        /// <summary>
        /// 変換定義(ビジネスロジック）の変換定義削除処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanDef">変換コードで特定される変換定義データ</param>
        /// <remarks>変換結果の編集を行うかどうかは
        /// このフォーム以外について責任を持たないので、ここでは判断しない。</remarks>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換定義削除メソッド[ DeleteHenkanDef を呼び出す]<br/>
        /// </code>
        /// </example>
        public void DeleteHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            Invoke(userContext, "DeleteHenkanDef", henkanDef);
        }

        /// <summary>
        /// 変換明細一覧取得処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換明細を特定するコード</param>
        /// <returns>変換明細一覧のデータセット</returns>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細取得メソッド[ SelectHenkanDtl を呼び出す]<br/>
        /// </code>
        /// </example>
        public DataSet SelectHenkanDtl(UserContextData userContext, int packageID, int henkanCode)
        {
            return (DataSet)Invoke(userContext, "SelectHenkanDtl", packageID, henkanCode);
        }

        /// <summary>
        /// 変換明細一覧取得処理を行う。（重複可）
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換明細を特定するコード</param>
        /// <returns>変換明細一覧のデータセット</returns>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細取得メソッド[ SelectHenkanDtl_NoDuplex を呼び出す]<br/>
        /// </code>
        /// </example>
        public DataSet SelectHenkanDtl_NoDuplex(UserContextData userContext, int packageID, int henkanCode)
        {
            return (DataSet)Invoke(userContext, "SelectHenkanDtl_NoDuplex", packageID, henkanCode);
        }

        /// <summary>
        /// 変換明細新規登録処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換コード</param>
        /// <param name="row">登録する明細1行分</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細登録メソッド[ InsertHenkanDtl を呼び出す]<br/>
        /// </code>
        /// </example>
        public void InsertHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row)
        {
            Invoke(userContext, "InsertHenkanDtl", packageID, henkanCode, row);
        }

        /// <summary>
        /// 変換明細一括登録処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換コード</param>
        /// <param name="targetData">登録する明細全体</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細登録メソッド[ SetHenkanDtl を呼び出す]<br/>
        /// </code>
        /// </example>
        public void SetHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataTable targetData)
        {
            Invoke(userContext, "SetHenkanDtl", packageID, henkanCode, targetData);
        }
        
        /// <summary>
        /// 変換明細更新処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換コード</param>
        /// <param name="row">更新元明細</param>
        /// <param name="newValues">更新用明細</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細更新メソッド[ UpdateHenkanDtl を呼び出す]<br/>
        /// </code>
        /// </example>
        public void UpdateHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row, object[] newValues)
        {
            Invoke(userContext, "UpdateHenkanDtl", packageID, henkanCode, row, newValues);
        }

        /// <summary>
        /// 変換明細削除処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanCode">変換コード</param>
        /// <param name="row">削除元明細</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換明細削除メソッド[ DeleteHenkanDtl を呼び出す]<br/>
        /// </code>
        /// </example>
        public void DeleteHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row)
        {
            Invoke(userContext, "DeleteHenkanDtl", packageID, henkanCode, row);
        }

        /// <summary>
        /// 途中から使用する場合の CollectionCache を作成します
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="kbnList"></param>
        /// <returns></returns>
        public PckaikeiHenkanDefCollection BuildHenkanDataCollection(UserContextData userContext,int packageID,params PckaikeiInyoMasterKbn[] kbnList)
        {
            return (PckaikeiHenkanDefCollection)Invoke(userContext, "BuildHenkanDataCollection", packageID, kbnList);
        }
        
        /// <summary>
        /// テンプレート取込
        /// </summary>
        /// <remarks>
        /// インポートする対象データをすべて設定する。
        /// レコードやデータのコミットは行わない。
        /// </remarks>
        public PckaikeiHenkanDefCollection BuildTemplateHenkanDataCollectionAll(UserContextData userContext, int packageID)
        {
            return (PckaikeiHenkanDefCollection)Invoke(userContext, "BuildTemplateHenkanDataCollectionAll", packageID);
        }

        /// <summary>
        /// DB間データインポート用テンプレート生成処理を行います。
        /// </summary>
        /// <remarks>指定データからコレクションを取得する</remarks>
        /// <param name="userContext"></param>
        /// <param name="henkanDs"></param>
        /// <param name="henkanDtlDs"></param>
        /// <returns></returns>
        public PckaikeiHenkanDefCollection BuildTemplateHenkanDataCollectionAllDBLess(UserContextData userContext, int packageID, DataSet henkanDs, DataSet henkanDtlDs)
        {
            return (PckaikeiHenkanDefCollection)Invoke(userContext, "BuildTemplateHenkanDataCollectionAllDBLess", packageID, henkanDs, henkanDtlDs);
        }

        /// <summary>
        /// 変換定義(ビジネスロジック）の変換定義登録処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanDef">変換コードを含む変換定義データ</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換定義登録メソッド[ InsertHenkanAll を呼び出す]<br/>
        /// </code>
        /// </example>
        public void InsertHenkanAll(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            Invoke(userContext, "InsertHenkanAll", henkanDef);
        }

        /// <summary>
        /// 変換定義(ビジネスロジック）の変換定義削除処理を行う。
        /// </summary>
        /// <param name="userContext">ユーザーコンテキスト情報</param>
        /// <param name="henkanDef">変換コードを含む変換定義データ</param>
        /// <example>
        /// <code>
        /// 以下の順序で処理を行うことを想定<br/>
        /// １．変換定義(ビジネスロジック）の変換定義削除メソッド[ DeleteHenkanAll を呼び出す]<br/>
        /// </code>
        /// </example>
        public void DeleteHenkanAll(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            Invoke(userContext, "DeleteHenkanAll", henkanDef);
        }

        /// <summary>
        /// 対象決算に紐付く分録マッピングを削除する。
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        public void DeletePackageHenkanAll(UserContextData userContext,int packageID)
        {
            Invoke(userContext, "DeletePackageHenkanAll", packageID);
        }

        /// <summary>
        /// 新規変換コードを取得
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public int GetNewHenkanCode(UserContextData userContext, int packageID)
        {
            return (int)Invoke(userContext, "GetNewHenkanCode", packageID);
        }

        /// <summary>
        /// この変換定義が使用されているかどうか
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="henkanDef"></param>
        /// <returns></returns>
        public bool UseHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            return (bool)Invoke(userContext, "UseHenkanDef", henkanDef);
        }

        /// <summary>
        /// 変換定義が対象経理を使用しているかどうか
        /// </summary>
        /// <param name="userContext"></param>
        /// <param name="packageID"></param>
        /// <returns></returns>
        public bool HasHenkan(UserContextData userContext, int packageID)
        {
            return (bool)Invoke(userContext, "HasHenkan", packageID);
        }

        /// <summary>
        /// 金額マスターから変換定義データに反映する処理
        /// </summary>
        /// <param name="userContext"></param>
        public void InyoTemplateHenkanDataCollection(UserContextData userContext, int packageID)
        {
            Invoke(userContext, "InyoTemplateHenkanDataCollection", packageID);
        }

        /// <summary>
        /// 定義(テンプレート対象のCodeでフィルタ）
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataSet SelectTemplateHenkanDefAll(UserContextData userContext)
        {
            return (DataSet)Invoke(userContext, "SelectTemplateHenkanDefAll");
        }
        
        /// <summary>
        /// 定義(テンプレート対象のCodeでフィルタ）
        /// </summary>
        /// <param name="userContext"></param>
        /// <returns></returns>
        public DataSet SelectTemplateHenkanDtlAll(UserContextData userContext)
        {
            return (DataSet)Invoke(userContext, "SelectTemplateHenkanDtlAll");
        }
        
        #endregion
    }
    #endregion
}
