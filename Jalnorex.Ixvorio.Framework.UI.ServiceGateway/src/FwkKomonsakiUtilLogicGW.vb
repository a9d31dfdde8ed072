Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>Client-year rules (FwkKomonsakiUtilLogic).</summary>
    Public Class FwkKomonsakiUtilLogicGW
        Inherits ServiceGatewayBase

        Public Function ShoriKbnInfo(ByVal userContext As UserContextData) As ShoriKbnCollection
            Return CType(Me.Invoke(userContext, "ShoriKbnInfo"), ShoriKbnCollection)
        End Function

        Public Function ShoriKbnInfoList(ByVal userContext As UserContextData, ByVal komonsakiList As KomonsakiSelectCollection) As ShoriKbnCollection()
            ' The collection is packed into an explicit one-element Object array. The reply must
            ' be an array of ShoriKbnCollection or Nothing, or the cast throws
            ' InvalidCastException.
            Return CType(Me.Invoke(userContext, "ShoriKbnInfoList", New Object() {komonsakiList}), ShoriKbnCollection())
        End Function

        Public Function GetSubSystemDataVersion(ByVal userContext As UserContextData, ByVal subSystemID As String) As Integer
            ' CInt turns a Nothing reply into 0, so an empty reply looks the same as version 0.
            Return CInt(Me.Invoke(userContext, "GetSubSystemDataVersion", subSystemID))
        End Function

        Public Function GetValidNaibuIDUsingTransfer2(ByVal userContext As UserContextData, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' The caller's SqlConnection and SqlTransaction go to Invoke as plain arguments after
            ' naibuID. This method neither opens, commits nor closes them.
            Return CInt(Me.Invoke(userContext, "GetValidNaibuIDUsingTransfer2", naibuID, con, trans))
        End Function

        Public Function HasKomonsakiData(ByVal userContext As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String) As Boolean
            Return CBool(Me.Invoke(userContext, "HasKomonsakiData", naibuID, subSystemID))
        End Function

        Public Function HasKomonsakiData2(ByVal userContext As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal dataVersion As Integer) As Boolean
            ' Same call as HasKomonsakiData with dataVersion added as a third argument, and a
            ' Nothing reply likewise reads as False.
            Return CBool(Me.Invoke(userContext, "HasKomonsakiData2", naibuID, subSystemID, dataVersion))
        End Function

        Public Function GetUserContextData(ByVal userContext As UserContextData) As UserContextData
            ' A new UserContextData comes back from the reply instead of the passed one being
            ' changed. It is Nothing when Invoke returns Nothing.
            Return CType(Me.Invoke(userContext, "GetUserContextData"), UserContextData)
        End Function

    End Class

    ''' <summary>Client-year fields (FwkKomonsakiUtilFieldLogic).</summary>
    Public Class FwkKomonsakiUtilFieldLogicGW
        Inherits ServiceGatewayBase

        Public Function GetSubSystemDataVersion(ByVal userContext As UserContextData, ByVal subSystemID As String) As Integer
            ' Names the same operation string as FwkKomonsakiUtilLogicGW.GetSubSystemDataVersion
            ' but goes through this separate gateway class. A Nothing reply again becomes 0.
            Return CInt(Me.Invoke(userContext, "GetSubSystemDataVersion", subSystemID))
        End Function

    End Class

End Namespace
