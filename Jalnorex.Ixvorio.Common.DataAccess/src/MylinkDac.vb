' Keeps a user's link entries in M_CmmMylink, scoped by the office ID and user ID taken from the
' user context. GetMylinkList fills a DataSet table named MyLinkList, and InsertMylinkList reads a
' table by that same name, so a DataSet of that shape can be edited and passed back.
' DeleteMylinkList clears all of the user's entries in its own committed transaction, while each
' insert goes through a base class ExecInsert overload that takes no connection or transaction, so
' deleting and re-inserting are separate units of work.
Imports System.Text
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data

<ClassVersionAttribute("11.0.0")> _
Public Class MylinkDac
    Inherits DacBase

#Region "Mylink情報取得"

    ''' <summary>
    ''' Mylink情報取得
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMylinkList(ByVal UserContext As UserContextData) As MylinkResultData

        Dim ds As New DataSet
        Dim result As New MylinkResultData

        Try

            Using Con As SqlConnection = Connection.Create("Pap05DB"),
                  Cmd As SqlCommand = Con.CreateCommand()

                'CommandTypeの設定
                Cmd.CommandType = CommandType.Text

                'タイムアウト
                Cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                '実行SQL文をセットする
                Cmd.CommandText = "SELECT JimushoID,UserID,Renban,MylinkTitle,MylinkHomeAddress,RowVersion,LastUpdateUserID,LastUpdateTime from M_CmmMylink WHERE JimushoID = @JimushoID and UserID = @UserID"
                'パラメータを設定する
                Dim parameterJimushoID As SqlParameter = Cmd.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
                parameterJimushoID.Value = UserContext.JimushoID

                ' No size is given, so SqlClient infers the parameter length from the assigned
                ' user ID.
                Dim parameterUserID As SqlParameter = Cmd.Parameters.Add("@UserID", SqlDbType.VarChar)
                parameterUserID.Value = UserContext.User.UserID

                Using dataAdapter As New SqlDataAdapter(Cmd)
                    'SQL実行・接続オープン・トランザクション開始・コミット、ロールバック・接続クローズはAdapter.Fillが行う。
                    dataAdapter.Fill(ds, "MyLinkList")
                    ' The whole DataSet is returned, including RowVersion and last-update columns;
                    ' an empty table, not Nothing, means the user has no links.
                    result.MylinkData = ds
                End Using
            End Using
        Catch ex As SqlException

            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        End Try

        Return result

    End Function

#End Region

#Region "Mylink情報新規登録"

    ''' <summary>
    ''' Mylinkを一括新規登録する
    ''' </summary>
    ''' <param name="UserContext">UserContext</param>
    ''' <param name="ds">登録データ</param>
    ''' <remarks></remarks>
    Public Function InsertMylinkList(ByVal UserContext As UserContextData, ByVal ds As DataSet) As MylinkResultData

        Dim Parameters As New ParameterCollection
        Dim result As New MylinkResultData

        Dim sqlCmd As New StringBuilder
        sqlCmd.Append("INSERT ")
        sqlCmd.Append("INTO ")
        sqlCmd.Append("M_CmmMylink ")
        sqlCmd.Append("(JimushoID, ")
        sqlCmd.Append("UserID, ")
        sqlCmd.Append("Renban, ")
        sqlCmd.Append("MylinkTitle, ")
        sqlCmd.Append("MylinkHomeAddress, ")
        sqlCmd.Append("LastUpdateUserID, ")
        sqlCmd.Append("LastUpdateTime) ")
        sqlCmd.Append("VALUES ")
        sqlCmd.Append("(@JimushoID, ")
        sqlCmd.Append("@UserID, ")
        sqlCmd.Append("@Renban, ")
        sqlCmd.Append("@MylinkTitle, ")
        sqlCmd.Append("@MylinkHomeAddress, ")
        sqlCmd.Append("@LastUpdateUserID, ")
        sqlCmd.Append("GETDATE()) ")
        Dim sql As String = sqlCmd.ToString()

        'パラメーターに値をセットする
        Parameters.Add("@JimushoID")
        Parameters.Add("@UserID")
        Parameters.Add("@Renban")
        Parameters.Add("@MylinkTitle")
        Parameters.Add("@MylinkHomeAddress")
        Parameters.Add("@LastUpdateUserID")


        ' The parameters were created above with names only; the loop overwrites their values for
        ' each row, so the same collection is reused for every insert.
        Try
            Dim cnt As Integer = 0

            ' The DataSet must carry a table named MyLinkList with Renban, MylinkTitle and
            ' MylinkHomeAddress columns; a missing table gives Nothing here and the loop then
            ' fails with NullReferenceException.
            Dim mylinkTable As DataTable = ds.Tables("MyLinkList")

            'Mylink一覧出力
            For cnt = 0 To mylinkTable.Rows.Count - 1
                ' Office and user IDs always come from the context, never from the row, so rows
                ' read for another user would be stored under the caller.
                Parameters.Items("@JimushoID").Value = UserContext.JimushoID
                Parameters.Items("@UserID").Value = UserContext.User.UserID
                Parameters.Items("@Renban").Value = mylinkTable.Rows(cnt).Item("Renban")
                Parameters.Items("@MylinkTitle").Value = mylinkTable.Rows(cnt).Item("MylinkTitle")
                Parameters.Items("@MylinkHomeAddress").Value = mylinkTable.Rows(cnt).Item("MylinkHomeAddress")
                Parameters.Items("@LastUpdateUserID").Value = UserContext.User.UserID

                'データインサート
                ExecInsert(sql, Parameters, 0)

            Next

            mylinkTable = Nothing

        Catch ex As Exception
            Throw
        Finally
        End Try

        ' The returned MylinkResultData is a fresh instance; nothing from the inserts is stored in
        ' it.
        Return result
    End Function

#End Region

#Region "マイリンク情報全件削除"

    ''' <summary>
    ''' マイリンク情報全件を削除する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト</param>
    ''' <remarks></remarks>
    Public Function DeleteMylinkList(ByVal UserContext As UserContextData) As Boolean
        ' Deletes every link of the context user in one statement and returns True once committed;
        ' on failure it throws rather than returning False.
        Try

            Using Con As SqlConnection = Connection.Create("Pap05DB"),
                  Cmd As SqlCommand = Con.CreateCommand()

                'CommandTypeの設定
                Cmd.CommandType = CommandType.Text

                'タイムアウト
                Cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                Cmd.CommandText = "delete from M_CmmMylink WHERE JimushoID = @JimushoID and UserID = @UserID"

                'パラメータを設定する
                Dim parameterJimushoID As SqlParameter = Cmd.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
                parameterJimushoID.Value = UserContext.JimushoID

                Dim parameterUserID As SqlParameter = Cmd.Parameters.Add("@UserID", SqlDbType.VarChar)
                parameterUserID.Value = UserContext.User.UserID

                'SQL実行・接続オープン・トランザクション開始・コミット、ロールバックは手動で行う。
                Con.Open()
                ' The connection is opened explicitly because ExecuteNonQuery, unlike Fill, does
                ' not open it, and the transaction must be attached to the command before
                ' execution.
                Dim Trans As SqlTransaction = Con.BeginTransaction(IsolationLevel.ReadCommitted)

                Try
                    Cmd.Transaction = Trans

                    'SQL実行
                    Cmd.ExecuteNonQuery()

                    'コミット
                    Trans.Commit()

                    Return True

                Catch ex As SqlException

                    'ロールバック
                    Trans.Rollback()

                    Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

                Finally

                End Try
            End Using

        Catch ex As SqlException

            ' Reached by SqlException raised outside the inner Try, such as from Con.Open or
            ' BeginTransaction.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        Finally
        End Try
    End Function

#End Region

End Class
