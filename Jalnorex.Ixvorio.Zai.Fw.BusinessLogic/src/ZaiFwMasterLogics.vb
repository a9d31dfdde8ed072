Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Zai.Fw.DataAccess

''' <summary>The finance settings of the context's client (M_ZaiBasicInfo).</summary>
Public Class ZaiFwBasicInfoLogic
    Inherits BusinessLogicBase

    Public Function GetBasicInfoData(ByVal userContext As UserContextData) As ZaiBasicInfoData
        Return New ZaiBasicInfoDac().SelectInfo(userContext.JimushoID, userContext.Komonsaki.NaibuID)
    End Function

End Class

''' <summary>The accounts of the context's client (M_ZaiKanjoKamoku).</summary>
Public Class ZaiFwKanjoKamokuLogic
    Inherits BusinessLogicBase

    Public Function GetKanjoKamoku(ByVal userContext As UserContextData) As ZaiKanjoKamokuData
        Return New ZaiKanjoKamokuDac().SelectInfo(userContext.JimushoID, userContext.Komonsaki.NaibuID)
    End Function

    ''' <summary>The accounts that play the role yosoShikibetsuID in the client's chart (none: an empty table).</summary>
    Public Function GetKamokuDataByYosoShikibetsuID(ByVal userContext As UserContextData, ByVal yosoShikibetsuID As String) As ZaiKanjoKamokuData
        Return New ZaiKanjoKamokuDac().SelectInfoByYosoShikibetsuID(userContext.JimushoID, userContext.Komonsaki.NaibuID, yosoShikibetsuID)
    End Function

End Class

''' <summary>The sub-accounts of the context's client (M_ZaiHojoKamoku).</summary>
Public Class ZaiFwHojoKamokuLogic
    Inherits BusinessLogicBase

    Public Function GetHojoKamoku(ByVal userContext As UserContextData) As ZaiHojoKamokuData
        Return New ZaiHojoKamokuDac().SelectInfo(userContext.JimushoID, userContext.Komonsaki.NaibuID)
    End Function

End Class

''' <summary>The departments of the context's client (M_CmmZaiKomonsakiBumonInfo).</summary>
Public Class ZaiFwBumonLogic
    Inherits BusinessLogicBase

    Public Function GetKomonsakiBumonInfo(ByVal userContext As UserContextData) As CmmZaiKomonsakiBumonInfoData
        Return New CmmZaiKomonsakiBumonInfoDac().SelectInfo(userContext.JimushoID, userContext.Komonsaki.NaibuID)
    End Function

End Class
