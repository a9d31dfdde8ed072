/*
 * Holds the DataSet for the data processing list screen used for deletion, as a ResultData for
 * passing between layers. The single property stores and returns the same reference without
 * checks. It is null after construction.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データ処理一覧（データ削除）画面のスタテック処理のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmDataListHistoryData : ResultData
    {

        #region フィールド
        /// <summary>データ処理一覧（データ削除画面）記憶DataSet格納変数</summary>
        private DataSet m_CmmDataListHistoryDs;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDataListHistoryData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// データ処理一覧（データ削除）記憶DataSet格納
        /// </summary>
        public DataSet CmmDataListHistoryDs
        {
            set
            {
                // Reference assignment. The caller and this object share one DataSet.
                m_CmmDataListHistoryDs = value;

            }
            get
            {
                return m_CmmDataListHistoryDs;
            }
        }
        #endregion
    }
}
