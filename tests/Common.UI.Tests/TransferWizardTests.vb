Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' The fiscal-year rollover wizard (frmCmmTransferWizard) of office TestH64W, not shown: its client
''' list of several clients, built as the wizard builds it on the year-end adjustment step.
''' </summary>
Public Class TransferWizardTests

    Private Const Office As String = "TestH64W"

    <Fact>
    Public Sub ASubsystemTickedAfterTheListOfSeveralClientsShowsNoOtherSubsystemsNextYear()
        Using wizard As New frmCmmTransferWizard With {.UserContext = AdminContext(Office)}
            Dim panel As New TransferShijiNencho()
            Find(wizard, "pnlWizard").Controls.Add(panel)
            ' Year-end adjustment ticked, payment records not.
            DirectCast(Find(wizard, "chkNen"), CheckBox).Checked = True
            Dim holder As New TransferShijiDataHolder With {
                .KomonsakiList = {New KomonsakiSelectData With {.NaibuID = 6401, .Name = "一"}, New KomonsakiSelectData With {.NaibuID = 6402, .Name = "二"}},
                .ShoriKbnCollectionList = {Years(6401), Years(6402)}}
            wizard.DataHolder = holder
            GetType(frmCmmTransferWizard).GetField("m_Kbn", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(wizard, "N")
            Handler(wizard, "SetKomonInfoData", "N")
            Dim sheet = DirectCast(Find(wizard, "Sheet1"), GrapeCity.Win.ElTabelle.Sheet)
            ' The first client's payment records: this year over "－".
            Dim shown As String = sheet(4, 0).Text
            ' The user ticks payment records: its next year was not worked out, and the cell keeps
            ' "－" as the list of one client does, not the year-end adjustment's next year.
            Handler(wizard, "m_wizard_CheckChange", "Hcs", True)
            Assert.EndsWith("－", shown)
            Assert.Equal(shown, sheet(4, 0).Text)
        End Using
    End Sub

    ''' <summary>A client in use in the year-end adjustment for 2024 and in the payment records for 2023.</summary>
    Private Shared Function Years(ByVal naibuID As Integer) As ShoriKbnCollection
        Dim c As New ShoriKbnCollection()
        c.Add(New ShoriKbnData With {.SubSystemID = "Zai", .NaibuID = naibuID})
        c.Add(New ShoriKbnData With {.SubSystemID = "Nen", .NaibuID = naibuID, .SubSystemUseFlg = True, .FromJigyoNendo = New Date(2024, 1, 1), .ToJigyoNendo = New Date(2024, 12, 31)})
        c.Add(New ShoriKbnData With {.SubSystemID = "Hcs", .NaibuID = naibuID, .SubSystemUseFlg = True, .FromJigyoNendo = New Date(2023, 1, 1), .ToJigyoNendo = New Date(2023, 12, 31)})
        Return c
    End Function

End Class
