Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>My Number checks and access log (FwkMyNumberUtilLogic).</summary>
    Public Class FwkMyNumberUtilLogicGW
        Inherits ServiceGatewayBase

        Public Function GetMyNumberLockStatus(ByVal userContext As UserContextData) As FwkConst.MyNumberLockStatus
            ' CType from Object to the enum turns a boxed number into the member of that value,
            ' and a Nothing reply becomes the member whose value is 0.
            Return CType(Me.Invoke(userContext, "GetMyNumberLockStatus"), FwkConst.MyNumberLockStatus)
        End Function

        Public Function IsInputAuthiID(ByVal userContext As UserContextData) As Boolean
            Return CBool(Me.Invoke(userContext, "IsInputAuthiID"))
        End Function

        Public Function IsMyNumberExist(ByVal userContext As UserContextData, ByVal komonsakiID As String, ByVal dataKubun As Integer, ByVal numberShoriID As String) As Boolean
            ' komonsakiID, dataKubun and numberShoriID are passed in this order, and a Nothing
            ' reply reads as False.
            Return CBool(Me.Invoke(userContext, "IsMyNumberExist", komonsakiID, dataKubun, numberShoriID))
        End Function

        Public Function IsMyNumberExistWithTsushin(ByVal userContext As UserContextData, ByVal komonsakiID As String, ByVal numberShoriID As String) As Boolean
            ' Differs from IsMyNumberExist only in the operation it names and in taking no
            ' dataKubun.
            Return CBool(Me.Invoke(userContext, "IsMyNumberExistWithTsushin", komonsakiID, numberShoriID))
        End Function

        Public Sub LogRegist(ByVal userContext As UserContextData, ByVal logs As CmmNumberLogInfoCollection)
            ' The whole collection goes as one argument, and no count of stored entries comes
            ' back.
            Me.Invoke(userContext, "LogRegist", logs)
        End Sub

        Public Sub ResetMyNumberID(ByVal userContext As UserContextData, ByVal subSystemIDList As ArrayList, ByVal updSubSystemIDList As ArrayList, ByVal naibuIDList As ArrayList)
            ' ResetMyNumberID and ResetMyNumberIDWithRecalc pass the same three ArrayLists in the
            ' same order and differ only in the operation string.
            Me.Invoke(userContext, "ResetMyNumberID", subSystemIDList, updSubSystemIDList, naibuIDList)
        End Sub

        Public Sub ResetMyNumberIDWithRecalc(ByVal userContext As UserContextData, ByVal subSystemIDList As ArrayList, ByVal updSubSystemIDList As ArrayList, ByVal naibuIDList As ArrayList)
            Me.Invoke(userContext, "ResetMyNumberIDWithRecalc", subSystemIDList, updSubSystemIDList, naibuIDList)
        End Sub

    End Class

End Namespace
