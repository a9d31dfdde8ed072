/*
 * Holds the DataSet behind the data migration guide form, as a ResultData for passing between
 * layers. The property stores and returns one reference without checks. It is null until assigned.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// データ移行用ガイドフォーム画面表示のデータクラスです。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public class CmmDorveraGuideData : ResultData
    {

        #region フィールド
        /// <summary>データ移行用ガイドフォーム表示記憶DataSet格納変数</summary>
        private DataSet m_CmmDorveraGuideDataDs;

        #endregion


        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmDorveraGuideData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// データ移行用ガイドフォーム表示記憶DataSet格納
        /// </summary>
        public DataSet CmmDorveraGuideDataDs
        {
            set
            {
                // Null is accepted. No copy of the DataSet is made.
                m_CmmDorveraGuideDataDs = value;

            }
            get
            {
                return m_CmmDorveraGuideDataDs;
            }
        }

        #endregion
    }
}
