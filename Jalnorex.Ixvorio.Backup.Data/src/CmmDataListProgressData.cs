/*
 * Carries four DataSets for the data processing list screen that shows backups and exports in
 * progress: client information, export detail, backup history, and a backup history set used for
 * deletion. The deletion set is a separate field from CmmBackupDataHistoryDS, so assigning one
 * never changes the other, though both may be given the same instance. All four are independent,
 * null until set, and held by reference.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データ処理一覧（バックアップ進行中・出力進行中）画面のスタテック処理のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmDataListProgressData : ResultData
    {

        #region フィールド
        /// <summary>顧問先情報DataSet格納変数</summary>
        private DataSet m_CmmKomonsakiInfoDataDS;
        /// <summary>額者情報詳細記憶DataSet格納変数</summary>
        private DataSet m_CmmExportDataDS;
        /// <summary>バックアップ情報記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupDataHistoryDS;
        /// <summary>バックアップ情報削除用記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupDataHistoryDelDS;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDataListProgressData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// 顧問先情報DataSet格納
        /// </summary>
        public DataSet CmmKomonsakiInfoDataDs
        {
            // The property is named Ds while the field uses DS. Both refer to the same client set.
            set
            {
                m_CmmKomonsakiInfoDataDS = value;

            }
            get
            {
                return m_CmmKomonsakiInfoDataDS;
            }
        }
        /// <summary>
        /// 額者情報詳細記憶DataSet格納
        /// </summary>
        public DataSet CmmExportDataDS
        {
            // Export detail rows, stored as given.
            set
            {
                m_CmmExportDataDS = value;

            }
            get
            {
                return m_CmmExportDataDS;
            }
        }
        /// <summary>
        /// バックアップ情報記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupDataHistoryDS
        {
            // Backup history rows for display. Replacing this set does not touch the deletion set.
            set
            {
                m_CmmBackupDataHistoryDS = value;

            }
            get
            {
                return m_CmmBackupDataHistoryDS;
            }
        }
        /// <summary>
        /// バックアップ情報削除用記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupDataHistoryDelDS
        {
            // Holds rows for deletion separately. If it is given the same instance as
            // CmmBackupDataHistoryDS, edits to one are seen in the other.
            set
            {
                m_CmmBackupDataHistoryDelDS = value;

            }
            get
            {
                return m_CmmBackupDataHistoryDelDS;
            }
        }
        #endregion
    }
}
