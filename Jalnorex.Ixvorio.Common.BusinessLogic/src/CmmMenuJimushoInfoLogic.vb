' Returns office information for the menu: MenuJimushoInfo hands the user context to a new
' MenuJimushoInfoDac and returns that result, replacing the instance created first.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data


''' <summary>
''' 事務所情報を返す
''' </summary>
''' <remarks>
''' </remarks>
Public Class CmmMenuJimushoInfoLogic
    Inherits BusinessLogicBase

    Public Function MenuJimushoInfo(ByVal user As Framework.Data.UserContextData) As MenuJimushoInfoResultData
        Dim info As New MenuJimushoInfoResultData
        Dim dacb As New MenuJimushoInfoDac
        info = dacb.MenuJimushoInfo(user)

        Return info
    End Function
End Class
