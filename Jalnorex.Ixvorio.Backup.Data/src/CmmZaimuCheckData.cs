using System;
using System.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    ///<summary>
    /// 財務整合チェック用のデータクラスです。
    ///</summary>
    [ClassVersionAttribute("1.0.2")]
    public class CmmZaimuCheckData
    {
        #region フィールド
        /// <summary> 振替保存場所　　　　  パスの退避場所</summary>
        private String m_SaveFolPath;
        /// <summary> 処理データパス　　　　 処理フォルダパス</summary>
        private String m_ShoriFolPath;
        /// <summary> 顧問先ID　　　　　　　  選択した顧問先の情報</summary>
        private String m_KomonsakiID;
        /// <summary> 財務返還　　　　　　　　 選択した事業年度(開始)</summary>
        private String m_ZaiFromJigyoNendo;
        /// <summary> 財務返還　　　　　　　　 選択した事業年度(終了)</summary>
        private String m_ZaiToJigyoNendo;
        /// <summary> 財務返還　　　　　　　　 選択した科目体系コード</summary>
        private String m_KamokuTaikeiID;
        /// <summary> 財務返還　　　　　　　　 選択した科目体系枝番</summary>
        private String m_KamokuTaikeiSubID;
        /// <summary> 決算一覧　　　　　　　　 決算区分(0:単体  1:連結)</summary>
        private String m_MstSwkKbn;
        /// <summary> 決算一覧　　　　　　　　 振替取引開始年月</summary>
        private String m_SwkStartNengappi;
        /// <summary> 決算一覧　　　　　　　　 開始年月区分</summary>
        private String m_SwkStartKbn;
        /// <summary> 決算一覧　　　　　　　　 振替取引終了年月</summary>
        private String m_SwkEndNengappi;
        /// <summary> 決算一覧　　　　　　　　 終了年月区分</summary>
        private String m_SwkEndKbn;
        /// <summary> 決算一覧　　　　　　　　 決算区分（0:通常／1:開始・終了／2:開始のみ／3:終了のみ）</summary>
        private String m_KessanKbn;

        /// <summary>補助科目 DataSet格納変数</summary>
        private DataSet m_HojoDS;

        /// <summary>部門方式 DataSet格納変数</summary>
        private DataSet m_BumonDS;

        /// <summary>エラーメッセージ格納変数</summary>
        private String m_ErrMsg;
        #endregion

        #region プロパティ

        /// <summary>
        /// 振替保存場所　パスの退避場所を取得・設定を行ないます。
        /// </summary>
        public String SaveFolPath
        {
            // All string settings in this class start null. None are validated or trimmed.
            get { return m_SaveFolPath; }
            set { m_SaveFolPath = value; }
        }

        /// <summary>
        /// 処理データパス　処理フォルダパスを取得・設定を行ないます。
        /// </summary>
        public String ShoriFolPath
        {
            get { return m_ShoriFolPath; }
            set { m_ShoriFolPath = value; }
        }

        /// <summary>
        /// 顧問先ID　選択した顧問先の情報を取得・設定を行ないます。
        /// </summary>
        public String KomonsakiID
        {
            get { return m_KomonsakiID; }
            set { m_KomonsakiID = value; }
        }

        /// <summary>
        /// 財務返還　選択した事業年度(開始)を取得・設定を行ないます。
        /// </summary>
        public String ZaiFromJigyoNendo
        {
            // Years are held as strings, so comparing them is text-based. That only matches
            // numeric order when every value has the same number of digits.
            get { return m_ZaiFromJigyoNendo; }
            set { m_ZaiFromJigyoNendo = value; }
        }

        /// <summary>
        /// 財務返還　選択した事業年度(終了)を取得・設定を行ないます。
        /// </summary>
        public String ZaiToJigyoNendo
        {
            // Nothing here checks that the end year is not before the start year.
            get { return m_ZaiToJigyoNendo; }
            set { m_ZaiToJigyoNendo = value; }
        }

        /// <summary>
        /// 財務返還　選択した科目体系コードを取得・設定を行ないます。
        /// </summary>
        public String KamokuTaikeiID
        {
            // The account-scheme code and its sub-number are set separately, and nothing keeps
            // them consistent.
            get { return m_KamokuTaikeiID; }
            set { m_KamokuTaikeiID = value; }
        }

        /// <summary>
        /// 財務返還　選択した科目体系枝番を取得・設定を行ないます。
        /// </summary>
        public String KamokuTaikeiSubID
        {
            get { return m_KamokuTaikeiSubID; }
            set { m_KamokuTaikeiSubID = value; }
        }

        /// <summary>
        /// 決算一覧　決算区分(0:単体  1:連結)を取得・設定を行ないます。
        /// </summary>
        public String MstSwkKbn
        {
            // The documented values are 0 and 1, but any string is accepted here.
            get { return m_MstSwkKbn; }
            set { m_MstSwkKbn = value; }
        }

        /// <summary>
        /// 決算一覧　振替取引開始年月を取得・設定を行ないます。
        /// </summary>
        public String SwkStartNengappi
        {
            // The start and end year-months are plain strings, and their order and format are not
            // enforced here.
            get { return m_SwkStartNengappi; }
            set { m_SwkStartNengappi = value; }
        }

        /// <summary>
        /// 決算一覧　開始年月区分を取得・設定を行ないます。
        /// </summary>
        public String SwkStartKbn
        {
            get { return m_SwkStartKbn; }
            set { m_SwkStartKbn = value; }
        }

        /// <summary>
        /// 決算一覧　振替取引終了年月を取得・設定を行ないます。
        /// </summary>
        public String SwkEndNengappi
        {
            get { return m_SwkEndNengappi; }
            set { m_SwkEndNengappi = value; }
        }

        /// <summary>
        /// 決算一覧　終了年月区分を取得・設定を行ないます。
        /// </summary>
        public String SwkEndKbn
        {
            get { return m_SwkEndKbn; }
            set { m_SwkEndKbn = value; }
        }

        /// <summary>
        /// 決算一覧　決算区分（0:通常／1:開始・終了／2:開始のみ／3:終了のみ）を取得・設定を行ないます。
        /// </summary>
        public String KessanKbn
        {
            // The documented range is 0 to 3, but this setter accepts any string, including null.
            get { return m_KessanKbn; }
            set { m_KessanKbn = value; }
        }

        /// <summary>
        /// エラーメッセージ格納を取得・設定を行ないます。
        /// </summary>
        public String ErrMSG
        {
            // This stays null until an error message is set.
            get { return m_ErrMsg; }
            set { m_ErrMsg = value; }
        }

        /// <summary>
        /// 補助科目 DataSetを取得・設定を行ないます。
        /// </summary>
        public DataSet HojoDS
        {
            // The sub-account and department DataSets are stored by reference, not copied.
            get { return m_HojoDS; }
            set { m_HojoDS = value; }
        }

        /// <summary>
        /// 部門方式 DataSetを取得・設定を行ないます。
        /// </summary>
        public DataSet BumonDS
        {
            get { return m_BumonDS; }
            set { m_BumonDS = value; }
        }

        
        /// <summary>
        /// 財務 01.04対象
        /// </summary>
        private bool _isZaiVerR04Over;
        /// <summary>
        /// 財務 01.04対象 GET SET
        /// </summary>
        public bool isZaiVerR04Over
        {
            // This flag defaults to false, and the constructor sets it to false explicitly.
            get { return _isZaiVerR04Over; }
            set { _isZaiVerR04Over = value; }
        }
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmZaimuCheckData()
        {
            // Setting false here repeats the bool default, so removing it changes nothing.
            this.isZaiVerR04Over = false;
        }
        #endregion
    }
}
