' Reads the detail rows of M_CmmZeirishiho3322Meisai for one office and internal ID. SelectInfo
' builds the column list, the filter and the sort, binds both keys, and calls ExecSelect with
' GetCmmZeirishiho3322Meisai as the factory of an untyped set. When a connection is passed, the
' caller's connection and transaction are used.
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
''' 住宅借入金等特別控除（居住開始年が平成２３年以降）明細の書類 Data Access Class
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmZeirishiho3322MeisaiDac
    Inherits Framework.DataAccess.DacBase

#Region " 業務関連 "
#Region " SELECT処理 "
    ''' <summary>
    ''' 住宅借入金等特別控除（居住開始年が平成２３年以降）明細の書類取得処理
    ''' </summary>
    '''  <param name="JimushoID">事務所ID</param>
    '''  <param name="naibuID">内部ID</param>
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
        strSQL.Append("JimushoID ")
        strSQL.Append(",NaibuID ")
        strSQL.Append(",TeishutsuSaki ")
        strSQL.Append(",Zeimoku ")
        strSQL.Append(",Shinkokusho ")
        ' MeisaiShubetsu and RowNumber are also the last two sort keys below.
        strSQL.Append(",MeisaiShubetsu ")
        strSQL.Append(",RowNumber ")
        strSQL.Append(",MeisaiInfo1 ")
        strSQL.Append(",MeisaiInfo2 ")
        strSQL.Append(",MeisaiInfo3 ")
        strSQL.Append(",RowVersion ")
        strSQL.Append(",LastUpdateUserID ")
        strSQL.Append(",LastUpdateTime ")
        strSQL.Append("FROM M_CmmZeirishiho3322Meisai ")

        '-------------------------------------------------------------------
        'WHERE部
        '-------------------------------------------------------------------
        strSQL.Append("WHERE JimushoID = @JimushoID ")
        ' Both keys must match and there is no other filter, so every detail line of every
        ' document for the pair is returned.
        strSQL.Append("AND NaibuID = @NaibuID ")

        '-------------------------------------------------------------------
        'ORDER部
        '-------------------------------------------------------------------
        strSQL.Append("ORDER BY TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, RowNumber ")

        ' The five sort keys group lines by document, then by MeisaiShubetsu, then by RowNumber,
        ' so rows 1, 2 and 3 of one kind come back in that sequence.
        Dim sqlStr As String = strSQL.ToString()

        pCol.Add("@JimushoID", JimushoID)
        pCol.Add("@NaibuID", NaibuID)

        ' With con set to Nothing, the base class supplies the connection and trans is not passed;
        ' otherwise the query joins the caller's transaction.
        If (con Is Nothing) Then
            Return ExecSelect(sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3322Meisai, DataVersion)
        Else
            Return ExecSelect(con, trans, sqlStr, pCol, AddressOf Me.GetCmmZeirishiho3322Meisai, DataVersion)
        End If
    End Function

#End Region

#End Region

#Region " データセット取得処理 "
    ''' <summary>
    ''' 住宅借入金等特別控除（居住開始年が平成２３年以降）明細の書類を選択します。
    ''' </summary>
    ''' <returns>住宅借入金等特別控除（居住開始年が平成２３年以降）明細データセット</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetCmmZeirishiho3322Meisai() As DataSet

        ' データセットの作成
        Dim ds As New DataSet()

        ' This is an empty untyped table named M_CmmZeirishiho3322Meisai, with no columns or keys
        ' defined here.
        ds.Tables.Add("M_CmmZeirishiho3322Meisai")

        'データセットの返送
        Return ds

    End Function

#End Region

End Class
