Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Xunit

''' <summary>The fiscal-year rollover of several subsystems of one client, as the wizard runs it.</summary>
Public Class TransferOneYearTests

    Public Sub New()
        Db.Reset()
    End Sub

    ' Finance and corporate tax ticked together go into one new year (not a year each).
    <Fact>
    Public Sub TwoSubsystemsGoIntoOneNewYear()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Dim shoriKbn As New ShoriKbnCollection
        For Each ss As String In New String() {"Zai", "Hts"}
            Db.ShoriKbn(1101, ss, True, False, #4/1/2023#, #3/31/2024#, 2026)
            shoriKbn.Add(New ShoriKbnData With {.SubSystemID = ss, .NaibuID = 1101, .DataVersion = 2026, .SubSystemUseFlg = True})
        Next
        Dim ctx As UserContextData = Db.Ctx(1101)
        ctx.SubSystemID = "Cmm"
        ctx.Komonsaki.BusinessKbn = "H"
        Dim data As New TransferData With {.TransferSubSystem = "11".PadRight(18, "0"c), .TransferKomonsakiShoriKbnList = shoriKbn,
            .TransferKomonsaki = New KomonsakiSelectData With {.NaibuID = 1101, .KomonsakiID = "11011", .Name = "顧問先11011"}}

        Assert.Equal(0, New CmmTransferControllLogicGW().ExecTransfer(ctx, data).Code)

        Assert.Equal(2, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)))
        Dim newID As Integer = CInt(Db.Exec("SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0 AND ZennenNaibuID = 1101", Office))
        Assert.Equal(2, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = @p1 AND ToJigyoNendo = @p2", Office, newID, #3/31/2025#)))
    End Sub

End Class
