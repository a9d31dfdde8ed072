Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>コンバート管理: the database conversions of the office not run yet (M_FwkConvertManagement).</summary>
Public Class CmmConvertManagementLogic
    Inherits BusinessLogicBase

    ''' <summary>The pending conversions in ConvertOrder (table ConvertManagement).</summary>
    Public Function GetConvertManagementInfo(ByVal userContext As UserContextData) As DataSet
        Return New ConvertManagementDac().GetConvertManagementInfo(userContext.JimushoID)
    End Function

End Class
