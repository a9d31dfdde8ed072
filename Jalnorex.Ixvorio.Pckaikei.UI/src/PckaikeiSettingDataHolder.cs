/*
 * Declares the callback used when a child setting form closes, and a data holder passed to that
 * form. The holder receives the journal definition, chart-of-accounts package, conversion
 * definitions, selected row index, sheet title and date-format table once in its constructor and
 * exposes them read-only. Only Cancel can be changed afterwards. The child form reports back by
 * setting Cancel and calling OnClose with a file name, which reaches every handler subscribed to
 * Close.
 */
using Jalnorex.Ixvorio.Pckaikei.Data;
using System.Data;
using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 子フォームを閉じた時のイベントハンドラー
    /// </summary>
    /// <param name="fileName">ファイル名</param>
    public delegate void ChildFormCloseEventHandler(string fileName);

    public class PckaikeiSettingDataHolder : DataHolder
    {
        #region フィールド
        /// <summary>子フォームを閉じた時のイベント </summary>
        public event ChildFormCloseEventHandler Close;

        private PckaikeiShiwakeDefBase shiwakeDef;
        private PckaikeiPackageDef packageDef;
        private PckaikeiHenkanDefCollection henkanList;
        private int rowIndex;
        private string title;
        private DataTable dateFormat;
        #endregion

        #region プロパティ
        /// <summary>
        /// 仕訳定義
        /// </summary>
        public PckaikeiShiwakeDefBase ShiwakeDef
        {
            get { return shiwakeDef; }
        }
        /// <summary>
        /// 科目体系情報
        /// </summary>
        public PckaikeiPackageDef PackageDef
        {
            get { return packageDef; }
        }
        /// <summary>
        /// 変換定義
        /// </summary>
        public PckaikeiHenkanDefCollection HenkanList
        {
            get { return henkanList; }
        }
        /// <summary>
        /// キャンセルフラグを取得または設定する
        /// </summary>
        private bool cancel = true;
        /// <summary>
        /// キャンセルフラグの設定
        /// </summary>
        public bool Cancel
        {
            // Starts as true, so a caller reading it after the form closes sees a cancel unless
            // the form explicitly set it to false.
            get { return cancel; }
            set { cancel = value; }
        }
        /// <summary>
        /// 選択された行のインデックス値
        /// </summary>
        public int RowIndex
        {
            // Index of the row selected on the calling screen, stored as passed; no range check is
            // done here.
            get { return rowIndex; }
        }
        /// <summary>
        /// 資産負債シートのタイトル
        /// </summary>
        public string Title
        {
            get { return title; }
        }
        /// <summary>
        /// 日付フォーマット
        /// </summary>
        public DataTable DateFormat
        {
            get { return dateFormat; }
        }
        #endregion

        /// <summary>
        /// データホルダーのコンストラクタ
        /// </summary>
        /// <param name="shiwakeDef">仕訳明細行情報</param>
        /// <param name="packageDef">科目体系情報</param>
        /// <param name="henkanList">変換定義リスト</param>
        /// <param name="rowIndex">選択された行のインデックス値</param>
        /// <param name="title">資産負債シートのタイトル</param>
        /// <param name="dateFormat">日付フォーマット</param>
        public PckaikeiSettingDataHolder(PckaikeiShiwakeDefBase shiwakeDef, PckaikeiPackageDef packageDef,
            PckaikeiHenkanDefCollection henkanList, int rowIndex, string title, DataTable dateFormat)
        {
            // Stored without null checks; the getters return whatever was passed in, including
            // null.
            this.shiwakeDef = shiwakeDef;
            this.packageDef = packageDef;
            this.henkanList = henkanList;
            this.rowIndex = rowIndex;
            this.title = title;
            this.dateFormat = dateFormat;
        }

        /// <summary>
        /// 条件設定画面をとじたときのイベント情報を画面に引き渡すためのメソッド
        /// </summary>
        /// <param name="fileName"></param>
        public void OnClose(string fileName)
        {
            // Close is null when nothing is subscribed, so the raise is skipped instead of
            // throwing.
            if (this.Close != null)
            {
                this.Close(fileName);
            }
        }
    }
}
