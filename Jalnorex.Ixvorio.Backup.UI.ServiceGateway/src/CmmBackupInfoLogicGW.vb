Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the backup settings row (M_CmmBackupInfo).</summary>
Public Class CmmBackupInfoLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' CmmCommon.GetBackUpDataFolPath reads Rows(0) of table CmmBackupInfo from this result
    ''' (DiscernmentID and BackupDrive), so the returned data must hold that table with at least one
    ''' row or that helper fails.
    ''' </summary>
    Public Function GetCmmBackupInfoLogic(ByVal userContext As UserContextData) As CmmBackupInfoData
        Return CType(Me.Invoke(userContext, "GetCmmBackupInfoLogic"), CmmBackupInfoData)
    End Function

    Public Function SetCmmBackupInfoLogic(ByVal userContext As UserContextData, ByVal backupInfoData As CmmBackupInfoData) As Integer
        Return CInt(Me.Invoke(userContext, "SetCmmBackupInfoLogic", backupInfoData))
    End Function

End Class
