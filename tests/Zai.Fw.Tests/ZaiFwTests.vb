Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Zai.Fw.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Zai.Fw2.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw2.Data
Imports Xunit

''' <summary>The Zai masters, months and checks on rows of an office of their own (client-years 9001, 9002: April to March).</summary>
Public Class ZaiFwTests

    ''' <summary>
    ''' Setup deletes rows by this JimushoID, and every row the tests insert carries it, so each run
    ''' clears what the last one left without touching rows of other offices.
    ''' </summary>
    Private Const Office As String = "TestH12"
    ''' <summary>
    ''' Setup empties the office's rows from each of these tables before a test inserts its own. A
    ''' table that a test writes to must be listed here, or its rows from an earlier run would stay
    ''' and change the counts.
    ''' </summary>
    Private Shared ReadOnly Tables As String() = {"M_ZaiKanjoKamoku", "M_ZaiHojoKamoku", "M_CmmZaiKomonsakiBumonInfo", "M_ZaiShiwakeDenpyo", "M_ZaiZandaka"}

    ''' <summary>
    ''' The client's year runs from 1 April 2024 to 31 March 2025. The month tests depend on these
    ''' bounds, so that month 4 comes first and month 2 falls in 2025.
    ''' </summary>
    Private Shared Function Context(ByVal naibuID As Integer) As UserContextData
        Dim ctx As New UserContextData With {.JimushoID = Office}
        ctx.User.UserID = "h12"
        ctx.Komonsaki.NaibuID = naibuID
        ctx.Komonsaki.FromJigyoNendo = #4/1/2024#
        ctx.Komonsaki.ToJigyoNendo = #3/31/2025#
        Return ctx
    End Function

    ''' <summary>Clears the office's rows, then runs the statements (values as @0, @1, ...).</summary>
    Private Shared Sub Setup(ByVal ParamArray statements As Object()())
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            ' All deletes run before any insert, on the same open connection.
            For Each t As String In Tables
                Run(con, "DELETE FROM " & t & " WHERE JimushoID = @0", Office)
            Next
            For Each s As Object() In statements
                ' Index 0 holds the SQL and the rest are its values. Skip(1) shifts the values so
                ' that the one at index 1 binds to @0. For example, {"... @0 ...", Office} binds
                ' Office to @0.
                Run(con, CStr(s(0)), s.Skip(1).ToArray())
            Next
        End Using
    End Sub

    Private Shared Function Run(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using cmd As New SqlCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Kamoku(ByVal naibuID As Integer, ByVal kamokuNaibuID As Integer, ByVal name As String, ByVal yosoKbn As Integer, ByVal role As Object) As Object()
        ' @2 fills both KamokuNaibuID and SortNumber, so accounts sort by their own ID. A Nothing
        ' role is passed as DBNull, so YosoShikibetsuID is stored as NULL.
        Return New Object() {"INSERT INTO M_ZaiKanjoKamoku (JimushoID, NaibuID, KamokuNaibuID, KamokuName, YosoKbn, YosoShikibetsuID, SortNumber) VALUES (@0, @1, @2, @3, @4, @5, @2)",
                             Office, naibuID, kamokuNaibuID, name, yosoKbn, If(role, DBNull.Value)}
    End Function

    Private Shared Function Denpyo(ByVal serial As Integer, ByVal day As Date, ByVal deleteKbn As Integer, ByVal kari As Integer, ByVal kashi As Integer, ByVal amount As Decimal) As Object()
        ' Every voucher belongs to client 9001 and has no sub-accounts. @1 serves as both
        ' SerialNumber and DenpyoNumber, and @6 puts the same amount on the debit (Kari) and
        ' credit (Kashi) sides.
        Return New Object() {"INSERT INTO M_ZaiShiwakeDenpyo (JimushoID, NaibuID, SerialNumber, DeleteKbn, DenpyoDate, DenpyoNumber, KariKamokuNaibuID, KariHojoNaibuID, KariKingaku, KashiKamokuNaibuID, KashiHojoNaibuID, KashiKingaku) VALUES (@0, 9001, @1, @2, @3, @1, @4, 0, @6, @5, 0, @6)",
                             Office, serial, deleteKbn, day, kari, kashi, amount}
    End Function

    <Fact>
    Public Sub GatewaysReadTheMastersOfTheContextsClientOnly()
        ' Client 9002 also has a ShokuchiKanjo account, so a role lookup that leaked across
        ' clients would return two rows instead of one.
        Setup(Kamoku(9001, 1, "現金", 100, Nothing), Kamoku(9001, 2, "諸口", 900, "ShokuchiKanjo"), Kamoku(9002, 1, "他社現金", 100, "ShokuchiKanjo"),
              {"INSERT INTO M_ZaiHojoKamoku (JimushoID, NaibuID, KamokuNaibuID, HojoNaibuID, HojoCode, HojoName) VALUES (@0, 9001, 1, 1, 'A1', '本店')", Office},
              {"INSERT INTO M_CmmZaiKomonsakiBumonInfo (JimushoID, NaibuID, BumonNaibuID, BumonCode, BumonName, KyotsuhiBumon, SortNumber) VALUES (@0, 9001, 5, 'B5', '営業部', 0, 1)", Office})
        Dim ctx As UserContextData = Context(9001)

        Dim kanjo As ZaiKanjoKamokuData = New ZaiFwKanjoKamokuLogicGW().GetKanjoKamoku(ctx)
        Assert.Equal({"現金", "諸口"}, kanjo.M_ZaiKanjoKamoku.Cast(Of ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow)().Select(Function(r) r.KamokuName).ToArray())
        Dim shokuchi As ZaiKanjoKamokuData = New ZaiFwKanjoKamokuLogicGW().GetKamokuDataByYosoShikibetsuID(ctx, "ShokuchiKanjo")
        Assert.Equal(1, shokuchi.M_ZaiKanjoKamoku.Count)
        Assert.Equal(2, shokuchi.M_ZaiKanjoKamoku(0).KamokuNaibuID)

        ' The auto-entry adds the blank sub-account of an account to the set it read and takes the changes.
        Dim hojo As ZaiHojoKamokuData = New ZaiFwHojoKamokuLogicGW().GetHojoKamoku(ctx)
        Assert.Equal("A1", hojo.M_ZaiHojoKamoku(0).HojoCode)
        ' The test expects the rows it read to carry no pending changes. That way GetChanges
        ' yields only this added row, and Single finds KamokuNaibuID 2.
        Dim blank As ZaiHojoKamokuData.M_ZaiHojoKamokuRow = hojo.M_ZaiHojoKamoku.NewM_ZaiHojoKamokuRow()
        blank.NJimushoID = Office
        blank.NNaibuID = 9001
        blank.NKamokuNaibuID = 2
        blank.NHojoNaibuID = 0
        blank.NHojoName = "補助ｺｰﾄﾞ指定なし"
        blank.NZeirituKbn = "0"
        hojo.M_ZaiHojoKamoku.AddM_ZaiHojoKamokuRow(blank)
        Dim changes As DataTable = hojo.M_ZaiHojoKamoku.GetChanges(DataRowState.Added Or DataRowState.Modified)
        Assert.Equal(2, CInt(changes.Rows.Cast(Of DataRow)().Single()("KamokuNaibuID")))

        Dim bumon As CmmZaiKomonsakiBumonInfoData = New ZaiFwBumonLogicGW().GetKomonsakiBumonInfo(ctx)
        Assert.Equal("営業部", bumon.M_CmmZaiKomonsakiBumonInfo(0).BumonName)
        ' Client 9002 has no department rows, so its context reads none, even though 9001 has one.
        Assert.Equal(0, New ZaiFwBumonLogicGW().GetKomonsakiBumonInfo(Context(9002)).M_CmmZaiKomonsakiBumonInfo.Count)
    End Sub

    <Fact>
    Public Sub MonthsOfTheYearAndTheThreeAfterKnowWhereVouchersWereEntered()
        Setup(Denpyo(1, #5/10/2024#, 0, 1, 2, 1000D), Denpyo(2, #6/10/2024#, 1, 1, 2, 500D))
        Dim logic As New ZaiFwTsukisuCalcLogic()
        Dim months As CZaiTsukisuData.C_ZaiTsukisuDataTable = logic.GetTsukiInfo(Context(9001), 1).C_ZaiTsukisu

        ' The 15 rows are the twelve months of the year followed by the three months after it.
        Assert.Equal(15, months.Count)
        ' Row 0 is April (count 1, KiKbn 1) and row 11 is March (count 12). Row 14 is June with
        ' count 3 and KiKbn 0, so the months after the year restart their count at 1 under KiKbn
        ' 0.
        Assert.Equal({4, 1, 1}, {months(0).Tsuki, months(0).Tsukisu, months(0).KiKbn})
        Assert.Equal({3, 12, 1}, {months(11).Tsuki, months(11).Tsukisu, months(11).KiKbn})
        Assert.Equal({6, 3, 0}, {months(14).Tsuki, months(14).Tsukisu, months(14).KiKbn})
        ' May has a voucher; June's only voucher is deleted.
        Assert.True(months(1).ShiwakeInputUmu)
        ' Row 2 is June, and its only voucher (serial 2) has DeleteKbn 1.
        Assert.False(months(2).ShiwakeInputUmu)
        ' The last argument is the calendar month (5 is May), where serial 1 is a live voucher.
        Assert.True(logic.HasShiwakeTsukiInputCheck(Context(9001), 1, 5))
        ' February lies in the following calendar year.
        Assert.Equal(#2/1/2025#, logic.GetTsukiFromDate(Context(9001), 1, 2))
        ' February comes after the April start, so it falls in 2025. Its last day is the 28th
        ' because 2025 is not a leap year.
        Assert.Equal(#2/28/2025#, logic.GetTsukiToDate(Context(9001), 1, 2))
    End Sub

    <Fact>
    Public Sub BalanceRecalculationTotalsTheVouchersThatAreNotDeleted()
        Setup(Denpyo(1, #5/10/2024#, 0, 1, 2, 1000D), Denpyo(2, #5/20/2024#, 0, 1, 3, 300D), Denpyo(3, #5/25/2024#, 1, 1, 2, 9999D))
        ' Serial 3 has DeleteKbn 1, so its 9999 is expected to be left out of every total.
        Call New ZaiFw2ZandakaCalcLogic().ZandakaCalc(Context(9001), 4, Nothing, Nothing, 0)

        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            ' Tsukisu 2 is May. Account 1 is debited by serials 1 and 2, so the total is 1000 +
            ' 300 = 1300. Account 2 is credited only by serial 1, which gives 1000.
            Dim kari As Object = Run(con, "SELECT KariKingaku FROM M_ZaiZandaka WHERE JimushoID = @0 AND NaibuID = 9001 AND KiKbn = 1 AND Tsukisu = 2 AND KamokuNaibuID = 1", Office)
            Dim kashi As Object = Run(con, "SELECT KashiKingaku FROM M_ZaiZandaka WHERE JimushoID = @0 AND NaibuID = 9001 AND KiKbn = 1 AND Tsukisu = 2 AND KamokuNaibuID = 2", Office)
            Assert.Equal(1300D, CDec(kari))
            Assert.Equal(1000D, CDec(kashi))
        End Using
    End Sub

    <Fact>
    Public Sub TaxCheckFlagsAClassTheClientDoesNotHaveOrDoesNotUse()
        Dim input As New ZaiFw2ShiwakeKazeiKbnErrCheckInputData With {
            .CShiwakeDs = New ZaiShiwakeDenpyoData(), .KazeiKbnDs = New ZaiKazeiKbnData(),
            .KazeiKbnSetteiDs = New ZaiKazeiKbnSetteiData(), .ZeiritsuDs = New ZaiZeiritsuData()}
        ' The typed sets' first tables get plain columns here. The client has classes 10 and 20,
        ' and only 20 has a setting row, with ShiyoKbn 0.
        input.KazeiKbnDs.Tables(0).Columns.Add("KazeiKbn", GetType(Integer))
        input.KazeiKbnDs.Tables(0).Rows.Add(10)
        input.KazeiKbnDs.Tables(0).Rows.Add(20)
        input.KazeiKbnSetteiDs.Tables(0).Columns.Add("KazeiKbn", GetType(Integer))
        input.KazeiKbnSetteiDs.Tables(0).Columns.Add("ShiyoKbn", GetType(Integer))
        input.KazeiKbnSetteiDs.Tables(0).Rows.Add(20, 0)
        input.ZeiritsuDs.Tables(0).Columns.Add("ZeiritsuKbn", GetType(Integer))
        ' Each call clears the vouchers and adds one row with the given credit-side tax class, so
        ' the check judges exactly that one voucher.
        Dim check As Func(Of Object, Integer) =
            Function(kazeiKbn)
                input.CShiwakeDs.M_ZaiShiwakeDenpyo.Clear()
                Dim row As ZaiShiwakeDenpyoData.M_ZaiShiwakeDenpyoRow = input.CShiwakeDs.M_ZaiShiwakeDenpyo.NewM_ZaiShiwakeDenpyoRow()
                row.NKashiKazeiKbn = kazeiKbn
                input.CShiwakeDs.M_ZaiShiwakeDenpyo.AddM_ZaiShiwakeDenpyoRow(row)
                Return New ZaiFw2ShohizeiKbnLogic().IsShiwakeKazeiKbnError(Context(9001), input)
            End Function

        ' Class 10 exists and has no setting row, so it passes.
        Assert.Equal(ZaiFw2ShohizeiKbnLogic.ErrNone, check(10))
        ' Class 30 is not among the client's classes.
        Assert.Equal(ZaiFw2ShohizeiKbnLogic.ErrKazeiKbn, check(30))
        ' Class 20 exists, but its setting row has ShiyoKbn 0.
        Assert.Equal(ZaiFw2ShohizeiKbnLogic.ErrKazeiKbnSettei, check(20))
        input.ShiwakeKazeiCheckLevelKbn = "0"
        ' With the check level set to "0", the unknown class 30 is no longer flagged.
        Assert.Equal(ZaiFw2ShohizeiKbnLogic.ErrNone, check(30))
    End Sub

End Class
