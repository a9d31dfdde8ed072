/*
 * Holds the client processing function DataSet as a ResultData for passing between layers. The
 * single property stores and returns one reference without checks. It is null after construction.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// CmmKomonsakiShoriKbnData の概要の説明です。
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class CmmKomonsakiShoriKbnData : ResultData
    {

        #region フィールド
        /// <summary>顧問先処理機能情報DataSet格納変数</summary>
        private System.Data.DataSet m_CmmKomonsakiShoriKbnDataDs;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmKomonsakiShoriKbnData()
        {
        }
        #endregion

        #region プロパティ
        /// <summary>
        /// 顧問先処理機能情報DataSet格納取得用
        /// </summary>
        public DataSet CmmKomonsakiShoriKbnDataDs
        {
            set
            {
                // Plain reference assignment. Null is accepted and no copy is made.
                m_CmmKomonsakiShoriKbnDataDs = value;

            }
            get
            {
                return m_CmmKomonsakiShoriKbnDataDs;
            }
        }
        #endregion
    }
}
