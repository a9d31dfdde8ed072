// Stand-in for Infragistics.Win.Misc.UltraFlowLayoutManager: a component that lays the controls
// of its container out in rows, left to right, with the gaps set.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Layout;

namespace Infragistics.Win.Misc
{
    public class UltraFlowLayoutManager : Component, ISupportInitialize
    {
        private Control containerControl;
        private bool initializing;

        public UltraFlowLayoutManager()
        {
        }

        public UltraFlowLayoutManager(IContainer container)
        {
            container.Add(this);
        }

        public int HorizontalGap { get; set; }

        public int VerticalGap { get; set; }

        /// <summary>
        /// Only stored: ContainerLayout always packs each row from the left, whereas Infragistics'
        /// flow layout manager places each row by this alignment.
        /// </summary>
        public DefaultableFlowLayoutAlignment HorizontalAlignment { get; set; }

        public Control ContainerControl
        {
            get
            {
                return containerControl;
            }
            set
            {
                if (containerControl != null)
                {
                    containerControl.Layout -= ContainerLayout;
                }
                containerControl = value;
                if (containerControl != null)
                {
                    containerControl.Layout += ContainerLayout;
                }
            }
        }

        public void BeginInit()
        {
            initializing = true;
        }

        public void EndInit()
        {
            initializing = false;
            if (containerControl != null)
            {
                containerControl.PerformLayout();
            }
        }

        private void ContainerLayout(object sender, LayoutEventArgs e)
        {
            if (initializing)
            {
                return;
            }
            Rectangle area = containerControl.DisplayRectangle;
            int x = area.Left + HorizontalGap;
            int y = area.Top + VerticalGap;
            int lineHeight = 0;
            foreach (Control child in containerControl.Controls)
            {
                if (!child.Visible)
                {
                    continue;
                }
                if (x > area.Left + HorizontalGap && x + child.Width > area.Right)
                {
                    x = area.Left + HorizontalGap;
                    y += lineHeight + VerticalGap;
                    lineHeight = 0;
                }
                child.Location = new Point(x, y);
                x += child.Width + HorizontalGap;
                lineHeight = Math.Max(lineHeight, child.Height);
            }
        }
    }
}
