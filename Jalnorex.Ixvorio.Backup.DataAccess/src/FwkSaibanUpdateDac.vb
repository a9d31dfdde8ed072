' Raises the stored NaibuID counter in M_FwkSaibanList for one office so that it reaches at least
' a target value. UpdateSaibanList first reads CurrentNumber and issues an UPDATE only when the
' stored number is lower, so the counter is never lowered. Both statements can run either through
' the base class's own connection handling or on a connection and transaction the caller supplies,
' so the read and the write can join the caller's unit of work.
Imports System.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

<Attribute.ClassVersionAttribute("1.0.0")> _
Public Class FwkSaibanUpdateDac
    Inherits DacBase

#Region "定数"
    ''' <summary>
    ''' NumberKey is fixed to 'NaibuID', so only that one counter row per office is read or written.
    ''' </summary>
    Private Const SQLGETNAIBUID As String = _
            "SELECT CurrentNumber From M_FwkSaibanList " _
          & "WHERE JimushoID = @JimushoID " _
            & "AND NumberKey = 'NaibuID'"


    Private Const SQLUPDNAIBUID As String = _
            "UPDATE M_FwkSaibanList SET " _
             & "CurrentNumber = @NaibuID, " _
             & "LastUpdateUserID = @UserID, " _
             & "LastUpdateTime = getdate() " _
          & "WHERE JimushoID = @JimushoID " _
            & "AND NumberKey = 'NaibuID'"



#End Region

#Region "採番マスタ更新処理"
    ''' <summary>
    ''' 採番マスタ更新処理 20170119 for修正#5867
    ''' </summary>
    ''' <param name="UserContext">UserContextData</param>
    ''' <param name="MaxRestoreNaibuID">目標通番ID</param>
    ''' <param name="con">SqlConnection（デフォルト値 Nothing）</param>
    ''' <param name="trans">SqlTransaction（デフォルト値 Nothing）</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>Boolean</returns>
    Public Function UpdateSaibanList(UserContext As UserContextData _
                                    , MaxRestoreNaibuID As Integer _
                                    , Optional con As SqlClient.SqlConnection = Nothing _
                                    , Optional trans As SqlClient.SqlTransaction = Nothing _
                                    , Optional DataVersion As Integer = Nothing) As Boolean
        Dim UpdateCount As Integer
        Dim CurrentNaibuID As Integer

        Dim SqlStmt As String

        Dim RetDs As DataSet

        ' One parameter collection serves both statements. All three values are set before the
        ' SELECT, which uses only @JimushoID, so the later UPDATE can reuse the collection without
        ' refilling it.
        Dim SqlParams As New DacBase.ParameterCollection
        SqlParams.Add("@JimushoID")
        SqlParams.Add("@NaibuID")
        SqlParams.Add("@UserID")

        SqlStmt = SQLGETNAIBUID

        Try
            'SQLパラメータへの再セット
            SqlParams("@JimushoID").Value = UserContext.JimushoID
            SqlParams("@NaibuID").Value = MaxRestoreNaibuID
            SqlParams("@UserID").Value = UserContext.User.UserID
            '採番マスタの内部ＩＤを取得する
            If con Is Nothing Then
                'conが渡されていない場合は基底クラスの機能を使用してデータ取得
                RetDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf ComGetDataConverter), 0)
            Else
                'conが渡された場合はそのコネクションを使用してデータ取得
                RetDs = ExecSelect(con, trans, SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf ComGetDataConverter), 0)
            End If
            '正常に取得ができたかチェック
            If RetDs Is Nothing Then Return False
            ' A missing DataSet, table or row returns False without any write. Callers can
            ' therefore tell an office with no NaibuID row apart from a successful call.
            If RetDs.Tables.Count = 0 Then Return False
            ' Only the first row's CurrentNumber is used, and the UPDATE runs only when it is
            ' strictly below the target. For example, stored 120 with target 150 writes 150, while
            ' stored 150 or 200 writes nothing.
            If RetDs.Tables(0).Rows.Count < 1 Then Return False
            '採番マスタの現在値を取得する
            CurrentNaibuID = NullReplace.NInt(RetDs.Tables(0).Rows(0)("CurrentNumber"))
            'データが取得できた場合
            If CurrentNaibuID < MaxRestoreNaibuID Then
                'SQL文の切り替え
                SqlStmt = SQLUPDNAIBUID
                '採番マスタの内部ＩＤを更新する
                If con Is Nothing Then
                    'conが渡されていない場合は基底クラスの機能を使用して更新
                    UpdateCount += ExecUpdate(SqlStmt, SqlParams, DataVersion)
                Else
                    'conが渡された場合はそのコネクションを使用して更新
                    UpdateCount += ExecUpdate(con, trans, SqlStmt, SqlParams, DataVersion)
                End If
            End If
            '例外キャッチ
        Catch sqlex As SqlClient.SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            If RetDs IsNot Nothing Then
                RetDs = Nothing
            End If
            ' A passed-in connection belongs to the caller and stays open, so the caller can go on
            ' with con and commit trans. Setting con to Nothing only clears this method's ByVal copy.
            If con IsNot Nothing Then
                con = Nothing
            End If
        End Try

        ' True means the counter row was found and no exception occurred. It does not report
        ' whether the UPDATE ran or how many rows it changed.
        Return True

    End Function
#End Region

#Region "共通データ取得データコンバータ"
    Private Function ComGetDataConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("GetDataTable")
        Return ds
    End Function
#End Region

End Class
