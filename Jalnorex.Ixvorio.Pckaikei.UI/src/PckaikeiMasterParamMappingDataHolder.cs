/*
 * Carries the selection state of a conversion-master mapping screen between forms: the referenced
 * master kind, the source package and chart-of-accounts internal IDs, an account conversion
 * definition and a source account element kind. Each value is a plain field that the caller sets
 * and reads. Nothing is checked, and only the two display flags are derived, both from the master
 * kind.
 */
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 変換マスタ用データホルダークラス
    /// </summary>
    public class PckaikeiMasterParamMappingDataHolder : DataHolder
    {
        private PckaikeiInyoMasterKbn masterKbn;
        private PckaikeiHenkanDef kanjoKamokuHenkanDef;
        private int selectPackageID;
        private int selectKamokuTaikeiNaibuID;
        private string baseKanjoKanokuYosoKbn;

        /// <summary>
        /// 参照元マスタ区分を取得または設定します。
        /// </summary>
        public PckaikeiInyoMasterKbn MasterKbn
        {
            get { return this.masterKbn; }
            set { this.masterKbn = value; }
        }

        /// <summary>
        /// 勘定科目を表示するか
        /// </summary>
        public bool ShowKanjoKamoku
        {
            // True only while MasterKbn equals KanjoKamoku, and computed on each read, so it
            // follows every change to MasterKbn with no separate field to keep in step.
            get { return this.masterKbn == PckaikeiInyoMasterKbn.KanjoKamoku; }
        }

        /// <summary>
        /// 補助科目を表示するか
        /// </summary>
        public bool ShowHojoKamoku
        {
            // Mirrors ShowKanjoKamoku for HojoKamoku; a master kind matching neither value leaves
            // both flags false.
            get { return this.masterKbn == PckaikeiInyoMasterKbn.HojoKamoku; }
        }

        /// <summary>
        /// 変換元パッケージID
        /// </summary>
        public int SelectPackageID
        {
            get { return this.selectPackageID; }
            set { this.selectPackageID = value; }
        }

        /// <summary>
        /// 変換元内部ID
        /// 役務取引の場合は科目体系内部ID
        /// 売上・仕入の場合は資産負債シートの科目体系内部ID
        /// </summary>
        public int SelectKamokuTaikeiNaibuID
        {
            get { return this.selectKamokuTaikeiNaibuID; }
            set { this.selectKamokuTaikeiNaibuID = value; }
        }

        /// <summary>
        /// 連携会社補助科目連携設定、汎用ポイント、連携会社補助科目用マイルールで使用する
        /// 勘定科目の変換定義
        /// </summary>
        public PckaikeiHenkanDef KanjoKamokuHenkanDef
        {
            get { return this.kanjoKamokuHenkanDef; }
            set { this.kanjoKamokuHenkanDef = value; }
        }


        /// <summary>
        /// 連携会社補助科目用マイルールで使用する
        /// 連携元の勘定科目余素区分
        /// </summary>
        public string BaseKanjoKamokuYosoKbn
        {
            get { return this.baseKanjoKanokuYosoKbn; }
            set { this.baseKanjoKanokuYosoKbn = value; }
        }
    }
}
