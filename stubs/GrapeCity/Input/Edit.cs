// Stand-in for the InputMan text, number and date boxes (Edit, Number, Date), built on TextBox.
// Looks (effects, alignment, borders, drop-down and spin settings) keep their value; the key table,
// input format, value and clearing work.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    internal static class KeyTable
    {
        // Runs the action a ShortcutCollection gives the key: moving to the next or previous control.
        public static bool Run(Control control, ShortcutCollection shortcuts, Keys keyData)
        {
            if (shortcuts == null || !shortcuts.TryGet(keyData, out KeyActions action)) return false;
            switch (action)
            {
                case KeyActions.NextControl: case KeyActions.MoveToNextControl: case KeyActions.GotoNextControl: case KeyActions.Next:
                case KeyActions.NextEditor: case KeyActions.TabForward: case KeyActions.ArrowDown:
                    return Move(control, true);
                case KeyActions.PreviousControl: case KeyActions.MoveToPreviousControl: case KeyActions.GotoPreviousControl: case KeyActions.Previous:
                case KeyActions.PrevControl: case KeyActions.PreviousEditor: case KeyActions.TabBackward: case KeyActions.ArrowUp:
                    return Move(control, false);
                case KeyActions.Ignore:
                    return true;
                default:
                    return false;
            }
        }

        static bool Move(Control control, bool forward)
        {
            Control top = control.FindForm() ?? control.Parent;
            return top != null && top.SelectNextControl(control, forward, true, true, true);
        }
    }

    public class EditBase : TextBox, ISupportInitialize
    {
        string lastText = "";
        bool reverting;

        public event TextChangingEventHandler TextChanging;

        public ShortcutCollection Shortcuts { get; set; }
        public ControlEffect ControlEffect { get; set; }
        public DropDown DropDown { get; set; }
        public AlignVertical TextVAlign { get; set; }
        public AlignHorizontal TextHAlign
        {
            get => TextAlign == HorizontalAlignment.Right ? AlignHorizontal.Right : TextAlign == HorizontalAlignment.Center ? AlignHorizontal.Center : AlignHorizontal.Left;
            set => TextAlign = value == AlignHorizontal.Right ? HorizontalAlignment.Right : value == AlignHorizontal.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
        }
        public ClearAction ClearAction { get; set; }
        public AllowSpace AllowSpace { get; set; }
        public EditMode EditMode { get; set; }
        public bool HighlightText { get; set; }
        public bool LengthAsByte { get; set; }
        public int MaxHistoryCount { get; set; }
        public bool ShowContextMenu { get; set; } = true;
        /// <summary>
        /// SingleBorderColor and the two disabled colours are only stored, and the box paints with
        /// the plain TextBox colours; the InputMan boxes draw their border and disabled state in
        /// these colours.
        /// </summary>
        public Color SingleBorderColor { get; set; }
        public Color DisabledBackColor { get; set; }
        public Color DisabledForeColor { get; set; }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData) =>
            KeyTable.Run(this, Shortcuts, keyData) || base.ProcessCmdKey(ref msg, keyData);

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (!char.IsControl(e.KeyChar) && !Accepts(e.KeyChar)) e.Handled = true;
            base.OnKeyPress(e);
        }

        // Whether a typed character may go in; spaces are refused with AllowSpace.Disable.
        protected virtual bool Accepts(char c) => !(AllowSpace == AllowSpace.Disable && char.IsWhiteSpace(c));

        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            if (HighlightText) SelectAll();
        }

        // TextChanging comes before a change is kept; a handler that cancels puts the old text back.
        protected override void OnTextChanged(EventArgs e)
        {
            if (reverting) return;
            var args = new TextChangingEventArgs(Text);
            TextChanging?.Invoke(this, args);
            if (args.Cancel)
            {
                reverting = true;
                try { Text = lastText; SelectionStart = Text.Length; }
                finally { reverting = false; }
                return;
            }
            lastText = Text;
            base.OnTextChanged(e);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class Edit : EditBase
    {
        // Character classes: A upper and a lower case letters, 9 digits, # and @ symbols, H any half-width
        // character; an empty format takes anything.
        public string Format { get; set; } = "";
        public ScrollBarMode ScrollBarMode { get; set; }

        protected override bool Accepts(char c)
        {
            if (!base.Accepts(c)) return false;
            if (string.IsNullOrEmpty(Format)) return true;
            foreach (char f in Format)
            {
                if (f == 'A' && c >= 'A' && c <= 'Z') return true;
                if (f == 'a' && c >= 'a' && c <= 'z') return true;
                if (f == '9' && c >= '0' && c <= '9') return true;
                if ((f == '#' || f == '@') && c < 128 && (char.IsPunctuation(c) || char.IsSymbol(c) || c == ' ')) return true;
                if (f == 'H' && c < 128) return true;
            }
            return false;
        }
    }

    public class Number : EditBase
    {
        decimal? value;

        public Number() { TextAlign = HorizontalAlignment.Right; }

        public NumberFormat Format { get; set; }
        public NumberDisplayFormat DisplayFormat { get; set; }
        /// <summary>
        /// Spin and DropDownCalculator are only stored, so this box shows no spin buttons and no
        /// calculator drop-down; MaxValue and MinValue take effect only when a typed value is
        /// committed and clamped, not when Value is set from code.
        /// </summary>
        public Spin Spin { get; set; }
        public decimal MaxValue { get; set; } = 999999999m;
        public decimal MinValue { get; set; } = -999999999m;
        public CalculatorSettings DropDownCalculator { get; } = new CalculatorSettings();

        // Nothing when the box is empty.
        public decimal? Value
        {
            get { Commit(); return value; }
            set { this.value = value; Show(); }
        }

        protected override bool Accepts(char c) => base.Accepts(c) && (char.IsDigit(c) || c == '-' || c == '.');

        protected override void OnEnter(EventArgs e) { Text = value?.ToString(CultureInfo.InvariantCulture) ?? ""; base.OnEnter(e); }
        protected override void OnLeave(EventArgs e) { Commit(); Show(); base.OnLeave(e); }

        void Commit()
        {
            if (!Focused) return;
            if (decimal.TryParse(Text, NumberStyles.Number, CultureInfo.InvariantCulture, out decimal v)) value = Math.Min(Math.Max(v, MinValue), MaxValue);
            else value = null;
        }

        void Show()
        {
            if (Focused) { Text = value?.ToString(CultureInfo.InvariantCulture) ?? ""; return; }
            string pattern = DisplayFormat?.Pattern;
            Text = value == null ? "" : string.IsNullOrEmpty(pattern) ? value.Value.ToString(CultureInfo.InvariantCulture) : value.Value.ToString(pattern);
        }

        // Clear as the ClearAction says: empty, or zero.
        public new void Clear() { Value = ClearAction == ClearAction.Zero ? 0m : (decimal?)null; }
    }

    public class CalculatorSettings
    {
        public Color BackColor { get; set; }
        public Size Size { get; set; }
    }

    public class CalendarSettings
    {
        public string HeaderFormat { get; set; }
        public Size Size { get; set; }
        public bool UseHeaderFormat { get; set; }
        public FlatStyle FlatStyle { get; set; }
    }

    public class Date : EditBase
    {
        DateTimeEx value;

        public DateFormat Format { get; set; }
        public DateDisplayFormat DisplayFormat { get; set; }
        public DateTimeEx DefaultValue { get; set; }
        /// <summary>
        /// Spin and DropDownCalendar are only stored, so this box shows no spin buttons and opens
        /// no calendar.
        /// </summary>
        public Spin Spin { get; set; }
        public CalendarSettings DropDownCalendar { get; } = new CalendarSettings();

        // Nothing when the box is empty.
        public DateTimeEx Value
        {
            get { Commit(); return value; }
            set { this.value = value; Show(); }
        }

        protected override void OnEnter(EventArgs e) { Text = Formatted(Format?.Pattern); base.OnEnter(e); }
        protected override void OnLeave(EventArgs e) { Commit(); Show(); base.OnLeave(e); }

        void Commit()
        {
            if (!Focused) return;
            string pattern = Format?.Pattern;
            if (Text.Trim().Length == 0) value = null;
            else if (!string.IsNullOrEmpty(pattern) && DateTime.TryParseExact(Text, pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, out DateTime exact)) value = new DateTimeEx(exact);
            else if (DateTime.TryParse(Text, out DateTime parsed)) value = new DateTimeEx(parsed);
        }

        void Show() => Text = Formatted(Focused ? Format?.Pattern : DisplayFormat?.Pattern);

        string Formatted(string pattern)
        {
            if (value == null) return "";
            try { return string.IsNullOrEmpty(pattern) ? value.ToString() : value.ToString(pattern); }
            catch (FormatException) { return value.ToString(); }
        }
    }
}
