/*
 * Carries one conversion error: a message and the cell it refers to, both filled in through the
 * Set methods after construction. Until SetTarget or SetEmptyTarget runs, Target is the struct
 * default (column 0, row 0), which is not ErrorTarget.Empty.
 */
using System;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// BOXデータ変換用エラー情報です
	/// </summary>
	public class PckaikeiShiwakeHenkanErrorData
    {
        #region プロパティ

        /// <summary>
        /// エラーメッセージ
        /// </summary>
        public string Message
        {
            get { return message; }
        }
        private string message;

        /// <summary>
        /// エラー対象セル
        /// </summary>
        public PckaikeiShiwakeHenkanValidator.ErrorTarget Target
        {
            get { return this.target; }
        }
        PckaikeiShiwakeHenkanValidator.ErrorTarget target;

        #endregion

        #region SetTarget

        /// <summary>
        /// エラー対象セルを設定します。
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        public void SetTarget(int column, int row)
        {
            // Negative positions are rejected, so the (-1,-1) empty marker can only be stored
            // through SetEmptyTarget.
            if (column < 0 || row < 0)
            {
                throw new ArgumentOutOfRangeException();
            }
            this.target = new PckaikeiShiwakeHenkanValidator.ErrorTarget(column, row);
        }
        #endregion

        #region SetEmptyTarget
        /// <summary>
        /// エラー対象セルを設定します。
        /// </summary>
        public void SetEmptyTarget()
        {
            this.target = PckaikeiShiwakeHenkanValidator.ErrorTarget.Empty;
        }

        #endregion

        #region SetMessage

        /// <summary>
        /// エラーメッセージを設定します
        /// </summary>
        /// <param name="message"></param>
        public void SetMessage(string message)
        {
            this.message = message;
        }
        #endregion

        #region ToString
        public override string ToString()
        {
            // Returning the message lets code that turns the object into text, such as a list
            // display, show the error text.
            return this.Message;
        }
        #endregion
    }
}
