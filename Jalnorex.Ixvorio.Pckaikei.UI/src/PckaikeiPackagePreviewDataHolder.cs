/*
 * Holds a preview window's open flag and relays its closing. OnClose has the EventHandler shape,
 * so it can be subscribed to a form's close event, and it passes the same sender and arguments on
 * to Close listeners.
 */
using System;
using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// パッケージプレビューのデータホルダー
    /// </summary>
    public class PckaikeiPackagePreviewDataHolder : DataHolder
    {
        #region イベント
        /// <summary>
        /// 画面終了イベントハンドラ 
        /// </summary>
        public event EventHandler Close;
        #endregion

        private bool isOpen = false;

        /// <summary>
        /// 開いている状態かを取得/設定
        /// </summary>
        public bool IsOpen
        {
            get { return isOpen; }
            set { isOpen = value; }
        }
        
        /// <summary>
        /// 画面終了イベントのイベントハンドラ
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void OnClose(object sender, EventArgs e)
        {
            // With no listeners Close is null, so the raise is skipped.
            if (this.Close != null)
            {
                this.Close(sender, e);
            }
        }
    }
}
