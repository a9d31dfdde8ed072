Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit


''' <summary>
''' Office TestH32: the top menu's new-client button against the office's licences, and the 33-2
''' dialogue of the cloud edition, whose template comes from the cloud service (stubs/WebServices,
''' data/cloud/files). Each message box is closed, its text kept.
''' </summary>
Public Class LicenceAndCloudTests

    ''' <summary>
    ''' Every row these tests delete or insert is keyed by this office, so ClientLicenceOfTwo clears
    ''' only this office's data.
    ''' </summary>
    Private Const Office As String = "TestH32"

    <Fact>
    Public Sub NewClientIsRefusedAtTheClientLicenceOrTheTenClientEditionsLimit()
        ' Two clients against a licence count of two puts the office at its limit, so the first
        ' click is refused with the low-price model's message.
        ClientLicenceOfTwo()
        Clients(1, 2)
        Dim shown As New List(Of String)
        Using menu As New frmCmmTopMenu With {.UserContext = AdminContext(Office)}
            ' Handler calls the private click handler by reflection with no sender, and Boxes
            ' collects the refusal's text and closes the box.
            shown.AddRange(Boxes(Sub() Handler(menu, "btnKomonsakiNew_Click", Nothing, EventArgs.Empty)))
            ' The edition's option licence: its own limit stands in place of the client licence's.
            Exec("INSERT INTO M_CmmOptionLicenceInfo (JimushoID, SubSystemID, OptionLicenceID, ToKigen) VALUES (@p0, 'Cmm', 'Gentei10', @p1)", Office, Date.Today.AddYears(1))
            ' This adds clients 3 to 11, which is nine more and eleven in all. With the option
            ' licence in force, the second click is refused by the ten-client edition's message
            ' instead.
            Clients(3, 11)
            shown.AddRange(Boxes(Sub() Handler(menu, "btnKomonsakiNew_Click", Nothing, EventArgs.Empty)))
        End Using
        Assert.Equal({"低価格モデルのため、2社以上は作成できません。", "顧問先(企業)10社限定版のため、12社以上は作成できません。"}, shown.ToArray())
    End Sub

    <Fact>
    Public Sub AClientRolledOverToItsNextYearTakesOneLicence()
        ClientLicenceOfTwo()
        Clients(1, 2)
        ' NaibuID 3299 names 3201, the first client Clients made, as its previous year and covers
        ' the following fiscal year. Three rows exist, yet the assertions expect the office to be
        ' at its limit of two, not over it.
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, ParentKbn, ZennenNaibuID, FromJigyoNendo, ToJigyoNendo) " &
             "VALUES (@p0, 3299, '32001', '32001', 0, 1, 3201, '2025-04-01', '2026-03-31')", Office)
        Dim result As RestrictionResultData = AccessController.Instance.CheckRestriction(AdminContext(Office))
        Assert.True(result.isMax)
        Assert.False(result.isOver)
    End Sub

    <Fact>
    Public Sub TheCloudEditionsZeirishihoTemplateIsDownloadedIntoTheClientsFolder()
        Pap05Main.Program.ImportRegistry(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Dim export As String = Path.Combine(Path.GetTempPath(), "TestH32-export")
        ' The folder is removed first so that the file read at the end can only come from this
        ' run.
        If Directory.Exists(export) Then Directory.Delete(export, True)
        Exec("DELETE FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, ExportFolderPath) VALUES (@p0, @p1)", Office, export)
        Dim c As UserContextData = AdminContext(Office)
        ' The client code becomes the subfolder the template is written into, as the path read at
        ' the end shows.
        c.Komonsaki.KomonsakiID = "32001"
        ' CloudKbn 1 selects the cloud edition. The Finally block blanks it so that later tests do
        ' not run in cloud mode.
        RegUtil.SaveSettingString("CloudKbn", "1", "SystemInfo")
        Try
            Using dialogue As New frmCmmZeirishihoDialogue With {.UserContext = c}
                Assert.Empty(Boxes(Sub() Handler(dialogue, "btnZeirishiho1_Click", Nothing, EventArgs.Empty)))
                Assert.Equal(DialogResult.OK, dialogue.DialogResult)
            End Using
        Finally
            RegUtil.SaveSettingString("CloudKbn", "", "SystemInfo")
        End Try
        Assert.StartsWith("税理士法第33条の2第1項", File.ReadAllText(Path.Combine(export, "32001", "税理士法第33の2第1項の添付書面.doc")))
    End Sub

    ''' <summary>Runs the action, closing each message box it shows; the boxes' texts.</summary>
    Private Shared Function Boxes(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while a modal box runs
        ' its own message loop. Each tick closes at most one box, the first one found.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim box As frmFwkMessageInfo = Application.OpenForms.OfType(Of frmFwkMessageInfo)().FirstOrDefault()
                                       If box Is Nothing Then Return
                                       texts.Add(box.MessageText)
                                       box.DialogResult = DialogResult.OK
                                   End Sub
            timer.Start()
            ' The timer is disposed at End Using, once the action returns, so this timer answers
            ' no box shown after that.
            action()
        End Using
        Return texts
    End Function

    ''' <summary>The office holds no clients and no option licence; its client licence allows two clients.</summary>
    Private Shared Sub ClientLicenceOfTwo()
        ' This clears option licences and clients so that counts start at zero. It also replaces
        ' the Cmm control row with one whose LicenseCount is 2.
        For Each table As String In {"M_CmmOptionLicenceInfo", "M_CmmKomonsakiInfo", "M_FwkSystemControl"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, LicenseCount) VALUES (@p0, 'Cmm', 2)", Office)
    End Sub

    Private Shared Sub Clients(ByVal first As Integer, ByVal last As Integer)
        For n As Integer = first To last
            ' n runs from first to last inclusive. For example, n = 3 gives NaibuID 3203 and code
            ' "32003" from n.ToString("000"), which is also used as the name, in the 2024-04-01 to
            ' 2025-03-31 year.
            Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, ParentKbn, FromJigyoNendo, ToJigyoNendo) " &
                 "VALUES (@p0, @p1, @p2, @p2, 0, 1, '2024-04-01', '2025-03-31')", Office, 3200 + n, "32" & n.ToString("000"))
        Next
    End Sub

End Class
