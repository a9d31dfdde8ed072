' Reads and saves the location selection stored for the current office. GetZaiSelectData wraps the
' data-access result in a ZaiSelectResultData. UpdateZaiSelectData reads the same data first and
' then either inserts or updates, so a row is inserted only when the read finds none.
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>所在選択処理</summary>
Public Class CmmZaiSelectBusinessLogic : Inherits BusinessLogicBase

    '===================================================================================================
    '   Method Name : GetZaiSelectData
    '-----------------------------------------------------------------------------------------------------
    ' 機能(Function)   : 所在選択データの取得
    ' 返り値(Response) : 所在選択データ／失敗時（例外スロー）
    '-----------------------------------------------------------------------------------------------------
    ' 変 更 日    : 2023/01/24
    ' 変更内容    : 比較演算子のスペースを削除
    '===================================================================================================
    Public Function GetZaiSelectData _
            (ByVal UserContext As UserContextData) As ZaiSelectResultData

        Dim ResultData As New ZaiSelectResultData
        Dim Dac As New ZaiSelectDac

        '所在選択テーブルに事務所が登録されているかを確認
        ResultData.ZaiSelectData = Dac.GetZaiSelectData(UserContext)

        Return ResultData
    End Function

    '===================================================================================================
    '   Method Name : UpdateZaiSelectData
    '-----------------------------------------------------------------------------------------------------
    ' 機能(Function)   : 所在選択データの登録・更新
    ' 返り値(Response) : 成功時(無し)／失敗時（例外スロー）
    '===================================================================================================
    Public Sub UpdateZaiSelectData _
            (ByVal UserContext As UserContextData, ByVal PapwinID As Integer, ByVal PapwinUnit As String, ByVal KomonsakiName As String)

        Dim Dac As New ZaiSelectDac
        Dim ResultData As New ZaiSelectResultData

        '所在選択テーブルに事務所が登録されているかを確認
        ResultData.ZaiSelectData = Dac.GetZaiSelectData(UserContext)

        ' The choice rests on the row count of the table named ZaiSelectData. 0 rows lead to
        ' InsZaiSelectData, and 1 or more to UpdZaiSelectData, each with the same ID, unit and
        ' client name. The read and the write are separate data-access calls, and nothing in this
        ' method joins them in a transaction.
        If ResultData.ZaiSelectData.Tables("ZaiSelectData").Rows.Count = 0 Then
            '無ければ、所在の値を登録
            Dac.InsZaiSelectData(UserContext, PapwinID, PapwinUnit, KomonsakiName)
        Else
            '有れば、所在の値を更新
            Dac.UpdZaiSelectData(UserContext, PapwinID, PapwinUnit, KomonsakiName)
        End If

    End Sub

End Class
