Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>The client-year members the screens reach through FwkKomonsakiUtilLogicGW.</summary>
    Partial Public Class FwkKomonsakiUtilLogic

        ''' <summary>The subsystem's data version of the context's client-year (0 when the year has no row for it).</summary>
        Public Function GetSubSystemDataVersion(ByVal user As UserContextData, ByVal subSystemID As String) As Integer
            Return New KomonsakiUtilDac().GetSubSystemDataVersion(user.JimushoID, user.Komonsaki.NaibuID, subSystemID, Nothing, Nothing)
        End Function

        ''' <summary>Whether the year after naibuID uses the subsystem with data of dataVersion.</summary>
        Public Function HasKomonsakiData2(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal dataVersion As Integer) As Boolean
            If Not HasKomonsakiData(user, naibuID, subSystemID) Then Return False
            Dim dac As New KomonsakiUtilDac
            Dim nextID As Integer = dac.GetNextNaibuID(user.JimushoID, naibuID, Nothing, Nothing)
            Return dac.GetSubSystemDataVersion(user.JimushoID, nextID, subSystemID, Nothing, Nothing) = dataVersion
        End Function

        ''' <summary>
        ''' A copy of the context with its client filled from the client-year user.Komonsaki.NaibuID:
        ''' code, name, kind and the years as user.SubSystemID sees them.
        ''' </summary>
        Public Function GetUserContextData(ByVal user As UserContextData) As UserContextData
            Dim result As UserContextData = user.Clone()
            Dim dac As New KomonsakiUtilDac
            Dim row As DataRow = dac.GetKomonsakiInfo(user.JimushoID, user.Komonsaki.NaibuID, Nothing, Nothing)
            If row Is Nothing Then Return result
            With result.Komonsaki
                .KomonsakiID = CStr(row("KomonsakiID")).Trim()
                .Name = If(IsDBNull(row("KomonsakiName")), "", CStr(row("KomonsakiName")))
                .Kubun = If(Not IsDBNull(row("HojinKojinKbn")) AndAlso CBool(row("HojinKojinKbn")), 1, 0)
            End With
            SetYears(result, dac.GetSubSystemKomonData(user.JimushoID, user.Komonsaki.NaibuID, user.SubSystemID, user.SubSystemVersion, Nothing, Nothing))
            Return result
        End Function

        ''' <summary>ShoriKbnInfo of each client picked, in the order of the collection.</summary>
        Public Function ShoriKbnInfoList(ByVal user As UserContextData, ByVal komonsakiList As KomonsakiSelectCollection) As ShoriKbnCollection()
            Dim result(komonsakiList.Count - 1) As ShoriKbnCollection
            For i As Integer = 0 To komonsakiList.Count - 1
                Dim u As UserContextData = user.Clone()
                u.Komonsaki.NaibuID = komonsakiList.GetKomonsakiSelectData(i).Komonsaki.NaibuID
                result(i) = ShoriKbnInfo(u)
            Next
            Return result
        End Function

    End Class

    ''' <summary>The client-year field rules of FwkKomonsakiUtilFieldLogicGW.</summary>
    Public Class FwkKomonsakiUtilFieldLogic
        Inherits BusinessLogicBase

        Public Function GetSubSystemDataVersion(ByVal user As UserContextData, ByVal subSystemID As String) As Integer
            Return New FwkKomonsakiUtilLogic().GetSubSystemDataVersion(user, subSystemID)
        End Function

    End Class

End Namespace
