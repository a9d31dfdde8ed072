Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>
''' ユーザー確認シート: the data of the sheet printed for one user (CmmConfirmationSheetEdit):
''' the user, the office, and only the subsystems and clients the user is permitted.
''' </summary>
Public Class CmmConfirmationSheetOutputBusinessLogic
    Inherits BusinessLogicBase

    Public Function OutputData(ByVal userContext As UserContextData, ByVal userID As String) As CmmConfirmationSheetResultData
        Assert(Not String.IsNullOrEmpty(userID), "ユーザーIDは必須です。")

        Dim result As New CmmConfirmationSheetResultData
        result.UserInfoData = New UserInfoDac().GetUserEntry(userContext.JimushoID, userID)
        result.JimushoInfoData = New CmmJimushoInfoDac().SelectInfo(userContext.JimushoID, 0)
        result.SubSystemPermissionData = PermittedOnly( _
            New CmmSubSystemPermissionLogic().SubSystemPermissionByOneUser(userContext, userID).PermissionDataSet, _
            "SubSystemPermission", userID)
        result.KomonsakiPermissionData = PermittedOnly( _
            New CmmKomonsakiPermissionLogic().KomonsakiPermissionByOneUser(userContext, userID).PermissionDataSet, _
            "KomonsakiPermission", userID)
        Return result
    End Function

    ''' <summary>The permission grid with the rows whose column of the user is unchecked taken out.</summary>
    Private Function PermittedOnly(ByVal grid As DataSet, ByVal tableName As String, ByVal userID As String) As DataSet
        Dim table As DataTable = grid.Tables(tableName)
        For Each row As DataRow In table.Select()
            If Not table.Columns.Contains(userID) OrElse Not Framework.Library.NullReplace.NBool(row(userID)) Then
                row.Delete()
            End If
        Next
        grid.AcceptChanges()
        Return grid
    End Function

End Class
