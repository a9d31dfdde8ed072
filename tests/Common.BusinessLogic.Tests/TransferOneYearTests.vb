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
        ' The flag string is "110000000000000000", eighteen characters whose leading two 1s match
        ' the two subsystems in the list; the second test passes one 1 for its one subsystem.
        Dim data As New TransferData With {.TransferSubSystem = "11".PadRight(18, "0"c), .TransferKomonsakiShoriKbnList = shoriKbn,
            .TransferKomonsaki = New KomonsakiSelectData With {.NaibuID = 1101, .KomonsakiID = "11011", .Name = "顧問先11011"}}

        ' A result Code of 0 is what the test takes as a successful rollover.
        Assert.Equal(0, New CmmTransferControllLogicGW().ExecTransfer(ctx, data).Code)

        ' The office should then hold two clients, 1101 and the one created for the new year; a
        ' new year per subsystem would make three.
        Assert.Equal(2, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)))
        ' The new client is found through ZennenNaibuID, which points back to 1101.
        Dim newID As Integer = CInt(Db.Exec("SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0 AND ZennenNaibuID = 1101", Office))
        ' Both subsystems' rows of the new client end on 3/31/2025, one year past the old
        ' 3/31/2024.
        Assert.Equal(2, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = @p1 AND ToJigyoNendo = @p2", Office, newID, #3/31/2025#)))
    End Sub

    ' A user's print settings of the same report item in this office and another office leave the rollover to run.
    <Fact>
    Public Sub PrintSettingsOfTheSameUserInAnotherOfficeLeaveTheRolloverToRun()
        Db.Client(1102, "11021", #4/1/2023#, #3/31/2024#)
        Db.ShoriKbn(1102, "Zai", True, False, #4/1/2023#, #3/31/2024#, 2026)
        Dim shoriKbn As New ShoriKbnCollection
        shoriKbn.Add(New ShoriKbnData With {.SubSystemID = "Zai", .NaibuID = 1102, .DataVersion = 2026, .SubSystemUseFlg = True})
        Dim ctx As UserContextData = Db.Ctx(1102)
        ctx.SubSystemID = "Cmm"
        ctx.Komonsaki.BusinessKbn = "H"
        Dim data As New TransferData With {.TransferSubSystem = "1".PadRight(18, "0"c), .TransferKomonsakiShoriKbnList = shoriKbn,
            .TransferKomonsaki = New KomonsakiSelectData With {.NaibuID = 1102, .KomonsakiID = "11021", .Name = "顧問先11021"}}
        ' Both inserts share user, class, year and item and differ only in JimushoID.
        Const Setting As String = "INSERT INTO M_FwkPrintItemSettingUser (JimushoID, UserID, ClassName, JigyoNendo, ItemID) VALUES (@p0, @p1, 'H11Report', 2023, 'Item1')"
        ' Rows left by an earlier failed run are cleared first so they cannot add to the two
        ' inserted here.
        Db.Exec("DELETE FROM M_FwkPrintItemSettingUser WHERE ClassName = 'H11Report'")
        Db.Exec(Setting, Office, User)
        ' Appending "b" gives a second office ID for the same user.
        Db.Exec(Setting, Office & "b", User)
        Try
            Assert.Equal(0, New CmmTransferControllLogicGW().ExecTransfer(ctx, data).Code)
        Finally
            ' Runs even when the assert fails, so later tests never see these settings.
            Db.Exec("DELETE FROM M_FwkPrintItemSettingUser WHERE ClassName = 'H11Report'")
        End Try
    End Sub

End Class
