Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>The user's rows of the subsystem permission tables, when the user is renamed or deleted.</summary>
    Partial Public Class FwkUserInfoLogic
        Inherits BusinessLogicBase

        Public Sub DeleteUserSubSystem(ByVal user As UserContextData, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            Call New UserInfoDac().DeleteUserPermission(user, userID, con, trans)
        End Sub

        Public Sub updateUserSubSystem(ByVal user As UserContextData, ByVal oldUserID As String, ByVal newUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            Call New UserInfoDac().UpdateUserPermission(user, newUserID, oldUserID, con, trans)
        End Sub

    End Class

    ''' <summary>The user's print item settings (M_FwkPrintItemSettingUser).</summary>
    Partial Public Class FwkPrintItemSettingLogic
        Inherits BusinessLogicBase

        Public Sub DeletePrintItemSettingUser(ByVal user As UserContextData, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            Call New PrintItemSettingUserDac().DeleteUser(user.JimushoID, userID, con, trans)
        End Sub

        Public Sub UpdatePrintItemSettingUser(ByVal user As UserContextData, ByVal oldUserID As String, ByVal newUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            Call New PrintItemSettingUserDac().RenameUser(user.JimushoID, oldUserID, newUserID, con, trans)
        End Sub

    End Class

    ''' <summary>
    ''' The message board of the suite. No table of this program holds board messages, so a
    ''' user's deletion or new ID has nothing to change here.
    ''' </summary>
    Partial Public Class FwkMessageBoardLogic
        Inherits BusinessLogicBase

        Public Sub DeleteUser(ByVal user As UserContextData, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
        End Sub

        Public Sub RenameUser(ByVal user As UserContextData, ByVal oldUserID As String, ByVal newUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
        End Sub

    End Class

End Namespace
