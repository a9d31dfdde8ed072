' Maintains a per-user list of client IDs in M_CmmMyKomonsakiInfo, keyed by office ID and user ID.
' GetMykomon reads the list ordered by SortNumber through the base class ExecSelect, with
' GetMyDataSet supplying the DataSet to fill. DeleteMykomon and InsertMykomon run on a connection
' and transaction owned by the caller, so a caller can remove a user's whole list and write the
' new entries inside one transaction, committing or rolling back itself.
Imports System.Text
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
''' <summary>
''' マイ顧問先管理情報取得クラス
''' </summary>
''' <remarks></remarks>
Public Class MyKomonsakiSelectDac
    Inherits DacBase
#Region " 定数宣言 "
#End Region

#Region "マイ顧問先条件のデータセットを取得する"
    ''' <summary>
    ''' マイ顧問先条件のデータセットを取得する。
    ''' </summary>
    ''' <param name="JimushoID">事務所Id</param>
    ''' <param name="UserID">UserId</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMykomon(ByVal JimushoID As String, ByVal UserID As String) As DataSet

        Dim Sql As String

        ' SQL文生成
        With New StringBuilder()
            ' Every fragment ends in a space because the pieces are joined without separators;
            ' dropping one would fuse keywords such as FROM with the table name.
            .Append("SELECT ")
            .Append("JimushoID, ")
            .Append("UserID, ")
            .Append("KomonsakiID, ")
            .Append("SortNumber, ")
            .Append("GroupID ")
            .Append("FROM ")
            .Append("M_CmmMyKomonsakiInfo ")
            .Append("Where JimushoID=@JimushoID ")
            .Append("And UserID=@UserID ")
            ' SortNumber ordering gives back the display order chosen when the rows were inserted.
            .Append("Order by SortNumber ")
            Sql = .ToString()
        End With

        'パラメーターに値をセットする
        Dim Parameters As New ParameterCollection

        Parameters.Add("@JimushoID", JimushoID)
        Parameters.Add("@UserID", UserID)

        ' GetMyDataSet is handed over as a delegate, so the DataSet that receives the rows is
        ' built by this class with its table named MyKomonsakiList.
        Return ExecSelect(Sql, Parameters, AddressOf GetMyDataSet, 0)

    End Function
#End Region

#Region "マイデータセットを取得する"
    ''' <summary>
    ''' マイデータセットを取得する。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMyDataSet() As DataSet

        ' A new DataSet is built on each call, holding one empty table named MyKomonsakiList with
        ' no columns defined here.
        Dim DataSet As New DataSet

        'データセットにマイテーブル追加する
        DataSet.Tables.Add("MyKomonsakiList")

        Return DataSet

    End Function
#End Region

#Region "マイ顧問先条件を削除する"
    ''' <summary>
    ''' マイ顧問先条件を削除する。
    ''' </summary>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="JimushoID">事務所Id</param>
    ''' <param name="UserID">ユーザーID</param>
    ''' <remarks></remarks>
    Public Sub DeleteMykomon( _
        ByVal con As SqlConnection, _
        ByVal trans As SqlTransaction, _
        ByVal JimushoID As String, _
        ByVal UserID As String)

        Dim Sql As String

        ' SQL文生成
        With New StringBuilder()
            ' Removes every row for the office and user pair regardless of KomonsakiID or GroupID;
            ' when no row matches, nothing is deleted and the statement itself raises no error.
            .Append("DELETE ")
            .Append("FROM ")
            .Append("M_CmmMyKomonsakiInfo ")
            .Append("WHERE ")
            .Append("JimushoID=@JimushoID ")
            .Append("AND ")
            .Append("UserID=@UserID ")

            Sql = .ToString()
        End With

        'パラメーターに値をセットする
        Dim Parameters As New ParameterCollection

        Parameters.Add("@JimushoID", JimushoID)
        Parameters.Add("@UserID", UserID)
        ' Delete実行
        ExecDelete(con, trans, Sql, Parameters, 0)

    End Sub
#End Region

#Region "マイ顧問先条件を新規登録する"
    ''' <summary>
    ''' マイ顧問先条件を新規登録する。
    ''' </summary>
    ''' <param name="con">SqlConnection</param>
    ''' <param name="trans">SqlTransaction</param>
    ''' <param name="JimushoID">事務所Id</param>
    ''' <param name="UserID">ユーザーID</param>
    ''' <param name="KomonsakiID">顧問先ID</param>
    ''' <param name="GroupID">グループID</param>
    ''' <param name="SortNumber">表示順</param>
    ''' <remarks></remarks>
    Public Function InsertMykomon( _
        ByVal con As SqlConnection, _
        ByVal trans As SqlTransaction, _
        ByVal JimushoID As String, _
        ByVal UserID As String, _
        ByVal KomonsakiID As String, _
        ByVal GroupID As Int32, _
        ByVal SortNumber As Int32) As MykomonsakiResultData

        Dim Sql As String
        ' SQL文生成
        With New StringBuilder()
            .Append("INSERT ")
            .Append("INTO ")
            .Append("M_CmmMyKomonsakiInfo ")
            .Append("(JimushoID, ")
            .Append("UserID, ")
            .Append("KomonsakiID, ")
            .Append("GroupID, ")
            .Append("SortNumber, ")
            .Append("LastUpdateUserID, ")
            .Append("LastUpdateTime) ")
            .Append("VALUES ")
            .Append("(@JimushoID, ")
            .Append("@UserID, ")
            .Append("@KomonsakiID, ")
            .Append("@GroupID, ")
            .Append("@SortNumber, ")
            ' @UserID is bound twice, so the inserting user is also recorded as LastUpdateUserID,
            ' and GETDATE() stamps the database server's clock rather than the client's.
            .Append("@UserID, ")
            .Append("GETDATE()) ")

            Sql = .ToString()
        End With

        'パラメーターに値をセットする
        Dim Parameters As New ParameterCollection

        ' Each call inserts one row; a list of entries takes one call per entry, with SortNumber
        ' supplied by the caller since nothing here computes it.
        Parameters.Add("@JimushoID", JimushoID)
        Parameters.Add("@UserID", UserID)
        Parameters.Add("@KomonsakiID", KomonsakiID)
        Parameters.Add("@GroupID", GroupID)
        Parameters.Add("@SortNumber", SortNumber)

        'データインサート
        ExecInsert(con, trans, Sql, Parameters, 0)

    End Function
#End Region

End Class
