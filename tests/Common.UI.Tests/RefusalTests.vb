Imports Jalnorex.Ixvorio.Framework.Data
Imports Xunit

''' <summary>
''' The refusals the menus and settings screens act on: a client deleted under the menu, and the
''' office lock that one user's settings screen holds against another.
''' </summary>
Public Class RefusalTests

    Private Const Office As String = "TestH16"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with this office's clients
    ''' and locks removed.
    ''' </summary>
    Public Sub New()
        Exec("DELETE FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM T_FwkExclusion WHERE JimushoID = @p0", Office)
    End Sub

    <Fact>
    Public Sub ADeletedClientIsRefused()
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, FromJigyoNendo, ToJigyoNendo, ParentKbn) " &
             "VALUES (@p0, 1601, '16001', N'顧問先16001', 0, '2024-04-01', '2025-03-31', 1)", Office)

        ' Client 1601 exists, so the result is False. Client 1602 has no row, so the result is
        ' True, which the menus act on as a deleted client.
        Assert.False(CommonUIUtil.isKomonsakiDelete(Ctx("u1", 1601), True))
        Assert.True(CommonUIUtil.isKomonsakiDelete(Ctx("u1", 1602), True))
    End Sub

    <Fact>
    Public Sub TheOfficeLockRefusesAnotherUserUntilReleased()
        Dim first As ExclusionResultData.ExclusionParameters = Params("u1")
        Dim second As ExclusionResultData.ExclusionParameters = Params("u2")

        ' u1 takes the office-level UstM lock. u2, asking for the same function, is refused while
        ' that lock is held.
        Assert.True(CommonExclusionUtil.JimushoExclusionAdd(Ctx("u1"), first, "UstM"))
        Assert.False(CommonExclusionUtil.JimushoExclusionAdd(Ctx("u2"), second, "UstM"))

        ' The release passes first, the same parameters and guid that took the lock, and
        ' afterwards u2 succeeds.
        CommonExclusionUtil.ExclusionDelOptFalse(Ctx("u1"), first)
        Assert.True(CommonExclusionUtil.JimushoExclusionAdd(Ctx("u2"), second, "UstM"))
    End Sub

    ''' <summary>
    ''' NaibuID defaults to 0 when a test needs no client.
    ''' </summary>
    Private Shared Function Ctx(ByVal userID As String, Optional ByVal naibuID As Integer = 0) As UserContextData
        Dim c As New UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        c.User.UserID = userID
        c.Komonsaki.NaibuID = naibuID
        Return c
    End Function

    ''' <summary>The office-level lock parameters the permission screens build.</summary>
    Private Shared Function Params(ByVal userID As String) As ExclusionResultData.ExclusionParameters
        Dim p As ExclusionResultData.ExclusionParameters
        p.JimushoID = Office
        p.UserID = userID
        ' A fresh guid on each call keeps the two holders' locks apart.
        p.ExclusionGuid = Guid.NewGuid.ToString
        p.SubSystemID = "Cmm"
        p.DetailesFuncID = "UstM"
        Return p
    End Function

End Class
