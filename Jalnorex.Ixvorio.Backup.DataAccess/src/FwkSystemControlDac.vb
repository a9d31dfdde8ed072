' Reads subsystem control data for one office from M_FwkSystemControl and returns it wrapped in
' FwkSystemControlData. SelectSystemList joins each subsystem with its T_FwkVersionControl rows to
' give names, sort order and version details. GetSystemControl returns the raw control rows and
' can run on a caller's connection and transaction. Both methods store their result in the same
' SystemControlDs property, but under different table names set by their converters, so code
' reading that property must know which method filled it.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute


<ClassVersionAttribute("1.0.0")> _
Public Class FwkSystemControlDac
    Inherits DacBase

    Public Const NULL_DATE As String = "0001/01/01"

#Region "定数"

    '---------------------------------------------------------------------------------
    '   名称    ：シス
    '--------------------------------------------------------------------------------
    Private Const SQL_SELECT_SYSTEMLISTCONTROL As String = _
                                "select       S.SubSystemID, " & _
                                             "S.SubSystemName, " & _
                                             "S.SortNumber, " & _
                                             "V.DataVersion, " & _
                                             "V.Revision, " & _
                                             "V.DisplayVersion  " & _
                                " from T_FwkVersionControl V, M_FwkSystemControl S " & _
                                " where V.SubSystemID = S.SubSystemID " & _
                                "   and S.JimushoID = V.JimushoID " & _
                                "   and S.JimushoID = @JimushoID " & _
                                " order by V.DataVersion DESC, S.SortNumber ASC"

    ''' <summary>
    ''' Returns every column of the office's control rows with no ORDER BY, so row order is whatever
    ''' the server yields.
    ''' </summary>
    Private Const SQL_SELECT_SYSTEMCONTROL As String = "select * from M_FwkSystemControl where JimushoID = @JimushoID"

#End Region


#Region "SelectSystemList() : System List取得"
    ''' <summary>
    ''' シス取得
    ''' </summary>
    ''' <param name="User">ユーザーコンテキスト</param>
    ''' <returns>システムコントロールデータ</returns>
    Public Function SelectSystemList(ByVal User As UserContextData, Optional ByVal DataVersion As Integer = Nothing) As FwkSystemControlData

        Dim FwkSystemControlData As New FwkSystemControlData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String
        ' The join matches on both SubSystemID and JimushoID, so a subsystem with several version
        ' rows appears once per DataVersion. Rows come highest DataVersion first, then by
        ' SortNumber. For example, versions 3 and 2 of subsystems with SortNumber 1 and 2 come out
        ' as (3,1), (3,2), (2,1), (2,2).
        SqlStmt = SQL_SELECT_SYSTEMLISTCONTROL

        '共通検索用パラメータをSQL文にセット
        SqlParams.Add("@jimushoid", User.JimushoID)

        '基底クラスのデータ取得関数へ
        Try
            ' DataVersion is 0 when omitted, because Nothing converts to 0 for Integer. It is
            ' passed to ExecSelect unchanged, and the query itself does not filter on it.
            FwkSystemControlData.SystemControlDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf SystemListRowConverter), DataVersion)
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return FwkSystemControlData

    End Function

    ''' <summary>
    ''' Names the result table SystemListDs, which differs from the FwkSystemControl name that
    ''' GetSystemControl uses for the same property.
    ''' </summary>
    Private Function SystemListRowConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("SystemListDs")
        Return ds
    End Function

#End Region

#Region "GetSystemControl() : シスコントロール取得1"
    ''' <summary>
    ''' シスコントロール取得
    ''' </summary>
    ''' <param name="user">ユーザーコンテキスト</param>
    ''' <returns>シスコントロール</returns>
    Public Function GetSystemControl( _
                    ByVal user As UserContextData, _
                    Optional ByVal con As SqlConnection = Nothing, _
                    Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                    Optional ByVal DataVersion As Integer = Nothing) As FwkSystemControlData
        ' When con is given, the read runs on the caller's connection and transaction, so it sees
        ' that transaction's uncommitted changes. Like UpdateSaibanList, this method leaves the
        ' connection open for the caller.
        Dim SysCtlData As New FwkSystemControlData
        Dim SqlParams As New DacBase.ParameterCollection

        Dim SqlStmt As String
        SqlStmt = SQL_SELECT_SYSTEMCONTROL

        SqlParams.Add("@jimushoid", user.JimushoID)

        Try
            ' Both branches use the same SQL, parameters and converter; only the source of the
            ' connection differs.
            If con Is Nothing Then
                'コネクションの指定なし
                SysCtlData.SystemControlDs = ExecSelect(SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf SystemControlConverter), DataVersion)
            Else
                'コネクションの指定あり
                SysCtlData.SystemControlDs = ExecSelect(con, trans, SqlStmt, SqlParams, New DacBase.GetDataSet(AddressOf SystemControlConverter), DataVersion)
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

        Return SysCtlData

    End Function

    Private Function SystemControlConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("FwkSystemControl")
        Return ds
    End Function

#End Region


End Class
