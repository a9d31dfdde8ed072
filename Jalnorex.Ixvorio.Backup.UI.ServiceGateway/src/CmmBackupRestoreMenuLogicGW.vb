Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the backup menu (frmCmmBackupRestoreMenu).</summary>
Public Class CmmBackupRestoreMenuLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Returns the menu data cast with CType; a result of another type throws InvalidCastException
    ''' here rather than in the screen.
    ''' </summary>
    Public Function GetCmmBackupRestoreMenuLogic(ByVal userContext As UserContextData) As CmmBackupRestoreMenuData
        Return CType(Me.Invoke(userContext, "GetCmmBackupRestoreMenuLogic"), CmmBackupRestoreMenuData)
    End Function

    ''' <summary>
    ''' The DataSet goes to Invoke as one argument; the String result comes back through CStr, which
    ''' leaves Nothing as Nothing rather than an empty string.
    ''' </summary>
    Public Function UpStartCmmBackupRestoreMenuLogic(ByVal userContext As UserContextData, ByVal backupRestoreMenuDs As DataSet) As String
        Return CStr(Me.Invoke(userContext, "UpStartCmmBackupRestoreMenuLogic", backupRestoreMenuDs))
    End Function

    ''' <summary>
    ''' Same call shape as UpStartCmmBackupRestoreMenuLogic, with its own operation name given to
    ''' Invoke.
    ''' </summary>
    Public Function UpEndCmmBackupRestoreMenuLogic(ByVal userContext As UserContextData, ByVal backupRestoreMenuDs As DataSet) As String
        Return CStr(Me.Invoke(userContext, "UpEndCmmBackupRestoreMenuLogic", backupRestoreMenuDs))
    End Function

End Class
