' Reads, for one office, every subsystem row of M_FwkSystemControl with its trial flag and the
' number of licences still free, and returns them in a typed CmmSubSystemPermissionData set.
' SelectInfo builds the SQL and one parameter, then passes ExecSelect a factory,
' GetCmmSubSystemPermissionData, that supplies the empty typed set to be filled. When the caller
' passes a connection, the query runs on it and its transaction; otherwise the base class handles
' the connection.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' 各種サブシステムの使用権限 Data Access Class
''' </summary>
<ClassVersion("2.70.0")> _
Public Class CmmSubSystemPermissionDac
    Inherits Framework.DataAccess.DacBase

#Region " 定数定義 "

#End Region

#Region " メソッド定義 "

#Region " 基盤関連 "
#Region " 取得処理 "
    ''' <summary>
    ''' 各種サブシステムの使用権限の取得
    ''' </summary>
    Public Function SelectInfo( _
            ByVal jimushoID As String _
            , ByVal naibuID As Integer _
            , Optional ByVal con As SqlConnection = Nothing _
            , Optional ByVal trans As SqlTransaction = Nothing _
            , Optional ByVal dataVersion As Integer = 0 _
        ) As CmmSubSystemPermissionData

        ' SQL文用の文字列ビルダーオブジェクトの生成
        Dim sqlStr As New StringBuilder()

        ' パラメータ作成
        Dim pCol As New ParameterCollection()

        '------------------------------------------------------------------------------------------------------
        '   SQL文の生成
        '------------------------------------------------------------------------------------------------------
        sqlStr.Append("SELECT")
        sqlStr.Append("    C.SubSystemID")
        sqlStr.Append("    ,C.TrialFlg")
        ' Free licences are the configured LicenseCount minus the users holding the permission,
        ' and ISNULL turns a missing join into 0: LicenseCount 5 with nobody assigned gives 5, and
        ' with 3 assigned gives 2.
        sqlStr.Append("    ,C.LicenseCount - ISNULL(T.LicenseCountUse, 0) AS LicenseCountNokori")
        sqlStr.Append(" FROM")
        sqlStr.Append("    M_FwkSystemControl AS C")
        ' The LEFT JOIN keeps subsystems that nobody in the office has been granted yet, so they
        ' still appear with their full count.
        sqlStr.Append(" LEFT JOIN")
        sqlStr.Append("    (SELECT")
        sqlStr.Append("        S.JimushoID")
        sqlStr.Append("        ,S.SubSystemID")
        ' Counts permission rows per subsystem that match a user row in M_FwkUser; a permission
        ' row with no matching user is dropped by the inner join and uses no licence.
        sqlStr.Append("        ,COUNT(U.UserID) AS LicenseCountUse")
        sqlStr.Append("    FROM")
        sqlStr.Append("        T_FwkSubSystemPermission AS S")
        sqlStr.Append("    INNER JOIN")
        sqlStr.Append("        M_FwkUser AS U")
        sqlStr.Append("        ON S.JimushoID = U.JimushoID")
        sqlStr.Append("        AND S.USerID = U.UserID")
        sqlStr.Append("        AND U.KomonsakiUserKbn = 0") '電子申告でない税理士事務所ユーザーと紐付いたものをカウント
        sqlStr.Append("    WHERE")
        sqlStr.Append("        S.JimushoID = @JimushoID")
        sqlStr.Append("    GROUP BY")
        sqlStr.Append("        S.JimushoID, S.SubSystemID) AS T")
        sqlStr.Append("    ON T.JimushoID = C.JimushoID")
        sqlStr.Append("    AND T.SubSystemID = C.SubSystemID")
        sqlStr.Append(" WHERE")
        sqlStr.Append("    C.JimushoID = @JimushoID")
        sqlStr.Append(" ORDER BY")
        ' SortNumber has no table prefix, so it is resolved against the tables of the outer query.
        sqlStr.Append("    SortNumber")


        ' The one @JimushoID parameter feeds both the inner aggregate and the outer filter, so
        ' both always refer to the same office.
        pCol.Add("@JimushoID", jimushoID)

        ' With no connection, the base class runs the query by itself; with one, the query joins
        ' the caller's connection and transaction and sees that transaction's own uncommitted
        ' changes.
        If (con Is Nothing) Then
            Return DirectCast(Me.ExecSelect( _
                sqlStr.ToString _
                , pCol _
                , AddressOf Me.GetCmmSubSystemPermissionData _
                , dataVersion _
            ), CmmSubSystemPermissionData)

        Else
            Return DirectCast(Me.ExecSelect( _
                con _
                , trans _
                , sqlStr.ToString _
                , pCol _
                , AddressOf Me.GetCmmSubSystemPermissionData _
                , dataVersion _
            ), CmmSubSystemPermissionData)
        End If
    End Function
#End Region

    'データセット取得処理
    Private Function GetCmmSubSystemPermissionData() As DataSet
        ' データセットの作成
        Dim ds As New CmmSubSystemPermissionData()
        ' 大文字、小文字の区別設定
        ds.C_SubSystemPermission.CaseSensitive = True

        'データセットの返送
        Return ds
    End Function

#End Region

#End Region

End Class
