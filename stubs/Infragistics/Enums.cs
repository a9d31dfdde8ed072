// Stand-in for the Infragistics enumerations that the Designer files and code set
// (values are this stand-in's own; the files name them or cast small numbers to them).
namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }

    public enum UIElementButtonStyle
    {
        Default, Button, Button3D, Borderless, Flat, FlatBorderless, Office2003ToolbarButton,
        PopupBorderless, PopupSoft, ScenicRibbonButton, VisualStudio2005Button, WindowsVistaButton
    }

    public enum UIElementBorderStyle { Default, None, Solid, Dashed, Dotted, Inset, Raised, Rounded }

    public enum HAlign { Default, Left, Center, Right }

    public enum VAlign { Default, Top, Middle, Bottom }

    public enum ImageBackgroundStyle { Default, Centered, Stretched, Tiled }

    public enum ScaleImage { Never, OnlyWhenNeeded, Always }
}

namespace Infragistics.Win.Layout
{
    public enum DefaultableFlowLayoutAlignment { Default, Near, Center, Far }
}

namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle
    {
        Default, None, Etched, Rectangle, Rectangular3D, RectangularInset, RectangularSolid,
        RectangularThin, Rounded, Rounded4, RoundedSoftSingle, RoundedSolid
    }

    public enum GroupBoxCaptionAlignment { Default, Near, Center, Far }
}

namespace Infragistics.Win.UltraWinProgressBar
{
    public enum ProgressBarStyle { Default, Continuous, Segmented }
}

namespace Infragistics.Win.UltraWinTree
{
    public enum SelectType { Default, None, Single, Extended }
}
