Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Namespace UI

    ''' <summary>
    ''' The client's context per subsystem: a subsystem keeps its own copy of a client (NaibuID)
    ''' and data version for each fiscal year (M_CmmKomonsakiShoriKbn, read through
    ''' FwkKomonsakiUtilLogicGW.ShoriKbnInfo). The Common part's helpers inherit it.
    ''' </summary>
    Public Class FwkKomonsakiUtil

        ''' <summary>
        ''' A copy of ctx switched to the subsystem: its ID, its data version and its copy of the
        ''' client (NaibuID 0 when the subsystem has no data of the client).
        ''' </summary>
        Public Shared Function UpdateContextBySubSystem(ByVal ctx As UserContextData, ByVal subSystemID As String) As UserContextData
            Dim data As ShoriKbnData = New FwkKomonsakiUtilLogicGW().ShoriKbnInfo(ctx).GetShoriKbnData(subSystemID)
            Dim result As UserContextData = ctx.Clone()
            result.SubSystemID = subSystemID
            result.SubSystemVersion = data.DataVersion
            result.Komonsaki.NaibuID = data.NaibuID
            If data.FromJigyoNendo <> Date.MinValue Then
                result.Komonsaki.FromJigyoNendo = data.FromJigyoNendo
                result.Komonsaki.ToJigyoNendo = data.ToJigyoNendo
            End If
            Return result
        End Function

        ''' <summary>The subsystem's context when its fiscal year is the client's chosen year, else Nothing.</summary>
        Public Shared Function GetSubSystemUserContextbyJigyoNendoisMatch(ByVal ctx As UserContextData, ByVal subSystemID As String) As UserContextData
            Dim result As UserContextData = UpdateContextBySubSystem(ctx, subSystemID)
            If result.Komonsaki.NaibuID = 0 OrElse result.Komonsaki.FromJigyoNendo <> ctx.Komonsaki.FromJigyoNendo Then Return Nothing
            Return result
        End Function

        ''' <summary>The NaibuID that holds the client's data (the year's copy after a rollover).</summary>
        Public Shared Function GetValidSubSystemNaibuID(ByVal ctx As UserContextData, ByVal naibuID As Integer) As Integer
            Return New FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(ctx, naibuID, Nothing, Nothing)
        End Function

        ''' <summary>True when the subsystem holds data of the client.</summary>
        Public Shared Function IsUpdate(ByVal ctx As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal version As Integer) As Boolean
            Dim u As UserContextData = ctx.Clone()
            u.Komonsaki.NaibuID = naibuID
            Return New FwkKomonsakiUtilLogicGW().ShoriKbnInfo(u).GetShoriKbnData(subSystemID).SubSystemUseFlg
        End Function

        ''' <summary>
        ''' Converts the subsystem's posted values by the client's state before its menu opens.
        ''' No subsystem of this program keeps such values: nothing to convert.
        ''' </summary>
        Public Shared Sub ConvertTable2(ByVal ctx As UserContextData, ByVal owner As Form)
            Logger.Instance.WriteLine(LogLevel.Debug, "ConvertTable2 {0}: nothing to convert", ctx.SubSystemID)
        End Sub

        Public Shared Sub ConvertTable3(ByVal ctx As UserContextData, ByVal owner As Form, Optional ByVal showProgress As Boolean = True)
            Logger.Instance.WriteLine(LogLevel.Debug, "ConvertTable3 {0}: nothing to convert", ctx.SubSystemID)
        End Sub

    End Class

End Namespace
