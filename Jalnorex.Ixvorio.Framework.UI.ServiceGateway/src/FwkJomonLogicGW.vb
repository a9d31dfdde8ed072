Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>Finger-vein sign-in data (FwkJomonLogic).</summary>
    Public Class FwkJomonLogicGW
        Inherits ServiceGatewayBase

        ''' <summary>The user's row when a finger is registered; no row otherwise.</summary>
        Public Function GetJomonInfo(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal userID As String) As DataSet
            Return CType(Me.Invoke(userContext, "GetJomonInfo", jimushoID, userID), DataSet)
        End Function

        ''' <summary>The user's row, always one.</summary>
        Public Function SelectJomonInfo(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal userID As String) As DataSet
            Return CType(Me.Invoke(userContext, "SelectJomonInfo", jimushoID, userID), DataSet)
        End Function

        Public Function GetJomonList(ByVal userContext As UserContextData) As DataSet
            Return CType(Me.Invoke(userContext, "GetJomonList"), DataSet)
        End Function

        ''' <summary>Stores the ten templates then the ten comments, in slot order.</summary>
        Public Sub SetJomonInfo(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal userID As String, ByVal ParamArray values As String())
            Me.Invoke(userContext, "SetJomonInfo", New Object() {jimushoID, userID, values})
        End Sub

    End Class

End Namespace
