Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' The fiscal-year rollover wizard (frmCmmTransferWizard) of office TestH64W, not shown: its client
''' list of several clients, built as the wizard builds it on the year-end adjustment step, and the
''' locks it keeps when clients picked on the client selection are held by another sign-in.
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

    <Fact>
    Public Sub ClientsOfTwoFamiliesDroppedForOthersLocksLeaveOnlyTheKeptClientLocked()
        Exec("DELETE FROM T_FwkExclusion WHERE JimushoID = @p0", Office)
        ' Another sign-in rolls over the two children.
        For Each child As Integer In {6412, 6415}
            Exec("INSERT INTO T_FwkExclusion (ExclusionGuid, JimushoID, UserID, NaibuID, SubSystemID, DetailesFuncID, TerminalGuid) VALUES (@p1, @p0, 'other', @p2, 'Cmm', 'SnkF', 'elsewhere')", Office, Guid.NewGuid().ToString(), child)
        Next
        Dim shown As New List(Of String)
        Using wizard As New frmCmmTransferWizard With {.UserContext = AdminContext(Office)}, boxes As Timer = AnswerYes(shown, DialogResult.OK), timer As New Timer With {.Interval = 100}
            ' Picked on the client selection: family 6411 (child 6412), the single client 6413 and
            ' family 6414 (child 6415).
            AddHandler timer.Tick, Sub()
                                       Dim selection = Application.OpenForms.OfType(Of frmCmmKomonsakiSelect)().FirstOrDefault()
                                       If selection Is Nothing Then Return
                                       timer.Stop()
                                       For Each c As Integer() In {({6411, 0}), ({6412, 6411}), ({6413, -1}), ({6414, 0}), ({6415, 6414})}
                                           Dim ctx As UserContextData = AdminContext(Office)
                                           ctx.Komonsaki.NaibuID = c(0)
                                           ctx.Komonsaki.KomonsakiID = CStr(c(0))
                                           selection.KomonsakiSelectCollection.Add(ctx)
                                           selection.KomonsakiGroupCollection.Add(New Common.Data.KomonsakiGroupData With {.NaibuID = c(0), .FukusuJigyoKbn = c(1) >= 0, .ParentKbn = c(1) = 0, .ParentNaibuID = Math.Max(c(1), 0)})
                                       Next
                                       selection.DialogResult = DialogResult.OK
                                   End Sub
            timer.Start()
            Handler(wizard, "CallKomonsakiSelect", "H", True)
            ' The client carried on keeps its lock and its share; the dropped families hold none.
            Dim held As String = "SELECT COUNT(*) FROM T_FwkExclusion WHERE JimushoID = @p0 AND UserID = 'admin'"
            Assert.Equal(2, CInt(Scalar(held, Office)))
            Assert.Equal(2, CInt(Scalar(held & " AND (NaibuID = 6413 OR DetailesFuncID = '6413')", Office)))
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
