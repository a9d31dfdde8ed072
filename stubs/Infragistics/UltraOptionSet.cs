// Stand-in for Infragistics.Win.UltraWinEditors: the Pckaikei forms (Pckaikei.UI) import this namespace
// but call none of its types, so it holds only the option-set editor's name.
namespace Infragistics.Win.UltraWinEditors
{
    public class UltraOptionSet : System.Windows.Forms.Panel
    {
    }
}
