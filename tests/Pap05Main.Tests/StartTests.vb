Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>The start as far as the top menu: sign-in from M_FwkUser (office TestH17), then frmCmmTopMenu, ShowTopMenu and the side menu.</summary>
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
            ' The side menu opens beside it as the saved setting says (shown on a first start).
            Assert.Equal(LocalSettings.Instance.IsOpenSideMenu, SideMenuController.IsShowSideMenu)
            top.Close()
        Finally
            SideMenuController.CloseSideMenu()
            RemoveHandler Framework.UI.Pap05Main.ShowTopMenu, handler
            AccessController.Instance.SetLogOffInfo(ctx)
        End Try
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM T_FwkLoginUser WHERE JimushoID = @Office")))
    End Sub

    ''' <summary>F12 閉じる on the top menu closes it, as its close box does (the program ends).</summary>
    <Fact>
    Public Sub F12ClosesTheTopMenu()
        Dim ctx As New Framework.Data.UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        ctx.User.UserID = "u17"
        Dim top As FormBase = DirectCast(Program.ShowTopMenu(ctx), FormBase)
        Try
            top.PreProcessControlMessage(Message.Create(top.Handle, &H100, New IntPtr(Keys.F12), IntPtr.Zero)) ' WM_KEYDOWN, as from the keyboard
            Assert.True(top.IsClosed)
        Finally
            top.Dispose()
            SideMenuController.CloseSideMenu()
        End Try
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

    ''' <summary>
    ''' An exception out of a control's event handler (here Paint, which comes through the message loop as
    ''' a click does) is shown through UIUtil and the program's message loop goes on.
    ''' </summary>
    <Fact>
    Public Sub AnExceptionOutOfAnEventHandlerIsShownAndTheProgramGoesOn()
        Dim shown As String = Nothing
        AddHandler Application.ThreadException, AddressOf Program.ShowThreadException
        Try
            Using frm As New Form(), timer As New Timer With {.Interval = 100}
                Dim started As Integer = Environment.TickCount
                Dim panel As New Panel()
                frm.Controls.Add(panel)
                AddHandler panel.Paint, Sub() Throw New Pap05InvalidOperationException("クラス名 : frmH24 が見つかりませんでした。")
                AddHandler timer.Tick,
                    Sub()
                        Dim box As frmFwkMessageInfo = Application.OpenForms.OfType(Of frmFwkMessageInfo)().FirstOrDefault()
                        If box IsNot Nothing Then
                            shown = box.MessageText
                            box.DialogResult = DialogResult.OK
                        ElseIf shown IsNot Nothing OrElse Environment.TickCount - started > 5000 Then
                            frm.Close()
                        End If
                    End Sub
                timer.Start()
                Application.Run(frm)
            End Using
        Finally
            RemoveHandler Application.ThreadException, AddressOf Program.ShowThreadException
        End Try
        Assert.Equal("クラス名 : frmH24 が見つかりませんでした。", shown)
    End Sub

End Class
