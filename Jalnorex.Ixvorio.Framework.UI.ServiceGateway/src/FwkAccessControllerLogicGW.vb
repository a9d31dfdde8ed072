Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>Licences, permissions and subsystem passwords (FwkAccessControllerLogic).</summary>
    Public Class FwkAccessControllerLogicGW
        Inherits ServiceGatewayBase

        ''' <summary>
        ''' Invoke's reply is read with CBool, so a Nothing reply counts as False. A number or a
        ''' string such as "True" is converted too, and anything else throws InvalidCastException.
        ''' </summary>
        Public Function CheckPermissionNotEnough(ByVal userContext As UserContextData) As Boolean
            Return CBool(Me.Invoke(userContext, "CheckPermissionNotEnough"))
        End Function

        ''' <summary>"1" in a remote session, "0" otherwise.</summary>
        Public Function GetRemoteKbn(ByVal userContext As UserContextData) As String
            ' CStr also turns a boxed number into its digits, so a reply of 1 or "1" both come
            ' back as "1". A Nothing reply stays Nothing, which VB's = operator treats as equal to
            ' "" but not to "0".
            Return CStr(Me.Invoke(userContext, "GetRemoteKbn"))
        End Function

        Public Function GetSystemInfo(ByVal userContext As UserContextData, ByVal subSystemID As String) As SystemInfoResultData
            ' CType only casts: a reply of another type throws InvalidCastException, and Nothing
            ' stays Nothing for the caller to check.
            Return CType(Me.Invoke(userContext, "GetSystemInfo", subSystemID), SystemInfoResultData)
        End Function

        Public Function IsSubSystemInstall(ByVal userContext As UserContextData, ByVal subSystemID As String) As Boolean
            Return CBool(Me.Invoke(userContext, "IsSubSystemInstall", subSystemID))
        End Function

        Public Function HasKomonsakiPermission(ByVal userContext As UserContextData, ByVal userID As String, ByVal naibuID As Integer) As Boolean
            Return CBool(Me.Invoke(userContext, "HasKomonsakiPermission", userID, naibuID))
        End Function

        Public Sub SetNetNaviShowFlg(ByVal userContext As UserContextData, ByVal showFlg As Boolean)
            ' This Sub discards Invoke's reply, so nothing here tells the caller whether the flag
            ' was stored.
            Me.Invoke(userContext, "SetNetNaviShowFlg", showFlg)
        End Sub

        Public Function GetSubSystemPassword(ByVal userContext As UserContextData, ByVal komonsakiID As String, ByVal subSystemID As String) As DataSet
            Return CType(Me.Invoke(userContext, "GetSubSystemPassword", komonsakiID, subSystemID), DataSet)
        End Function

        Public Sub UpdSubSystemPassword(ByVal userContext As UserContextData, ByVal komonsakiID As String, ByVal subSystemID As String, ByVal password As String, ByVal userID As String, ByVal userName As String)
            ' The five values follow the operation name in this order, and Invoke's reply is
            ' discarded.
            Me.Invoke(userContext, "UpdSubSystemPassword", komonsakiID, subSystemID, password, userID, userName)
        End Sub

    End Class

End Namespace
