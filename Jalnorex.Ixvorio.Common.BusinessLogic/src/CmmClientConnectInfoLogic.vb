Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>
''' クライアント接続情報: the users signed in and the locks (T_FwkLoginUser, T_FwkExclusion) of
''' the office, and the removal of a lock.
''' </summary>
Public Class CmmClientConnectInfoLogic
    Inherits BusinessLogicBase

    ''' <summary>The sign-ins and locks of the user's office (table ClientConnectInfo).</summary>
    Public Function GetClientConnectInfo(ByVal userContext As UserContextData) As ClientConnectInfoResultData
        Dim result As New ClientConnectInfoResultData
        result.ConnectInfo = New ClientConnectInfoDac().GetClientConnectInfo(userContext.JimushoID)
        Return result
    End Function

    ''' <summary>Removes the lock of this ExclusionGuid.</summary>
    Public Sub DeleteClientConnectInfo(ByVal userContext As UserContextData, ByVal exclusionGuid As String)
        Assert(Not String.IsNullOrEmpty(exclusionGuid), "ExclusionGuid は必須です。")
        Dim dac As New ClientConnectInfoDac
        dac.DeleteClientConnectInfo(exclusionGuid)
    End Sub

End Class
