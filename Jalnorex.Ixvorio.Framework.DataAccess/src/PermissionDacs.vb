Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data

Namespace DataAccess

    ''' <summary>
    ''' Shared part of the three permission DACs: a permission table keyed by office, user and one
    ''' item column, listed for all users or one, and written from a grid DataSet (one row per item,
    ''' one Boolean column per user, named by the user ID).
    ''' </summary>
    Public MustInherit Class PermissionDacBase
        Inherits DacBase

        ''' <summary>
        ''' TableName and ItemColumn are pasted straight into every statement this base builds
        ''' (list, delete, insert). The INSERT in InsertGrid expects the permission table to have
        ''' JimushoID, UserID, the item column, LastUpdateUserID and LastUpdateTime.
        ''' </summary>
        Protected ReadOnly TableName As String
        Protected ReadOnly ItemColumn As String
        ''' <summary>The grid's table and its columns that are not users.</summary>
        Protected ReadOnly GridTable As String
        ''' <summary>
        ''' InsertGrid compares these names without regard to case. Every other column of the grid
        ''' table is taken as a user ID, so a display column missing here would be read as a user
        ''' and its cells passed to CBool.
        ''' </summary>
        Protected ReadOnly GridFixedColumns As String()
        ''' <summary>
        ''' The name of the one table that PermissionList puts into the empty DataSet it hands to
        ''' ExecSelect.
        ''' </summary>
        Protected ReadOnly ListTable As String

        ''' <summary>
        ''' Stores the five names as given, with no checks. The subclasses below pass literal table,
        ''' column and grid names.
        ''' </summary>
        Protected Sub New(ByVal tableName As String, ByVal itemColumn As String, ByVal gridTable As String, ByVal gridFixedColumns As String(), ByVal listTable As String)
            Me.TableName = tableName
            Me.ItemColumn = itemColumn
            Me.GridTable = gridTable
            Me.GridFixedColumns = gridFixedColumns
            Me.ListTable = listTable
        End Sub

        ''' <summary>
        ''' The all-users form: it passes Nothing as userID, and the next overload then builds the
        ''' query without the UserID filter.
        ''' </summary>
        Public Function PermissionList(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Return PermissionList(jimushoID, Nothing, con, trans, dataVersion)
        End Function

        ''' <summary>The permission rows (JimushoID, item, UserID), in item order then user.</summary>
        Public Function PermissionList(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' @UserID is added in both cases, as "" when userID is Nothing. Only ListSql(True)
            ' refers to it, so the empty value has no effect on an all-users query. With "U01" the
            ' query ends in AND UserID = @UserID, bound to "U01".
            p.Add("@UserID", If(userID, ""))
            Return ExecSelect(con, trans, ListSql(userID IsNot Nothing), p,
                              Function()
                                  ' The factory gives ExecSelect a DataSet that holds one empty
                                  ' table named ListTable.
                                  Dim ds As New DataSet
                                  ds.Tables.Add(ListTable)
                                  Return ds
                              End Function, dataVersion)
        End Function

        Protected Overridable Function ListSql(ByVal oneUser As Boolean) As String
            Return "SELECT JimushoID, " & ItemColumn & ", UserID FROM " & TableName & " WHERE JimushoID = @JimushoID" &
                   If(oneUser, " AND UserID = @UserID", "") & " ORDER BY " & ItemColumn & ", UserID"
        End Function

        ''' <summary>
        ''' Nothing removes the rows of every user of the office, while any other value limits the
        ''' delete to that user. An empty string is not Nothing, so it filters on UserID = '' rather
        ''' than deleting everything. The result is what ExecDelete returns.
        ''' </summary>
        Protected Function DeleteRows(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", If(userID, ""))
            Return ExecDelete(con, trans, "DELETE FROM " & TableName & " WHERE JimushoID = @JimushoID" & If(userID Is Nothing, "", " AND UserID = @UserID"), p, 0)
        End Function

        ''' <summary>Inserts a row for every True cell of the grid; with replace, first deletes the rows of each user column.</summary>
        Protected Function InsertGrid(ByVal user As UserContextData, ByVal grid As DataSet, ByVal replace As Boolean, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' Uses the table named GridTable when the grid has one, otherwise the first table. A
            ' grid with no tables at all fails at Tables(0).
            Dim table As DataTable = If(grid.Tables.Contains(GridTable), grid.Tables(GridTable), grid.Tables(0))
            Dim count As Integer = 0
            ' The outer loop runs over columns, and each column that is not fixed stands for one
            ' user; its column name becomes the UserID stored.
            For Each c As DataColumn In table.Columns
                If Array.Exists(GridFixedColumns, Function(f) String.Equals(f, c.ColumnName, StringComparison.OrdinalIgnoreCase)) Then Continue For
                ' With replace, the user's stored rows go first, so the user ends up with exactly
                ' the True cells of its column. A user with no column in the grid keeps its rows.
                ' Without replace, the stored rows stay and new rows are added beside them.
                If replace Then DeleteRows(user.JimushoID, c.ColumnName, con, trans)
                For Each r As DataRow In table.Rows
                    ' Skips deleted rows, whose values cannot be read, as well as DBNull cells and
                    ' False cells. CBool throws on a cell whose value cannot convert to Boolean.
                    If r.RowState = DataRowState.Deleted OrElse IsDBNull(r(c)) OrElse Not CBool(r(c)) Then Continue For
                    Dim p As New ParameterCollection
                    p.Add("@JimushoID", user.JimushoID)
                    p.Add("@UserID", c.ColumnName)
                    ' The item key is trimmed, so a grid value "S01  " is stored as "S01".
                    p.Add("@Item", CStr(r(ItemColumn)).Trim())
                    p.Add("@LastUpdateUserID", user.User.UserID)
                    ' Sums the insert results, so the returned count covers only inserted rows and
                    ' not the deletions made for replace.
                    count += ExecInsert(con, trans, "INSERT INTO " & TableName & " (JimushoID, UserID, " & ItemColumn & ", LastUpdateUserID, LastUpdateTime) " &
                                        "VALUES (@JimushoID, @UserID, @Item, @LastUpdateUserID, GETDATE())", p, 0)
                Next
            Next
            Return count
        End Function

    End Class

    ''' <summary>Subsystem permissions (T_FwkSubSystemPermission), listed in the subsystems' sort order.</summary>
    Public Class SubSystemPermissionDac
        Inherits PermissionDacBase

        Public Sub New()
            ' The fixed columns include the licence display columns of the subsystem grid, so
            ' those are never read as users.
            MyBase.New("T_FwkSubSystemPermission", "SubSystemID", "SubSystemPermission", {"SubSystemID", "SubSystemName", "LicenseInfo", "LicenseCountAll", "LicenseCountNokori"}, "SubSystemPermissionList")
        End Sub

        ' The logic walks this list in the grid's order (M_FwkSystemControl.SortNumber).
        Protected Overrides Function ListSql(ByVal oneUser As Boolean) As String
            ' The inner join leaves out any permission row whose subsystem has no
            ' M_FwkSystemControl row for the same office. The rows are sorted by SortNumber, then
            ' by user.
            Return "SELECT p.JimushoID, p.SubSystemID, p.UserID FROM T_FwkSubSystemPermission p " &
                   "INNER JOIN M_FwkSystemControl s ON s.JimushoID = p.JimushoID AND s.SubSystemID = p.SubSystemID " &
                   "WHERE p.JimushoID = @JimushoID" & If(oneUser, " AND p.UserID = @UserID", "") & " ORDER BY s.SortNumber, p.UserID"
        End Function

        Public Function SetPermissionDelete(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Nothing as userID clears the subsystem permissions of all users of the office.
            Return DeleteRows(jimushoID, Nothing, con, trans)
        End Function

        Public Function SetPermissionDelete(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Clears the subsystem permissions of one user only.
            Return DeleteRows(jimushoID, userID, con, trans)
        End Function

        Public Function SetPermissionInsert(ByVal user As UserContextData, ByVal grid As DataSet, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Appends only. To replace a user's subsystems, SetPermissionDelete has to run first
            ' in the same transaction.
            Return InsertGrid(user, grid, False, con, trans)
        End Function
    End Class

    ''' <summary>Client permissions (T_FwkKomonsakiPermission).</summary>
    Public Class KomonsakiPermissionDac
        Inherits PermissionDacBase

        Public Sub New()
            ' Only these three columns are fixed; every other column of the KomonsakiPermission
            ' grid is read as a user.
            MyBase.New("T_FwkKomonsakiPermission", "KomonsakiID", "KomonsakiPermission", {"KomonsakiID", "KomonsakiName", "Kensakukey"}, "KomonsakiPermissionList")
        End Sub

        Public Function SetPermissionInsert(ByVal user As UserContextData, ByVal grid As DataSet, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Appends only, like the subsystem form: existing client permissions are not removed
            ' first.
            Return InsertGrid(user, grid, False, con, trans)
        End Function
    End Class

    ''' <summary>Function permissions (T_FwkFuncPermission).</summary>
    Public Class FuncPermissionDac
        Inherits PermissionDacBase

        Public Sub New()
            ' FuncID and FuncName are the only fixed columns of the function grid.
            MyBase.New("T_FwkFuncPermission", "FuncID", "FuncPermission", {"FuncID", "FuncName"}, "FuncPermissionList")
        End Sub

        ''' <summary>Deletes the function permissions of one user (a String) or of each user of a list.</summary>
        Public Function SetPermissionListDelete(ByVal jimushoID As String, ByVal userIDs As Object, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' A String is itself IEnumerable (of Char). This check has to come before the loop, or
            ' each character of a single ID would be taken as a user ID.
            If TypeOf userIDs Is String Then Return DeleteRows(jimushoID, CStr(userIDs), con, trans)
            Dim count As Integer = 0
            ' Any other value is cast to IEnumerable, and each element is converted with CStr and
            ' deleted on its own. Nothing, or an object that cannot be enumerated, makes the cast
            ' throw.
            For Each id As Object In CType(userIDs, IEnumerable)
                count += DeleteRows(jimushoID, CStr(id), con, trans)
            Next
            ' The total of rows deleted across all the listed users.
            Return count
        End Function

        ''' <summary>Replaces the rows of every user column of the grid with its True cells.</summary>
        Public Function SetPermissionInsert(ByVal user As UserContextData, ByVal grid As DataSet, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Replace mode: each user column of the grid first loses its stored function
            ' permissions, then gets its True cells.
            Return InsertGrid(user, grid, True, con, trans)
        End Function
    End Class

    ''' <summary>The function list (M_FwkFuncList: FuncID, FuncName, ManagerFlg).</summary>
    Public Class FuncListDac
        Inherits DacBase

        Public Function FuncListSelect(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            ' Takes no parameters and does not filter by office. Ordering by SortNumber then
            ' FuncID keeps ties in a stable order.
            Return ExecSelect(con, trans, "SELECT FuncID, FuncName, ManagerFlg FROM M_FwkFuncList ORDER BY SortNumber, FuncID",
                              New ParameterCollection,
                              Function()
                                  Dim ds As New DataSet
                                  ds.Tables.Add("FuncList")
                                  Return ds
                              End Function, dataVersion)
        End Function
    End Class

    ''' <summary>The office's subsystems and their licence columns as the database holds them (M_FwkSystemControl).</summary>
    Public Class SystemControlDac
        Inherits DacBase

        Public Function PermissionSubSystemInfo(ByVal jimushoID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            ' Returns the licence columns raw, in SortNumber order, the same order the subsystem
            ' permission list uses.
            Return ExecSelect(con, trans, "SELECT SubSystemID, SubSystemName, ToKigen, TrialFlg, LicenseCount FROM M_FwkSystemControl " &
                              "WHERE JimushoID = @JimushoID ORDER BY SortNumber", p,
                              Function()
                                  Dim ds As New DataSet
                                  ds.Tables.Add("SubSystemInfo")
                                  Return ds
                              End Function, dataVersion)
        End Function
    End Class

End Namespace
