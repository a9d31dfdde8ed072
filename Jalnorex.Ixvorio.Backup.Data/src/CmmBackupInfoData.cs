/*
 * Bundles a backup information DataSet with a processing-kind string so that one object carries
 * both to the output step. Neither property validates or copies its value. Both start null because
 * the constructor is empty.
 */
using System;
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// CmmBackupInfoData のクラス概要説明です。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.5.1")]
    public class CmmBackupInfoData
    {

        #region フィールド
        /// <summary>バックアップ情報記憶DataSet格納変数</summary>
        private DataSet m_CmmBackupInfoDataDs;
        /// <summary>出力データ処理（データ移行・バックアップ退避）</summary>
        private String m_ShoriKbn;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmBackupInfoData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// バックアップ情報記憶DataSet格納
        /// </summary>
        public DataSet CmmBackupInfoDataDs
        {
            set
            {
                // Plain reference assignment. Null is accepted and simply clears the stored set.
                m_CmmBackupInfoDataDs = value;

            }
            get
            {
                return m_CmmBackupInfoDataDs;
            }
        }
        /// <summary>
        /// 出力データ処理（データ移行・バックアップ退避）
        /// </summary>
        public String ShoriKbn
        {
            // ShoriKbn is a free string. The field comment names data migration and backup saving
            // as its kinds, but nothing limits it to those.
            set { m_ShoriKbn = value; }
            get { return m_ShoriKbn; }
        }

        #endregion
    }
}
