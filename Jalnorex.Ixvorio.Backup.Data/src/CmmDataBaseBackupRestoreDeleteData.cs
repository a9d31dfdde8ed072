/*
 * Groups the seven DataSets used by the database backup, restore and delete screens: login user,
 * client information, data saved aside for checking after a client database update, the data list,
 * restore screen data, processing history and a database existence check. Unlike most sibling
 * classes, it neither derives from ResultData nor carries a version attribute. Every property is a
 * direct get/set on its field with no validation or copying. All start null, and the caller
 * decides which sets to fill and in what order.
 */
using System.Data;
using System.Data.SqlClient;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データベースバックアップ、リストア、削除 の概要の説明です。
    /// </summary>
    public class CmmDataBaseBackupRestoreDeleteData 
    {
        #region フィールド
        /// <summary>ログインユーザー記憶DataSet格納変数</summary>
        private System.Data.DataSet m_LoginUserDS;
        /// <summary>顧問先情報記憶DataSet格納変数</summary>
        private System.Data.DataSet m_KomonsakiInfoDS;
        /// <summary>顧問先ＤＢ更新後チェック用退避データ格納変数</summary>
        private System.Data.DataSet m_KomonsakiShoriDS;
        /// <summary>バックアップ／リストア／削除ﾃﾞｰﾀ一覧画面記憶DataSet格納変数</summary>
        private System.Data.DataSet m_DataListDS;
        /// <summary>リストア画面記憶DataSet格納変数</summary>
        private System.Data.DataSet m_RestoreDataDS;
        
        /// <summary>データ処理履歴記憶DataSet格納変数</summary>
        private System.Data.DataSet m_DataHistoryDS;

        /// <summary>ＤＢチェック用DataSet格納変数</summary>
        private System.Data.DataSet m_IsExistDBDS;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDataBaseBackupRestoreDeleteData()
        {
        }
        #endregion

        #region プロパティ

        /// <summary>
        /// ログインユーザー記憶DataSet格納変数を取得します。
        /// </summary>
        /// <returns>ログインユーザー記憶DataSet格納変数</returns>
        public System.Data.DataSet LoginUserDS 
        {
            get
            {
                // Null until a caller assigns the login user data.
                return m_LoginUserDS;
            }
            set
            {
                // Reference assignment. Later edits to the caller's DataSet show through this
                // property.
                m_LoginUserDS = value;
            }

        }

        /// <summary>
        /// 顧問先情報記憶DataSet格納変数を取得します。
        /// </summary>
        /// <returns>顧問先情報記憶DataSet格納変数</returns>
        public System.Data.DataSet KomonsakiInfoDS
        {
            get
            {
                // Returns the client information set as last assigned, possibly null.
                return m_KomonsakiInfoDS;
            }
            set
            {
                m_KomonsakiInfoDS = value;
            }

        }
    
        /// <summary>
        /// 顧問先ＤＢ更新後チェック用退避データ格納変数を取得します。
        /// </summary>
        /// <returns>顧問先ＤＢ更新後チェック用退避データ格納変数</returns>
        public System.Data.DataSet KomonsakiShoriDS
        {
            // Holds data saved before a client database update so it can be checked afterwards.
            // Only the reference is kept, so any change to that DataSet after assignment also
            // changes what is checked.
            get
            {
                return m_KomonsakiShoriDS;
            }
            set
            {
                // Assigning a new set replaces the saved data entirely. Nothing merges the old and
                // new contents.
                m_KomonsakiShoriDS = value;
            }

        }

        /// <summary>
        /// バックアップ／リストア／削除ﾃﾞｰﾀ一覧画面記憶DataSet格納変数を取得します。
        /// </summary>
        /// <returns>バックアップ／リストア／削除ﾃﾞｰﾀ一覧画面記憶DataSet格納変数</returns>
        public System.Data.DataSet DataListDS
        {
            get
            {
                // Backs the list shown on the backup, restore and delete data screen. It is
                // independent of DataHistoryDS.
                return m_DataListDS;
            }
            set
            {
                m_DataListDS = value;
            }

        }
    
        /// <summary>
        /// データ処理履歴記憶DataSet格納変数を取得します。
        /// </summary>
        /// <returns>データ処理履歴記憶DataSet格納変数</returns>
        public System.Data.DataSet DataHistoryDS
        {
            get
            {
                // Processing history set. It is separate from DataListDS even if both are loaded
                // from related data.
                return m_DataHistoryDS;
            }
            set
            {
                m_DataHistoryDS = value;
            }

        }

        /// <summary>
        /// ＤＢチェック用DataSet格納変数を取得します。
        /// </summary>
        /// <returns>ＤＢチェック用DataSet格納変数</returns>
        public System.Data.DataSet IsExistDBDS
        {
            // Despite the Is prefix, this holds a DataSet rather than a bool.
            get
            {
                return m_IsExistDBDS;
            }
            set
            {
                // Any DataSet, or null, is accepted. The outcome of the check is left to whoever
                // reads its contents.
                m_IsExistDBDS = value;
            }

        }

        /// <summary>
        /// リストア画面記憶DataSet格納変数を取得します。
        /// </summary>
        /// <returns>リストア画面記憶DataSet格納変数</returns>
        public System.Data.DataSet RestoreDataDS
        {
            get
            {
                // Restore screen set. Like the others, it is null until assigned.
                return m_RestoreDataDS;
            }
            set
            {
                m_RestoreDataDS = value;
            }

        }
        #endregion
    }
}
