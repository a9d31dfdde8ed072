Imports Microsoft.Win32
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' The program's start (this program has no sign-in screen): signs in the office and user that
''' the settings name (appSettings JimushoID and UserID of Ixvorio.exe.config), opens the top menu
''' frmCmmTopMenu by its form ID, raises Pap05Main.ShowTopMenu and runs until the top menu closes.
''' Arguments: "--registry FILE" first loads a .reg file into the registry (HKCU, HKLM); "--open FormID
''' [--client NaibuID]" opens that screen instead of the top menu, with the client chosen, as
''' another subsystem's menu would.
''' </summary>
Public Module Program

    Public Const TopMenuFormID As String = "frmCmmTopMenu"

    <STAThread()>
    Public Function Main(ByVal args As String()) As Integer
        Dim formID As String = TopMenuFormID
        Dim naibuID As Integer = 0
        Dim subSystemID As String = Nothing
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--registry" : ImportRegistry(args(i + 1))
                Case "--open" : formID = args(i + 1)
                Case "--client" : naibuID = CInt(args(i + 1))
                Case "--subsystem" : subSystemID = args(i + 1)
            End Select
        Next
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        AddHandler Application.ThreadException, AddressOf ShowThreadException

        Dim ctx As UserContextData
        Try
            ctx = SignIn(ConfigUtil.GetAppSettingsProperty("JimushoID", ""), ConfigUtil.GetAppSettingsProperty("UserID", ""))
        Catch ex As Exception
            UIUtil.ShowErrorMessage("データベースに接続できません。", ex)
            Return 1
        End Try
        If ctx Is Nothing Then
            UIUtil.ShowErrorMessage("設定のユーザーが登録されていません。")
            Return 1
        End If
        Try
            If subSystemID IsNot Nothing Then ctx.SubSystemID = subSystemID
            If naibuID <> 0 Then ChooseClient(ctx, naibuID)
            Dim frm As Form = If(formID = TopMenuFormID, ShowTopMenu(ctx), OpenForm(formID, ctx))
            If frm IsNot Nothing Then Application.Run(frm)
        Catch ex As Pap05InvalidOperationException
            UIUtil.ShowErrorMessage(ex.Message)
            Return 1
        Finally
            AccessController.Instance.SetLogOffInfo(ctx)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' An exception that a screen's event handler let out (Mono would let it out of Application.Run and
    ''' end the program): its message is shown, the exception logged, and the program goes on.
    ''' </summary>
    Public Sub ShowThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        UIUtil.ShowErrorMessage(e.Exception.Message, e.Exception)
    End Sub

    ''' <summary>
    ''' Signs the user of the office in: Nothing when M_FwkUser has no such user; otherwise the
    ''' user's context (UserContext) with the sign-in recorded in T_FwkLoginUser under this run's
    ''' terminal ID.
    ''' </summary>
    Public Function SignIn(ByVal jimushoID As String, ByVal userID As String) As UserContextData
        Dim ctx As UserContextData = UserContext(jimushoID, userID)
        If ctx IsNot Nothing Then Call New SignInDac().InsertLoginUser(ctx, Environment.UserName, LoginController.Instance.TerminalGuid)
        Return ctx
    End Function

    ''' <summary>
    ''' The context of the office's user as staff (GroupKbn "0"), AccessController initialised
    ''' with it, without a sign-in; Nothing when M_FwkUser has no such user.
    ''' </summary>
    Public Function UserContext(ByVal jimushoID As String, ByVal userID As String) As UserContextData
        Dim user As UserSetteiData = New UserInfoDac().GetUserEntry(jimushoID, userID)
        If user.UserID Is Nothing Then Return Nothing
        Dim ctx As New UserContextData With {.JimushoID = jimushoID, .SubSystemID = "Cmm"}
        ctx.User.UserID = user.UserID
        ctx.User.GroupKbn = "0"
        ctx.User.IsKomonsakiUser = user.KomonsakiUserKbn
        AccessController.Instance.Initialize(ctx)
        Return ctx
    End Function

    ''' <summary>
    ''' Opens the top menu with the context and raises Pap05Main.ShowTopMenu (its start-up checks);
    ''' the side menu opens beside it when it was open at the last end (LocalSettings.IsOpenSideMenu),
    ''' and closes, as by its own close (its FormClosing saves its size and category), when the top menu closes.
    ''' </summary>
    Public Function ShowTopMenu(ByVal ctx As UserContextData) As Form
        Dim frm As Form = OpenForm(TopMenuFormID, ctx)
        If frm IsNot Nothing Then
            Framework.UI.Pap05Main.RaiseShowTopMenu()
            If LocalSettings.Instance.IsOpenSideMenu Then SideMenuController.OpenSideMenu(ctx, True)
            AddHandler frm.FormClosed, Sub() SideMenuController.CloseSideMenu()
        End If
        Return frm
    End Function

    ''' <summary>
    ''' Opens the screen formID through FormController with a copy of ctx, handed over by an opener
    ''' (the framework's not-found path when the program has no such screen); Nothing when the
    ''' screen closed while opening. A screen other than the top menu is owned by the opener, shown
    ''' over the working area, as by a menu (a Load may centre on Me.Owner); it hides once open.
    ''' </summary>
    Public Function OpenForm(ByVal formID As String, ByVal ctx As UserContextData) As Form
        Dim opener As New FormBase With {.UserContext = ctx, .StartPosition = FormStartPosition.Manual, .Bounds = Screen.PrimaryScreen.WorkingArea}
        If formID <> TopMenuFormID Then opener.Show()
        FormController.Instance.Open(formID, opener, Nothing)
        opener.Hide()
        Return FormController.Instance.OpenForms.LastOrDefault(
            Function(f) String.Equals(f.GetType().Name, formID, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Chooses the client-year naibuID (M_CmmKomonsakiInfo) in ctx, as the client selection does.</summary>
    Public Sub ChooseClient(ByVal ctx As UserContextData, ByVal naibuID As Integer)
        Dim row As DataRow = New KomonsakiUtilDac().GetKomonsakiInfo(ctx.JimushoID, naibuID, Nothing, Nothing)
        If row Is Nothing Then Throw New Pap05InvalidOperationException("顧問先 " & naibuID & " が見つかりません。")
        With ctx.Komonsaki
            .NaibuID = naibuID
            .KomonsakiID = NullReplace.NStr(row("KomonsakiID"))
            .Name = NullReplace.NStr(row("KomonsakiName"))
            .Kubun = If(NullReplace.NBool(row("HojinKojinKbn")), 1, 0)
            If Not IsDBNull(row("FromJigyoNendo")) Then .FromBasicJigyoNendo = CDate(row("FromJigyoNendo"))
            If Not IsDBNull(row("ToJigyoNendo")) Then .ToBasicJigyoNendo = CDate(row("ToJigyoNendo"))
            .FromJigyoNendo = .FromBasicJigyoNendo
            .ToJigyoNendo = .ToBasicJigyoNendo
        End With
    End Sub

    ''' <summary>Loads the string, dword and hex values of a .reg file's HKEY_CURRENT_USER and HKEY_LOCAL_MACHINE keys into the registry.</summary>
    Public Sub ImportRegistry(ByVal file As String)
        Dim key As RegistryKey = Nothing
        For Each line As String In IO.File.ReadAllLines(file).Select(Function(l) l.Trim())
            If line.StartsWith("[HKEY_CURRENT_USER\") OrElse line.StartsWith("[HKEY_LOCAL_MACHINE\") Then
                If key IsNot Nothing Then key.Close()
                key = If(line.StartsWith("[HKEY_CURRENT_USER\"), Registry.CurrentUser, Registry.LocalMachine).CreateSubKey(line.Substring(line.IndexOf("\"c) + 1).TrimEnd("]"c))
            ElseIf key IsNot Nothing AndAlso line.StartsWith("""") Then
                Dim i As Integer = line.IndexOf("""=")
                Dim name As String = line.Substring(1, i - 1)
                Dim value As String = line.Substring(i + 2)
                If value.StartsWith("hex:") Then
                    key.SetValue(name, value.Substring(4).Split(","c).Select(Function(b) Convert.ToByte(b, 16)).ToArray(), RegistryValueKind.Binary)
                ElseIf value.StartsWith("dword:") Then
                    key.SetValue(name, Convert.ToInt32(value.Substring(6), 16), RegistryValueKind.DWord)
                Else
                    key.SetValue(name, value.Substring(1, value.Length - 2).Replace("\\", "\"))
                End If
            End If
        Next
        If key IsNot Nothing Then key.Close()
    End Sub

    ''' <summary>The sign-in row of this run (T_FwkLoginUser; AccessController.SetLogOffInfo deletes it).</summary>
    Private Class SignInDac
        Inherits DacBase

        Public Sub InsertLoginUser(ByVal ctx As UserContextData, ByVal loginAccount As String, ByVal terminalGuid As String)
            Dim p As New ParameterCollection
            p.Add("@JimushoID", ctx.JimushoID)
            p.Add("@UserID", ctx.User.UserID)
            p.Add("@LoginAccount", loginAccount)
            p.Add("@TerminalGuid", terminalGuid)
            ExecInsert("INSERT INTO T_FwkLoginUser (JimushoID, UserID, LoginAccount, TerminalGuid, LastUpdateUserID, LastUpdateTime) " &
                       "VALUES (@JimushoID, @UserID, @LoginAccount, @TerminalGuid, @UserID, GETDATE())", p)
        End Sub
    End Class

End Module
