Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.DataAccess.DacBase

Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' Runs a single count against M_CmmKomonsakiInfo for one office. A caller may pass its own
''' connection and transaction so that the count runs inside that unit of work.
''' </summary>
<ClassVersionAttribute("1.0.0")> Public Class ClassIkkatsuUIControllerDac
    Inherits DacBase

    Public Sub New()
        MyBase.New()
    End Sub

    '-------------------------------------------------------------------------------

    ''' <summary>
    ''' 顧問先情報の合計レコード数を取得するメソッド
    ''' </summary>
    ''' <param name="JimushoID">対象事務所ID</param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>取得した行数</returns>
    ''' <remarks></remarks>
    Public Function GetKomonsakiInfoCount(ByVal JimushoID As String, _
                                          Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                          Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                          Optional ByVal DataVersion As Integer = 0) As Integer
        'パラメータ準備
        Dim params As New ParameterCollection

        'ステートメント準備
        Dim sql As String = ""

        '顧問先情報検索文
        sql &= "SELECT COUNT(*) AS cnt "
        sql &= "FROM M_CmmKomonsakiInfo "
        ' COUNT(*) without GROUP BY returns exactly one row even when nothing matches, so row 0,
        ' column cnt, can be read afterwards; an office with no rows yields 0.
        sql &= "WHERE JimushoID = @JimushoID "

        'パラメータセット
        params.Add("@JimushoID", JimushoID)

        'クエリ発行
        Dim ds As DataSet
        ' Without a connection, the ExecSelect overload that takes no connection is used. With
        ' one, both the connection and the transaction are passed through, so the count runs
        ' inside the caller's transaction.
        If con Is Nothing Then
            ds = Me.ExecSelect(sql, params, AddressOf GetCmmKomonsakiInfo, DataVersion)
        Else
            ds = Me.ExecSelect(con, trans, sql, params, AddressOf GetCmmKomonsakiInfo, DataVersion)
        End If

        'レコードセット
        Return CInt(ds.Tables(0).Rows(0)("cnt"))
    End Function

    ''' <summary>
    ''' データセットを作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCmmKomonsakiInfo() As DataSet
        ' Builds the empty DataSet that ExecSelect receives through the delegate. It holds one
        ' table named M_CmmKomonsakiInfo.
        Dim ds As New DataSet
        ds.Tables.Add("M_CmmKomonsakiInfo")

        Return ds
    End Function

End Class
