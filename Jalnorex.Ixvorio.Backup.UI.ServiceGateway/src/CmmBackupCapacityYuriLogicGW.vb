Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the upload size dialog (frmCmmBackupCapacityYuri).</summary>
Public Class CmmBackupCapacityYuriLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' The string given to Invoke is fixed text, so renaming this method leaves the call it makes
    ''' unchanged; the result is cast with CType as in the other readers.
    ''' </summary>
    Public Function GetCmmBackupCapacityYuriLogic(ByVal userContext As UserContextData) As CmmBackupInfoData
        Return CType(Me.Invoke(userContext, "GetCmmBackupCapacityYuriLogic"), CmmBackupInfoData)
    End Function

End Class
