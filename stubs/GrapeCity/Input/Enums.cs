// Stand-in for the enumerations of the GrapeCity InputMan controls: the members this code names
// (numbers where the code casts one: KeyActions 1 and 2 for the next/previous control, 1024 for the
// calculator keys).
namespace GrapeCity.Win.Input
{
    public enum AlignHorizontal { Left, Center, Right }

    public enum AlignVertical { Default, Top, Middle, Center, Bottom }

    public enum AllowSpace { Default, Disable }

    public enum ButtonPosition { Default, None, Right, Inside, InsideRight, Outside, ControlBorder }

    public enum ClearAction { ClearText, ClearAll, ClearData, Zero }

    public enum ClipContent { IncludeLiterals, ExcludeLiterals }

    public enum ControlEffect
    {
        None, Flat, FlatThin, Standard, Single, Simple, Sunken, Pop, Black, Dark2, FocusIn, Hot, Office2003,
        Office2007, Round, Rounded, Theme
    }

    public enum EditMode { Insert, Replace, FixedOverwrite }

    public enum KeyActions
    {
        None = 0, NextControl = 1, PreviousControl = 2, MoveToNextControl, MoveToPreviousControl, GotoNextControl,
        GotoPreviousControl, Next, Previous, PrevControl, NextEditor, PreviousEditor, TabForward, TabBackward,
        ArrowDown, ArrowUp, Enter, ShiftEnter, Confirm, EndEdit, Ignore, Insert, InsertLineBreak, Calculator,
        Calculate = 1024
    }

    public enum ListBoxStyle { Default }

    public enum ScrollBarMode { Automatic, Both }

    public enum TargetMember { Content, Data }

    public enum Visibility { NotShown, Never, Hidden, Auto, Automatic, Always, ShowAlways, Visible }
}

// Imported by a caller; no type of it is called.
namespace GrapeCity.Win.Input.Formatter
{
    internal static class Placeholder { }
}
