Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>
    ''' Client-year rules. A client has one NaibuID per fiscal year, chained to the previous year
    ''' by ZennenNaibuID. A subsystem's data of a year is held by the "valid" NaibuID: walking back
    ''' from the year, the first NaibuID whose processing row (M_CmmKomonsakiShoriKbn) is in use
    ''' and whose next year does not use the subsystem (HasKomonsakiData False). A year that a rollover of another
    ''' subsystem made holds a copy of this subsystem's row of the year before (IsBehind): it is this subsystem's
    ''' next year, not one that holds its data.
    ''' </summary>
    Partial Public Class FwkKomonsakiUtilLogic
        Inherits BusinessLogicBase

        Private Const MaxYears As Integer = 200

        Public Function Copy2NewUserContext(ByVal user As UserContextData) As UserContextData
            Return user.Clone()
        End Function

        Public Function ShoriKbnInfo(ByVal user As UserContextData) As ShoriKbnCollection
            Dim result As New ShoriKbnCollection
            For Each r As DataRow In New KomonsakiUtilDac().GetShoriKbnList(user.JimushoID, user.Komonsaki.NaibuID, Nothing, Nothing).Tables(0).Rows
                Dim d As New ShoriKbnData
                d.SubSystemID = CStr(r("SubSystemID")).Trim()
                d.NaibuID = CInt(r("NaibuID"))
                d.DataVersion = If(IsDBNull(r("DataVersion")), 0, CInt(r("DataVersion")))
                d.SubSystemUseFlg = Not IsDBNull(r("SubSystemUseFlg")) AndAlso CBool(r("SubSystemUseFlg"))
                If Not IsDBNull(r("FromJigyoNendo")) Then d.FromJigyoNendo = CDate(r("FromJigyoNendo"))
                If Not IsDBNull(r("ToJigyoNendo")) Then d.ToJigyoNendo = CDate(r("ToJigyoNendo"))
                result.Add(d)
            Next
            Return result
        End Function

        ''' <summary>The clients the user may see, each in its latest year (table KomonsakiList).</summary>
        Public Function GetKomonsakiList(ByVal user As UserContextData) As DataSet
            Return New KomonsakiUtilDac().GetKomonsakiList(user.JimushoID, user.User.UserID, Nothing, Nothing)
        End Function

        Public Function GetKomonsakiGroupListWithConnection(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As KomonsakiGroupListCollection
            Dim result As New KomonsakiGroupListCollection
            For Each r As DataRow In New KomonsakiUtilDac().GetGroupNaibuIDs(user.JimushoID, naibuID, con, trans).Tables(0).Rows
                result.Add(New KomonsakiGroupList With {.NaibuID = CInt(r("NaibuID"))})
            Next
            Return result
        End Function

        ''' <summary>Whether the subsystem's next year exists: naibuID itself when the subsystem is behind there, else the year after naibuID when it uses the subsystem.</summary>
        Public Function HasKomonsakiData(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String) As Boolean
            Return HasKomonsakiDataUsingTransfer(Nothing, Nothing, user, naibuID, subSystemID)
        End Function

        Public Function HasKomonsakiDataUsingTransfer(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String) As Boolean
            Dim dac As New KomonsakiUtilDac
            If IsBehind(dac, user.JimushoID, naibuID, subSystemID, con, trans) Then Return True
            Dim nextID As Integer = dac.GetNextNaibuID(user.JimushoID, naibuID, con, trans)
            Return nextID <> 0 AndAlso IsInUse(dac, user.JimushoID, nextID, subSystemID, con, trans) AndAlso Not IsBehind(dac, user.JimushoID, nextID, subSystemID, con, trans)
        End Function

        ''' <summary>Whether the subsystem's year at naibuID ends before the client-year begins (the year was made by a rollover of another subsystem).</summary>
        Private Shared Function IsBehind(ByVal dac As KomonsakiUtilDac, ByVal jimushoID As String, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Boolean
            Dim info As DataRow = dac.GetKomonsakiInfo(jimushoID, naibuID, con, trans)
            If info Is Nothing OrElse IsDBNull(info("FromJigyoNendo")) Then Return False
            For Each r As DataRow In dac.GetShoriKbnList(jimushoID, naibuID, con, trans).Tables(0).Rows
                If String.Equals(CStr(r("SubSystemID")).Trim(), subSystemID, StringComparison.OrdinalIgnoreCase) Then
                    Return Not IsDBNull(r("ToJigyoNendo")) AndAlso CDate(r("ToJigyoNendo")) < CDate(info("FromJigyoNendo"))
                End If
            Next
            Return False
        End Function

        Private Shared Function IsInUse(ByVal dac As KomonsakiUtilDac, ByVal jimushoID As String, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Boolean
            For Each r As DataRow In dac.GetShoriKbnList(jimushoID, naibuID, con, trans).Tables(0).Rows
                If String.Equals(CStr(r("SubSystemID")).Trim(), subSystemID, StringComparison.OrdinalIgnoreCase) Then
                    Return Not IsDBNull(r("SubSystemUseFlg")) AndAlso CBool(r("SubSystemUseFlg"))
                End If
            Next
            Return False
        End Function

        ''' <summary>The previous year's NaibuID, 0 when there is none.</summary>
        Private Shared Function ZennenNaibuID(ByVal dac As KomonsakiUtilDac, ByVal jimushoID As String, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim row As DataRow = dac.GetKomonsakiInfo(jimushoID, naibuID, con, trans)
            If row Is Nothing OrElse IsDBNull(row("ZennenNaibuID")) Then Return 0
            Dim id As Integer = CInt(row("ZennenNaibuID"))
            Return If(id = naibuID, 0, id)
        End Function

        Public Function GetValidNaibuID(ByVal user As UserContextData, ByVal naibuID As Integer) As Integer
            Return GetValidNaibuIDUsingTransfer2(user, naibuID, Nothing, Nothing)
        End Function

        ''' <summary>The NaibuID holding the subsystem's (user.SubSystemID) data of the year; the year itself when none does.</summary>
        Public Function GetValidNaibuIDUsingTransfer2(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim dac As New KomonsakiUtilDac
            Dim id As Integer = naibuID
            For i As Integer = 1 To MaxYears
                If id = 0 Then Exit For
                If IsInUse(dac, user.JimushoID, id, user.SubSystemID, con, trans) AndAlso
                   Not HasKomonsakiDataUsingTransfer(con, trans, user, id, user.SubSystemID) Then Return id
                id = ZennenNaibuID(dac, user.JimushoID, id, con, trans)
            Next
            Return naibuID
        End Function

        ''' <summary>The subsystem's next year (the rollover's target): naibuID itself when the subsystem is behind there, else
        ''' the year after naibuID; naibuID itself when it has none yet, as the rollover then numbers a fresh NaibuID and
        ''' copies the client's row from this one.</summary>
        Public Function GetTransferTargetNaibuID2(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            If IsBehind(New KomonsakiUtilDac(), user.JimushoID, naibuID, subSystemID, con, trans) Then Return naibuID
            Dim nextID As Integer = New KomonsakiUtilDac().GetNextNaibuID(user.JimushoID, naibuID, con, trans)
            Return If(nextID = 0, naibuID, nextID)
        End Function

        ''' <summary>A copy of the context on the year before naibuID; Nothing when there is none.</summary>
        Public Function GetZennenUserContext(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal subSystemID As String) As UserContextData
            Dim dac As New KomonsakiUtilDac
            Dim zennen As Integer = ZennenNaibuID(dac, user.JimushoID, naibuID, Nothing, Nothing)
            If zennen = 0 Then Return Nothing
            Dim row As DataRow = dac.GetKomonsakiInfo(user.JimushoID, zennen, Nothing, Nothing)
            If row Is Nothing Then Return Nothing
            Dim result As UserContextData = user.Clone()
            result.SubSystemID = subSystemID
            With result.Komonsaki
                .NaibuID = zennen
                .KomonsakiID = If(IsDBNull(row("KomonsakiID")), "", CStr(row("KomonsakiID")))
                .Name = If(IsDBNull(row("KomonsakiName")), "", CStr(row("KomonsakiName")))
            End With
            SetYears(result, dac.GetSubSystemKomonData(user.JimushoID, zennen, subSystemID, 0, Nothing, Nothing))
            Return result
        End Function

        Private Shared Sub SetYears(ByVal user As UserContextData, ByVal data As SubSystemKomonSearchData)
            With user.Komonsaki
                .FromBasicJigyoNendo = data.FromBasicJigyoNendo
                .ToBasicJigyoNendo = data.ToBasicJigyoNendo
                .FromJigyoNendo = data.FromJigyoNendo
                .ToJigyoNendo = data.ToJigyoNendo
                .ShimebiMonth = data.ShimebiMonth
                .ShimebiDay = data.ShimebiDay
            End With
        End Sub

        Public Function GetSubSystemKomonDataInfo(ByVal user As UserContextData) As SubSystemKomonSearchData
            Return GetSubSystemKomonDataInfoUsingTransferWithGetValid(user, Nothing, Nothing)
        End Function

        ''' <summary>The years of the valid NaibuID of user.Komonsaki.NaibuID for user.SubSystemID.</summary>
        Public Function GetSubSystemKomonDataInfoUsingTransferWithGetValid(ByVal user As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As SubSystemKomonSearchData
            Dim valid As Integer = GetValidNaibuIDUsingTransfer2(user, user.Komonsaki.NaibuID, con, trans)
            Return New KomonsakiUtilDac().GetSubSystemKomonData(user.JimushoID, valid, user.SubSystemID, user.SubSystemVersion, con, trans)
        End Function

    End Class

End Namespace
