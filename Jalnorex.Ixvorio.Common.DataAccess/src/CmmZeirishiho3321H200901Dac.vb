' Counts the M_CmmZeirishiho3321H200901 records of one office and internal ID. GetCount binds both
' keys and runs a COUNT query through ExecSelect, with GetCmmZeirishiho3321H200901 supplying the
' set, on the caller's connection and transaction when a connection is given. It then reads the
' single RecCount cell.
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
''' 住宅借入金等特別控除（居住開始年が平成20年から平成21年1月）の書類 Data Access Class
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmZeirishiho3321H200901Dac
    Inherits Framework.DataAccess.DacBase

#Region " 業務関連 "
#Region " COUNT処理 "
    ''' <summary>
    ''' 住宅借入金等特別控除（居住開始年が平成20年から平成21年1月）の書類件数取得処理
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


        Dim ds As DataSet
        Dim pCol As New DacBase.ParameterCollection
        Dim strSQL As New StringBuilder


        '**********************************************************************
        'SQL文作成処理
        '**********************************************************************
        strSQL.Append("SELECT COUNT(JimushoID) AS RecCount ")
        ' COUNT without GROUP BY returns one row even when no record matches, giving 0, so the row
        ' read below exists.
        strSQL.Append("FROM M_CmmZeirishiho3321H200901 ")
        strSQL.Append("WHERE JimushoID = @JimushoID ")
        strSQL.Append("AND NaibuID = @NaibuID ")

        Dim sqlStr As String = strSQL.ToString()

        pCol.Add("@JimushoID", JimushoID)
        pCol.Add("@NaibuID", NaibuID)

        ' Nothing for con selects the overload that manages its own connection; trans is used only
        ' with a supplied connection.
        If (con Is Nothing) Then
            ds = Me.ExecSelect(sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321H200901, DataVersion)
        Else
            ds = Me.ExecSelect(con, trans, sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3321H200901, DataVersion)
        End If

        ' Three matching records give RecCount 3, and NullReplace.NInt converts the cell to
        ' Integer.
        Dim RecCount As Integer = NullReplace.NInt(ds.Tables(0).Rows(0)("RecCount"))
        Return RecCount

    End Function

#End Region

    ''' <summary>
    '''   データセット取得処理
    ''' </summary>
    ''' <returns>住宅借入金等特別控除（居住開始年が平成20年から平成21年1月）の書類データセット</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetCmmZeirishiho3321H200901() As DataSet

        ' データセットの作成
        Dim ds As New DataSet()

        ' One empty, untyped table named M_CmmZeirishiho3321H200901 is prepared for the query
        ' result.
        ds.Tables.Add("M_CmmZeirishiho3321H200901")

        'データセットの返送
        Return ds

    End Function

#End Region

End Class
