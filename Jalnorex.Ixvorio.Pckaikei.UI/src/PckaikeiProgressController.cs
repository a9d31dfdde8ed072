/*
 * Drives a modeless progress dialog. The constructor wires the ProgressData object's change event
 * to ProgressChange, so increments reported through ProgressData move the bar while the dialog is
 * shown. ShowProgress builds a fresh dialog each time, and CloseProgress disposes and drops it.
 * Showing while a dialog is already open first closes that dialog.
 */
using System.Windows.Forms;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 進捗状況画面を制御するクラス
    /// </summary>
    [ClassVersion("1.2.0")]
    public class PckaikeiProgressController
    {
        private JalnorexProgressDialog progress;
        private PckaikeiProgressData data;
        private bool isShow = false;

        /// <summary>
        /// 進捗データ
        /// </summary>
        public PckaikeiProgressData ProgressData
        {
            get { return data; }
        }

        /// <summary>
        /// 表示しているか
        /// </summary>
        public bool IsShow
        {
            // Needs both the dialog object and the flag; CloseProgress clears both.
            get { return (this.progress != null) && this.isShow; }
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PckaikeiProgressController()
        {
            this.InitializeProgress();
            this.data = new PckaikeiProgressData();
            this.data.ProgressChangeEvent +=
                new PckaikeiProgressChangeEventHandler(this.ProgressChange);
        }

        /// <summary>
        /// プログレス初期化
        /// </summary>
        private void InitializeProgress()
        {
            this.progress = new JalnorexProgressDialog();
            this.progress.UseTimer = false;
            this.progress.TextVisible = true;
        }

        /// <summary>
        /// 進捗状況画面表示
        /// </summary>
        /// <param name="message">表示メッセージ</param>
        public void ShowProgress(string message)
        {
            ShowProgress(message, null);
        }

        /// <summary>
        /// 進捗状況画面表示
        /// </summary>
        /// <param name="message">表示メッセージ</param>
        /// <param name="owner">親画面</param>
        public void ShowProgress(string message, Form owner)
        {            
            if (this.isShow)
            {
                //表示中の場合は、現在表示中のウィンドウを消す。
                CloseProgress();
            }
            // A new dialog is needed here because CloseProgress disposes the previous one and sets
            // the reference to null.
            this.InitializeProgress();

            // Every show starts the bar from zero; ProgressChange then adds increments to this
            // value.
            this.progress.Value = 0;
            this.progress.Message = message;
            if (owner == null)
            {
                this.progress.Show();
            }
            else
            {
                this.progress.Show(owner);
            }
            this.isShow = true;            
        }

        /// <summary>
        /// 進捗状況画面終了
        /// </summary>
        public void CloseProgress()
        {
            if (this.IsShow)
            {
                progress.Close();
                progress.Dispose();
                this.progress = null;
            }
            // Reset even when nothing was shown, so a second call in a row does nothing.
            this.isShow = false;
        }

        /// <summary>
        /// 進捗度が変化した場合プログレスの値をセットする
        /// </summary>
        /// <param name="value"></param>
        public void ProgressChange(int value)
        {
            // Increments that arrive while no dialog is shown are dropped, not stored for later.
            if (!this.isShow)
            {
                return;
            }                      
            // Value is clamped at 100: with Value 90 and an increment of 15, the bar is set to 100
            // instead of 105.
            if (this.progress.Value + value > 100)
            {
                this.progress.Value = 100;
                return;
            }

            this.progress.Value += value;
        }
    }
}
