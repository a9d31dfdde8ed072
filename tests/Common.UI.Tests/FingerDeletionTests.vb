Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit


''' <summary>
''' Office TestH34P: the own password screen, opened as the system settings menu opens it, for a
''' user whose finger is registered for the vein sign-in.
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

End Class
