Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Namespace UI

    ''' <summary>
    ''' The help of the screens: the help file of a screen is Help\[HelpID or FormID].pdf|.htm
    ''' under the program folder. Item help (help on a cell or field) is off.
    ''' </summary>
    Public Class HelpController

        Private Shared ReadOnly s_Instance As New HelpController()

        Public Shared ReadOnly Property Instance As HelpController
            Get
                Return s_Instance
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>True while item help mode is on (F1 on an item shows its help).</summary>
        Public Property IsItemHelp As Boolean

        ''' <summary>Opens the help of the screen; a message when it has none.</summary>
        Public Sub ShowFormHelp(ByVal form As Form)
            Dim base As FormBase = TryCast(form, FormBase)
            Dim id As String = If(base Is Nothing, form.Name, If(String.IsNullOrEmpty(base.HelpID), base.FormID, base.HelpID))
            OpenHelp(id)
        End Sub

        ''' <summary>Opens the help of a grid item of the screen.</summary>
        Public Sub ShowItemHelpForGrid(ByVal form As Form, ByVal helpID As String)
            OpenHelp(helpID)
        End Sub

        ''' <summary>Shows the function-permission help button of a screen part (shown to administrators).</summary>
        Public Sub SetKinokyokaButton(ByVal parent As Form, ByVal part As Control, ByVal ctx As UserContextData)
        End Sub

        Private Shared Sub OpenHelp(ByVal id As String)
            For Each ext As String In {".pdf", ".htm", ".html", ".chm"}
                Dim file As String = Path.Combine(PathInfo.GetHelpChmPath(), id & ext)
                If IO.File.Exists(file) Then
                    Process.Start(file)
                    Return
                End If
            Next
            UIUtil.ShowInfomationMessage("この画面のヘルプはありません。")
        End Sub

    End Class

    ''' <summary>The side menu (web portal panel, frmCmmSideMenu) beside the screens.</summary>
    Public NotInheritable Class SideMenuController

        Private Shared s_SideMenu As Form

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IsShowSideMenu As Boolean
            Get
                Return s_SideMenu IsNot Nothing AndAlso Not s_SideMenu.IsDisposed AndAlso s_SideMenu.Visible
            End Get
        End Property

        ''' <summary>
        ''' Opens the side menu with the context (isShow: shows it at once), beside the top menu: at its
        ''' right, or at the right of the top menu's screen when there is no room there.
        ''' </summary>
        Public Shared Sub OpenSideMenu(ByVal ctx As UserContextData, ByVal isShow As Boolean)
            If IsShowSideMenu Then Return
            s_SideMenu = FormController.Instance.CreateForm("frmCmmSideMenu")
            If s_SideMenu Is Nothing Then Return
            DirectCast(s_SideMenu, FormBase).UserContext = FormController.Instance.Copy2NewUserContext(ctx)
            Dim top As Form = FormController.Instance.RootNode
            If top IsNot Nothing Then
                s_SideMenu.StartPosition = FormStartPosition.Manual
                s_SideMenu.Location = New Point(Math.Min(top.Right, Screen.FromControl(top).WorkingArea.Right - s_SideMenu.Width), top.Top)
            End If
            FormController.Instance.Register(s_SideMenu)
            If isShow Then s_SideMenu.Show()
        End Sub

        Public Shared Sub CloseSideMenu()
            If s_SideMenu IsNot Nothing AndAlso Not s_SideMenu.IsDisposed Then s_SideMenu.Close()
            s_SideMenu = Nothing
        End Sub

        ''' <summary>Opens a screen of the program from the side menu, over the top menu. False when it can't be.</summary>
        Public Shared Function OpenePAPForm(ByVal formID As String) As Boolean
            Dim owner As FormBase = TryCast(FormController.Instance.RootNode, FormBase)
            If owner Is Nothing Then Return False
            Return owner.NextFormOpen(formID)
        End Function

    End Class

    ''' <summary>The monitor a screen is on.</summary>
    Public NotInheritable Class MonitorController

        Private Sub New()
        End Sub

        Public Shared Function GetMonitor(ByVal form As Control) As Screen
            Return Screen.FromControl(form)
        End Function

    End Class

    ''' <summary>The program's update check (no update server in this edition: always up to date).</summary>
    Public Class UpdateUtil

        ''' <summary>True when this client is newer than the server's (the server then needs the update): never here.</summary>
        Public Function IsHighestClientVersion() As Boolean
            Return False
        End Function

    End Class

    ''' <summary>Files the screens start, and the online storage (WebDAV) folders.</summary>
    Public NotInheritable Class ProcessUtil

        Private Sub New()
        End Sub

        ''' <summary>Opens the file with its program; wait: until that program ends.</summary>
        Public Shared Sub RunFile(ByVal file As String, ByVal owner As Form, ByVal wait As Boolean)
            Using p As Process = Process.Start(New ProcessStartInfo(file) With {.UseShellExecute = True})
                If wait AndAlso p IsNot Nothing Then p.WaitForExit()
            End Using
        End Sub

        ''' <summary>True for a folder of the online storage (a WebDAV path).</summary>
        Public Shared Function IsWebDAVSmartStorage(ByVal folder As String) As Boolean
            If String.IsNullOrEmpty(folder) Then Return False
            Return folder.StartsWith("http", StringComparison.OrdinalIgnoreCase) OrElse
                   folder.IndexOf("@SSL", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                   folder.IndexOf("DavWWWRoot", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ''' <summary>How long (ms) to wait for the online storage (SystemInfo\WebDavWaitTime, 30000 when unset).</summary>
        Public Shared Function GetWebDavWaittime() As Integer
            Dim value As Integer = RegUtil.GetSettingInteger("WebDavWaitTime", "SystemInfo")
            Return If(value > 0, value, 30000)
        End Function

        Public Shared Sub SetWebDavWaittime(ByVal milliseconds As Integer)
            RegUtil.SaveSettingString("WebDavWaitTime", milliseconds.ToString(), "SystemInfo")
        End Sub

    End Class

End Namespace
