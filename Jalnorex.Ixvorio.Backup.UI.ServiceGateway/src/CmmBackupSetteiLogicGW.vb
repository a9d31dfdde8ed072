Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the destination settings screen (frmCmmBackupSettei).</summary>
Public Class CmmBackupSetteiLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Reads the destination settings as CmmBackupInfoData, the same type that the bulk choice and
    ''' upload size gateways return.
    ''' </summary>
    Public Function GetCmmBackupSetteiLogic(ByVal userContext As UserContextData) As CmmBackupInfoData
        Return CType(Me.Invoke(userContext, "GetCmmBackupSetteiLogic"), CmmBackupInfoData)
    End Function

    ''' <summary>
    ''' Sends the settings back; the Integer comes from CInt, so Nothing gives 0 and a fractional
    ''' value is rounded to the nearest even integer.
    ''' </summary>
    Public Function SetCmmBackupSetteiLogic(ByVal userContext As UserContextData, ByVal backupInfoData As CmmBackupInfoData) As Integer
        Return CInt(Me.Invoke(userContext, "SetCmmBackupSetteiLogic", backupInfoData))
    End Function

End Class
