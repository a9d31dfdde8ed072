Imports System.Configuration
Imports System.Net
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' The client link with the office's online service (web services stand-in, App.config DorveraServiceUrl), office
''' TestH28 on the display: F9 of frmCmmAutoLoginSetting asks the service for the contract, and F10 of
''' frmCmmKomonsakiRenkeiSettei sends the client links and reads them back.
''' </summary>
Public Class ClientLinkTests

    Private Const Office As String = "TestH28"

    Public Sub New()
        For Each table As String In {"M_CmmKomonsakiShoriKbn", "M_CmmKomonsakiInfo", "T_FwkKomonsakiRenkei", "M_FwkDorveraJimushoInfo", "M_FwkUserServiceSetting", "M_FwkUser"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg) VALUES (@p0, 'admin', N'所長', 1, 0, 1, 1)", Office)
        AccessController.Instance.Initialize(Ctx())
        Service("Reset")
    End Sub

    <Fact>
    Public Sub ClientLinkingIsRefusedWithoutTheContract()
        Using opener As New FormBase With {.UserContext = Ctx()}
            FormController.Instance.Open("frmCmmAutoLoginSetting", opener, Nothing)
        End Using
        Dim frm As Form = FormController.Instance.OpenForms.OfType(Of frmCmmAutoLoginSetting)().Single()
        DirectCast(Find(frm, "optRenkei"), RadioButton).Checked = True
        Find(frm, "txtRenkeiID").Text = "renkei28"
        Find(frm, "txtRenkeiPassword").Text = "pass28"

        Dim shown As List(Of String) = Answering(Sub() Handler(frm, "uclBaseFunction_F9KeyDown"))
        Dim noLink As Boolean = DirectCast(Find(frm, "optNoRenkei"), RadioButton).Checked
        ' The link kind went to the service before the check (SetJimushoRenkeiKbn); closing sends "no link" again.
        Dim held As String = Service("Office")
        frm.Close()

        Assert.Equal({"この契約では設定できません。"}, shown.ToArray())
        Assert.True(noLink)
        Assert.Contains("""RenkeiKbn"":1", held)
    End Sub

    <Fact>
    Public Sub AClientLinkUpdateIsReadBack()
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, Kensakukey, HojinKojinKbn, FukusuJigyoKbn, ParentKbn, FromJigyoNendo, ToJigyoNendo, ShimebiMonth, ShimebiDay) " &
             "VALUES (@p0, 2801, '28001', N'株式会社連携', N'れんけい', 0, 0, 1, '2025-04-01', '2026-03-31', 3, 31)", Office)
        ' The office's client on the service, of the same name: the screen offers to overwrite it with the program's client.
        Service("Client", "&Name=" & Uri.EscapeDataString("株式会社連携"))

        Dim shown As List(Of String) = Nothing
        Using opener As New FormBase With {.UserContext = Ctx()}, frm As New frmCmmKomonsakiRenkeiSettei()
            opener.Show()
            AddHandler frm.Shown, Sub() shown = Answering(Sub()
                                                              Handler(frm, "uclBaseFunction_F10KeyDown")
                                                              frm.Close()
                                                          End Sub)
            FormController.Instance.ShowDialog(frm, opener, Nothing)
        End Using

        ' In step: the service stamped the link with the update time that the program stored for it.
        Assert.Equal({"顧問先連携が完了しました。", "更新していない連携設定があります。画面に戻りますか？"}, shown.ToArray())
        Assert.Equal("000001", Scalar("SELECT DorveraClientNo FROM T_FwkKomonsakiRenkei WHERE JimushoID = @p0 AND KomonsakiID = '28001'", Office))
        Assert.Contains("""KomonsakiId"":""28001""", Service("Office"))
    End Sub

    ''' <summary>Runs action and answers each message box it shows with its last button; the texts shown.</summary>
    Private Shared Function Answering(ByVal action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As frmFwkMessageInfo In Application.OpenForms.OfType(Of frmFwkMessageInfo)().ToList()
                                           shown.Add(box.MessageText)
                                           box.DialogResult = DialogResult.No
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function

    ''' <summary>A call of the stand-in's own (not the program's) for the office.</summary>
    Private Shared Function Service(ByVal operation As String, Optional ByVal query As String = "") As String
        Using client As New WebClient With {.Encoding = Text.Encoding.UTF8}
            Return client.DownloadString(ConfigurationManager.AppSettings("DorveraServiceUrl") & "/" & operation & "?JimushoID=" & Office & query)
        End Using
    End Function

    Private Shared Function Ctx() As UserContextData
        Dim c As New UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        c.User.UserID = "admin"
        Return c
    End Function

End Class
