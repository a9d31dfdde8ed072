/*
 * Carries the DataSet for the data communications information screen. It has one property whose
 * name, CmmDataComInfoDs, is shorter than its field's name. The set is stored by reference and
 * starts null because the constructor is empty.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データ通信情報画面のスタテック処理のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmDataCommunicationsInfoData
    {

        #region フィールド
        /// <summary>データ通信情報記憶DataSet格納変数</summary>
        private System.Data.DataSet m_CmmDataCommunicationsInfoDs;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDataCommunicationsInfoData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// データ通信情報記憶DataSet格納
        /// </summary>
        public DataSet CmmDataComInfoDs
        {
            set
            {
                // Plain assignment. Null is accepted and no copy is made.
                m_CmmDataCommunicationsInfoDs = value;

            }
            get
            {
                return m_CmmDataCommunicationsInfoDs;
            }
        }
        #endregion
    }
}
