Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the data exchange settings (M_CmmDataCommunicationsInfo).</summary>
Public Class CmmDataCommunicationsInfoLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Reads the data exchange settings; CType passes a Nothing result through and throws
    ''' InvalidCastException on a result of any other type.
    ''' </summary>
    Public Function GetCmmDataComInfoLogic(ByVal userContext As UserContextData) As CmmDataCommunicationsInfoData
        Return CType(Me.Invoke(userContext, "GetCmmDataComInfoLogic"), CmmDataCommunicationsInfoData)
    End Function

End Class
