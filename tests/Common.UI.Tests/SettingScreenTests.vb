Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit


''' <summary>
''' Settings screens opened as the system settings menu opens them and closed unchanged (office
''' TestH29); every message they show on closing is answered OK.
''' </summary>
Public Class SettingScreenTests

    Private Const Office As String = "TestH29"

    ''' <summary>
    ''' This runs before each test. It clears locks, clients, office info and users. It then makes
    ''' the admin with both all-rights flags at 1, an office with KanryoHyojiKbn 0 and one client,
    ''' and initialises AccessController with that admin.
    ''' </summary>
    Public Sub New()
        For Each table As String In {"T_FwkExclusion", "M_CmmKomonsakiInfo", "M_CmmJimushoInfo", "M_FwkUser"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg) VALUES (@p0, 'admin', N'管理者', 1, 0, 1, 1)", Office)
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, KanryoHyojiKbn) VALUES (@p0, 0)", Office)
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, ParentKbn, FromJigyoNendo, ToJigyoNendo) " &
             "VALUES (@p0, 2901, '29001', N'顧問先29001', 0, 1, '2024-04-01', '2025-03-31')", Office)
        AccessController.Instance.Initialize(Ctx())
    End Sub

    ' A user's all-functions and all-clients columns are disabled: closing the grids keeps the flags.
    <Fact>
    Public Sub ClosingThePermissionGridsKeepsTheAllRightsFlags()
        OpenAndClose("frmCmmFuncPermission", Nothing)
        OpenAndClose("frmCmmKomonsakiPermission", Nothing)
        ' Both flags were inserted as 1, so a sum of 2 shows that neither grid cleared one on
        ' closing.
        Assert.Equal(2, CInt(Scalar("SELECT FuncPermissionFlg + KomonsakiPermissionFlg FROM M_FwkUser WHERE JimushoID = @p0 AND UserID = 'admin'", Office)))
    End Sub

    ' A path typed with this machine's separator is kept, created and saved on close.
    <Fact>
    Public Sub TheFolderSettingSavesAPathWithThePlatformSeparator()
        ' Path.Combine joins with this platform's separator, so the test checks the path as the
        ' running system writes it.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "h29-export", "out")
        ' The edit runs after the screen opens and before it is closed, so the typed path is what
        ' closing saves.
        OpenAndClose("frmCmmFolderSetting", Sub(frm) frm.Controls.Find("txtFolderPath", True)(0).Text = folder)
        Assert.Equal(folder, Scalar("SELECT ExportFolderPath FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office))
        Assert.True(IO.Directory.Exists(folder))
    End Sub

    ' Another sign-in holds the output settings' lock: the screen closes by itself and leaves the
    ' DocuWorks settings, which it never read, as they were.
    <Fact>
    Public Sub TheLockedOutputSettingsKeepTheDocuWorksSettings()
        ' The user is the same, but a fresh TerminalGuid marks this as another sign-in holding
        ' UstF, the output settings' lock.
        Exec("INSERT INTO T_FwkExclusion (ExclusionGuid, JimushoID, UserID, NaibuID, SubSystemID, DetailesFuncID, TerminalGuid) VALUES (@p0, @p1, 'admin', 0, 'Cmm', 'UstF', @p2)",
             Guid.NewGuid().ToString(), Office, Guid.NewGuid().ToString())
        Dim keys As String() = {"DocuWorksUseKbn", "DocuWorksOutputKbn"}
        ' The current values are kept so that the Finally block can restore them.
        Dim old As String() = keys.Select(Function(key) RegUtil.GetSettingString(key, "SystemInfo")).ToArray()
        Try
            For Each key As String In keys
                ' Both are set to 1, so any write by the screen would show in the check below.
                RegUtil.SaveSettingString(key, "1", "SystemInfo")
            Next
            Using opener As New FormBase With {.UserContext = Ctx()}, timer As Timer = AnswerYes(New List(Of String), DialogResult.OK)
                FormController.Instance.Open("frmCmmOutputInitChkSettei", opener, Nothing)
                Dim frm As Form = FormController.Instance.OpenForms.Single(Function(f) f.GetType().Name = "frmCmmOutputInitChkSettei")
                ' The screen closes itself after the lock refusal, not through a call made here.
                ' DoEvents pumps its messages for up to ten seconds, and the assertion fails if
                ' the screen is still open.
                Dim until As Date = Now.AddSeconds(10)
                Do Until frm.IsDisposed OrElse Now > until
                    Application.DoEvents()
                Loop
                Assert.True(frm.IsDisposed)
            End Using
            Assert.Equal({"1", "1"}, keys.Select(Function(key) RegUtil.GetSettingString(key, "SystemInfo")).ToArray())
        Finally
            For i As Integer = 0 To keys.Length - 1
                RegUtil.SaveSettingString(keys(i), old(i), "SystemInfo")
            Next
        End Try
    End Sub

    ' A path left blank: closing asks once whether to leave without editing, and Yes closes.
    <Fact>
    Public Sub TheFolderSettingLeftBlankAsksOnceOnClose()
        Dim shown As New List(Of String)
        ' AnswerYes answers Yes, which by the message's wording closes the screen. Exactly one
        ' text is expected.
        Using opener As New FormBase With {.UserContext = Ctx()}, timer As Timer = AnswerYes(shown)
            FormController.Instance.Open("frmCmmFolderSetting", opener, Nothing)
            Dim frm As Form = FormController.Instance.OpenForms.OfType(Of frmCmmFolderSetting)().Single()
            ' Blanking the path is what makes closing ask.
            Find(frm, "txtFolderPath").Text = ""
            frm.Close()
        End Using
        Assert.Equal({"フォルダが指定されていません。" & vbCrLf & "編集をキャンセルして画面を閉じますか？"}, shown.ToArray())
    End Sub

    ''' <summary>
    ''' formID must be the form's class name, since the open form is found by type name. Single
    ''' throws unless exactly one such form is open.
    ''' </summary>
    Private Shared Sub OpenAndClose(ByVal formID As String, ByVal edit As Action(Of Form))
        Using opener As New FormBase With {.UserContext = Ctx()}, timer As New Timer With {.Interval = 100}
            ' Every box shown while opening, editing or closing is answered OK. The timer stops
            ' when it is disposed at End Using.
            AddHandler timer.Tick, Sub()
                                       For Each box As frmFwkMessageInfo In Application.OpenForms.OfType(Of frmFwkMessageInfo)().ToArray()
                                           box.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
            timer.Start()
            FormController.Instance.Open(formID, opener, Nothing)
            Dim frm As Form = FormController.Instance.OpenForms.Single(Function(f) f.GetType().Name = formID)
            ' The edit is optional: Nothing opens and closes the screen unchanged.
            If edit IsNot Nothing Then edit(frm)
            frm.Close()
        End Using
    End Sub

    Private Shared Function Ctx() As UserContextData
        Return AdminContext(Office)
    End Function

End Class
