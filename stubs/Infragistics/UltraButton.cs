// Stand-in for Infragistics.Win.Misc.UltraButton: a Windows Forms button that shows its Appearance
// (colours, images, alignment, font) and button style.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraButton : Button
    {
        private Appearance appearance;
        private UIElementButtonStyle buttonStyle;
        private bool acceptsFocus = true;

        public UltraButton()
        {
            UseVisualStyleBackColor = false;
        }

        public Appearance Appearance
        {
            get
            {
                return appearance;
            }
            set
            {
                if (appearance != null)
                {
                    appearance.Changed -= AppearanceChanged;
                }
                appearance = value;
                if (appearance != null)
                {
                    appearance.Changed += AppearanceChanged;
                }
                ShowAppearance();
            }
        }

        public UIElementButtonStyle ButtonStyle
        {
            get
            {
                return buttonStyle;
            }
            set
            {
                buttonStyle = value;
                // Only these four styles change how the button is drawn; every other style, such
                // as Office2003ToolbarButton, draws as a standard button in this stub, whereas
                // Infragistics' UltraButton gives each style its own look.
                bool flat = value == UIElementButtonStyle.Borderless || value == UIElementButtonStyle.FlatBorderless
                    || value == UIElementButtonStyle.Flat || value == UIElementButtonStyle.PopupBorderless;
                FlatStyle = flat ? FlatStyle.Flat : FlatStyle.Standard;
                FlatAppearance.BorderSize = value == UIElementButtonStyle.Flat ? 1 : 0;
            }
        }

        /// <summary>The back colour used where the Appearance sets none.</summary>
        public Color BackColorInternal
        {
            get
            {
                return BackColor;
            }
            set
            {
                BackColor = value;
                ShowAppearance();
            }
        }

        /// <summary>False: a click does not take the focus from the control that has it.</summary>
        public bool AcceptsFocus
        {
            get
            {
                return acceptsFocus;
            }
            set
            {
                acceptsFocus = value;
                SetStyle(ControlStyles.Selectable, value);
            }
        }

        /// <summary>
        /// This and UseOsThemes are only stored; this stub draws nothing different for them,
        /// whereas UltraButton turns hot tracking and OS-themed drawing on or off with them.
        /// </summary>
        public DefaultableBoolean UseHotTracking { get; set; }

        public DefaultableBoolean UseOsThemes { get; set; }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            ShowAppearance();
        }

        private void AppearanceChanged(object sender, EventArgs e)
        {
            ShowAppearance();
        }

        private void ShowAppearance()
        {
            if (appearance != null)
            {
                appearance.ApplyTo(this);
            }
        }
    }
}
