// Stand-in for Infragistics.Win.Appearance and its FontData: the looks the Designer files set on a
// control (colours, background and foreground images, text and image alignment, font), shown by
// ApplyTo on a Windows Forms control.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class Appearance
    {
        private Color backColor = Color.Empty;
        private Color backColorDisabled = Color.Empty;
        private Color backColorDisabled2 = Color.Empty;
        private Color borderColor = Color.Empty;
        private Color foreColor = Color.Empty;
        private Color foreColorDisabled = Color.Empty;
        private object image;
        private Image imageBackground;
        private Image imageBackgroundDisabled;
        private ImageBackgroundStyle imageBackgroundStyle;
        private HAlign imageHAlign;
        private VAlign imageVAlign;
        private HAlign textHAlign;
        private VAlign textVAlign;

        public Appearance()
        {
            FontData = new FontData(OnChanged);
        }

        /// <summary>Raised when a property changes, so that a control showing it redraws.</summary>
        public event EventHandler Changed;

        public Color BackColor { get { return backColor; } set { backColor = value; OnChanged(); } }
        public Color BackColorDisabled { get { return backColorDisabled; } set { backColorDisabled = value; OnChanged(); } }
        public Color BackColorDisabled2 { get { return backColorDisabled2; } set { backColorDisabled2 = value; OnChanged(); } }
        /// <summary>
        /// BorderColor and BackColorDisabled2 are stored, but ApplyTo never uses them, so neither a
        /// border colour nor a second disabled colour reaches the control.
        /// </summary>
        public Color BorderColor { get { return borderColor; } set { borderColor = value; OnChanged(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; OnChanged(); } }
        public Color ForeColorDisabled { get { return foreColorDisabled; } set { foreColorDisabled = value; OnChanged(); } }
        public FontData FontData { get; private set; }

        /// <summary>Any object the code keeps with the appearance.</summary>
        public object Tag { get; set; }

        /// <summary>The foreground image (an Image, or an index/key the control resolves).</summary>
        public object Image { get { return image; } set { image = value; OnChanged(); } }
        public Image ImageBackground { get { return imageBackground; } set { imageBackground = value; OnChanged(); } }
        public Image ImageBackgroundDisabled { get { return imageBackgroundDisabled; } set { imageBackgroundDisabled = value; OnChanged(); } }
        public ImageBackgroundStyle ImageBackgroundStyle { get { return imageBackgroundStyle; } set { imageBackgroundStyle = value; OnChanged(); } }
        public HAlign ImageHAlign { get { return imageHAlign; } set { imageHAlign = value; OnChanged(); } }
        public VAlign ImageVAlign { get { return imageVAlign; } set { imageVAlign = value; OnChanged(); } }
        public HAlign TextHAlign { get { return textHAlign; } set { textHAlign = value; OnChanged(); } }
        public VAlign TextVAlign { get { return textVAlign; } set { textVAlign = value; OnChanged(); } }

        public string TextHAlignAsString
        {
            get { return textHAlign.ToString(); }
            set { TextHAlign = (HAlign)Enum.Parse(typeof(HAlign), value, true); }
        }

        public string TextVAlignAsString
        {
            get { return textVAlign.ToString(); }
            set { TextVAlign = (VAlign)Enum.Parse(typeof(VAlign), value, true); }
        }

        /// <summary>Shows this appearance on a control, by its Enabled state.</summary>
        public void ApplyTo(Control control)
        {
            bool enabled = control.Enabled;
            Color back = !enabled && !backColorDisabled.IsEmpty ? backColorDisabled : backColor;
            Color fore = !enabled && !foreColorDisabled.IsEmpty ? foreColorDisabled : foreColor;
            Image background = !enabled && imageBackgroundDisabled != null ? imageBackgroundDisabled : imageBackground;
            if (!back.IsEmpty)
            {
                try
                {
                    control.BackColor = back;
                }
                catch (ArgumentException)
                {
                    // the control takes no transparent colour
                }
            }
            if (!fore.IsEmpty)
            {
                control.ForeColor = fore;
            }
            if (background != null)
            {
                control.BackgroundImage = background;
                control.BackgroundImageLayout = imageBackgroundStyle == ImageBackgroundStyle.Tiled ? ImageLayout.Tile
                    : imageBackgroundStyle == ImageBackgroundStyle.Centered ? ImageLayout.Center : ImageLayout.Stretch;
            }
            Font font = FontData.ToFont(control.Font);
            if (font != null)
            {
                control.Font = font;
            }
            ButtonBase button = control as ButtonBase;
            Label label = control as Label;
            if (button != null)
            {
                // An Image given as an index or key is not resolved here: only an Image object
                // reaches a button or label, and any other control gets no foreground image at
                // all.
                if (image is Image)
                {
                    button.Image = (Image)image;
                    button.ImageAlign = Align(imageHAlign, imageVAlign, button.ImageAlign);
                }
                button.TextAlign = Align(textHAlign, textVAlign, button.TextAlign);
            }
            else if (label != null)
            {
                if (image is Image)
                {
                    label.Image = (Image)image;
                    label.ImageAlign = Align(imageHAlign, imageVAlign, label.ImageAlign);
                }
                label.TextAlign = Align(textHAlign, textVAlign, label.TextAlign);
            }
        }

        private static ContentAlignment Align(HAlign h, VAlign v, ContentAlignment current)
        {
            int column = h == HAlign.Left ? 0 : h == HAlign.Center ? 1 : h == HAlign.Right ? 2 : -1;
            int line = v == VAlign.Top ? 0 : v == VAlign.Middle ? 1 : v == VAlign.Bottom ? 2 : -1;
            int value = (int)current;
            int currentLine = value < 0x10 ? 0 : value < 0x100 ? 1 : 2;
            int currentColumn = (value >> (currentLine * 4)) == 1 ? 0 : (value >> (currentLine * 4)) == 2 ? 1 : 2;
            if (column < 0)
            {
                column = currentColumn;
            }
            if (line < 0)
            {
                line = currentLine;
            }
            return (ContentAlignment)((1 << column) << (line * 4));
        }

        private void OnChanged()
        {
            EventHandler handler = Changed;
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }
    }

    /// <summary>The font part of an Appearance; unset parts keep the control's font.</summary>
    public class FontData
    {
        private readonly Action changed;
        private string name;
        private float sizeInPoints;
        private string boldAsString;
        private string italicAsString;
        private string strikeoutAsString;
        private string underlineAsString;

        internal FontData(Action changed)
        {
            this.changed = changed;
        }

        public string Name { get { return name; } set { name = value; changed(); } }
        public float SizeInPoints { get { return sizeInPoints; } set { sizeInPoints = value; changed(); } }
        public string BoldAsString { get { return boldAsString; } set { boldAsString = value; changed(); } }
        public string ItalicAsString { get { return italicAsString; } set { italicAsString = value; changed(); } }
        public string StrikeoutAsString { get { return strikeoutAsString; } set { strikeoutAsString = value; changed(); } }
        public string UnderlineAsString { get { return underlineAsString; } set { underlineAsString = value; changed(); } }

        internal Font ToFont(Font current)
        {
            if (name == null && sizeInPoints <= 0 && boldAsString == null && italicAsString == null
                && strikeoutAsString == null && underlineAsString == null)
            {
                return null;
            }
            FontStyle style = Style(current.Style, FontStyle.Bold, boldAsString)
                | Style(current.Style, FontStyle.Italic, italicAsString)
                | Style(current.Style, FontStyle.Strikeout, strikeoutAsString)
                | Style(current.Style, FontStyle.Underline, underlineAsString);
            return new Font(name ?? current.FontFamily.Name, sizeInPoints > 0 ? sizeInPoints : current.SizeInPoints, style, GraphicsUnit.Point);
        }

        private static FontStyle Style(FontStyle current, FontStyle part, string setting)
        {
            if (setting == null)
            {
                return current & part;
            }
            return string.Equals(setting, "True", StringComparison.OrdinalIgnoreCase) ? part : FontStyle.Regular;
        }
    }
}
