Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace UI

    ''' <summary>
    ''' The reads and writes of the UI controllers: locks (T_FwkExclusion), the user's flags and
    ''' permissions (M_FwkUser, T_FwkSubSystemPermission, T_FwkFuncPermission), the subsystem
    ''' licences (M_FwkSystemControl: ToKigen, LicenseCount) and the sign-ins (T_FwkLoginUser).
    ''' </summary>
    Friend Class UIDac
        Inherits DacBase

        ''' <summary>
        ''' Every read in this class goes through here. Only the first table of the returned set is
        ''' used, so each query must return its rows as its first result.
        ''' </summary>
        Private Function SelectTable(ByVal sql As String, ByVal p As ParameterCollection) As DataTable
            Return ExecSelect(sql, p, Nothing, 0).Tables(0)
        End Function

        Private Shared Function Params(ByVal ParamArray namesAndValues As Object()) As ParameterCollection
            Dim p As New ParameterCollection
            For i As Integer = 0 To namesAndValues.Length - 1 Step 2
                ' A Nothing value is turned into DBNull.Value so that the database receives SQL
                ' NULL. This is also how an unset date from NullDate reaches the table as NULL.
                p.Add(CStr(namesAndValues(i)), If(namesAndValues(i + 1), DBNull.Value))
            Next
            Return p
        End Function

#Region "Locks"
        ''' <summary>
        ''' Returns every lock row of the office, whichever user or terminal holds it. Any filtering
        ''' by user, subsystem or year is left to the caller.
        ''' </summary>
        Friend Function SelectLocks(ByVal jimushoID As String) As DataTable
            Return SelectTable("SELECT ExclusionGuid, JimushoID, UserID, NaibuID, FromNendo, ToNendo, SystemFromNendo, SystemToNendo, " &
                               "SubSystemID, DetailesFuncID, TerminalGuid FROM T_FwkExclusion WHERE JimushoID = @JimushoID",
                               Params("@JimushoID", jimushoID))
        End Function

        Friend Sub InsertLock(ByVal p As ExclusionResultData.ExclusionParameters, ByVal terminalGuid As String)
            ' UserID is written both as the lock owner and as LastUpdateUserID. The timestamp
            ' comes from the database server's GETDATE(), not from the client clock. The four year
            ' dates pass through NullDate first.
            ExecInsert("INSERT INTO T_FwkExclusion (ExclusionGuid, JimushoID, UserID, NaibuID, FromNendo, ToNendo, SystemFromNendo, SystemToNendo, " &
                       "SubSystemID, DetailesFuncID, TerminalGuid, LastUpdateUserID, LastUpdateTime) VALUES (@ExclusionGuid, @JimushoID, @UserID, @NaibuID, " &
                       "@FromNendo, @ToNendo, @SystemFromNendo, @SystemToNendo, @SubSystemID, @DetailesFuncID, @TerminalGuid, @UserID, GETDATE())",
                       Params("@ExclusionGuid", p.ExclusionGuid, "@JimushoID", p.JimushoID, "@UserID", p.UserID, "@NaibuID", p.NaibuID,
                              "@FromNendo", NullDate(p.FromNendo), "@ToNendo", NullDate(p.ToNendo),
                              "@SystemFromNendo", NullDate(p.SystemFromNendo), "@SystemToNendo", NullDate(p.SystemToNendo),
                              "@SubSystemID", p.SubSystemID, "@DetailesFuncID", p.DetailesFuncID, "@TerminalGuid", terminalGuid))
        End Sub

        ''' <summary>
        ''' The key is ExclusionGuid alone, so the rows with that guid are removed whatever their
        ''' office or terminal. The result is the value ExecDelete reports.
        ''' </summary>
        Friend Function DeleteLock(ByVal exclusionGuid As String) As Integer
            Return ExecDelete("DELETE FROM T_FwkExclusion WHERE ExclusionGuid = @ExclusionGuid", Params("@ExclusionGuid", exclusionGuid))
        End Function

        ''' <summary>
        ''' Date.MinValue is the default of an unassigned Date. Mapping it to Nothing makes Params
        ''' send NULL, so a lock with FromNendo left unset stores NULL instead of 0001-01-01.
        ''' </summary>
        Private Shared Function NullDate(ByVal value As Date) As Object
            If value = Date.MinValue Then Return Nothing
            Return value
        End Function
#End Region

#Region "Users, permissions, licences"
        ''' <summary>The user's row of M_FwkUser (Nothing if none).</summary>
        Friend Function SelectUser(ByVal jimushoID As String, ByVal userID As String) As DataRow
            Dim t As DataTable = SelectTable("SELECT AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg FROM M_FwkUser " &
                                             "WHERE JimushoID = @JimushoID AND UserID = @UserID", Params("@JimushoID", jimushoID, "@UserID", userID))
            ' An empty result gives Nothing. If more than one row matched, only the first is
            ' returned.
            Return If(t.Rows.Count = 0, Nothing, t.Rows(0))
        End Function

        Friend Function HasSubSystemPermission(ByVal jimushoID As String, ByVal userID As String, ByVal subSystemID As String) As Boolean
            ' Only the existence of a row for exactly this office, user and subsystem matters; the
            ' selected column is never read.
            Return SelectTable("SELECT SubSystemID FROM T_FwkSubSystemPermission WHERE JimushoID = @JimushoID AND UserID = @UserID AND SubSystemID = @SubSystemID",
                               Params("@JimushoID", jimushoID, "@UserID", userID, "@SubSystemID", subSystemID)).Rows.Count > 0
        End Function

        Friend Function HasFuncPermission(ByVal jimushoID As String, ByVal userID As String, ByVal funcID As String) As Boolean
            ' Works the same way as HasSubSystemPermission, but keyed by FuncID in
            ' T_FwkFuncPermission.
            Return SelectTable("SELECT FuncID FROM T_FwkFuncPermission WHERE JimushoID = @JimushoID AND UserID = @UserID AND FuncID = @FuncID",
                               Params("@JimushoID", jimushoID, "@UserID", userID, "@FuncID", funcID)).Rows.Count > 0
        End Function

        ''' <summary>The subsystems of the office (M_FwkSystemControl) with their licence columns.</summary>
        Friend Function SelectSystemControl(ByVal jimushoID As String) As DataTable
            ' No filter on TrialFlg or ToKigen is applied here, so expired and trial subsystems
            ' are returned too. The licence checks belong to the callers.
            Return SelectTable("SELECT SubSystemID, SubSystemName, ToKigen, TrialFlg, LicenseCount FROM M_FwkSystemControl WHERE JimushoID = @JimushoID",
                               Params("@JimushoID", jimushoID))
        End Function

        ''' <summary>The office's clients: one per KomonsakiID, however many fiscal years (NaibuID rows) it has.</summary>
        Friend Function CountKomonsaki(ByVal jimushoID As String) As Integer
            ' COUNT always returns a row, so an office with no clients gives 0 rather than
            ' Nothing.
            Return CInt(ExecScalar("SELECT COUNT(DISTINCT KomonsakiID) FROM M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID", Params("@JimushoID", jimushoID)))
        End Function

        Friend Function DeleteLoginUser(ByVal jimushoID As String, ByVal userID As String, ByVal terminalGuid As String) As Integer
            ' The terminal is part of the key, so the same user signed in on another terminal
            ' keeps that sign-in row.
            Return ExecDelete("DELETE FROM T_FwkLoginUser WHERE JimushoID = @JimushoID AND UserID = @UserID AND TerminalGuid = @TerminalGuid",
                              Params("@JimushoID", jimushoID, "@UserID", userID, "@TerminalGuid", terminalGuid))
        End Function
#End Region

    End Class

End Namespace
