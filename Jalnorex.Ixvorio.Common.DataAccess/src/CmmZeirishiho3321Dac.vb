' Reads the M_CmmZeirishiho3321 records of one office and internal ID, either as full rows or as a
' count. Both public methods build their SQL in a StringBuilder, bind @JimushoID and @NaibuID, and
' call ExecSelect with GetCmmZeirishiho3321 as the factory of the set to fill. Each runs on the
' caller's connection and transaction when a connection is passed, and otherwise leaves the
' connection to the base class.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Common.Data
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' 住宅借入金等特別控除（居住開始年が平成２１年、２２年）の書類 Data Access Class
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmZeirishiho3321Dac
    Inherits Framework.DataAccess.DacBase

#Region " 業務関連 "
#Region " SELECT処理 "
    ''' <summary>
    ''' 住宅借入金等特別控除（居住開始年が平成２１年、２２年）の書類選択処理
    ''' </summary>
    '''  <param name="JimushoID">事務所ID</param>
    '''  <param name="NaibuID">内部ID</param>
    '''  <param name="con">コネクション</param>
    '''  <param name="trans">トランザクション</param>
    '''  <param name="DataVersion">データバージョン</param>
    '''  <returns>選択処理を実行したデータセット</returns>
    '''  <remarks>
    '''  </remarks>
    Public Function SelectInfo( _
            ByVal JimushoID As String _
            , ByVal NaibuID As Integer _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0 _
            ) As DataSet

        Dim pCol As New DacBase.ParameterCollection
        Dim strSQL As New StringBuilder


        '**********************************************************************
        'SQL文作成処理
        '**********************************************************************
        '-------------------------------------------------------------------
        'SELECT部
        '-------------------------------------------------------------------
        strSQL.Append("SELECT ")
        ' Along with the document fields, RowVersion, LastUpdateUserID and LastUpdateTime are
        ' returned, so callers get the update stamps of each row.
        strSQL.Append("JimushoID ")
        strSQL.Append(",NaibuID ")
        strSQL.Append(",TeishutsuSaki ")
        strSQL.Append(",Zeimoku ")
        strSQL.Append(",Shinkokusho ")
        strSQL.Append(",JigyoNendoEra ")
        strSQL.Append(",JigyoNendo ")
        strSQL.Append(",FromJigyoNendo ")
        strSQL.Append(",ToJigyoNendo ")
        strSQL.Append(",KakawaruJigyoNendo ")
        strSQL.Append(",DairiShoUmu ")
        strSQL.Append(",DairiKengenShosho ")
        strSQL.Append(",Sonota ")
        strSQL.Append(",RowVersion ")
        strSQL.Append(",LastUpdateUserID ")
        strSQL.Append(",LastUpdateTime ")
        strSQL.Append("FROM M_CmmZeirishiho3321 ")

        '-------------------------------------------------------------------
        'WHERE部
        '-------------------------------------------------------------------
        strSQL.Append("WHERE JimushoID = @JimushoID ")
        ' Both keys must match, so a row of another internal ID in the same office is not
        ' returned.
        strSQL.Append("AND NaibuID = @NaibuID ")

        '-------------------------------------------------------------------
        'ORDER部
        '-------------------------------------------------------------------
        strSQL.Append("ORDER BY TeishutsuSaki, Zeimoku, Shinkokusho")

        ' Sorting by TeishutsuSaki, Zeimoku and Shinkokusho gives callers a fixed row order for
        ' the same office and internal ID.
        Dim sqlStr As String = strSQL.ToString()

        pCol.Add("@JimushoID", JimushoID)
        pCol.Add("@NaibuID", NaibuID)

        ' Passing Nothing for con selects the overload without connection or transaction, and
        ' trans is then not passed on.
        If (con Is Nothing) Then
            Return ExecSelect(sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321, DataVersion)
        Else
            Return ExecSelect(con, trans, sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321, DataVersion)
        End If
    End Function

#End Region

#Region " COUNT処理 "
    ''' <summary>
    ''' 住宅借入金等特別控除（居住開始年が平成２１年、２２年）の書類件数取得処理
    ''' </summary>
    '''  <param name="JimushoID">事務所ID</param>
    '''  <param name="NaibuID">内部ID</param>
    '''  <param name="con">コネクション</param>
    '''  <param name="trans">トランザクション</param>
    '''  <param name="DataVersion">データバージョン</param>
    '''  <returns>件数</returns>
    '''  <remarks>
    '''  </remarks>
    Public Function GetCount( _
            ByVal JimushoID As String _
            , ByVal NaibuID As Integer _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0 _
            ) As Integer


        ' This is the set filled by ExecSelect; only its first row is read below.
        Dim ds As DataSet
        Dim pCol As New DacBase.ParameterCollection
        Dim strSQL As New StringBuilder


        '**********************************************************************
        'SQL文作成処理
        '**********************************************************************
        strSQL.Append("SELECT COUNT(JimushoID) AS RecCount ")
        ' COUNT without GROUP BY returns exactly one row, with 0 when nothing matches, so the
        ' RecCount cell read below is always there.
        strSQL.Append("FROM M_CmmZeirishiho3321 ")
        strSQL.Append("WHERE JimushoID = @JimushoID ")
        strSQL.Append("AND NaibuID = @NaibuID ")

        Dim sqlStr As String = strSQL.ToString()

        pCol.Add("@JimushoID", JimushoID)
        pCol.Add("@NaibuID", NaibuID)

        If (con Is Nothing) Then
            ' The count query uses the same factory and connection choice as SelectInfo.
            ds = Me.ExecSelect(sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321, DataVersion)
        Else
            ds = Me.ExecSelect(con, trans, sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321, DataVersion)
        End If

        ' Row 0 of the first table holds the count: an office with two matching documents gives
        ' RecCount 2, and NullReplace.NInt converts the cell to Integer.
        Dim RecCount As Integer = NullReplace.NInt(ds.Tables(0).Rows(0)("RecCount"))
        Return RecCount

    End Function

#End Region

    ''' <summary>
    '''   データセット取得処理
    ''' </summary>
    ''' <returns>住宅借入金等特別控除（居住開始年が平成２１年、２２年）の書類データセット</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetCmmZeirishiho3321() As DataSet

        ' データセットの作成
        Dim ds As New DataSet()

        ' The set is untyped, with one empty table named M_CmmZeirishiho3321 and no columns
        ' defined here.
        ds.Tables.Add("M_CmmZeirishiho3321")

        'データセットの返送
        Return ds

    End Function

#End Region

End Class
