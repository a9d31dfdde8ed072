/*
 * Holds the one DataSet shown on the automatic data backup settings form, typed as a ResultData
 * for passing between layers. The property stores and returns the same reference with no
 * validation. It starts null.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データ自動バックアップ設定フォーム画面表示のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmDataAutoBackupSetteiData : ResultData
    {

        #region フィールド
        /// <summary>データ自動バックアップ設定フォーム処理用記憶DataSet格納変数</summary>
        private DataSet m_CmmDataAutoBackupSetteiDataDs;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDataAutoBackupSetteiData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// データ自動バックアップ設定フォーム表示記憶DataSet格納
        /// </summary>
        public DataSet CmmDataAutoBackupSetteiDataDs
        {
            set
            {
                // Null is accepted. The stored reference is shared with the caller, not copied.
                m_CmmDataAutoBackupSetteiDataDs = value;

            }
            get
            {
                return m_CmmDataAutoBackupSetteiDataDs;
            }
        }

        #endregion
    }
}
