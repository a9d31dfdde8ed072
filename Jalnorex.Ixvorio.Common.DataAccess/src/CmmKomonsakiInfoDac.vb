' Reads office-scoped rows from M_CmmKomonsakiInfo and M_CmmKomonsakiShoriKbn. Each method takes
' an optional connection and transaction and otherwise lets the DacBase helpers manage the
' connection. GetKomonsakiInfo and GetKomonsakiShoriKbn are filtered selects.
' GetZennenNaibuIDError runs one multi-statement batch: it derives a date range and client ID from
' the given internal ID, then checks each fiscal-year row of that client for a broken
' previous-year link. Results are placed in tables produced by the two small factory methods.
Imports System
Imports System.Collections
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>
''' M_CmmKomonsakiInfo – 法人年度情報テーブルのアクセッサークラスです。
''' 機能は以下の通りです。
''' 1.法人年度情報の取得
''' </summary>
Public Class CmmKomonsakiInfoDac
    Inherits DacBase


    ''' <summary>
    ''' M_CmmKomonsakiInfoテーブルより法人年度情報を取得します。
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="NaibuID">処理年度内部ID</param>
    ''' <returns>取得データ</returns>
    Public Function GetKomonsakiInfo(ByVal JimushoID As String, _
                                     ByVal NaibuID As Integer, _
                                     Optional ByVal Con As SqlConnection = Nothing, _
                                     Optional ByVal Trans As SqlTransaction = Nothing) As DataSet
        Dim Param As New ParameterCollection

        Dim StrSQL As New System.Text.StringBuilder
        StrSQL.Append("SELECT * ")
        StrSQL.Append("FROM  M_CmmKomonsakiInfo ")
        StrSQL.Append("WHERE (JimushoID = @JimushoID) AND (NaibuID = @NaibuID) ")

        Dim StrSQLString As String = StrSQL.ToString

        Param.Add("@JimushoID", JimushoID)
        Param.Add("@NaibuID", NaibuID)

        If Con Is Nothing Then
            Return ExecSelect(StrSQLString, _
                              Param, _
                              AddressOf GetKomonsakiInfoDataSet, _
                              0)
        Else
            Return ExecSelect(Con, _
                              Trans, _
                              StrSQLString, _
                              Param, _
                              AddressOf GetKomonsakiInfoDataSet, _
                              0)
        End If
    End Function

    ''' <summary>
    ''' Returns M_CmmKomonsakiShoriKbn rows of the office, optionally narrowed to one internal ID, a
    ''' list of internal IDs, or one subsystem. NaibuID 0 means no single-ID filter, and passing
    ''' both a non-zero NaibuID and a list raises Pap05ArgumentException. Rows go into the table
    ''' made by GetKomonsakiInfoDataSet, so that table is named M_CmmKomonsakiInfo.
    ''' </summary>
    Public Function GetKomonsakiShoriKbn(ByVal JimushoID As String, _
                                         Optional ByVal NaibuID As Integer = 0, _
                                         Optional ByVal NaibuIDArray As ArrayList = Nothing, _
                                         Optional ByVal SubSystemID As String = Nothing, _
                                         Optional ByVal Con As SqlConnection = Nothing, _
                                         Optional ByVal Trans As SqlTransaction = Nothing) As DataSet
        If (NaibuID <> 0) And (NaibuIDArray IsNot Nothing) Then
            Throw New Pap05ArgumentException("GetKomonsakiShoriKbn : パラメータが不正です。")
        End If
        Dim Param As New ParameterCollection
        Dim StrSQL As New StringBuilder
        StrSQL.Append("SELECT * ")
        StrSQL.Append("FROM  M_CmmKomonsakiShoriKbn ")
        StrSQL.Append("WHERE (JimushoID = @JimushoID) ")
        If NaibuID <> 0 Then
            StrSQL.Append("AND (NaibuID = @NaibuID) ")
        ElseIf NaibuIDArray IsNot Nothing Then
            ' The list must hold at least one element, since Item(0) is read directly. Each
            ' element passes through CInt and is written into the SQL text as a literal rather
            ' than bound, so a non-numeric element raises a conversion error. For example, {3, 5}
            ' yields AND (NaibuID IN (3,5)).
            StrSQL.Append("AND (NaibuID IN (")
            StrSQL.Append(CInt(NaibuIDArray.Item(0)).ToString)
            For Idx As Integer = 1 To NaibuIDArray.Count - 1
                StrSQL.Append("," & CInt(NaibuIDArray.Item(Idx)).ToString)
            Next
            StrSQL.Append(")) ")
        End If
        ' Nothing skips the subsystem filter, while an empty string still filters on it.
        If SubSystemID IsNot Nothing Then
            StrSQL.Append("AND (SubSystemID = @SubSystemID) ")
        End If
        ' Only list queries are ordered, by NaibuID.
        If NaibuIDArray IsNot Nothing Then
            StrSQL.Append("ORDER BY NaibuID ")
        End If

        Dim StrSQLString As String = StrSQL.ToString

        Param.Add("@JimushoID", JimushoID)
        ' Parameters mirror the conditions above; the list needs none because its values are
        ' written inline.
        If NaibuID <> 0 Then
            Param.Add("@NaibuID", NaibuID)
        End If
        If SubSystemID IsNot Nothing Then
            Param.Add("@SubSystemID", SubSystemID)
        End If

        If Con Is Nothing Then
            Return ExecSelect(StrSQLString, _
                            Param, _
                            AddressOf GetKomonsakiInfoDataSet, _
                            0)
        Else
            Return ExecSelect(Con, _
                            Trans, _
                            StrSQLString, _
                            Param, _
                            AddressOf GetKomonsakiInfoDataSet, _
                            0)
        End If
    End Function

    ''' <summary>
    ''' M_CmmKomonsakiInfoテーブルより前年度内部IDを取得します。
    ''' </summary>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="NaibuID">処理年度内部ID</param>
    ''' <returns>取得データ</returns>
    Public Function GetZennenNaibuIDError(ByVal JimushoID As String, _
                                          ByVal NaibuID As Integer, _
                                          Optional ByVal Mode As Boolean = False, _
                                          Optional ByVal Con As SqlConnection = Nothing, _
                                          Optional ByVal Trans As SqlTransaction = Nothing) As DataSet
        Dim Param As New ParameterCollection

        Dim SQL As New System.Text.StringBuilder
        ' 開始日〜終了日で最小と最大を求める
        SQL.Append("declare @MinDate datetime,@MaxDate datetime,@KomonsakiID varchar(20);")
        ' @MinDate and @MaxDate start as the earliest FromJigyoNendo and latest ToJigyoNendo among
        ' this internal ID's subsystem rows with subsystemUseFlg = 1. With no such row both start
        ' as NULL, and the CASE comparisons below leave them NULL, because a comparison with NULL
        ' is never true.
        SQL.Append("select @MinDate=min(FromJigyoNendo),@MaxDate=max(ToJigyoNendo) from M_CmmKomonsakiShoriKbn where JimushoID=@JimushoID and NaibuID=@NaibuID and subsystemUseFlg=1;")

        ' Widens the range with the info row's own fiscal-year dates, keeping the earlier start
        ' and the later end, and captures that row's KomonsakiID for the final select.
        SQL.Append("select @KomonsakiID=KomonsakiID,")
        SQL.Append("@MinDate=case when @MinDate>FromJigyoNendo then FromJigyoNendo else @MinDate end,")
        SQL.Append("@MaxDate=case when @MaxDate<ToJigyoNendo then ToJigyoNendo else @Maxdate end ")
        SQL.Append("from M_CmmKomonsakiInfo where JImushoID=@JimushoID and NaibuID=@NaibuID;")


        ' Lists every M_CmmKomonsakiInfo row of that client inside the range. NotExistIDErrFlg is
        ' 1 when ZennenNaibuID is set but no row of the office has that internal ID.
        ' OneselfIDErrFlg is 1 when a row names itself as its previous year, and ErrorFlg is 1
        ' when either flag is set.
        SQL.Append("select JimushoID,NaibuID,ZennenNaibuID,")
        SQL.Append("case when NotExistIDErrFlg=1 or OneselfIDErrFlg=1 then 1 else 0 end ErrorFlg,")
        SQL.Append("NotExistIDErrFlg,OneselfIDErrFlg from (")
        SQL.Append("select t0.JimushoID,t0.NaibuID,t0.FromJigyoNendo,t0.ZennenNaibuID,")
        SQL.Append("case when t1.NaibuID is null and t0.ZennenNaibuID is not null then 1 else 0 end as NotExistIDErrFlg,")
        SQL.Append("case t0.NaibuID when t0.ZennenNaibuID then 1 else 0 end as OneselfIDErrFlg ")
        SQL.Append("from M_CmmKomonsakiInfo as t0 ")
        SQL.Append("left outer join M_CmmKomonsakiInfo as t1 on ")
        SQL.Append("t1.JimushoID = t0.JimushoID And t1.NaibuID = t0.ZennenNaibuID ")
        SQL.Append("where t0.JimushoID=@JimushoID and t0.KomonsakiID=@KomonsakiID and ")
        ' Mode True drops the lower bound, so the client's earlier years are checked too. Only the
        ' upper bound ToJigyoNendo <= @MaxDate applies in both modes.
        If Not Mode Then
            SQL.Append("t0.FromJigyoNendo>=@MinDate and ")
        End If
        SQL.Append("t0.ToJigyoNendo<=@MaxDate ")
        ' Rows come newest FromJigyoNendo first, with ties ordered by ascending NaibuID.
        SQL.Append(") as t order by FromJigyoNendo desc,NaibuID asc;")

        Param.Add("@JimushoID", JimushoID)
        Param.Add("@NaibuID", NaibuID)
        If Con Is Nothing Then
            Return ExecSelect(SQL.ToString, _
                              Param, _
                              AddressOf GetZennenNaibuIDErrorDataSet, _
                              0)
        Else
            Return ExecSelect(Con, _
                              Trans, _
                              SQL.ToString, _
                              Param, _
                              AddressOf GetZennenNaibuIDErrorDataSet, _
                              0)
        End If
    End Function

#Region "ユーティリティメソッド"
    ''' <summary>
    ''' M_CmmKomonsakiInfoテーブルのデータセットを作成します。
    ''' </summary>
    ''' <returns>M_CmmKomonsakiInfoスキーマのデータセット</returns>
    Private Function GetKomonsakiInfoDataSet() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("M_CmmKomonsakiInfo")
        Return ds
    End Function

    ''' <summary>
    ''' Supplies the ZennenNaibuIDData table that receives the error-check results.
    ''' </summary>
    Private Function GetZennenNaibuIDErrorDataSet() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("ZennenNaibuIDData")
        Return ds
    End Function
#End Region
End Class
