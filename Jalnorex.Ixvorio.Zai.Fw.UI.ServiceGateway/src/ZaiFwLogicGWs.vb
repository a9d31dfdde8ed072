Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Zai.Fw.Data

''' <summary>
''' Each gateway method hands the user context and an operation name to the inherited Invoke, then
''' casts the result with DirectCast; an object of any other type throws InvalidCastException, and
''' Nothing passes through as Nothing.
''' </summary>
Public Class ZaiFwBasicInfoLogicGW
    Inherits ServiceGatewayBase

    Public Function GetBasicInfoData(ByVal userContext As UserContextData) As ZaiBasicInfoData
        Return DirectCast(Invoke(userContext, "GetBasicInfoData"), ZaiBasicInfoData)
    End Function

End Class

Public Class ZaiFwKanjoKamokuLogicGW
    Inherits ServiceGatewayBase

    Public Function GetKanjoKamoku(ByVal userContext As UserContextData) As ZaiKanjoKamokuData
        Return DirectCast(Invoke(userContext, "GetKanjoKamoku"), ZaiKanjoKamokuData)
    End Function

    ''' <summary>
    ''' Same pattern as the other gateway calls, with yosoShikibetsuID passed after the operation
    ''' name as the one extra argument to Invoke.
    ''' </summary>
    Public Function GetKamokuDataByYosoShikibetsuID(ByVal userContext As UserContextData, ByVal yosoShikibetsuID As String) As ZaiKanjoKamokuData
        Return DirectCast(Invoke(userContext, "GetKamokuDataByYosoShikibetsuID", yosoShikibetsuID), ZaiKanjoKamokuData)
    End Function

End Class

Public Class ZaiFwHojoKamokuLogicGW
    Inherits ServiceGatewayBase

    Public Function GetHojoKamoku(ByVal userContext As UserContextData) As ZaiHojoKamokuData
        Return DirectCast(Invoke(userContext, "GetHojoKamoku"), ZaiHojoKamokuData)
    End Function

End Class

Public Class ZaiFwBumonLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' The result type here is CmmZaiKomonsakiBumonInfoData, so the cast is checked against that
    ''' type rather than a ZaiFw type.
    ''' </summary>
    Public Function GetKomonsakiBumonInfo(ByVal userContext As UserContextData) As CmmZaiKomonsakiBumonInfoData
        Return DirectCast(Invoke(userContext, "GetKomonsakiBumonInfo"), CmmZaiKomonsakiBumonInfoData)
    End Function

End Class
