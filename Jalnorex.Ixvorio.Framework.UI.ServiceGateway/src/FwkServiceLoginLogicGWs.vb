Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>Online custody service sign-in and client links (FwkDorveraLogic).</summary>
    Public Class FwkDorveraLogicGW
        Inherits ServiceGatewayBase

        ''' <summary>
        ''' All three classes here use the same operation strings, GetLoginSetting and
        ''' SetLoginSetting, keyed by userID. Each casts the reply to its own login data type, so a
        ''' reply of another type throws InvalidCastException.
        ''' </summary>
        Public Function GetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String) As DorveraLoginData
            Return CType(Me.Invoke(userContext, "GetLoginSetting", userID), DorveraLoginData)
        End Function

        Public Sub SetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String, ByVal data As DorveraLoginData)
            ' data follows userID unchanged, and this Sub returns nothing to show whether it was
            ' stored.
            Me.Invoke(userContext, "SetLoginSetting", userID, data)
        End Sub

        ''' <summary>The office's link setting: one row with KomonsakiRenkeiKbn, KomonsakiRenkeiID, KomonsakiRenkeiPassword.</summary>
        Public Function GetSystemInfo(ByVal userContext As UserContextData) As DataSet
            ' Only the context is passed. The DataSet is cast, not checked, so a missing table or
            ' row shows only when the caller reads it.
            Return CType(Me.Invoke(userContext, "GetSystemInfo"), DataSet)
        End Function

        Public Sub SetJimushoRenkeiInfo(ByVal userContext As UserContextData, ByVal data As DorveraLoginData)
            Me.Invoke(userContext, "SetJimushoRenkeiInfo", data)
        End Sub

        Public Function GetKomonsakiRenkeiList(ByVal userContext As UserContextData) As DataSet
            Return CType(Me.Invoke(userContext, "GetKomonsakiRenkeiList"), DataSet)
        End Function

        Public Sub SetKomonsakiRenkeiKbn(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal list As KomonsakiRenkeiData())
            ' Unlike the other calls here, the arguments are packed into an explicit two-element
            ' Object array: jimushoID, then the whole list.
            Me.Invoke(userContext, "SetKomonsakiRenkeiKbn", New Object() {jimushoID, list})
        End Sub

        Public Sub DeleteKomonsakiRenkeiKbn(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal komonsakiID As String)
            ' Takes a single komonsakiID where SetKomonsakiRenkeiKbn takes a list, and both name
            ' the office by jimushoID.
            Me.Invoke(userContext, "DeleteKomonsakiRenkeiKbn", jimushoID, komonsakiID)
        End Sub

        Public Sub ClearJournal(ByVal userContext As UserContextData, ByVal komonsakiID As String)
            ' Only komonsakiID is passed, with no jimushoID as the two methods above use.
            Me.Invoke(userContext, "ClearJournal", komonsakiID)
        End Sub

    End Class

    ''' <summary>Portal sign-in and client-box membership (FwkHirobaLogic).</summary>
    Public Class FwkHirobaLogicGW
        Inherits ServiceGatewayBase

        Public Function GetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String) As HirobaLoginData
            Return CType(Me.Invoke(userContext, "GetLoginSetting", userID), HirobaLoginData)
        End Function

        Public Sub SetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String, ByVal data As HirobaLoginData)
            Me.Invoke(userContext, "SetLoginSetting", userID, data)
        End Sub

        Public Function GetKomonsakiBoxMember(ByVal userContext As UserContextData, ByVal userID As String) As Boolean
            ' A Nothing reply reads as False, the same as a False reply.
            Return CBool(Me.Invoke(userContext, "GetKomonsakiBoxMember", userID))
        End Function

        Public Sub SetKomonsakiBoxMember(ByVal userContext As UserContextData, ByVal userID As String, ByVal member As Boolean)
            ' member goes as a Boolean, which GetKomonsakiBoxMember reads back through CBool.
            Me.Invoke(userContext, "SetKomonsakiBoxMember", userID, member)
        End Sub

    End Class

    ''' <summary>freee API sign-in (FwkFreeeLogic).</summary>
    Public Class FwkFreeeLogicGW
        Inherits ServiceGatewayBase

        Public Function GetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String) As FreeeLoginData
            ' The same pair as the two classes above, with FreeeLoginData as the type of both the
            ' reply and data.
            Return CType(Me.Invoke(userContext, "GetLoginSetting", userID), FreeeLoginData)
        End Function

        Public Sub SetLoginSetting(ByVal userContext As UserContextData, ByVal userID As String, ByVal data As FreeeLoginData)
            Me.Invoke(userContext, "SetLoginSetting", userID, data)
        End Sub

    End Class

End Namespace
