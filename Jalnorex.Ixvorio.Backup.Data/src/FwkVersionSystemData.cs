/*
 * Holds the system list (install information) master DataSet. It does not derive from ResultData.
 * The property stores and returns one shared reference and is null after construction.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// システム一覧（インストール情報）管理マスタのデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class FwkVersionSystemData
    {

        #region フィールド
        /// <summary>システム一覧（インストール情報）管理マスタ記憶DataSet格納変数</summary>
        private DataSet m_SystemListDs;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public FwkVersionSystemData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// システム一覧（インストール情報）管理マスタ記憶DataSet格納
        /// </summary>
        public DataSet SystemListDs
        {
            set
            {
                // Null is accepted. Later edits to the caller's DataSet show through here.
                m_SystemListDs = value;
            }
            get
            {
                return m_SystemListDs;
            }
        }

        #endregion
    }
}
