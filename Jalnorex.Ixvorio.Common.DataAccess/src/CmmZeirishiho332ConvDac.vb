' Writes converted rows into a table named by the caller, and clears earlier converted rows for
' one office and internal ID. SetConvData turns one list of column name and value pairs into a
' parameterised INSERT and adds the last-updater columns itself. SetConvDataList repeats that for
' each inner list on the same connection and transaction. DeleteNewData removes only the rows with
' DataKbn '0' and DataNaibuID 0.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Common.Data
Imports System
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' 住宅借入金等特別控除 Data Access Class（電子申告関連）
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmZeirishiho332ConvDac
    Inherits Framework.DataAccess.DacBase

#Region " 業務関連 "
#Region " 作成処理 "
    ''' <summary>
    ''' 取得したデータから新規データの作成処理(1レコードの処理)
    ''' </summary>
    '''  <param name="LastUpdateUserID">最終更新ユーザＩＤ</param>
    '''  <param name="NewData">新データセット</param>
    '''  <param name="TableName">テーブル名</param>
    '''  <param name="con">コネクション</param>
    '''  <param name="trans">トランザクション</param>
    '''  <param name="DataVersion">データバージョン</param>
    '''  <remarks></remarks>
    Public Function SetConvData( _
            ByVal LastUpdateUserID As String _
            , ByVal NewData As ArrayList _
            , ByVal TableName As String _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0 _
            ) As Integer

        Dim pCol As New ParameterCollection
        Dim sqlStr As StringBuilder
        Dim cString As StringBuilder = New StringBuilder()
        Dim vString As StringBuilder = New StringBuilder()
        Dim sqlString As String
        Dim drConvList As GeneralColumnData
        Dim nowIndex As Integer

        ' カラム設定およびパラメータ設定
        For nowIndex = 0 To NewData.Count - 1
            ' Every element must be a GeneralColumnData, or DirectCast throws
            ' InvalidCastException.
            drConvList = DirectCast(NewData(nowIndex), GeneralColumnData)
            ' Column names and TableName go into the SQL text as they are, so they must be valid
            ' identifiers of the target table; only the values travel as parameters.
            cString.Append(drConvList.ColumnName)
            vString.Append("@" & drConvList.ColumnName)
            ' A comma follows every column, which is why the update columns are appended last and
            ' the final one gets none.
            cString.Append(", ")
            vString.Append(", ")
            pCol.Add("@" & drConvList.ColumnName, drConvList.ColumnData)
        Next

        '最終更新情報の設定
        cString.Append("LastUpdateUserID, ")
        vString.Append("@LastUpdateUserID, ")
        cString.Append("LastUpdateTime")
        ' LastUpdateTime takes the server clock through GETDATE() rather than a parameter.
        vString.Append("GETDATE()")
        pCol.Add("@LastUpdateUserID", LastUpdateUserID)

        '------------------------------------------------------------------------------------------------------
        '   SQL文の生成
        '------------------------------------------------------------------------------------------------------
        sqlStr = New StringBuilder()

        ' With columns A and B the text becomes INSERT INTO T ( A, B, LastUpdateUserID,
        ' LastUpdateTime) VALUES (@A, @B, @LastUpdateUserID, GETDATE()); an empty list inserts
        ' only the two update columns.
        sqlStr.Append("INSERT INTO " & TableName & " ( ")
        sqlStr.Append(cString.ToString())
        sqlStr.Append(") VALUES (")
        sqlStr.Append(vString.ToString())
        sqlStr.Append(")")

        sqlString = sqlStr.ToString()

        ' The result is whatever ExecUpdate reports for this single INSERT.
        If (con Is Nothing) Then
            Return ExecUpdate(sqlString, pCol, DataVersion)
        Else
            Return ExecUpdate(con, trans, sqlString, pCol, DataVersion)

        End If

    End Function


    ''' <summary>
    ''' 取得したデータから新規データの作成処理
    ''' </summary>
    '''  <param name="LastUpdateUserID">最終更新ユーザＩＤ</param>
    '''  <param name="TableName">テーブル名</param>
    '''  <param name="NewDataList">新データセットリスト</param>
    '''  <param name="con">コネクション</param>
    '''  <param name="trans">トランザクション</param>
    '''  <param name="DataVersion">データバージョン</param>
    '''  <remarks></remarks>
    Public Function SetConvDataList( _
            ByVal LastUpdateUserID As String _
            , ByVal NewDataList As ArrayList _
            , ByVal TableName As String _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0 _
            ) As Integer

        ' Each element of NewDataList must itself be an ArrayList. Every insert gets data version
        ' 0 and the shared con and trans, and since no Return is reached, the function yields
        ' Integer's default 0.
        For Each tmpDataList As ArrayList In NewDataList
            ' 新データセットの作成
            SetConvData(LastUpdateUserID, tmpDataList, TableName, con, trans, 0)
        Next

    End Function

    ''' <summary>
    ''' 新規データの削除処理
    ''' </summary>
    '''  <param name="JimushoID">事務所ID</param>
    '''  <param name="NaibuID">内部ID</param>
    '''  <param name="TableName">テーブル名</param>
    '''  <param name="con">コネクション</param>
    '''  <param name="trans">トランザクション</param>
    '''  <param name="DataVersion">データバージョン</param>
    '''  <remarks></remarks>
    Public Sub DeleteNewData( _
            ByVal JimushoID As String _
            , ByVal NaibuID As Integer _
            , ByVal TableName As String _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal DataVersion As Integer = 0 _
            )

        Dim pCol As New DacBase.ParameterCollection
        Dim strSQL As String

        '----------------------------------------------------------------------
        'SQL文作成処理
        '----------------------------------------------------------------------
        strSQL = "DELETE FROM " & TableName & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID " & _
         "AND DataKbn = '0' AND DataNaibuID = 0"
        ' Rows of the same pair with any other DataKbn or DataNaibuID stay in the table.
        pCol.Add("@JimushoID", JimushoID)
        pCol.Add("@NaibuID", NaibuID)

        ' Here con and trans are passed as given, with no branch on Nothing as in the insert
        ' methods, and data version 0 is used.
        ExecDelete(con, trans, strSQL, pCol, 0)
    End Sub

#End Region

#End Region

End Class
