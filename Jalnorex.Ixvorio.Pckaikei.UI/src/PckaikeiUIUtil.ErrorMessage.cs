/*
 * An overload that shows a message by ID with substitutions, always as an error.
 */
using System.Windows.Forms;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class PckaikeiUIUtil
    {
        /// <summary>
        /// 入力エラーのメッセージを表示します(frmPckaikeiDateFormatEdit が種類を付けずに呼ぶ形)。
        /// </summary>
        public static DialogResult ShowMessage(string id, string[] substitute)
        {
            return ShowMessage(id, MessageState.Error, substitute);
        }
    }
}
