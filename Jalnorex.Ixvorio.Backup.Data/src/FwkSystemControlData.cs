/*
 * Holds the system control master DataSet as a ResultData for passing between layers. The property
 * stores and returns one shared reference and is null until assigned.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// システム制御クラスクラスです。
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class FwkSystemControlData : ResultData
    {
        #region フィールド

        /// <summary>スタテック処理用記憶DataSet格納変数</summary>
        private System.Data.DataSet m_SystemControlDs;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public FwkSystemControlData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        ///各システム管理マスターDataSet格納
        /// </summary>
        public DataSet SystemControlDs
        {
            set
            {
                // Null is accepted. The DataSet is shared with the caller rather than copied.
                m_SystemControlDs = value;

            }
            get
            {
                return m_SystemControlDs;
            }
        }
        #endregion
    }
}
