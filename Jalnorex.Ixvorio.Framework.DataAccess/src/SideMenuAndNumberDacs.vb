Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data

Namespace DataAccess

    ''' <summary>The user's side menu layout (M_CmmSideMenuInfo, one row per user).</summary>
    Public Class FwkCmmSideMenuInfoDac
        Inherits DacBase

        ''' <summary>
        ''' SELECT, INSERT and RowParams all share this list. RowParams splits it on commas to name
        ''' each parameter "@" plus the column, so the VALUES and SET lists in InsertInfo and
        ''' UpdateInfo must use the same names. Adding a column means changing this list and both
        ''' statements.
        ''' </summary>
        Private Const Columns As String = "HomeViewKbn, HomeSizeWidth, HomeSizeHeight, CategoryName, ContentsName, SubContentsName, IsBannerHide"

        ''' <summary>
        ''' Takes Object so that RowParams can pass row values straight from a DataRow.
        ''' </summary>
        Private Function KeyParams(ByVal jimushoID As Object, ByVal userID As Object) As ParameterCollection
            Dim p As New ParameterCollection
            p.Add("@JimushoID", jimushoID)
            p.Add("@UserID", userID)
            Return p
        End Function

        ''' <summary>The user's row as a CmmSideMenuInfoData (no row when none is stored).</summary>
        Public Function SelectInfo(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As DataSet
            ' The factory hands ExecSelect a typed CmmSideMenuInfoData. When the user has no
            ' stored row, the table comes back empty.
            Return ExecSelect(con, trans, "SELECT JimushoID, UserID, " & Columns & " FROM M_CmmSideMenuInfo WHERE JimushoID = @JimushoID AND UserID = @UserID",
                              KeyParams(jimushoID, userID), Function() New CmmSideMenuInfoData(), dataVersion)
        End Function

        Public Function InsertInfo(ByVal data As CmmSideMenuInfoData, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer, ByVal lastUpdateUserID As String) As Integer
            Dim count As Integer = 0
            ' Runs one INSERT for every row of the table, whatever its RowState, and adds up the
            ' results.
            For Each r As DataRow In data.M_CmmSideMenuInfo.Rows
                count += ExecInsert(con, trans, "INSERT INTO M_CmmSideMenuInfo (JimushoID, UserID, " & Columns & ", LastUpdateUserID, LastUpdateTime) " &
                                    "VALUES (@JimushoID, @UserID, @HomeViewKbn, @HomeSizeWidth, @HomeSizeHeight, @CategoryName, @ContentsName, @SubContentsName, @IsBannerHide, @LastUpdateUserID, GETDATE())",
                                    RowParams(r, lastUpdateUserID), dataVersion)
            Next
            Return count
        End Function

        Public Function UpdateInfo(ByVal data As CmmSideMenuInfoData, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer, ByVal lastUpdateUserID As String) As Integer
            Dim count As Integer = 0
            ' Each row is matched by JimushoID and UserID, and a row with no stored match adds 0.
            ' Two rows of which only one exists therefore return 1, which shows the caller that an
            ' insert was needed.
            For Each r As DataRow In data.M_CmmSideMenuInfo.Rows
                count += ExecUpdate(con, trans, "UPDATE M_CmmSideMenuInfo SET HomeViewKbn = @HomeViewKbn, HomeSizeWidth = @HomeSizeWidth, HomeSizeHeight = @HomeSizeHeight, " &
                                    "CategoryName = @CategoryName, ContentsName = @ContentsName, SubContentsName = @SubContentsName, IsBannerHide = @IsBannerHide, " &
                                    "LastUpdateUserID = @LastUpdateUserID, LastUpdateTime = GETDATE() WHERE JimushoID = @JimushoID AND UserID = @UserID",
                                    RowParams(r, lastUpdateUserID), dataVersion)
            Next
            Return count
        End Function

        Private Function RowParams(ByVal r As DataRow, ByVal lastUpdateUserID As String) As ParameterCollection
            ' Key values come from the row itself, not from separate arguments, so each row
            ' updates or inserts its own user.
            Dim p As ParameterCollection = KeyParams(r("JimushoID"), r("UserID"))
            For Each name As String In Columns.Split(","c)
                ' Trim is needed because Columns has a space after each comma. Without it, "
                ' HomeSizeWidth" would give the parameter "@ HomeSizeWidth" and a failing column
                ' lookup.
                p.Add("@" & name.Trim(), r(name.Trim()))
            Next
            p.Add("@LastUpdateUserID", lastUpdateUserID)
            Return p
        End Function

        Public Function DeleteInfo(ByVal jimushoID As String, ByVal userID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer) As Integer
            ' Removes the user's single side menu row and returns ExecDelete's result.
            Return ExecDelete(con, trans, "DELETE FROM M_CmmSideMenuInfo WHERE JimushoID = @JimushoID AND UserID = @UserID", KeyParams(jimushoID, userID), dataVersion)
        End Function

        Public Function UpdateUserID(ByVal jimushoID As String, ByVal oldUserID As String, ByVal newUserID As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal dataVersion As Integer, ByVal lastUpdateUserID As String) As Integer
            Dim p As ParameterCollection = KeyParams(jimushoID, oldUserID)
            p.Add("@NewUserID", newUserID)
            p.Add("@LastUpdateUserID", lastUpdateUserID)
            ' Unlike PrintItemSettingUserDac.RenameUser, there is no early return. Equal old and
            ' new IDs still run the update and refresh the LastUpdate stamps.
            Return ExecUpdate(con, trans, "UPDATE M_CmmSideMenuInfo SET UserID = @NewUserID, LastUpdateUserID = @LastUpdateUserID, LastUpdateTime = GETDATE() " &
                              "WHERE JimushoID = @JimushoID AND UserID = @UserID", p, dataVersion)
        End Function

    End Class

    ''' <summary>My Number records (NMDB M_CmmNumberInfo), on the caller's connection to NMDB.</summary>
    Public Class MyNumberUtilDac
        Inherits DacBase

        ''' <summary>The client's number records (table M_CmmNumberInfo).</summary>
        Public Function GetCmmNumberInfo(ByVal user As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As DataSet
            Dim p As New ParameterCollection
            p.Add("@JimushoID", user.JimushoID)
            ' The client comes from user.Komonsaki, and SELECT * returns whatever columns the
            ' table holds.
            p.Add("@KomonsakiID", user.Komonsaki.KomonsakiID)
            Return ExecSelect(con, trans, "SELECT * FROM M_CmmNumberInfo WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID", p,
                              Function()
                                  Dim ds As New DataSet
                                  ds.Tables.Add("M_CmmNumberInfo")
                                  Return ds
                              End Function, 0)
        End Function

        ''' <summary>Whether the client has number records (of the data kind and processing ID when given).</summary>
        Public Function IsMyNumberExist(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal komonsakiID As String, ByVal dataKubun As Integer, ByVal numberShoriID As String) As Boolean
            Dim p As New ParameterCollection
            p.Add("@JimushoID", user.JimushoID)
            ' The client is the komonsakiID argument here, not user.Komonsaki as in
            ' GetCmmNumberInfo.
            p.Add("@KomonsakiID", komonsakiID)
            p.Add("@DataKubun", dataKubun)
            ' The parameter is bound as "" when Nothing, but the NumberShoriID filter is added
            ' only for a non-empty ID.
            p.Add("@NumberShoriID", If(numberShoriID, ""))
            ' DataKubun 0 and an empty ID check only office and client; DataKubun 2 with ID "N1"
            ' adds both filters.
            Dim sql As String = "SELECT COUNT(*) FROM M_CmmNumberInfo WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID" &
                                If(dataKubun <> 0, " AND DataKubun = @DataKubun", "") &
                                If(String.IsNullOrEmpty(numberShoriID), "", " AND NumberShoriID = @NumberShoriID")
            ' The COUNT result is converted with CInt, and any count of one or more gives True.
            Return CInt(ExecScalar(con, trans, sql, p, 0)) > 0
        End Function

    End Class

    ''' <summary>
    ''' Numbering of My Number records per client: the counter row of the client
    ''' (user.Komonsaki.KomonsakiID) in M_CmmNumberSaibanList of the connection's current
    ''' database (NMDB), read-incremented in the caller's transaction.
    ''' </summary>
    Public Class MyNumberSaibanDac
        Inherits SaibanDac

        Public Function GetNumber(ByVal user As UserContextData, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' The counter is keyed by the current client's ID in the KomonsakiID column of
            ' M_CmmNumberSaibanList.
            Return Increment("M_CmmNumberSaibanList", "KomonsakiID", user, user.Komonsaki.KomonsakiID, con, trans)
        End Function

    End Class

    ''' <summary>The counter rows of M_FwkSaibanList (JimushoID, NumberKey, CurrentNumber).</summary>
    Public Class SaibanDac
        Inherits DacBase

        ''' <summary>Increments the counter (creating it at 1) and returns the new number, in the given transaction.</summary>
        Public Function NextNumber(ByVal user As UserContextData, ByVal numberKey As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            ' Uses M_FwkSaibanList, where NumberKey names the counter within the office.
            Return Increment("M_FwkSaibanList", "NumberKey", user, numberKey, con, trans)
        End Function

        ''' <summary>
        ''' The update runs first. If it touches no row, the counter is inserted at 1, and the value
        ''' is then read back in the same transaction. A counter at 41 becomes 42 and returns 42; a
        ''' missing counter is created and returns 1.
        ''' </summary>
        Protected Function Increment(ByVal table As String, ByVal keyColumn As String, ByVal user As UserContextData, ByVal key As String, ByVal con As SqlConnection, ByVal trans As SqlTransaction) As Integer
            Dim p As New ParameterCollection
            p.Add("@JimushoID", user.JimushoID)
            p.Add("@Key", key)
            ' LastUpdateUserID is bound as Nothing when the context carries no user.
            p.Add("@LastUpdateUserID", If(user.User IsNot Nothing, user.User.UserID, Nothing))
            ' The same WHERE clause serves the update and the read-back, so both address the same
            ' counter row.
            Dim where As String = " WHERE JimushoID = @JimushoID AND " & keyColumn & " = @Key"
            If ExecUpdate(con, trans, "UPDATE " & table & " SET CurrentNumber = CurrentNumber + 1, LastUpdateUserID = @LastUpdateUserID, " &
                          "LastUpdateTime = GETDATE()" & where, p, 0) = 0 Then
                ExecInsert(con, trans, "INSERT INTO " & table & " (JimushoID, " & keyColumn & ", CurrentNumber, LastUpdateUserID, LastUpdateTime) " &
                           "VALUES (@JimushoID, @Key, 1, @LastUpdateUserID, GETDATE())", p, 0)
            End If
            ' The read-back runs on the caller's connection and transaction, so it returns the
            ' value just written.
            Return CInt(ExecScalar(con, trans, "SELECT CurrentNumber FROM " & table & where, p, 0))
        End Function

    End Class

End Namespace
