Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>The connected clients (frmCmmClientConnectInfo) of office TestH48: the login rows of the signed-in admin and of another user.</summary>
Public Class ClientConnectInfoTests

    Private Const Office As String = "TestH48"

    ' F8View leaves F8 without a caption on the admin's own row: the key asks nothing. With the caption 強制終了, which
    ' F8View gives another user's row where it finds the user's process (WMI, which Mono lacks), the key asks.
    <Fact>
    Public Sub F8WithoutItsCaptionAsksNothing()
        Exec("DELETE FROM T_FwkLoginUser WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO T_FwkLoginUser (JimushoID, UserID, LoginAccount, TerminalGuid) VALUES (@p0, 'admin', 'root', 'h48-a'), (@p0, 'tanaka', 'tanaka', 'h48-t')", Office)
        Dim shown As New List(Of String)
        Try
            Using frm As New frmCmmClientConnectInfo With {.UserContext = AdminContext(Office)}, timer As Timer = AnswerYes(shown, DialogResult.No)
                frm.Show()
                Dim sheet As Sheet = DirectCast(Find(frm, "shtConnectInfo"), Sheet)
                Dim fkeys As JalnorexFunctionControl = DirectCast(Find(frm, "uclBaseFunction"), JalnorexFunctionControl)
                sheet.Focus()
                Handler(frm, "F8View", 0)
                Assert.False(fkeys.ProcessFunctionKey(Keys.F8))
                sheet.ActivePosition = New Position(1, 1)
                fkeys.F8KeyText = "強制終了"
                Assert.True(fkeys.ProcessFunctionKey(Keys.F8))
            End Using
        Finally
            ' The login rows would stand for users signed in to this database in the other tests' jobs.
            Exec("DELETE FROM T_FwkLoginUser WHERE JimushoID = @p0", Office)
        End Try
        Assert.Equal({"接続を強制終了しますか？"}, shown.ToArray())
    End Sub

    ' Another user's row whose program runs on this machine (a process named as the start, Ixvorio.exe, under the row's
    ' account), where the office manages its client connections (RemoteKbn "1") and the program starts locally (LocalType 2):
    ' a click on it offers 強制終了, and はい ends that program and deletes its login row; the admin's row stays.
    <Fact>
    Public Sub F8EndsAnotherUsersRunningProgram()
        Exec("DELETE FROM T_FwkLoginUser WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO T_FwkLoginUser (JimushoID, UserID, LoginAccount, TerminalGuid) VALUES (@p0, 'admin', 'root', 'h52-a'), (@p0, 'tanaka', @p1, 'h52-t')", Office, Environment.UserName)
        Dim localType As String = RegUtil.GetSettingString("LocalType", "SystemInfo")
        RegUtil.SaveSettingString("RemoteKbn", "1", "SystemInfo")
        RegUtil.SaveSettingString("LocalType", "2", "SystemInfo")
        Dim program As Process = Process.Start(New ProcessStartInfo("bash", "-c ""exec -a Ixvorio.exe sleep 60""") With {.UseShellExecute = False})
        Dim shown As New List(Of String)
        Try
            Using frm As New frmCmmClientConnectInfo With {.UserContext = AdminContext(Office)}, timer As Timer = AnswerYes(shown)
                frm.Show()
                Dim sheet As Sheet = DirectCast(Find(frm, "shtConnectInfo"), Sheet)
                sheet.Focus()
                sheet.ActivePosition = New Position(1, 1)
                Handler(frm, "shtConnectInfo_Click", sheet, EventArgs.Empty)
                Assert.True(DirectCast(Find(frm, "uclBaseFunction"), JalnorexFunctionControl).ProcessFunctionKey(Keys.F8))
            End Using
            Assert.True(program.WaitForExit(5000))
            Assert.Equal("admin", Scalar("SELECT MAX(UserID) FROM T_FwkLoginUser WHERE JimushoID = @p0", Office))
        Finally
            RegUtil.SaveSettingString("RemoteKbn", "", "SystemInfo")
            RegUtil.SaveSettingString("LocalType", localType, "SystemInfo")
            If Not program.HasExited Then program.Kill()
            Exec("DELETE FROM T_FwkLoginUser WHERE JimushoID = @p0", Office)
        End Try
        Assert.Equal({"接続を強制終了しますか？"}, shown.ToArray())
    End Sub

End Class
