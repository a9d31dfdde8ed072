/*
 * Carries the backup program detail DataSet together with three DataSets that feed pull-down lists
 * for year, subsystem and backup drive name. It derives from ResultData so that it can be returned
 * where a ResultData is expected. Each property passes straight through to its own field. All four
 * start null and are filled independently, so readers must check each one before use.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// CmmBackupProgramHistoryData のクラス概要説明です。
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class CmmBackupProgramHistoryData : ResultData
    {

        #region フィールド
        /// <summary>バックアッププログラム詳細記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupProgramHistoryDs;

        /// <summary>年度プルダウンDataSet格納変数</summary>
        private DataSet m_CmmNendoMenuDS;

        /// <summary>サブシステムプルダウンDataSet格納変数</summary>
        private DataSet m_CmmSubSystemNameMenuDS;

        /// <summary>バックアップドライブ名プルダウンDataSet格納変数</summary>
        private DataSet m_CmmBackupDriveNameMenuDS;
        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmBackupProgramHistoryData()
        {
        }
        #endregion

        #region プロパティ

        /// <summary>
        /// バックアッププログラム詳細記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupProgramHistoryDs
        {
            // Returns whatever was last assigned, which may be null.
            get { return m_CmmBackupProgramHistoryDs; }
            set { m_CmmBackupProgramHistoryDs = value; }
        }

        /// <summary>
        /// 年度プルダウンDataSet格納
        /// </summary>
        public DataSet CmmNendoMenuDS
        {
            // Holds the rows for the year pull-down. This class does not bind them to any control.
            get { return m_CmmNendoMenuDS; }
            set { m_CmmNendoMenuDS = value; }
        }

        /// <summary>
        /// サブシステムプルダウンDataSet格納
        /// </summary>
        public DataSet CmmSubSystemNameMenuDS
        {
            // Independent of the other sets. Assigning it leaves the year and drive lists
            // untouched.
            get { return m_CmmSubSystemNameMenuDS; }
            set { m_CmmSubSystemNameMenuDS = value; }
        }

        /// <summary>
        ///  バックアップドライブ名プルダウンDataSet格納
        /// </summary>
        public DataSet CmmBackupDriveNameMenuDS
        {
            // Drive name rows are stored by reference, like the other three sets.
            get { return m_CmmBackupDriveNameMenuDS; }
            set { m_CmmBackupDriveNameMenuDS = value; }
        }

        #endregion
    }
}
