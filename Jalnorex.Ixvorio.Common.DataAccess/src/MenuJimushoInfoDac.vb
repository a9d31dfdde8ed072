' Looks up the row in M_CmmJimushoInfo for the login user's office ID and copies its
' KanryoHyojiKbn and ExportFolderPath columns into a new MenuJimushoInfoResultData, rethrowing any
' SqlException wrapped in Pap05DBException.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.Data.SqlClient

''' <summary>
''' 共通メニュー事務所情報取得クラス
''' </summary>
''' <remarks></remarks>
Public Class MenuJimushoInfoDac
    Inherits DacBase

#Region "メニュー事務所情報取得を行う"
    ''' <summary>
    ''' 共通メニュー事務所情報取得を行う。
    ''' </summary>
    ''' <param name="user">ログインユーザー情報</param>
    ''' <returns>共通メニュー事務所情報取得結果データ</returns>
    ''' <remarks></remarks>
    Public Function MenuJimushoInfo(ByVal user As UserContextData) As MenuJimushoInfoResultData

        '取得データ格納用DataSet生成
        Dim ds As New DataSet
        Dim result As New MenuJimushoInfoResultData

        Try

            Using Con As SqlConnection = Connection.Create("Pap05DB"),
                  Cmd As SqlCommand = Con.CreateCommand()

                'CommandTypeの設定
                Cmd.CommandType = CommandType.Text

                'タイムアウト
                Cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                '実行SQL文をセットする
                Cmd.CommandText = "select KanryoHyojiKbn,ExportFolderPath from M_CmmJimushoInfo where JimushoID = @jimushoID"

                'パラメータを設定する
                Dim parameterJimushoID As SqlParameter = Cmd.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
                parameterJimushoID.Value = user.JimushoID

                Using dataAdapter As New SqlDataAdapter(Cmd)
                    'SQL実行・接続オープン・トランザクション開始・コミット、ロールバック・接続クローズはAdapter.Fillが行う。
                    dataAdapter.Fill(ds, "KonryoHyojiUmuTBL")
                    ' Only the first returned row is read; if no office row matches, Rows(0)
                    ' throws an IndexOutOfRangeException, which is not a SqlException and so
                    ' leaves the method unwrapped.
                    result.KanryoHyojiUmu = NullReplace.NBool(ds.Tables(0).Rows(0).Item("KanryoHyojiKbn"))
                    result.ExportFolderPath = NullReplace.NStr(ds.Tables(0).Rows(0).Item("ExportFolderPath"))
                End Using

            End Using

        Catch ex As SqlException

            ' SqlException from the connection, the timeout lookup or Fill all arrive here, and
            ' the original exception is kept as the inner exception.
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        End Try

        ' Reached only when both columns were read, so the returned object is always filled from a
        ' matching row.
        Return result

    End Function
#End Region

End Class
