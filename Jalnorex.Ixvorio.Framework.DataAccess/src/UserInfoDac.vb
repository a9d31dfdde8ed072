Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data

Namespace DataAccess

    ''' <summary>The office's users (M_FwkUser) and their permission rows (T_Fwk*Permission).</summary>
    Public Class UserInfoDac
        Inherits DacBase

        ''' <summary>
        ''' Text columns are wrapped in ISNULL so ToSetteiData can CStr them without DBNull checks.
        ''' InternalID, KeiriSystemKbn and the bit columns are not wrapped, which is why
        ''' ToSetteiData tests some of them itself. The trailing space is needed because callers
        ''' append "FROM" directly, giving "... JimushoID FROM M_FwkUser".
        ''' </summary>
        Private Const UserColumns As String =
            "UserID, ISNULL(Password, '') AS Password, ISNULL(UserName, '') AS UserName, " &
            "ISNULL(UserNameRyakusyo, '') AS UserNameRyakusyo, ISNULL(WindowsAccount, '') AS WindowsAccount, " &
            "ISNULL(WindowsPassword, '') AS WindowsPassword, AdminiPermission, KomonsakiUserKbn, " &
            "KomonsakiPermissionFlg, FuncPermissionFlg, InternalID, KeiriSystemKbn, JimushoID "

        ''' <summary>
        ''' DeleteUserPermission and UpdateUserPermission both walk this array, so a table added
        ''' here is both cleared and renamed. Each listed table must have JimushoID and UserID
        ''' columns, because both statements filter on them.
        ''' </summary>
        Private Shared ReadOnly PermissionTables As String() = {"T_FwkSubSystemPermission", "T_FwkKomonsakiPermission", "T_FwkFuncPermission"}

        Private Function UserParams(ByVal jimushoID As String, ByVal userID As String) As ParameterCollection
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", userID)
            Return p
        End Function

        ''' <summary>
        ''' Passed to ExecSelect so the result DataSet carries a table named UserInfo, the name
        ''' given in the summaries of GetUserSettei and PermissionUserInfo.
        ''' </summary>
        Private Function UserTable() As DataSet
            Dim ds As New DataSet
            ds.Tables.Add("UserInfo")
            Return ds
        End Function

        ''' <summary>
        ''' GetUserEntry and GetUserPasswordChange pass Nothing for con and trans. GetUserInfo
        ''' passes the caller's connection and transaction.
        ''' </summary>
        Private Function OneUser(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal jimushoID As String, ByVal userID As String) As DataSet
            Return ExecSelect(con, trans, "SELECT " & UserColumns & "FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID",
                              UserParams(jimushoID, userID), AddressOf UserTable, 0)
        End Function

        ''' <summary>The user's row as UserSetteiData; UserID stays Nothing when there is none.</summary>
        Private Shared Function ToSetteiData(ByVal ds As DataSet) As UserSetteiData
            Dim data As New UserSetteiData
            ' Callers tell "not found" apart by UserID being Nothing. Every other field keeps its
            ' default: Nothing for strings, False for flags.
            If ds.Tables(0).Rows.Count = 0 Then Return data
            Dim r As DataRow = ds.Tables(0).Rows(0)
            data.UserID = CStr(r("UserID"))
            ' Setting MotoUserID to the loaded ID lets SetUserSettei find this row after the
            ' screen edits UserID. For example, if "U01" is loaded and edited to "U02", the update
            ' runs WHERE UserID = 'U01' and SET UserID = 'U02'.
            data.MotoUserID = data.UserID
            ' A NULL InternalID becomes "" here, and AddUserValues turns "" back into DBNull, so a
            ' load-then-save round trip keeps the NULL.
            data.InternalID = If(IsDBNull(r("InternalID")), "", CStr(r("InternalID")))
            data.UserName = CStr(r("UserName"))
            data.UserNameRyakusyo = CStr(r("UserNameRyakusyo"))
            data.Password = CStr(r("Password"))
            data.WindowsAccount = CStr(r("WindowsAccount"))
            data.WindowsPassword = CStr(r("WindowsPassword"))
            ' These CBool calls would throw on a NULL, since UserColumns does not wrap the bit
            ' columns.
            data.AdminiPermission = CBool(r("AdminiPermission"))
            data.KomonsakiUserKbn = CBool(r("KomonsakiUserKbn"))
            data.KomonsakiPermissionFlg = CBool(r("KomonsakiPermissionFlg"))
            data.FuncPermissionFlg = CBool(r("FuncPermissionFlg"))
            ' When the column is NULL, the property keeps the enum's zero value. AddUserValues
            ' then writes that value with CInt, so saving the loaded data stores it rather than
            ' NULL.
            If Not IsDBNull(r("KeiriSystemKbn")) Then data.KeiriSystemKbn = CType(CInt(r("KeiriSystemKbn")), FwkConst.ZaiSystemKbn)
            Return data
        End Function

        ''' <summary>
        ''' Shared by SetUserSettei and InsertUserSettei so both statements get identical parameter
        ''' names and conversions. Nothing strings become "", so this path never writes NULL into
        ''' the text columns.
        ''' </summary>
        Private Sub AddUserValues(ByVal p As ParameterCollection, ByVal user As UserContextData, ByVal data As UserSetteiData)
            p.Add("@UserName", If(data.UserName, ""))
            p.Add("@UserNameRyakusyo", If(data.UserNameRyakusyo, ""))
            p.Add("@Password", If(data.Password, ""))
            ' An empty or Nothing InternalID is stored as NULL. Otherwise the value is converted
            ' with CInt, for example "12" becomes 12. A non-numeric value throws here, before any
            ' SQL runs.
            p.Add("@InternalID", If(String.IsNullOrEmpty(data.InternalID), CObj(DBNull.Value), CObj(CInt(data.InternalID))))
            p.Add("@WindowsAccount", If(data.WindowsAccount, ""))
            p.Add("@WindowsPassword", If(data.WindowsPassword, ""))
            p.Add("@AdminiPermission", data.AdminiPermission)
            p.Add("@KomonsakiUserKbn", data.KomonsakiUserKbn)
            p.Add("@KomonsakiPermissionFlg", data.KomonsakiPermissionFlg)
            p.Add("@FuncPermissionFlg", data.FuncPermissionFlg)
            p.Add("@KeiriSystemKbn", CInt(data.KeiriSystemKbn))
            ' The audit column records the signed-in user, not the user being edited.
            p.Add("@LastUpdateUserID", user.User.UserID)
        End Sub

        ''' <summary>All users of the office (table UserInfo: UserID, Password, UserName, UserNameRyakusyo, WindowsAccount, ...).</summary>
        Public Function GetUserSettei(ByVal user As UserContextData) As UserSetteiResultData
            Dim p As New ParameterCollection
            p.Add("@JimushoID", user.JimushoID)
            Dim result As New UserSetteiResultData
            ' Unlike most methods here, this one passes no connection or transaction. The rows
            ' come back sorted by UserID.
            result.UserSetteiDs = ExecSelect("SELECT " & UserColumns & "FROM M_FwkUser WHERE JimushoID = @JimushoID ORDER BY UserID",
                                             p, AddressOf UserTable, 0)
            Return result
        End Function

        Public Function GetUserEntry(ByVal jimushoID As String, ByVal userID As String) As UserSetteiData
            ' Looks up any user of any office by the given IDs, with no link to the signed-in
            ' user.
            Return ToSetteiData(OneUser(Nothing, Nothing, jimushoID, userID))
        End Function

        Public Function GetUserPasswordChange(ByVal user As UserContextData) As UserSetteiData
            ' Reads the signed-in user's own row, using the office and ID from the context.
            Return ToSetteiData(OneUser(Nothing, Nothing, user.JimushoID, user.User.UserID))
        End Function

        ''' <summary>The signed-in user's own password (the screen sets only data.Password).</summary>
        Public Function SetUserPasswordChange(ByVal user As UserContextData, ByVal data As UserSetteiData) As Boolean
            ' Only Password and the audit columns change. The method returns True when at least
            ' one row matched the signed-in user.
            Dim p As ParameterCollection = UserParams(user.JimushoID, user.User.UserID)
            p.Add("@Password", If(data.Password, ""))
            p.Add("@LastUpdateUserID", user.User.UserID)
            Return ExecUpdate("UPDATE M_FwkUser SET Password = @Password, LastUpdateUserID = @LastUpdateUserID, LastUpdateTime = GETDATE() " &
                              "WHERE JimushoID = @JimushoID AND UserID = @UserID", p, 0) > 0
        End Function

        ''' <summary>The user's row; Nothing when the office has no such user (CmmUserEntryWizardBusinessLogic tests for Nothing).</summary>
        Public Function GetUserInfo(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            ' Running on the caller's transaction means the lookup sees rows that transaction has
            ' inserted or renamed but not yet committed.
            Dim ds As DataSet = OneUser(con, trans, jimushoID, userID)
            Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds)
        End Function

        Public Function SetUserSettei(ByVal user As UserContextData, ByVal data As UserSetteiData) As UserSetteiResultData
            ' Runs the update without a caller-supplied connection or transaction.
            Return SetUserSettei(Nothing, Nothing, user, data)
        End Function

        ''' <summary>Updates the user row found by MotoUserID (the ID before the edit), renaming it to UserID.</summary>
        Public Function SetUserSettei(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal data As UserSetteiData) As UserSetteiResultData
            ' @UserID carries the new ID, which the SET clause writes. The row itself is found
            ' through @MotoUserID.
            Dim p As ParameterCollection = UserParams(user.JimushoID, data.UserID)
            ' When MotoUserID is empty, the row is matched by UserID itself, so no rename happens.
            ' For example, MotoUserID "" with UserID "U05" gives WHERE UserID = 'U05'. Permission
            ' rows are not moved here; UpdateUserPermission moves them given the old and new IDs.
            p.Add("@MotoUserID", If(String.IsNullOrEmpty(data.MotoUserID), data.UserID, data.MotoUserID))
            AddUserValues(p, user, data)
            Dim result As New UserSetteiResultData
            result.Code = ExecUpdate(con, trans,
                "UPDATE M_FwkUser SET UserID = @UserID, UserName = @UserName, UserNameRyakusyo = @UserNameRyakusyo, " &
                "Password = @Password, InternalID = @InternalID, WindowsAccount = @WindowsAccount, WindowsPassword = @WindowsPassword, " &
                "AdminiPermission = @AdminiPermission, KomonsakiUserKbn = @KomonsakiUserKbn, KomonsakiPermissionFlg = @KomonsakiPermissionFlg, " &
                "FuncPermissionFlg = @FuncPermissionFlg, KeiriSystemKbn = @KeiriSystemKbn, LastUpdateUserID = @LastUpdateUserID, LastUpdateTime = GETDATE() " &
                "WHERE JimushoID = @JimushoID AND UserID = @MotoUserID", p, 0)
            ' The row count is folded into a status: any matched row gives 0, no match gives 1.
            ' For example, a MotoUserID that no longer exists yields Code 1.
            result.Code = If(result.Code > 0, 0, 1)
            Return result
        End Function

        ''' <summary>
        ''' Returns ExecInsert's result directly, without the 0/1 status mapping that SetUserSettei
        ''' and DeleteUserSettei apply.
        ''' </summary>
        Public Function InsertUserSettei(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal data As UserSetteiData) As Integer
            Dim p As ParameterCollection = UserParams(user.JimushoID, data.UserID)
            AddUserValues(p, user, data)
            Return ExecInsert(con, trans,
                "INSERT INTO M_FwkUser (JimushoID, UserID, UserName, UserNameRyakusyo, Password, InternalID, WindowsAccount, WindowsPassword, " &
                "AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg, KeiriSystemKbn, LastUpdateUserID, LastUpdateTime) " &
                "VALUES (@JimushoID, @UserID, @UserName, @UserNameRyakusyo, @Password, @InternalID, @WindowsAccount, @WindowsPassword, " &
                "@AdminiPermission, @KomonsakiUserKbn, @KomonsakiPermissionFlg, @FuncPermissionFlg, @KeiriSystemKbn, @LastUpdateUserID, GETDATE())", p, 0)
        End Function

        ''' <summary>
        ''' Grants the new user each subsystem whose licence count (M_FwkSystemControl.LicenseCount)
        ''' still has room; returns the others (table NotUsableSubSystem: SubSystemID, SubSystemName).
        ''' </summary>
        Public Function SetNewUserPermission(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal userID As String) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", user.JimushoID)
            ' UsedCount counts the permission rows of all the office's users for each subsystem.
            ' SortNumber ordering makes NotUsableSubSystem list subsystems in that order. No
            ' DataSet factory is given, so the rows are read through Tables(0) rather than by
            ' table name.
            Dim systems As DataSet = ExecSelect(con, trans,
                "SELECT s.SubSystemID, s.SubSystemName, s.LicenseCount, " &
                "(SELECT COUNT(*) FROM T_FwkSubSystemPermission t WHERE t.JimushoID = s.JimushoID AND t.SubSystemID = s.SubSystemID) AS UsedCount " &
                "FROM M_FwkSystemControl s WHERE s.JimushoID = @JimushoID ORDER BY s.SortNumber", p, CType(Nothing, GetDataSet), 0)
            Dim result As New DataSet
            Dim notUsable As DataTable = result.Tables.Add("NotUsableSubSystem")
            notUsable.Columns.Add("SubSystemID", GetType(String))
            notUsable.Columns.Add("SubSystemName", GetType(String))
            For Each r As DataRow In systems.Tables(0).Rows
                ' The counts are read once before the loop. Each subsystem row is visited once, so
                ' at most one grant is made per subsystem. For example, LicenseCount 5 with
                ' UsedCount 4 grants the subsystem; UsedCount 5 lists it. A LicenseCount of 0
                ' always lists it.
                If CInt(r("UsedCount")) < CInt(r("LicenseCount")) Then
                    Dim ip As ParameterCollection = UserParams(user.JimushoID, userID)
                    ip.Add("@SubSystemID", r("SubSystemID"))
                    ip.Add("@LastUpdateUserID", user.User.UserID)
                    ExecInsert(con, trans, "INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID, LastUpdateUserID, LastUpdateTime) " &
                               "VALUES (@JimushoID, @UserID, @SubSystemID, @LastUpdateUserID, GETDATE())", ip, 0)
                Else
                    notUsable.Rows.Add(r("SubSystemID"), r("SubSystemName"))
                End If
            Next
            ' The NotUsableSubSystem table is empty when every subsystem could be granted.
            Return result
        End Function

        Public Function DeleteUserSettei(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal userID As String) As UserSetteiResultData
            Dim result As New UserSetteiResultData
            ' Removes only the M_FwkUser row; DeleteUserPermission removes the permission rows.
            ' Code is 0 when a row was deleted and 1 when none matched.
            Dim count As Integer = ExecDelete(con, trans, "DELETE FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID", UserParams(user.JimushoID, userID), 0)
            result.Code = If(count > 0, 0, 1)
            Return result
        End Function

        ''' <summary>Deletes the user's subsystem, client and function permission rows.</summary>
        Public Sub DeleteUserPermission(ByVal user As UserContextData, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            ' Each delete runs on the caller's connection and transaction, so all three tables are
            ' cleared within that same transaction.
            For Each table As String In PermissionTables
                ExecDelete(con, trans, "DELETE FROM " & table & " WHERE JimushoID = @JimushoID AND UserID = @UserID", UserParams(user.JimushoID, userID), 0)
            Next
        End Sub

        ''' <summary>Moves the user's permission rows from oldUserID to newUserID.</summary>
        Public Sub UpdateUserPermission(ByVal user As UserContextData, ByVal newUserID As String, ByVal oldUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction)
            ' Returns early when the ID is unchanged or no old ID is known, which mirrors
            ' SetUserSettei's fallback for an empty MotoUserID. String.Equals compares ordinally,
            ' so "u01" to "U01" still moves the rows.
            If String.Equals(newUserID, oldUserID) OrElse String.IsNullOrEmpty(oldUserID) Then Return
            For Each table As String In PermissionTables
                Dim p As ParameterCollection = UserParams(user.JimushoID, newUserID)
                p.Add("@OldUserID", oldUserID)
                ' The table name is concatenated into the SQL, and it only ever comes from the
                ' fixed PermissionTables array.
                ExecUpdate(con, trans, "UPDATE " & table & " SET UserID = @UserID WHERE JimushoID = @JimushoID AND UserID = @OldUserID", p, 0)
            Next
        End Sub

        Public Function KomonsakiPsermissionUpdate(ByVal permissionFlg As Boolean, ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Thin wrapper that fixes the column name and returns the number of rows updated.
            Return SetFlag("KomonsakiPermissionFlg", permissionFlg, jimushoID, userID, con, trans)
        End Function

        Public Function FuncPsermissionUpdate(ByVal permissionFlg As Boolean, ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Same as the wrapper above, for the function permission column.
            Return SetFlag("FuncPermissionFlg", permissionFlg, jimushoID, userID, con, trans)
        End Function

        Private Function SetFlag(ByVal column As String, ByVal value As Boolean, ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim p As ParameterCollection = UserParams(jimushoID, userID)
            p.Add("@Flg", value)
            ' The column name is concatenated into the SQL. The two wrappers above only ever pass
            ' their fixed column names.
            Return ExecUpdate(con, trans, "UPDATE M_FwkUser SET " & column & " = @Flg, LastUpdateTime = GETDATE() WHERE JimushoID = @JimushoID AND UserID = @UserID", p, 0)
        End Function

        ''' <summary>True for a client user (KomonsakiUserKbn): such users get no function permissions.</summary>
        Public Function GetMobileState(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Boolean
            Dim v As Object = ExecScalar(con, trans, "SELECT KomonsakiUserKbn FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID", UserParams(jimushoID, userID), 0)
            ' A missing user and a NULL column both give False. The value is read on the caller's
            ' transaction.
            Return v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v)
        End Function

        Public Function HasAllKomonsakiPermission(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Boolean
            Dim v As Object = ExecScalar(con, trans, "SELECT KomonsakiPermissionFlg FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID", UserParams(jimushoID, userID), 0)
            ' A missing user or a NULL column gives False, meaning not all clients are permitted.
            Return v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v)
        End Function

        Public Function GetOutputInitChk(ByVal user As UserContextData) As Integer
            Dim v As Object = ExecScalar("SELECT OutputInitChk FROM M_FwkUser WHERE JimushoID = @JimushoID AND UserID = @UserID", UserParams(user.JimushoID, user.User.UserID), 0)
            ' A missing row or a NULL value reads as 0.
            Return If(v Is Nothing OrElse IsDBNull(v), 0, CInt(v))
        End Function

        Public Sub SetOutputInitChk(ByVal user As UserContextData, ByVal outputInitChk As Integer)
            Dim p As ParameterCollection = UserParams(user.JimushoID, user.User.UserID)
            p.Add("@OutputInitChk", outputInitChk)
            ' Updates the signed-in user's own row. ExecUpdate's row count is dropped, so a
            ' missing row goes unnoticed.
            ExecUpdate("UPDATE M_FwkUser SET OutputInitChk = @OutputInitChk, LastUpdateTime = GETDATE() WHERE JimushoID = @JimushoID AND UserID = @UserID", p, 0)
        End Sub

        ''' <summary>Users of the permission grids (table UserInfo: JimushoID, UserID, UserName, KomonsakiPermissionFlg, FuncPermissionFlg).</summary>
        Public Function PermissionUserInfo(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Return PermissionUserInfo(jimushoID, Nothing, con, trans, dataVersion)
        End Function

        Public Function PermissionUserInfo(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Dim sql As String = "SELECT JimushoID, UserID, UserName, KomonsakiPermissionFlg, FuncPermissionFlg " &
                                "FROM M_FwkUser WHERE JimushoID = @JimushoID" & If(userID Is Nothing, "", " AND UserID = @UserID") & " ORDER BY UserID"
            ' UserTable names the result table UserInfo. Unlike the other queries, this one passes
            ' the caller's dataVersion through to ExecSelect.
            Return ExecSelect(con, trans, sql, UserParams(jimushoID, If(userID, "")), AddressOf UserTable, dataVersion)
        End Function

        ''' <summary>Other client users permitted the client (table OtherKomonsakiUser: UserID, UserName).</summary>
        Public Function CheckOtherKomonsakiUser(ByVal user As UserContextData, ByVal myUserID As String, ByVal komonsakiID As String) As DataSet
            Dim p As ParameterCollection = UserParams(user.JimushoID, myUserID)
            p.Add("@KomonsakiID", komonsakiID)
            ' The inner join keeps only users holding a permission row for komonsakiID.
            ' KomonsakiUserKbn = 1 restricts the result to client users, and <> @UserID excludes
            ' myUserID itself.
            Return ExecSelect("SELECT u.UserID, ISNULL(u.UserName, '') AS UserName FROM M_FwkUser u " &
                              "INNER JOIN T_FwkKomonsakiPermission k ON k.JimushoID = u.JimushoID AND k.UserID = u.UserID " &
                              "WHERE u.JimushoID = @JimushoID AND k.KomonsakiID = @KomonsakiID AND u.UserID <> @UserID AND u.KomonsakiUserKbn = 1 " &
                              "ORDER BY u.UserID", p,
                              Function()
                                  ' Names the result table OtherKomonsakiUser, the name given in
                                  ' the summary.
                                  Dim ds As New DataSet
                                  ds.Tables.Add("OtherKomonsakiUser")
                                  Return ds
                              End Function, 0)
        End Function

    End Class

End Namespace
