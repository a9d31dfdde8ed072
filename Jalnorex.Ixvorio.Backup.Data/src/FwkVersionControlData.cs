/*
 * Holds the client version control master DataSet. Unlike most sibling classes, it does not derive
 * from ResultData. The property stores one reference and starts null.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.Library.Attribute;
namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// 顧問先バージョン制御クラス
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class FwkVersionControlData
    {
        #region フィールド

        /// <summary>顧問先バージョンを管理マスタ記憶DataSet格納変数</summary>
        private DataSet m_FwkVersionControlDs;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public FwkVersionControlData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        ///顧問先バージョンを管理マスタ記憶DataSet格納
        /// </summary>
        public DataSet FwkVersionControlDs
        {
            set
            {
                // Plain assignment with no copy or check.
                m_FwkVersionControlDs = value;

            }
            get
            {
                return m_FwkVersionControlDs;
            }
        }
        #endregion

    }
}
