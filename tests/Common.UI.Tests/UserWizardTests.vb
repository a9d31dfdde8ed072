Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Xunit

''' <summary>
''' A user added as frmCmmUserEntryWizard does it (GetData, the user page's ID check, SetData on
''' close), under office TestH22, against the SQL Server stand-in.
''' </summary>
Public Class UserWizardTests

    Private Const Office As String = "TestH22"

    <Fact>
    Public Sub TheWizardAddsANewUserWithItsRights()
        Exec("DELETE FROM M_FwkUser WHERE JimushoID = @p0")
        Exec("DELETE FROM T_FwkFuncPermission WHERE JimushoID = @p0")
        Dim ctx As New UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        ctx.User.UserID = "admin"
        Dim wizard As New CmmUserEntryWizardBusinessLogicGW

        ' The wizard's Load: the new user's rights, one column named after the ID.
        Dim user As UserSetteiData = New CmmUserSetteiBusinessLogicGW().GetUserEntry(ctx, "w22")
        Dim subs As DataSet = New CmmSubSystemPermissionLogicGW().SubSystemPermissionByOneUser(ctx, "w22").PermissionDataSet
        Dim komon As DataSet = New CmmKomonsakiPermissionLogicGW().KomonsakiPermissionByOneUser(ctx, "w22").PermissionDataSet
        Dim func As DataSet = New CmmFuncPermissionLogicGW().FuncPermissionByOneUser(ctx, "w22").PermissionDataSet
        Assert.False(wizard.GetUserRegistrationStatus(ctx, "w22"))

        user.UserID = "w22"
        user.MotoUserID = String.Empty
        user.UserName = "Wizard 22"
        user.Password = "abc123"
        func.Tables(0).Select("FuncID = 'NewF'")(0)("w22") = True
        wizard.SetData(ctx, True, user, subs, komon, func)

        Assert.True(wizard.GetUserRegistrationStatus(ctx, "w22"))
        Assert.Equal(1, Exec("SELECT COUNT(*) FROM T_FwkFuncPermission WHERE JimushoID = @p0 AND UserID = 'w22' AND FuncID = 'NewF'"))
    End Sub

    ' The wizard's Windows account, asked for while no window of the program is active: the account tool
    ' still runs, and its refusal (stubs/Programs/ePAPUsers: no Windows accounts here) is the message.
    <Fact>
    Public Sub TheWindowsAccountIsAskedForWithNoActiveWindow()
        Pap05Main.Program.ImportRegistry(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Assert.Null(Form.ActiveForm)
        Assert.Equal("Windowsユーザに登録できませんでした。" & vbCrLf, CommonUIUtil.AddWindowsAccount(False, "w22", "abc123", "Wizard 22", False))
    End Sub

    Private Shared Function Exec(ByVal sql As String) As Integer
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                cmd.Parameters.AddWithValue("@p0", Office)
                Return CInt(If(sql.StartsWith("SELECT"), cmd.ExecuteScalar(), cmd.ExecuteNonQuery()))
            End Using
        End Using
    End Function

End Class
