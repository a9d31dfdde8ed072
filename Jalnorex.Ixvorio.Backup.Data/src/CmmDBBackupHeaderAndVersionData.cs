/*
 * Describes a database backup file: its file name, the installed version string recorded for it,
 * and two flags. One flag marks whether the database comes from an older environment; the other
 * marks whether its version matches the current one. The flags are plain bools that default to
 * false and are set by the caller. Nothing here compares versions or derives the flags from
 * CmmInstallVersion.
 */
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// DBバックアップファイル名及びバージョン情報のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("10.0.0")]
    public class CmmDBBackupHeaderAndVersionData : ResultData
    {
        #region フィールド

        /// <summary>
        /// DBバックアップファイル名
        /// </summary>
        private string _DBBackupName;

        /// <summary>
        /// CMMDBバージョン情報
        /// </summary>
        private string _CmmInstallVersion;

        /// <summary>
        /// 旧環境のデータベース判定
        /// </summary>
        private bool _IsOldEnvironmentDatabase;

        /// <summary>
        /// 同一環境データベースバージョン判定
        /// </summary>
        private bool _IsVersionMatch;

        #endregion

        #region プロパティ

        /// <summary>
        /// DBバックアップファイル名
        /// </summary>
        public string DBBackupName
        {
            get { return _DBBackupName; }
            set { _DBBackupName = value; }
        }

        /// <summary>
        /// CMMDBバージョン情報
        /// </summary>
        public string CmmInstallVersion
        {
            // Kept as a string with no parsing, so any version comparison happens outside this
            // class.
            get { return _CmmInstallVersion; }
            set { _CmmInstallVersion = value; }
        }

        /// <summary>
        /// 旧環境のデータベース判定
        /// </summary>
        public bool IsOldEnvironmentDatabase
        {
            // Stays false if never set, so an unset object reads as not coming from the old
            // environment.
            get { return _IsOldEnvironmentDatabase; }
            set { _IsOldEnvironmentDatabase = value; }
        }

        /// <summary>
        /// 同一環境データベースバージョン判定
        /// </summary>
        public bool IsVersionMatch
        {
            // Also false by default, which reads as a version mismatch when the caller skips
            // setting it.
            get { return _IsVersionMatch; }
            set { _IsVersionMatch = value; }
        }

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDBBackupHeaderAndVersionData()
        {
        }

        #endregion
    }
}
