Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>The users' print item settings (M_FwkPrintItemSettingUser) by user.</summary>
    Public Class PrintItemSettingUserDac
        Inherits DacBase

        ''' <summary>
        ''' Removes every print item setting of the user in the office and returns ExecDelete's
        ''' result.
        ''' </summary>
        Public Function DeleteUser(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", userID)
            Return ExecDelete(con, trans, "DELETE FROM M_FwkPrintItemSettingUser WHERE JimushoID = @JimushoID AND UserID = @UserID", p, 0)
        End Function

        Public Function RenameUser(ByVal jimushoID As String, ByVal oldUserID As String, ByVal newUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' Returns 0 without touching the database when both IDs are equal or the old ID is
            ' empty or Nothing. The comparison is ordinal and case-sensitive, so "u01" to "U01" is
            ' still renamed.
            If String.Equals(oldUserID, newUserID) OrElse String.IsNullOrEmpty(oldUserID) Then Return 0
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", oldUserID)
            p.Add("@NewUserID", newUserID)
            ' Moves every setting row of the old user to the new ID within the caller's
            ' transaction.
            Return ExecUpdate(con, trans, "UPDATE M_FwkPrintItemSettingUser SET UserID = @NewUserID WHERE JimushoID = @JimushoID AND UserID = @UserID", p, 0)
        End Function

    End Class

End Namespace
