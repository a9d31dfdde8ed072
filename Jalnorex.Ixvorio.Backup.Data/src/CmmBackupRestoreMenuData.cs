/*
 * Holds the single DataSet behind the backup and restore menu form. It derives from ResultData so
 * that it can be handled wherever a ResultData is expected. The constructor leaves the set null
 * until a caller fills it.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// バックアップ及びリストア処理フォーム画面のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmBackupRestoreMenuData : ResultData
    {

        #region フィールド
        /// <summary>バックアップ及びリストア処理フォーム画面用記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupRestoreMenuDataDs;

        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmBackupRestoreMenuData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// バックアップ及びリストア処理フォーム画面用記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupRestoreMenuDataDs
        {
            set
            {
                // Plain reference assignment with no copy. Null is accepted.
                m_CmmBackupRestoreMenuDataDs = value;

            }
            get
            {
                // Returns the same instance that was stored, not a copy.
                return m_CmmBackupRestoreMenuDataDs;
            }
        }

        #endregion
    }
}
