using System;
using System.Data;
using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 仕訳保存/変換実行/取込ボタンのイベントハンドラー
    /// </summary>
    /// <param name="method"></param>
    public delegate void PckaikeiShiwakeSaveEventHandler(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod method);
     
    /// <summary>
    /// 仕訳保存/変換実行/取込ボタン有効/無効にするイベントハンドラー
    /// </summary>
    /// <param name="flg">ボタン有効状態設定（true：有効　false：無効）</param>
    public delegate void PckaikeiShiwakeSetEnableEventHandler(bool flg);

    /// <summary>
    /// セルへのジャンプイベントハンドラ
    /// </summary>
    /// <param name="column">列番号</param>
    /// <param name="row">行番号</param>
    public delegate void PckaikeiJumpCellEventHandler(int column, int row);

    /// <summary>
    /// 仕訳保存/変換実行/取込ボタンをF6キーで有効/無効にするイベントハンドラー
    /// </summary>
    /// <param name="flg">ボタン有効状態設定（true：有効　false：無効）</param>
    public delegate void PckaikeiShiwakeChangeF6KeyEnableEventHandler(bool flg);

    /// <summary>
    /// 仕訳変換一括処理データホルダ
    /// <para>内部的なメッセージはここから起動する仕訳変換一括処理画面にまで影響、
    /// 外部への影響はここから起動した画面まで。</para>
    /// </summary>
    public class PckaikeiShiwakeHenkanBatchDataHolder : DataHolder
    {
        #region 元画面関するイベントハンドラー

        /// <summary>
        /// ジャンプイベント
        /// </summary>
        public PckaikeiJumpCellEventHandler JumpEvent;

        /// <summary>
        /// ボタン呼出イベント
        /// </summary>
        public PckaikeiShiwakeSaveEventHandler SaveEvent;

        /// <summary>
        /// ボタン有効/無効設定イベント
        /// </summary>
        public PckaikeiShiwakeSetEnableEventHandler SetEnableEvent;

        #endregion

        /// <summary>
        /// 仕訳変換一括処理画面を閉じたときのイベントハンドラー
        /// </summary>
        public event EventHandler OnClose;

        /// <summary>
        /// 仕訳変換一括処理画面アクティベート発信イベントハンドラー
        /// </summary>
        public event EventHandler OnActivate;

        /// <summary>
        /// エラーリスト
        /// </summary>
        private DataTable errorList;

        /// <summary>
        /// 呼出方法
        /// </summary>
        public enum CallMethod
        {
            /// <summary>
            /// 変換報告書は呼出済みである
            /// </summary>
            None = 0,

            /// <summary>
            /// 変換実行呼出
            /// </summary>
            RunButch = 1,

            /// <summary>
            /// 仕訳保存呼出
            /// </summary>
            Save = 2,

            /// <summary>
            /// 取込呼出
            /// </summary>
            Torikomi = 3
        }

        /// <summary>
        /// 呼出方法
        /// </summary>
        private CallMethod call;

        /// <summary>
        /// エラーリスト
        /// </summary>
        public DataTable ErrorList
        {
            get { return errorList; }
            set { errorList = value; }
        }

        /// <summary>
        /// 開いている状態かを取得/設定
        /// </summary>
        public bool IsOpen
        {
            get { return isOpen; }
            set { isOpen = value; }
        }
        /// <summary>
        /// A new holder starts as closed. The screens keep this flag in step themselves.
        /// </summary>
        private bool isOpen = false;

        /// <summary>
        /// 呼出方法を取得/設定
        /// </summary>
        public CallMethod Call
        {
            get { return call; }
            set { call = value; }
        }

        /// <summary>
        /// 仕訳変換一括処理画面を閉じる処理
        /// </summary>
        /// <param name="owner">仕訳変換一括処理画面</param>
        public void DoClose(FormBase owner)
        {
            // Call is reset to None before OnClose is raised, so close handlers always see None.
            this.call = CallMethod.None;
            if (this.OnClose != null)
            {
                // The batch screen itself is passed as sender, so handlers can tell which screen
                // closed.
                this.OnClose(owner, new EventArgs());
            }
        }

        /// <summary>
        /// 仕訳変換一括処理画発信のアクティベート処理
        /// </summary>
        /// <param name="owner">仕訳変換一括処理画面</param>
        public void DoActivate(FormBase owner)
        {
            if (this.OnActivate != null)
            {
                // With no subscriber this does nothing. The owner is passed as sender.
                this.OnActivate(owner, new EventArgs());
            }
        }

        /// <summary>
        /// 仕訳変換実行の親画面が終了したイベント
        /// </summary>
        /// <param name="sender">終了したイベント</param>
        /// <param name="e">イベント引数</param>
        public void ParentClosed(object sender, EventArgs e)
        {
            // This reuses the same OnClose event as DoClose but leaves Call unchanged. Handlers
            // can see the call that was pending when the parent closed.
            if (this.OnClose != null)
            {
                this.OnClose(sender, e);
            }
        }
    }
}
