// Stand-in for the InputMan value types: formats, drop-down and spin button settings, the key table
// (ShortcutCollection), DateTimeEx, combo items and the TextChanging event.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    public class NumberFormat
    {
        /// <summary>
        /// Only the pattern is kept, and the separators and the negative and positive prefixes and
        /// suffixes passed in are dropped; a Number then formats with the invariant culture and the
        /// pattern alone.
        /// </summary>
        public NumberFormat(string pattern, string decimalSeparator, string groupSeparator, string negativePrefix, string negativeSuffix, string positivePrefix, string positiveSuffix) { Pattern = pattern; }
        public string Pattern { get; }
    }

    public class NumberDisplayFormat : NumberFormat
    {
        public NumberDisplayFormat(string pattern, string decimalSeparator, string groupSeparator, string negativePrefix, string negativeSuffix, string positivePrefix, string positiveSuffix)
            : base(pattern, decimalSeparator, groupSeparator, negativePrefix, negativeSuffix, positivePrefix, positiveSuffix) { }
    }

    public class DateFormat
    {
        public DateFormat(string pattern, string prefix, string suffix) { Pattern = pattern; }
        public string Pattern { get; }
    }

    public class DateDisplayFormat : DateFormat
    {
        public DateDisplayFormat(string pattern, string prefix, string suffix) : base(pattern, prefix, suffix) { }
    }

    public class MaskFormat
    {
        public MaskFormat(string pattern, string prefix, string suffix) { Pattern = pattern; }
        public string Pattern { get; }
    }

    public class DropDown
    {
        public DropDown(ButtonPosition position, bool autoDropDown, Visibility visible, FlatStyle flatStyle) { Position = position; Visible = visible; }
        public ButtonPosition Position { get; }
        public Visibility Visible { get; }
    }

    public class Spin
    {
        /// <summary>
        /// Only Increment is kept, and the wrap, wait, wheel, visibility and position settings are
        /// dropped.
        /// </summary>
        public Spin(int increment, int wait, bool wrap, bool allowSpin, ButtonPosition position, bool allowWheel, Visibility visible, FlatStyle flatStyle) { Increment = increment; }
        public int Increment { get; }
    }

    // Keys ("Enter", "Shift+Enter", "Ctrl+Add") and what each does.
    public class ShortcutCollection
    {
        readonly Hashtable map = new Hashtable();

        public ShortcutCollection(string[] keys, KeyActions[] actions)
        {
            for (int i = 0; i < keys.Length && i < actions.Length; i++) map[ParseKeys(keys[i])] = actions[i];
        }

        // The key then does what it does in a plain text box.
        public void Remove(Keys keys) { map.Remove(keys); }

        internal bool TryGet(Keys keyData, out KeyActions action)
        {
            object found = map[keyData];
            action = found == null ? KeyActions.None : (KeyActions)found;
            return found != null;
        }

        static Keys ParseKeys(string text)
        {
            Keys keys = Keys.None;
            foreach (string part in text.Split('+'))
            {
                string p = part.Trim();
                if (p == "Ctrl") keys |= Keys.Control;
                else if (p == "Shift") keys |= Keys.Shift;
                else if (p == "Alt") keys |= Keys.Alt;
                else keys |= (Keys)Enum.Parse(typeof(Keys), p, true);
            }
            return keys;
        }
    }

    // A date (and time) value of a date box.
    public class DateTimeEx
    {
        public DateTimeEx(DateTime value) { Value = value; }
        public DateTime Value { get; }
        public string ToString(string format) => Value.ToString(format);
        public override string ToString() => Value.ToString();
    }

    public abstract class ListItemBase
    {
        public object Value { get; set; }
    }

    public abstract class ListItemCollectionBase : CollectionBase
    {
        public new void Clear() => base.Clear();
    }

    public class ComboItem : ListItemBase
    {
        public ComboItem() { }

        public ComboItem(int imageIndex, object image, object content, object description, object value)
        {
            Content = content;
            Value = value;
        }

        /// <summary>
        /// The colours, enabled state, tag and visible flag are dropped, so an item built with
        /// visible false still has Visible true.
        /// </summary>
        public ComboItem(int imageIndex, object image, object content, object description, object value, Color backColor, bool enabled, Color foreColor, string tag, bool visible)
            : this(imageIndex, image, content, description, value) { }

        public object Content { get; set; }
        public bool Visible { get; set; } = true;
        public override string ToString() => Convert.ToString(Content);
    }

    public class TextChangingEventArgs : EventArgs
    {
        public TextChangingEventArgs(string result) { Result = result; }
        // The text as it will be after the change.
        public string Result { get; }
        public bool Cancel { get; set; }
    }

    public delegate void TextChangingEventHandler(object sender, TextChangingEventArgs e);
}
