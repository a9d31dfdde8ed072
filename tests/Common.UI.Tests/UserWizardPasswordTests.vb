Imports Xunit

''' <summary>The user wizard (frmCmmUserEntryWizard) opened to edit a user of office TestH67.</summary>
Public Class UserWizardPasswordTests

    Private Const Office As String = "TestH67"

    ' The wizard's user page does not show the stored password; closing the wizard saves the edit and keeps it.
    <Fact>
    Public Sub TheWizardHidesThePasswordOfTheUserItEditsAndKeepsIt()
        Exec("DELETE FROM M_FwkUser WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, Password) VALUES (@p0, 'u67', N'利用者67', 'pw67')", Office)
        ' The wizard reads the registry settings that the start loads.
        Pap05Main.Program.ImportRegistry(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Using timer As Timer = AnswerYes(New List(Of String)),
              wizard As New frmCmmUserEntryWizard With {.UserContext = AdminContext(Office), .IsUpdate = True, .UserID = "u67"}
            wizard.Show()
            Assert.Equal("", Find(wizard.CurrentPage, "txtPassword").Text)
            Find(wizard.CurrentPage, "txtUserName").Text = "利用者68"
            wizard.Close()
        End Using
        Assert.Equal("利用者68 pw67", Scalar("SELECT UserName + ' ' + Password FROM M_FwkUser WHERE JimushoID = @p0 AND UserID = 'u67'", Office))
    End Sub

End Class
