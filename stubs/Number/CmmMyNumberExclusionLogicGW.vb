' Stand-in for CmmMyNumberExclusionLogicGW of Number.UI.ServiceGateway.dll (the My Number subsystem, not
' part of this program), written from its one caller: Backup.UI frmCmmBackupRestoreMenu.IsMyNumberUsing.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' Who is in the My Number functions: the screens of the My Number subsystem (SubSystemID "Nmb")
''' hold their locks in T_FwkExclusion, as every screen does through ExclusionController.
''' </summary>
Public Class CmmMyNumberExclusionLogicGW
    Inherits DacBase

    Private Const MyNumberSubSystemID As String = "Nmb"

    ''' <summary>
    ''' The users of the office that hold a My Number lock from another sign-in (this one's own
    ''' locks are left out, as ExclusionController does), as user ID and user name: empty when
    ''' nobody does. The second argument (Nothing from the caller) narrows nothing.
    ''' </summary>
    Public Function IsNumberUsingUser(ByVal userContext As UserContextData, ByVal filter As Object) As Dictionary(Of String, String)
        Dim p As New ParameterCollection
        p.Add("@JimushoID", userContext.JimushoID)
        p.Add("@UserID", userContext.User.UserID)
        p.Add("@TerminalGuid", LoginController.Instance.TerminalGuid)
        p.Add("@SubSystemID", MyNumberSubSystemID)
        Dim rows As DataTable = ExecSelect(
            "SELECT e.UserID, u.UserName FROM T_FwkExclusion e LEFT JOIN M_FwkUser u ON u.JimushoID = e.JimushoID AND u.UserID = e.UserID " &
            "WHERE e.JimushoID = @JimushoID AND e.SubSystemID = @SubSystemID AND NOT (e.UserID = @UserID AND e.TerminalGuid = @TerminalGuid)",
            p, Nothing, 0).Tables(0)
        Dim users As New Dictionary(Of String, String)
        For Each row As DataRow In rows.Rows
            users(Convert.ToString(row("UserID"))) = Convert.ToString(row("UserName"))
        Next
        Return users
    End Function

End Class
