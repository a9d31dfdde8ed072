Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Zai.Fw.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Zai.Fw2.DataAccess

Namespace Jalnorex.Ixvorio.Zai.Fw2.DataAccess

    ''' <summary>The monthly debit and credit totals per account and sub-account (M_ZaiZandaka).</summary>
    Public Class ZaiFw2ZandakaDac
        Inherits DacBase

        ''' <summary>
        ''' Builds the four parameters that key one month period of one client-year. DeletePeriod
        ''' uses them alone and Insert extends them, so both address the same
        ''' JimushoID/NaibuID/KiKbn/Tsukisu key.
        ''' </summary>
        Private Shared Function PeriodParams(ByVal jimushoID As String, ByVal naibuID As Integer, ByVal kiKbn As Integer, ByVal tsukisu As Integer) As ParameterCollection
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@NaibuID", naibuID)
            p.Add("@KiKbn", kiKbn)
            p.Add("@Tsukisu", tsukisu)
            Return p
        End Function

        ''' <summary>
        ''' Removes every total row of one period before ZandakaCalc inserts the recalculated ones,
        ''' so an account with no vouchers left in that period keeps no stale row.
        ''' </summary>
        Public Function DeletePeriod(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal jimushoID As String, ByVal naibuID As Integer,
                                     ByVal kiKbn As Integer, ByVal tsukisu As Integer) As Integer
            Return ExecDelete(con, trans, "DELETE FROM M_ZaiZandaka WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND KiKbn = @KiKbn AND Tsukisu = @Tsukisu",
                              PeriodParams(jimushoID, naibuID, kiKbn, tsukisu), 0)
        End Function

        Public Function Insert(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal jimushoID As String, ByVal naibuID As Integer,
                               ByVal kiKbn As Integer, ByVal tsukisu As Integer, ByVal kamokuNaibuID As Integer, ByVal hojoNaibuID As Integer,
                               ByVal kariKingaku As Decimal, ByVal kashiKingaku As Decimal, ByVal userID As String) As Integer
            Dim p As ParameterCollection = PeriodParams(jimushoID, naibuID, kiKbn, tsukisu)
            p.Add("@KamokuNaibuID", kamokuNaibuID)
            p.Add("@HojoNaibuID", hojoNaibuID)
            p.Add("@KariKingaku", kariKingaku)
            p.Add("@KashiKingaku", kashiKingaku)
            p.Add("@UserID", userID)
            ' LastUpdateTime comes from the server clock through GETDATE(), not from the caller.
            Return ExecInsert(con, trans, "INSERT INTO M_ZaiZandaka (JimushoID, NaibuID, KiKbn, Tsukisu, KamokuNaibuID, HojoNaibuID, KariKingaku, KashiKingaku, " &
                              "LastUpdateUserID, LastUpdateTime) VALUES (@JimushoID, @NaibuID, @KiKbn, @Tsukisu, @KamokuNaibuID, @HojoNaibuID, @KariKingaku, " &
                              "@KashiKingaku, @UserID, GETDATE())", p, 0)
        End Function

    End Class

End Namespace

Namespace Jalnorex.Ixvorio.Zai.Fw2.BusinessLogic

    ''' <summary>Recalculation of the balances: the monthly debit and credit totals of each account and sub-account.</summary>
    Public Class ZaiFw2ZandakaCalcLogic
        Inherits BusinessLogicBase

        ''' <summary>The start month that names the first month after the fiscal year.</summary>
        Public Const YokukiStartTsuki As Integer = 13

        ''' <summary>
        ''' Rewrites the totals (M_ZaiZandaka) of the client-year's month periods from the fiscal year's
        ''' calendar month startTsuki on (13: from the first month after the year; a month the year does
        ''' not have: the whole year) from the vouchers that are not deleted. Without con, in a
        ''' transaction of its own.
        ''' </summary>
        Public Sub ZandakaCalc(ByVal userContext As UserContextData, ByVal startTsuki As Integer, ByVal con As SqlConnection,
                               ByVal trans As SqlTransaction, ByVal dataVersion As Integer)
            Dim periods As CZaiTsukisuData.C_ZaiTsukisuDataTable = New ZaiFwTsukisuCalcLogic().GetTsukiInfo(userContext, 1).C_ZaiTsukisu
            ' An empty period list returns before any connection is opened, so nothing is deleted.
            If periods.Count = 0 Then Return
            ' start stays 0 when nothing matches, so an unknown startTsuki rewrites every period.
            ' For example, startTsuki 4 stops at the first fiscal-year period whose Tsuki is 4,
            ' and 13 stops at the first KiKbnYokuki period.
            Dim start As Integer = 0
            For i As Integer = 0 To periods.Count - 1
                ' The first match wins. The rewritten range runs from that index to the end of the
                ' list, so the list's order decides which months are covered.
                If (periods(i).KiKbn = ZaiFwTsukisuCalcLogic.KiKbnJigyoNendo AndAlso periods(i).Tsuki = startTsuki) OrElse
                   (startTsuki = YokukiStartTsuki AndAlso periods(i).KiKbn = ZaiFwTsukisuCalcLogic.KiKbnYokuki) Then
                    start = i
                    Exit For
                End If
            Next

            Dim ownCon As SqlConnection = Nothing
            ' Without a caller's connection, opens one with its own transaction. ownCon marks that
            ' this method owns the commit, rollback and disposal; a caller's trans is used as
            ' given.
            If con Is Nothing Then
                ownCon = Connection.Create("Pap05DB")
                ownCon.Open()
                con = ownCon
                trans = ownCon.BeginTransaction()
            End If
            Try
                Dim jimushoID As String = userContext.JimushoID
                Dim naibuID As Integer = userContext.Komonsaki.NaibuID
                ' One read covers all rewritten periods, from the start period's KikanFrom to the
                ' last period's KikanTo. byDeleteKbn True with deleteKbn 0 keeps rows whose
                ' DeleteKbn is 0 or NULL.
                Dim vouchers As VZaiShiwakeDenpyoData = New ZaiFw2VShiwakeDenpyoDac().SelectInfoFw2DenpyoDateDeleteKbn(
                    jimushoID, naibuID, periods(start).KikanFrom, periods(periods.Count - 1).KikanTo, True, 0, 0, con, trans, dataVersion)
                Dim dac As New ZaiFw2ZandakaDac()
                For i As Integer = start To periods.Count - 1
                    Dim period As CZaiTsukisuData.C_ZaiTsukisuRow = periods(i)
                    ' The delete and the inserts of a period run in the same transaction, so a
                    ' failure later undoes the delete too.
                    dac.DeletePeriod(con, trans, jimushoID, naibuID, period.KiKbn, period.Tsukisu)
                    ' Key "kamoku/hojo" -> {debit total, credit total}.
                    Dim totals As New SortedDictionary(Of String, Decimal())
                    ' Each period rescans the whole voucher set and keeps only its own dates, so
                    ' the work grows with periods times vouchers.
                    For Each v As VZaiShiwakeDenpyoData.V_ZaiShiwakeDenpyoRow In vouchers.V_ZaiShiwakeDenpyo
                        Dim d As Date = CDate(v.NDenpyoDate)
                        ' The upper bound is the day after KikanTo, so a voucher dated any time on
                        ' the period's last day still counts.
                        If d < period.KikanFrom OrElse d >= period.KikanTo.AddDays(1) Then Continue For
                        ' Debit amounts go to index 0 and credit amounts to index 1. For example,
                        ' debit 10/0 of 500 and credit 20/3 of 500 give "10/0" {500, 0} and "20/3"
                        ' {0, 500}.
                        AddTotal(totals, v.NKariKamokuNaibuID, v.NKariHojoNaibuID, 0, NDec(v.NKariKingaku))
                        AddTotal(totals, v.NKashiKamokuNaibuID, v.NKashiHojoNaibuID, 1, NDec(v.NKashiKingaku))
                    Next
                    ' SortedDictionary yields keys in string order, so "10/0" is inserted before
                    ' "2/0".
                    For Each pair As KeyValuePair(Of String, Decimal()) In totals
                        ' The key splits back into account and sub-account, the two parts AddTotal
                        ' joined.
                        Dim ids As String() = pair.Key.Split("/"c)
                        dac.Insert(con, trans, jimushoID, naibuID, period.KiKbn, period.Tsukisu, CInt(ids(0)), CInt(ids(1)),
                                   pair.Value(0), pair.Value(1), If(userContext.User Is Nothing, Nothing, userContext.User.UserID))
                    Next
                Next
                ' Commits only the transaction it opened. A caller's transaction is left for the
                ' caller to commit.
                If ownCon IsNot Nothing Then trans.Commit()
            Catch
                ' Rolls back only its own transaction, then rethrows so the caller still sees the
                ' failure.
                If ownCon IsNot Nothing Then trans.Rollback()
                Throw
            Finally
                ' Disposes the owned connection whether the work committed or failed.
                If ownCon IsNot Nothing Then ownCon.Dispose()
            End Try
        End Sub

        Private Shared Sub AddTotal(ByVal totals As SortedDictionary(Of String, Decimal()), ByVal kamoku As Object, ByVal hojo As Object,
                                    ByVal side As Integer, ByVal amount As Decimal)
            ' A side without an account adds nothing, so a one-sided voucher touches only its
            ' other side's total.
            If kamoku Is Nothing OrElse IsDBNull(kamoku) Then Return
            Dim key As String = NInt(kamoku) & "/" & NInt(hojo)
            ' The first amount for a key creates its {debit, credit} pair at zero.
            If Not totals.ContainsKey(key) Then totals.Add(key, New Decimal() {0D, 0D})
            totals(key)(side) += amount
        End Sub

    End Class

End Namespace
