/*
 * Wraps one backup history DataSet so that it can be passed between layers as a single object. The
 * constructor does nothing, so CmmBackupDataHistoryDs stays null until a caller assigns it.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// CmmBackupDataHistoryData のクラス概要説明です。
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class CmmBackupDataHistoryData
    {

        #region フィールド

        /// <summary>バックアップ情報記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupDataHistoryDs;

        #endregion


        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmBackupDataHistoryData()
        {
        }
        #endregion

        #region プロパティ

        /// <summary>
        /// バックアップ情報記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupDataHistoryDs
        {
            set
            {
                // Stores the reference as given. The DataSet is not copied, so changes made
                // through either reference are seen by both.
                m_CmmBackupDataHistoryDs = value;

            }
            get
            {
                return m_CmmBackupDataHistoryDs;
            }
        }
        #endregion
    }
}
