' Reads and replaces a user's my-client list. GetMykomon loads the stored entries, keeps only
' those whose client appears in the framework's client list, and copies each kept client's name
' in. UpdateMykomon deletes all of the user's entries and inserts the given collection within one
' transaction. GetKomonsakiList returns the framework client list with GroupID, Kessantuki and
' MaxNendo columns added.
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports System.IO

''' <summary>
''' マイ顧問先選択処理を行うクラス
''' </summary>
''' <remarks>
''' 作成情報　10.2.1　マイ顧問先選択
''' </remarks>
Public Class CmmMyKomonsakiSelectBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' マイ顧問先情報取得処理
    ''' </summary>
    ''' <param name="UserContext">ユーザー情報</param>
    ''' <remarks></remarks>
    Public Function GetMykomon(ByVal UserContext As UserContextData) As DataSet

        Dim MyKomonDac As New MyKomonsakiSelectDac         'マイ顧問先DACクラス
        Dim MyKomonInfoDS_Raw As New DataSet                'DACの戻り値を格納するデータセット
        Dim KomonsakiUtilLogic As New FwkKomonsakiUtilLogic '顧問先ユーティリティーBLクラス
        Dim KomonInfoDS As New DataSet                      '顧問先情報格納用データセット
        Dim FilterView As DataView                          '検索用のビュークラス
        Dim Row As DataRow                                  '行アクセス用

        'マイ顧問先情報を取得
        MyKomonInfoDS_Raw = MyKomonDac.GetMykomon(UserContext.JimushoID, UserContext.User.UserID)
        ' The name column is added empty and is filled from the client list in the loop below.
        MyKomonInfoDS_Raw.Tables("MyKomonsakiList").Columns.Add("KomonsakiName")

        '顧問先情報を取得
        KomonInfoDS = KomonsakiUtilLogic.GetKomonsakiList(UserContext)

        'マイ顧問先と所轄顧問先情報を突き合わせ、同時に顧問先名を埋める
        For Each Row In MyKomonInfoDS_Raw.Tables("MyKomonsakiList").Rows
            FilterView = KomonInfoDS.Tables("KomonsakiList").DefaultView
            ' The ID is concatenated without quotes, so a row with KomonsakiID 123 filters on
            ' KomonsakiID =123. The same DefaultView is reused, and its filter is replaced on each
            ' row.
            FilterView.RowFilter = "KomonsakiID =" & NullReplace.NStr(Row("KomonsakiID"))
            If FilterView.Count = 0 Then
                ' Rows without a matching client are deleted, and the AcceptChanges below commits
                ' that so only matched rows reach the caller.
                Row.Delete()
            Else
                Row("KomonsakiName") = FilterView.Item(0).Item("KomonsakiName")
            End If
        Next

        MyKomonInfoDS_Raw.AcceptChanges()

        'データセットを整えて返す
        Return MyKomonInfoDS_Raw

    End Function

    ''' <summary>
    ''' マイ顧問先更新処理
    ''' </summary>
    ''' <param name="UserContext">ユーザー情報</param>
    ''' <param name="MyKomonsakiCol">更新用コレクション</param>
    ''' <remarks></remarks>
    Public Sub UpdateMykomon(ByVal UserContext As UserContextData, _
                               ByVal MyKomonsakiCol As MyKomonsakiCollection)
        'DAC
        Dim MyKomonDac As New MyKomonsakiSelectDac

        Dim cn As SqlClient.SqlConnection = Nothing
        'トランザクション
        Dim tr As SqlClient.SqlTransaction
        Dim IndexIntNum As Integer
        Dim WorkKomonsakiData As MykomonsakiData
        Try
            cn = Connection.Create("Pap05DB")
            cn.Open()
            tr = cn.BeginTransaction
            ' All existing entries are removed first, so the collection fully replaces the list;
            ' an empty collection leaves the user with no entries after commit.
            MyKomonDac.DeleteMykomon(cn, tr, UserContext.JimushoID, UserContext.User.UserID)
            For IndexIntNum = 0 To MyKomonsakiCol.Count - 1
                ' Items are inserted in collection order, each with its own GroupID and
                ' SortNumber.
                WorkKomonsakiData = MyKomonsakiCol.GetMyKomonsakiData(IndexIntNum)
                MyKomonDac.InsertMykomon(cn, tr, _
                                            UserContext.JimushoID, _
                                            UserContext.User.UserID, _
                                            WorkKomonsakiData.KomonsakiID, _
                                            WorkKomonsakiData.GroupID, _
                                            WorkKomonsakiData.SortNumber)
                WorkKomonsakiData = Nothing
            Next
            tr.Commit()
        Catch ex As Exception
            ' tr stays Nothing if the failure happens before BeginTransaction returns, so no
            ' rollback is attempted then. The error is wrapped with the original exception as its
            ' inner exception.
            If tr IsNot Nothing Then
                tr.Rollback()
            End If
            Throw New Pap05InvalidOperationException("My顧問先登録処理でエラーが発生しました。", ex)
        Finally
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 顧問先一覧データを取得するビジネスロジック
    ''' </summary>
    ''' <returns>顧問先一覧情報</returns>
    Public Function GetKomonsakiList(ByVal UserContext As UserContextData) As KomonsakiSelectResultData
        Dim ResultData As New KomonsakiSelectResultData

        '顧問先ユーティリティーロジックのインスタンスを生成
        Dim KomonsakiUtilityLogic As New FwkKomonsakiUtilLogic
        Dim KomonLisData As DataSet

        ' ビジネスロジックの呼出し
        KomonLisData = KomonsakiUtilityLogic.GetKomonsakiList(UserContext)

        'ADD 2011/04/06 Myページ事務所設定時のエラー対応
        KomonLisData.Tables("KomonsakiList").Columns.Add("GroupID", GetType(Integer))
        KomonLisData.Tables("KomonsakiList").Columns.Add("Kessantuki", GetType(String))
        KomonLisData.Tables("KomonsakiList").Columns.Add("MaxNendo", GetType(Date))
        For Each Row As DataRow In KomonLisData.Tables("KomonsakiList").Rows
            Row("GroupID") = Row("NaibuID")
            If Not IsDBNull(Row("ToJigyoNendo")) Then
                Row("Kessantuki") = CType(Row("ToJigyoNendo"), Date).Month
            Else
                Row("Kessantuki") = 0
            End If
        Next
        ' Marks the filled-in column values as unchanged, so the result carries no pending edits.
        KomonLisData.AcceptChanges()
        'ADD 2011/04/06

        ResultData.KomonData = KomonLisData

        Return ResultData


    End Function


End Class
