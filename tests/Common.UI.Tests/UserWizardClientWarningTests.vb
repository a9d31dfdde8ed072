Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' Office TestH35K: the user wizard (frmCmmUserEntryWizard) edits client user k2. On the client page k2 is
''' ticked for client 35001, which client user k1 already uses: the warning names k1.
''' </summary>
Public Class UserWizardClientWarningTests

    Private Const Office As String = "TestH35K"

    <Fact>
    Public Sub TickingAClientOfAnotherClientUserNamesThatUser()
        For Each table As String In {"M_CmmKomonsakiInfo", "M_FwkUser", "T_FwkKomonsakiPermission"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, Kensakukey) VALUES (@p0, 3501, '35001', N'株式会社共用', N'きょうよう')", Office)
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, KomonsakiUserKbn, SortNumber) VALUES (@p0, 'k1', N'顧問一', 1, 1)", Office)
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, Password, KomonsakiUserKbn, SortNumber) VALUES (@p0, 'k2', N'顧問二', 'k2pass', 1, 2)", Office)
        Exec("INSERT INTO T_FwkKomonsakiPermission (JimushoID, KomonsakiID, UserID) VALUES (@p0, '35001', 'k1')", Office)
        Dim shown As New List(Of String)
        Using timer As Timer = AnswerYes(shown)
            Using wizard As New frmCmmUserEntryWizard With {.UserContext = AdminContext(Office), .IsUpdate = True, .UserID = "k2"}
                wizard.Show()
                wizard.MoveNext()
                Dim clients As JalnorexSheetEx = DirectCast(Find(wizard.CurrentPage, "shtKomonsakiList"), JalnorexSheetEx)
                ' A click on the row's box: the grid's cell takes the new value, as Mono's grid commits it.
                clients.ActivePosition = New GrapeCity.Win.ElTabelle.Position(2, 0)
                DirectCast(clients.Controls(0), DataGridView).Rows(0).Cells(2).Value = True
                wizard.Close()
            End Using
        End Using
        Assert.Contains(shown, Function(text) text.Contains("顧問先No.:35001") AndAlso text.Contains("ユーザID :k1　顧問一"))
    End Sub

End Class
