Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>The lock helper that frmCmmFuncPermission calls and CommonExclusionUtil.vb does not hold.</summary>
Partial Public Class CommonExclusionUtil

    ''' <summary>Fills the office-level lock parameters (office and user) from the context.</summary>
    Public Shared Sub SetExistsData(ByVal userContext As UserContextData, ByRef prm As ExclusionResultData.ExclusionParameters)
        prm.JimushoID = userContext.JimushoID
        prm.UserID = userContext.User.UserID
    End Sub

End Class
