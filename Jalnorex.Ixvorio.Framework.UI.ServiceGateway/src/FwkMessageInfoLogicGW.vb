Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>The message master (FwkMessageInfoLogic).</summary>
    Public Class FwkMessageInfoLogicGW
        Inherits ServiceGatewayBase

        ''' <summary>The message of messageID with its {KEY} placeholders filled from pairs key1, value1, key2, value2 ...; Nothing for an unknown ID.</summary>
        Public Function GetMessageInfo(ByVal userContext As UserContextData, ByVal messageID As String, ByVal ParamArray parameters As String()) As MessageInfoData
            Return CType(Me.Invoke(userContext, "GetMessageInfo", New Object() {messageID, parameters}), MessageInfoData)
        End Function

        ''' <summary>The message of messageID with its placeholders filled from the parameters; Nothing for an unknown ID.</summary>
        Public Function GetMessageInfoEX(ByVal userContext As UserContextData, ByVal messageID As String, ByVal parameters As MessageParameter()) As MessageInfoData
            Return CType(Me.Invoke(userContext, "GetMessageInfoEX", New Object() {messageID, parameters}), MessageInfoData)
        End Function

    End Class

End Namespace
