// Stand-in for the COM interop of Microsoft Internet Controls (SHDocVw), which is not to be had
// here: frmCmmBackupSettei (Backup.UI) creates an InternetExplorerClass and quits it unused. The stand-in
// starts no browser, so Quit has nothing to end.
namespace SHDocVw
{
    public interface InternetExplorer
    {
        void Quit();
    }

    public class InternetExplorerClass : InternetExplorer
    {
        public void Quit() { }
    }
}
