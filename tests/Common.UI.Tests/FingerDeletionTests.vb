Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit


''' <summary>
''' Office TestH34P: the own password screen, opened as the system settings menu opens it, for a
''' user whose finger is registered for the vein sign-in, and for one whose password is checked.
''' </summary>
Public Class FingerDeletionTests

    Private Const Office As String = "TestH34P"

    ' 登録しない, then closing and answering はい to the question deletes the registered finger.
    <Fact>
    Public Sub AnsweringYesToTheDeletionQuestionDeletesTheFinger()
        For Each table As String In {"T_FwkExclusion", "T_FwkJomon", "M_FwkUser"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, AdminiPermission) VALUES (@p0, 'admin', N'管理者', 1)", Office)
        Exec("INSERT INTO T_FwkJomon (JimushoID, UserID, Informationfingerveins, Comments) VALUES (@p0, 'admin', 'finger-R2', N'右手人差し指')", Office)
        Dim asked As New List(Of String)
        Using opener As New FormBase With {.UserContext = AdminContext(Office)}, timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As frmFwkMessageInfo In Application.OpenForms.OfType(Of frmFwkMessageInfo)().ToArray()
                                           asked.Add(box.MessageText)
                                           DirectCast(Find(box, "btnYes"), Button).PerformClick()
                                       Next
                                   End Sub
            timer.Start()
            FormController.Instance.Open("frmCmmUserPasswordSettei", opener, Nothing)
            Dim frm As Form = FormController.Instance.OpenForms.Single(Function(f) f.Name = "frmCmmUserPasswordSettei")
            DirectCast(Find(frm, "optNoRegist"), RadioButton).Checked = True
            frm.Close()
        End Using
        Assert.Equal({"指情報がすべて削除されます。よろしいですか？"}, asked.ToArray())
        Assert.Equal("", Scalar("SELECT Informationfingerveins FROM T_FwkJomon WHERE JimushoID = @p0 AND UserID = 'admin'", Office))
    End Sub

    ' The old password and the confirmation are checked with their case: a wrong case is
    ' refused (answering はい cancels the change) and the stored password stays.
    <Theory>
    <InlineData("abc123", "Xyz789", "変更前パスワードが違います。")>
    <InlineData("Abc123", "xyz789", "変更後パスワードと確認用パスワードが異なります再度入力して下さい。")>
    Public Sub APasswordInTheWrongCaseIsRefused(ByVal previous As String, ByVal confirmation As String, ByVal refusal As String)
        For Each table As String In {"T_FwkExclusion", "T_FwkJomon", "M_FwkUser"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, Password, AdminiPermission) VALUES (@p0, 'admin', N'管理者', 'Abc123', 1)", Office)
        Dim asked As New List(Of String)
        Using opener As New FormBase With {.UserContext = AdminContext(Office)}, timer As Timer = AnswerYes(asked)
            FormController.Instance.Open("frmCmmUserPasswordSettei", opener, Nothing)
            Dim frm As Form = FormController.Instance.OpenForms.Single(Function(f) f.Name = "frmCmmUserPasswordSettei")
            Find(frm, "txtPreviousPassword").Text = previous
            Find(frm, "txtChangePassword").Text = "Xyz789"
            Find(frm, "txtPassword").Text = confirmation
            frm.Close()
        End Using
        Assert.Equal({refusal & vbCrLf & "変更を取り消して終了しますか？"}, asked.ToArray())
        Assert.Equal("Abc123", Scalar("SELECT Password FROM M_FwkUser WHERE JimushoID = @p0 AND UserID = 'admin'", Office))
    End Sub

End Class
