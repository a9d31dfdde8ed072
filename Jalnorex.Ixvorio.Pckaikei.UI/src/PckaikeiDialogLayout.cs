using System;
using System.Drawing;
using System.Windows.Forms;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>The frame and the OK/キャンセル buttons shared by the small Pckaikei dialogs.</summary>
    internal static class PckaikeiDialogLayout
    {
        /// <summary>A fixed dialog centred on its owner, without maximise and minimise boxes.</summary>
        internal static void SetFrame(Form form, string title, Size clientSize)
        {
            form.Text = title;
            form.FormBorderStyle = FormBorderStyle.FixedDialog;
            form.StartPosition = FormStartPosition.CenterParent;
            form.MaximizeBox = form.MinimizeBox = false;
            form.ClientSize = clientSize;
        }

        /// <summary>The accept button (okText, running onOk) and the キャンセル button that closes with Cancel.</summary>
        internal static void AddOkCancel(Form form, string okText, Point okLocation, Point cancelLocation, EventHandler onOk)
        {
            Button ok = new Button { Text = okText, Location = okLocation, Size = new Size(80, 28) };
            Button cancel = new Button { Text = "キャンセル", Location = cancelLocation, Size = new Size(80, 28), DialogResult = DialogResult.Cancel };
            ok.Click += onOk;
            form.Controls.Add(ok);
            form.Controls.Add(cancel);
            form.AcceptButton = ok;
            form.CancelButton = cancel;
        }
    }
}
