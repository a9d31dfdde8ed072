Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>The start as far as the top menu: sign-in from M_FwkUser (office TestH17), then frmCmmTopMenu and ShowTopMenu.</summary>
Public Class StartTests

    Private Const Office As String = "TestH17"

    Private Shared Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using con As New SqlConnection(ServerConfiguration.Instance.ConnectionString("Pap05DB")), cmd As New SqlCommand(sql, con)
            con.Open()
            cmd.Parameters.AddWithValue("@Office", Office)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub TheSettingsUserSignsInAndTheTopMenuOpensWithShowTopMenuRaised()
        Scalar("DELETE FROM M_FwkUser WHERE JimushoID = @Office")
        Scalar("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg, LastUpdateTime) " &
               "VALUES (@Office, 'u17', N'利用者', 1, 1, 1, 1, GETDATE())")
        Assert.Null(Program.SignIn(Office, "nobody"))
        Dim ctx = Program.SignIn(Office, "u17")
        Assert.True(ctx.User.IsKomonsakiUser)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM T_FwkLoginUser WHERE JimushoID = @Office AND UserID = 'u17' AND TerminalGuid = @p0",
                                    LoginController.Instance.TerminalGuid)))

        Dim raised As Boolean = False
        Dim handler As Framework.UI.Pap05Main.ShowTopMenuEventHandler = Sub() raised = True
        AddHandler Framework.UI.Pap05Main.ShowTopMenu, handler
        Try
            Dim top As FormBase = DirectCast(Program.ShowTopMenu(ctx), FormBase)
            Assert.Equal("frmCmmTopMenu", top.GetType().Name)
            Assert.Equal("u17", top.UserContext.User.UserID)
            Assert.True(raised)
            top.Close()
        Finally
            RemoveHandler Framework.UI.Pap05Main.ShowTopMenu, handler
            AccessController.Instance.SetLogOffInfo(ctx)
        End Try
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM T_FwkLoginUser WHERE JimushoID = @Office")))
    End Sub

    ''' <summary>--open: the screen has an owner, as from a menu (frmCmmTodokedeRenkei's Load centres on Me.Owner).</summary>
    <Fact>
    Public Sub AScreenOpenedByItsIDIsOwnedAsFromAMenu()
        Dim ctx As New Framework.Data.UserContextData With {.JimushoID = Office}
        ctx.User.UserID = "u17"
        Dim frm As Form = Program.OpenForm("frmCmmZeirishihoDialogue", ctx)
        Try
            Assert.NotNull(frm.Owner)
        Finally
            frm.Owner.Close()
        End Try
    End Sub

End Class
