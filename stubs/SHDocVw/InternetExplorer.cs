// Stand-in for the COM interop of Microsoft Internet Controls (SHDocVw), which is not to be had
// here: frmCmmBackupSettei (Backup.UI) creates an InternetExplorerClass and never uses it.
namespace SHDocVw
{
    public interface InternetExplorer { }

    public class InternetExplorerClass : InternetExplorer { }
}
