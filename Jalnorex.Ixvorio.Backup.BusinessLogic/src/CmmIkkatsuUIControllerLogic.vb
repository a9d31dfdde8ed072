' Reads and saves backup information for ClassIkkatsuUIControllerLogic by delegating straight to
' CmmBackupInfoDac, the same calls CmmDataShoriSelectLogic makes.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
<ClassVersionAttribute("1.0.0")> _
Partial Public Class ClassIkkatsuUIControllerLogic
    Inherits BusinessLogicBase

    'バックアップ情報取得
    Public Function GetCmmIkkatsuUIControllerLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData
        Dim backupInfoDac As New CmmBackupInfoDac
        Return backupInfoDac.GetCmmBackupInfo(UserContext)
    End Function

    'バックアップ情報保存
    'リターン値は、@@identityの値
    Public Function SetCmmIkkatsuUIControllerLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer
        Dim backupInfoDac As New CmmBackupInfoDac
        ' With no Try block, exceptions from the data-access object reach the caller directly.
        Return backupInfoDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)

    End Function

End Class
