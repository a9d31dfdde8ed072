Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the bulk job's destination choice (frmCmmAllShoriSelect).</summary>
Public Class CmmAllShoriSelectLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Reads the destination settings through Invoke; CType gives Nothing when Invoke returns
    ''' Nothing and throws InvalidCastException for a result of any other type.
    ''' </summary>
    Public Function GetCmmAllShoriSelectLogic(ByVal userContext As UserContextData) As CmmBackupInfoData
        Return CType(Me.Invoke(userContext, "GetCmmAllShoriSelectLogic"), CmmBackupInfoData)
    End Function

    ''' <summary>
    ''' Sends the edited settings as one object; CInt turns a Nothing result into 0 and a numeric
    ''' string into its value.
    ''' </summary>
    Public Function SetCmmAllShoriSelectLogic(ByVal userContext As UserContextData, ByVal backupInfoData As CmmBackupInfoData) As Integer
        Return CInt(Me.Invoke(userContext, "SetCmmAllShoriSelectLogic", backupInfoData))
    End Function

End Class
