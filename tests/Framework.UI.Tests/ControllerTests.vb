Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>A screen of this (test) assembly, which sits in the program folder: FormController finds it by its form ID.</summary>
Public Class frmH9ProbeScreen
    Inherits FormBase
End Class

''' <summary>A screen with a function control inside a panel; Press sends a key as the form would get it.</summary>
Public Class frmH9KeyScreen
    Inherits FormBase
    ''' <summary>
    ''' The function control sits inside a panel, so the form's key handling has to reach a control
    ''' below the top level.
    ''' </summary>
    Public ReadOnly Keys As New JalnorexFunctionControl()
    Public Sub New()
        Dim panel As New Panel()
        panel.Controls.Add(Keys)
        Controls.Add(panel)
    End Sub
    ''' <summary>
    ''' ProcessCmdKey is called with no message. The result tells whether the key was taken.
    ''' </summary>
    Public Function Press(ByVal key As Keys) As Boolean
        Return ProcessCmdKey(Nothing, key)
    End Function
End Class

''' <summary>
''' FormController's dispatch by form ID (on the display), and AccessController / ExclusionController
''' against the SQL Server stand-in (App.config), under office TestH9.
''' </summary>
Public Class ControllerTests

    Private Const Office As String = "TestH9"

    ''' <summary>
    ''' The client name set here is what the opened screen's copied context must carry.
    ''' </summary>
    Private Shared Function Ctx(ByVal userID As String) As UserContextData
        Dim c As New UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        c.User.UserID = userID
        c.Komonsaki.NaibuID = 7
        c.Komonsaki.Name = "顧問先7"
        Return c
    End Function

    Private Shared Sub Exec(ByVal sql As String)
        Using con As New SqlConnection(ServerConfiguration.Instance.ConnectionString("Pap05DB")), cmd As New SqlCommand(sql, con)
            con.Open()
            cmd.Parameters.AddWithValue("@Office", Office)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub AFormIDOpensItsScreenWithACopyOfTheContextAndAnUnknownOneIsNotFound()
        Using owner As New FormBase With {.UserContext = Ctx("u1")}
            owner.Show()
            Dim holder As New GeneralDataHolder()
            ' The form ID is resolved to the class in this assembly. The opened screen gets an
            ' equal but separate context and the very holder passed in.
            FormController.Instance.Open("frmH9ProbeScreen", owner, holder)
            Dim opened As frmH9ProbeScreen = FormController.Instance.OpenForms.OfType(Of frmH9ProbeScreen)().Single()
            Assert.True(opened.Visible)
            Assert.Equal("顧問先7", opened.UserContext.Komonsaki.Name)
            Assert.NotSame(owner.UserContext, opened.UserContext)
            Assert.Same(holder, opened.DataHolder)
            opened.Close()

            ' Open throws for an ID with no screen, while NextFormOpen reports the same case as
            ' False.
            Assert.Throws(Of Pap05InvalidOperationException)(Sub() FormController.Instance.Open("frmZaiFwMenu", owner, Nothing))
            Assert.False(owner.NextFormOpen("frmZaiFwMenu"))
            owner.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AFunctionKeyPressedOnTheFormReachesItsFunctionControl()
        Using frm As New frmH9KeyScreen()
            Dim pressed As New List(Of String)
            AddHandler frm.Keys.F8KeyDown, Sub() pressed.Add("F8")
            frm.Keys.F8KeyText = "削除"
            ' F8 is taken and raises its event once. A, which is not a function key, is not taken.
            Assert.True(frm.Press(Keys.F8))
            Assert.False(frm.Press(Keys.A))
            Assert.Equal({"F8"}, pressed.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub AMessageOfTheMasterShowsItsTextWithTheButtonsOfItsLevel()
        Dim shown As String = Nothing
        Dim buttons As String() = Nothing
        ' ShowMessage blocks in a modal loop. The timer's ticks still run in it, find the message
        ' form, record its text and buttons, and close it by setting DialogResult.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim box As frmFwkMessageInfo = Application.OpenForms.OfType(Of frmFwkMessageInfo)().FirstOrDefault()
                    If box Is Nothing Then Return
                    ' Stopping first keeps a later tick from acting on the form again.
                    timer.Stop()
                    shown = box.MessageText
                    ' Buttons are looked up by name through all child controls. A level-2 message
                    ' must show only Yes and No.
                    buttons = {"btnYes", "btnNo", "btnOK", "btnCancel"}.Where(Function(n) box.Controls.Find(n, True).Length > 0).ToArray()
                    box.DialogResult = DialogResult.No
                End Sub
            timer.Start()
            ' ALL_CONFIRM_001: level 2 (question, Yes/No), "{SYORINAME}を一括で実行します。よろしいですか？"
            Assert.Equal(DialogResult.No, UIUtil.ShowMessage(Ctx("u1"), "ALL_CONFIRM_001", "SYORINAME", "バックアップ", "", "", "", ""))
        End Using
        Assert.Equal("バックアップを一括で実行します。よろしいですか？", shown)
        Assert.Equal({"btnYes", "btnNo"}, buttons)
    End Sub

    <Fact>
    Public Sub PermissionIsRefusedWithoutTheUsersRightOrTheSubsystemsLicence()
        Exec("DELETE FROM T_FwkSubSystemPermission WHERE JimushoID = @Office")
        ' u1 has rights to Cmm and Szk, and u2 has none. Cmm passes for u1 only.
        Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@Office, 'u1', 'Cmm')")
        Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@Office, 'u1', 'Szk')")

        Dim access As AccessController = AccessController.Instance
        Assert.True(access.HasPermission(Ctx("u1"), New AccessControllerInfoData With {.SubSystemID = "Cmm"}).Valid)
        Assert.False(access.HasPermission(Ctx("u2"), New AccessControllerInfoData With {.SubSystemID = "Cmm"}).Valid)
        ' The permission is there, the licence row is not: refused.
        Dim szk As AccessControllerInfoData = access.HasPermission(Ctx("u1"), New AccessControllerInfoData With {.SubSystemID = "Szk"})
        Assert.False(szk.Valid)
        Assert.Contains("ライセンス", szk.InvalidReason)
    End Sub

    <Fact>
    Public Sub ALockHeldByAnotherUserStopsTheSecondAndItsOwnerMayGoOn()
        Exec("DELETE FROM T_FwkExclusion WHERE JimushoID = @Office")
        ' The lock key is office, NaibuID 7 and the function ID. The level combines the NAIBUID
        ' and LoginKey flags.
        Dim lockOf As New ExclusionResultData.ExclusionParameters With {.JimushoID = Office, .NaibuID = 7, .DetailesFuncID = "KmnF"}
        Dim level As ExclusionResultData.ExclusionLevel = ExclusionResultData.ExclusionLevel.NAIBUID Or ExclusionResultData.ExclusionLevel.LoginKey
        Dim controller As New ExclusionController()
        ' LoginController.Instance is shared, so its terminal GUID is saved here and restored in
        ' each Finally. Giving it a new GUID makes the next calls come from another terminal.
        Dim ownTerminal As String = LoginController.Instance.TerminalGuid
        Try
            Assert.True(controller.ExclusionRegister(Ctx("u1"), lockOf, level, False).CheckResult)
            Assert.True(controller.ExclusionCheck(Ctx("u1"), lockOf, level, False).CheckResult)

            LoginController.Instance.TerminalGuid = Guid.NewGuid().ToString()
            ' Another user on another terminal is refused, and the record names the holder, u1. A
            ' different NaibuID (8) is not locked.
            Dim other As ExclusionResultData = controller.ExclusionRegister(Ctx("u2"), lockOf, level, False)
            Assert.False(other.CheckResult)
            Assert.Equal("u1", other.Record(0).UserID)
            Dim otherClient As ExclusionResultData.ExclusionParameters = lockOf
            otherClient.NaibuID = 8
            Assert.True(controller.ExclusionCheck(Ctx("u2"), otherClient, level, False).CheckResult)
        Finally
            LoginController.Instance.TerminalGuid = ownTerminal
        End Try
        ' After the owner releases the lock, the other terminal's check passes.
        Assert.True(controller.ExclusionRelease(Ctx("u1"), lockOf, False))
        LoginController.Instance.TerminalGuid = Guid.NewGuid().ToString()
        Try
            Assert.True(controller.ExclusionCheck(Ctx("u2"), lockOf, level, False).CheckResult)
        Finally
            LoginController.Instance.TerminalGuid = ownTerminal
        End Try
    End Sub

End Class
