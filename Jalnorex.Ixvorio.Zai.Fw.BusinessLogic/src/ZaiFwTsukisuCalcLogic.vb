Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Zai.Fw.DataAccess

''' <summary>
''' The months of the context client's finance year. The year (Komonsaki.FromJigyoNendo to
''' ToJigyoNendo) is cut at calendar month ends into periods of KiKbn 1; the three months after its
''' end, in which journals of the year may still be entered, are the periods of KiKbn 0. A month is
''' named by its calendar month (Tsuki, 1-12) within its period kind.
''' </summary>
Public Class ZaiFwTsukisuCalcLogic
    Inherits BusinessLogicBase

    ''' <summary>Period kind: the fiscal year.</summary>
    Public Const KiKbnJigyoNendo As Integer = 1
    ''' <summary>Period kind: the three months after the fiscal year.</summary>
    Public Const KiKbnYokuki As Integer = 0
    Private Const YokukiTsukisu As Integer = 3

    ''' <summary>
    ''' The month periods of the client-year (KiKbn 1) and of the three months after it (KiKbn 0), in
    ''' date order, each with whether vouchers were entered in it. nensu: the number of years asked
    ''' for; the callers ask for 1, the client-year.
    ''' </summary>
    Public Function GetTsukiInfo(ByVal userContext As UserContextData, ByVal nensu As Integer) As CZaiTsukisuData
        Return BuildTsukiInfo(userContext, New ZaiShiwakeDenpyoDac())
    End Function

    ''' <summary>The periods; with dac Nothing, vouchers are not looked up (ShiwakeInputUmu False).</summary>
    Private Shared Function BuildTsukiInfo(ByVal userContext As UserContextData, ByVal dac As ZaiShiwakeDenpyoDac) As CZaiTsukisuData
        Dim data As New CZaiTsukisuData()
        Dim yearFrom As Date = userContext.Komonsaki.FromJigyoNendo.Date
        Dim yearTo As Date = userContext.Komonsaki.ToJigyoNendo.Date
        AddPeriods(data, dac, userContext, KiKbnJigyoNendo, yearFrom, yearTo, Integer.MaxValue)
        AddPeriods(data, dac, userContext, KiKbnYokuki, yearTo.AddDays(1), Date.MaxValue.Date, YokukiTsukisu)
        Return data
    End Function

    ''' <summary>Adds the month periods from fromDate to toDate (at most maxCount of them).</summary>
    Private Shared Sub AddPeriods(ByVal data As CZaiTsukisuData, ByVal dac As ZaiShiwakeDenpyoDac, ByVal userContext As UserContextData,
                                  ByVal kiKbn As Integer, ByVal fromDate As Date, ByVal toDate As Date, ByVal maxCount As Integer)
        Dim periodFrom As Date = fromDate
        Dim tsukisu As Integer = 0
        While periodFrom <= toDate AndAlso tsukisu < maxCount
            Dim monthEnd As Date = New Date(periodFrom.Year, periodFrom.Month, 1).AddMonths(1).AddDays(-1)
            Dim periodTo As Date = If(monthEnd < toDate, monthEnd, toDate)
            tsukisu += 1
            Dim inputUmu As Boolean = dac IsNot Nothing AndAlso HasInput(dac, userContext, periodFrom, periodTo)
            data.C_ZaiTsukisu.AddC_ZaiTsukisuRow(kiKbn, periodFrom.Month, tsukisu, periodFrom, periodTo, inputUmu)
            periodFrom = periodTo.AddDays(1)
        End While
    End Sub

    Private Shared Function HasInput(ByVal dac As ZaiShiwakeDenpyoDac, ByVal userContext As UserContextData, ByVal fromDate As Date, ByVal toDate As Date) As Boolean
        Return dac.SelectCountByDenpyoDate(userContext.JimushoID, userContext.Komonsaki.NaibuID, fromDate, toDate) > 0
    End Function

    ''' <summary>The period of calendar month tsuki in period kind kiKbn; Pap05ArgumentException when the year has no such month.</summary>
    Private Shared Function FindTsuki(ByVal userContext As UserContextData, ByVal kiKbn As Integer, ByVal tsuki As Integer) As CZaiTsukisuData.C_ZaiTsukisuRow
        For Each row As CZaiTsukisuData.C_ZaiTsukisuRow In BuildTsukiInfo(userContext, Nothing).C_ZaiTsukisu
            If row.KiKbn = kiKbn AndAlso row.Tsuki = tsuki Then Return row
        Next
        Throw New Pap05ArgumentException(String.Format("{0}月は事業年度にありません。", tsuki))
    End Function

    ''' <summary>The first day of calendar month tsuki in period kind kiKbn (1: the client-year).</summary>
    Public Function GetTsukiFromDate(ByVal userContext As UserContextData, ByVal kiKbn As Integer, ByVal tsuki As Integer) As Date
        Return FindTsuki(userContext, kiKbn, tsuki).KikanFrom
    End Function

    ''' <summary>The last day of calendar month tsuki in period kind kiKbn (1: the client-year).</summary>
    Public Function GetTsukiToDate(ByVal userContext As UserContextData, ByVal kiKbn As Integer, ByVal tsuki As Integer) As Date
        Return FindTsuki(userContext, kiKbn, tsuki).KikanTo
    End Function

    ''' <summary>True when vouchers were entered in calendar month tsuki of period kind kiKbn (False when the year has no such month).</summary>
    Public Function HasShiwakeTsukiInputCheck(ByVal userContext As UserContextData, ByVal kiKbn As Integer, ByVal tsuki As Integer) As Boolean
        For Each row As CZaiTsukisuData.C_ZaiTsukisuRow In BuildTsukiInfo(userContext, Nothing).C_ZaiTsukisu
            If row.KiKbn = kiKbn AndAlso row.Tsuki = tsuki Then Return HasInput(New ZaiShiwakeDenpyoDac(), userContext, row.KikanFrom, row.KikanTo)
        Next
        Return False
    End Function

End Class
