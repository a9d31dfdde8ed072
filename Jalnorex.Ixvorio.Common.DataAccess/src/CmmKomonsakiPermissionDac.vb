' Maintains users' access to advisory clients in two places. One is the per-user
' KomonsakiPermissionFlg on M_FwkUser, which GetKomonsakiInfoValue in CmmKmnValueDac reads to
' decide whether a user sees every client. The other is the per-client rows of
' T_FwkKomonsakiPermission. Lists of user IDs become numbered parameters through AddInParameters,
' while lists of client IDs are joined into one comma string that the SQL splits with
' UF_FwkSplitText into a keyed table variable. SetPermissionInsert turns a grid with one column
' per user into permission rows, and the two delete methods remove rows for one user or for every
' user outside a given list.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Public Class CmmKomonsakiPermissionDac
    Inherits DacBase

    ''' <summary>
    ''' 顧問先権限更新（個人権限）
    ''' </summary>
    Public Function KomonsakiPsermissionUpdate(ByVal KomonsakiPermissionFlg As Boolean, ByVal JimushoID As String, ByVal UserIDs As ArrayList, _
                                               Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, _
                                               Optional ByVal DataVersion As Integer = 0) As Integer

        ' Sets the flag and refreshes LastUpdateTime for every listed user of the office,
        ' returning the count ExecUpdate reports. Every element of UserIDs must be a String for
        ' ToArray(GetType(String)) to succeed. An empty list yields IN(''), which matches only a
        ' blank UserID.
        Dim Param As New ParameterCollection
        Dim StrSQL As New StringBuilder

        StrSQL.Append("UPDATE M_FwkUser ")
        StrSQL.Append("SET KomonsakiPermissionFlg = @KomonsakiPermissionFlg, LastUpdateTime = getdate() ")
        StrSQL.Append("WHERE JimushoID = @JimushoID AND ")
        StrSQL.AppendFormat("UserID IN({0})", AddInParameters(CType(UserIDs.ToArray(GetType(String)), String()), "@UserID", Param))

        Param.Add("@KomonsakiPermissionFlg", KomonsakiPermissionFlg)
        Param.Add("@JimushoID", JimushoID)
        If con Is Nothing Then
            Return ExecUpdate(StrSQL.ToString, _
                              Param, _
                              DataVersion)
        Else
            Return ExecUpdate(con, _
                              trans, _
                              StrSQL.ToString, _
                              Param, _
                              DataVersion)
        End If
    End Function

    Public Function KomonsakiPermissionDelete(ByVal jimushoID As String, _
                                              ByVal deleteKomonsakiIDs As List(Of String), _
                                              ByVal userID As String, _
                                              Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, _
                                              Optional ByVal dataVersion As Integer = 0) As Integer
        ' Example: {"00001","00002"} becomes "00001,00002", bound as the single @KomonsakiIDs
        ' parameter.
        Dim text As String = String.Join(",", deleteKomonsakiIDs.ToArray)

        Dim SQL As New StringBuilder

        ' The table variable holds the split IDs as char(5) with a binary Japanese collation. The
        ' EXISTS test then removes only this user's rows whose client ID is in that set.
        SQL.Append("DECLARE @TargetKomonsakiID TABLE ( ")
        SQL.Append("KomonsakiID char(5) collate japanese_bin ")
        SQL.Append("PRIMARY KEY (KomonsakiID)); ")

        SQL.Append("INSERT INTO @TargetKomonsakiID ")
        SQL.Append("SELECT * FROM UF_FwkSplitText(@KomonsakiIDs); ")
        SQL.Append("DELETE ")
        SQL.Append("FROM T_FwkKomonsakiPermission ")
        SQL.Append("WHERE JimushoID = @JimushoID ")
        SQL.Append("AND exists (select * from @TargetKomonsakiID as t2 ")
        SQL.Append("             where t2.KomonsakiID = T_FwkKomonsakiPermission.KomonsakiID) ")
        SQL.Append("AND UserID = @UserID ")

        Dim Param As New ParameterCollection
        Param.Add("@JimushoID", jimushoID)
        Param.Add("@UserID", userID)
        Param.Add("@KomonsakiIDs", text)
        If con Is Nothing Then
            Return ExecDelete( _
                        SQL.ToString, _
                        Param, _
                        dataVersion)
        Else
            Return ExecDelete( _
                        con, trans, _
                        SQL.ToString, _
                        Param, _
                        dataVersion)
        End If

    End Function


    ''' <summary>
    ''' 顧問先ユーザー別権限
    ''' </summary>
    Public Function SetPermissionInsert(ByVal usercontext As UserContextData, ByVal PermissionDS As DataSet, _
                                        Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, _
                                        Optional ByVal DataVersion As Integer = 0) As Integer

        ' Each row of the KomonsakiPermission table is one client. Every column other than
        ' KomonsakiID, KomonsakiName and Kensakukey is treated as a user ID, and its cell says
        ' whether that user gets the client. Example: a row for client 00001 with U1 = True and U2
        ' = False produces one T_FwkKomonsakiPermission row (office, 00001, U1). Returns the count
        ' the dataset overload of ExecInsert reports.
        Dim tmpDS As New DataSet
        Dim rwSelectDatas As DataRow
        Dim Column As DataColumn
        Dim InsertCount As Integer
        ' Taken once so every inserted row carries the same LastUpdateTime.
        Dim UpdateDateTime As DateTime = DateTime.Now


        tmpDS.DataSetName = "FwkKomonsakiPermissionData"
        tmpDS.Tables.Add("T_FwkKomonsakiPermission")

        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("JimushoID", GetType(String))
        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("KomonsakiID", GetType(String))
        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("UserID", GetType(String))
        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("RowVersion", GetType(Byte()))
        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("LastUpdateUserID", GetType(String))
        tmpDS.Tables("T_FwkKomonsakiPermission").Columns.Add("LastUpdateTime", GetType(DateTime))

        For Each rwSelectDatas In PermissionDS.Tables("KomonsakiPermission").Rows
            For Each Column In PermissionDS.Tables("KomonsakiPermission").Columns
                If Not (Column.ColumnName = "KomonsakiID" OrElse _
                            Column.ColumnName = "KomonsakiName" OrElse Column.ColumnName = "Kensakukey") Then
                    ' CBool needs a value convertible to Boolean in every user column. RowVersion
                    ' is left unset on the new row.
                    If CBool(rwSelectDatas(Column)) Then
                        Dim row2 As DataRow = tmpDS.Tables("T_FwkKomonsakiPermission").NewRow
                        row2("JimushoID") = usercontext.JimushoID
                        row2("KomonsakiID") = rwSelectDatas("KomonsakiID").ToString
                        row2("UserID") = Column.ColumnName
                        row2("LastUpdateUserID") = usercontext.User.UserID
                        row2("LastUpdateTime") = UpdateDateTime

                        tmpDS.Tables("T_FwkKomonsakiPermission").Rows.Add(row2)

                    End If
                End If

            Next Column

        Next rwSelectDatas

        If con Is Nothing Then
            InsertCount = ExecInsert(tmpDS _
                        , "T_FwkKomonsakiPermission", "T_FwkKomonsakiPermission" _
                        , DataVersion)
        Else
            InsertCount = ExecInsert(tmpDS _
                        , "T_FwkKomonsakiPermission", "T_FwkKomonsakiPermission" _
                        , con, trans, DataVersion)
        End If

        Return InsertCount
    End Function

    ''' <summary>
    ''' 顧問先権限削除処理
    ''' </summary>
    Public Function PermissionDelete(ByVal jimushoID As String, _
                                              ByVal deleteKomonsakiIDs As List(Of String), _
                                              ByVal userIDs As ArrayList, _
                                              Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, _
                                              Optional ByVal dataVersion As Integer = 0) As Integer
        ' For the given clients of the office, deletes the permission rows of every user not in
        ' userIDs, so listed users keep access. With an empty userIDs the condition becomes NOT IN
        ' (''), which removes the rows of all users with a non-blank ID.
        Try

            ' 顧問先ID一覧をカンマ区切りの文字列に変換する
            Dim text As String = String.Join(",", deleteKomonsakiIDs.ToArray)

            Dim Param As New ParameterCollection
            Dim SQL As New StringBuilder

            SQL.Append("DECLARE @TargetKomonsakiID TABLE ( ")
            SQL.Append("KomonsakiID char(5) collate japanese_bin ")
            SQL.Append("PRIMARY KEY (KomonsakiID)); ")

            SQL.Append("INSERT INTO @TargetKomonsakiID ")
            SQL.Append("SELECT * FROM UF_FwkSplitText(@KomonsakiIDs); ")
            SQL.Append("DELETE ")
            SQL.Append("FROM T_FwkKomonsakiPermission ")
            SQL.Append("WHERE JimushoID = @JimushoID ")
            SQL.Append("AND exists (select * from @TargetKomonsakiID as t2 ")
            SQL.Append("            where t2.KomonsakiID = T_FwkKomonsakiPermission.KomonsakiID) ")
            ' AddInParameters adds @UserID0, @UserID1 and so on to Param before @JimushoID and
            ' @KomonsakiIDs are added.
            SQL.Append("AND UserID NOT IN (" + AddInParameters(CType(userIDs.ToArray(GetType(String)), String()), "@UserID", Param) + ") ")

            Param.Add("@JimushoID", jimushoID)
            Param.Add("@KomonsakiIDs", text)
            If con Is Nothing Then
                Return ExecDelete( _
                            SQL.ToString, _
                            Param, _
                            dataVersion)
            Else
                Return ExecDelete( _
                            con, trans, _
                            SQL.ToString, _
                            Param, _
                            dataVersion)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 値ごとにパラメータを追加し、IN句に並べるパラメータ名を返します。
    ''' </summary>
    Private Function AddInParameters(ByVal Values As String(), ByVal Prefix As String, ByVal Param As ParameterCollection) As String
        ' An empty or missing list returns the literal '' so the IN list is still valid SQL, and
        ' no parameter is added.
        If Values Is Nothing OrElse Values.Length = 0 Then
            Return "''"
        End If
        Dim Names As New List(Of String)
        For Idx As Integer = 0 To Values.Length - 1
            ' Example: Values {"A","B"} with prefix @UserID adds @UserID0 = A and @UserID1 = B and
            ' returns "@UserID0,@UserID1". A Nothing element is bound as an empty string.
            Dim Name As String = Prefix & Idx.ToString
            Names.Add(Name)
            Param.Add(Name, If(Values(Idx), String.Empty))
        Next
        Return String.Join(",", Names.ToArray)
    End Function


End Class
