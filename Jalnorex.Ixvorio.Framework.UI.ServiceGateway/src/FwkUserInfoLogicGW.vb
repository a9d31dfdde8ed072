Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>Users and their own settings (FwkUserInfoLogic).</summary>
    Public Class FwkUserInfoLogicGW
        Inherits ServiceGatewayBase

        Public Function GetUserInfo(ByVal userContext As UserContextData, ByVal userID As String) As UserInfoResultData
            ' Only userID goes after the context, so the logic's GetUserInfo is picked by that one
            ' argument; a Nothing userID can still match any reference-type parameter.
            Return CType(Me.Invoke(userContext, "GetUserInfo", userID), UserInfoResultData)
        End Function

        Public Function GetUserInfoList(ByVal userContext As UserContextData) As UserInfoResultData()
            Return CType(Me.Invoke(userContext, "GetUserInfoList"), UserInfoResultData())
        End Function

        Public Function GetDisplaySupplyOrderButton(ByVal userContext As UserContextData) As Boolean
            ' CBool turns a Nothing result (a logic Sub or a null return) into False rather than
            ' throwing.
            Return CBool(Me.Invoke(userContext, "GetDisplaySupplyOrderButton"))
        End Function

        Public Function GetSupplyOrderInfo(ByVal userContext As UserContextData) As DataSet
            Return CType(Me.Invoke(userContext, "GetSupplyOrderInfo"), DataSet)
        End Function

        Public Sub SetSupplyOrderInfo(ByVal userContext As UserContextData, ByVal displayFlg As Boolean, ByVal supplyOrderID As String, ByVal supplyOrderPassword As String)
            ' The three values reach the logic in this order after the copied context, and their
            ' types pick the overload, so reordering them here changes which method is chosen.
            Me.Invoke(userContext, "SetSupplyOrderInfo", displayFlg, supplyOrderID, supplyOrderPassword)
        End Sub

        Public Function GetPrintItemSettingKbn(ByVal userContext As UserContextData) As String
            Return CStr(Me.Invoke(userContext, "GetPrintItemSettingKbn"))
        End Function

        Public Sub SetPrintItemSettingKbn(ByVal userContext As UserContextData, ByVal kbn As String)
            ' Being a Sub, it discards the logic's result; an exception thrown by the logic still
            ' reaches the caller unchanged.
            Me.Invoke(userContext, "SetPrintItemSettingKbn", kbn)
        End Sub

    End Class

End Namespace
