Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Pap05Main

''' <summary>
''' The start of AutoBackupData.exe: takes the settings' user's context as the program's start does,
''' without signing in (a sign-in row would make each whole-database job wait for the scheduler),
''' and runs Backup.UI's frmAutoBackupData (loaded by file name), which waits for the scheduled
''' times of M_CmmBackupInfo and runs each backup, until it closes.
''' </summary>
Public Module AutoBackupData

    <STAThread()>
    Public Function Main() As Integer
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Dim ctx As UserContextData = Program.UserContext(ConfigUtil.GetAppSettingsProperty("JimushoID", ""), ConfigUtil.GetAppSettingsProperty("UserID", ""))
        If ctx Is Nothing Then Return 1
        Dim frm As FormBase = CType(InstanceUtil.CreateInstance("Backup.UI.dll", "Jalnorex.Ixvorio.Backup.UI.frmAutoBackupData"), FormBase)
        frm.UserContext = ctx
        Application.Run(frm)
        Return 0
    End Function

End Module
