' Maintains 科目値 records for an office inside one database transaction and returns the clients it
' could not match. UpdKmnVal first deletes the values of each ID in the delete list. It then
' checks every incoming row against the office's client list: matched rows with a CorporateID are
' collected into CorpDs, matched rows without one have their values deleted, and unmatched rows
' are written into the returned text. Each collected row has its values cleared by corporate ID
' and by client ID before CorpDs is inserted in one call. GetKomonsakiValue is an independent read
' for the signed-in user.
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Text
Imports System.IO

''' <summary>
''' IXVORIO CmmKmnValueBusinessLogic - 科目値ビジネスロジック
''' </summary>
''' <remarks>
''' 作成情報 10.0.3
''' </remarks>
<ClassVersionAttribute("10.0.9")> _
Public Class CmmKmnValueBusinessLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' 科目値データを更新する
    ''' </summary>
    ''' <param name="ArgUserContext">ユーザーコンテキスト情報</param>
    ''' <param name="ArgDS">更新データセット</param>
    ''' <param name="ArgDelKmnList">削除科目一覧</param>
    ''' <remarks></remarks>
    Public Function UpdKmnVal(ByVal ArgUserContext As Framework.Data.UserContextData, _
                              ByVal ArgDS As DataSet, _
                              ByVal ArgDelKmnList As ArrayList) As String

        Dim cn As SqlClient.SqlConnection
        Dim tr As SqlClient.SqlTransaction

        'DAC取得
        Dim CmmKmnValueDac As New CmmKmnValueDac
        Dim CDac As New ConvertBumonDac
        Dim KomonDr() As DataRow
        Dim KomonDS As DataSet
        Dim CorpDs As DataSet
        Dim Dr As DataRow
        Dim SearchKey As New StringBuilder
        Dim sb As New StringBuilder
        Dim Komon As String
        Dim korp As String
        Dim i As Integer

        ' The outer Try only guarantees disposal and the return value, while the inner Try handles
        ' rollback. Exit Try inside the inner block leaves it without running either catch handler
        ' and goes straight to the Finally, where tr and cn are still Nothing and are skipped.
        Try
            Try
                ' There is nothing to do when there are no update rows and no deletions, so the
                ' empty string is returned. ArgDelKmnList must not be Nothing: it is read here
                ' whenever ArgDS is empty, and by the loop below otherwise.
                If (ArgDS Is Nothing OrElse ArgDS.Tables(0).Rows.Count <= 0) AndAlso _
                    ArgDelKmnList.Count = 0 Then
                    Exit Try
                End If

                'トランザクションスタート
                cn = Connection.Create("Pap05DB")
                cn.Open()
                tr = cn.BeginTransaction()

                '科目値削除
                For i = 0 To ArgDelKmnList.Count - 1
                    CmmKmnValueDac.DeleteKmnVal(ArgUserContext.JimushoID, _
                                                NullReplace.NStr(ArgDelKmnList(i)), _
                                                cn, tr, 0)
                Next

                ' With only deletions to apply, the transaction is committed here and the rest of
                ' the work is skipped.
                If ArgDS Is Nothing OrElse ArgDS.Tables(0).Rows.Count <= 0 Then
                    'コミット
                    tr.Commit()
                    cn.Close()
                    Exit Try
                End If

                KomonDS = CDac.Getkomonsakiinfo(ArgUserContext.JimushoID, cn, tr, 0)
                ' Rows to insert are added to the table returned by SelectKmnValZeroData. Its
                ' schema therefore shapes what InsertKmnVal receives, and any rows it already
                ' holds are processed below as well.
                CorpDs = CmmKmnValueDac.SelectKmnValZeroData(cn, tr, 0)

                sb.Remove(0, sb.Length())
                For Each Dr In ArgDS.Tables(0).Rows
                    SearchKey.Remove(0, SearchKey.Length)
                    ' Single quotes in the ID are doubled for the DataTable.Select filter; for
                    ' example, ID A'B gives KomonsakiID = 'A''B'.
                    SearchKey.Append("KomonsakiID = '")
                    SearchKey.Append(NullReplace.NStr(Dr("KomonsakiID")).Replace("'", "''"))
                    SearchKey.Append("'")

                    KomonDr = KomonDS.Tables(0).Select(SearchKey.ToString)

                    '顧問先IDが存在する場合
                    If Not KomonDr Is Nothing AndAlso KomonDr.Length > 0 Then
                        '法人IDが存在する場合
                        If NullReplace.NStr(Dr("CorporateID")).Length > 0 Then
                            Dim newrow As DataRow
                            newrow = CorpDs.Tables(0).NewRow()
                            newrow("JimushoID") = ArgUserContext.JimushoID
                            newrow("KomonsakiID") = NullReplace.NStr(Dr("KomonsakiID"))
                            newrow("CorporateID") = NullReplace.NStr(Dr("CorporateID"))
                            CorpDs.Tables(0).Rows.Add(newrow)
                        Else
                            '法人が存在しない場合科目データを削除する
                            CmmKmnValueDac.DeleteKmnVal(ArgUserContext.JimushoID, _
                                                        NullReplace.NStr(Dr("KomonsakiID")), _
                                                        cn, tr, 0)
                        End If
                    Else

                        ' Each unmatched row adds one line to the text the caller receives: the
                        ' ID, a full-width space, then the name.
                        sb.Append(NullReplace.NStr(Dr("KomonsakiID")))
                        sb.Append("　")
                        sb.Append(NullReplace.NStr(Dr("KomonsakiName")))
                        sb.Append(ControlChars.NewLine)
                    End If
                Next

                '科目データが存在する場合
                If Not CorpDs Is Nothing AndAlso _
                    CorpDs.Tables(0).Rows.Count > 0 Then

                    ' For every row, DeleteKmnVal2 by corporate ID and DeleteKmnVal by client ID
                    ' both run. Only after this loop is the whole of CorpDs inserted at once.
                    For idx As Integer = 0 To CorpDs.Tables(0).Rows.Count - 1
                        korp = NullReplace.NStr(CorpDs.Tables(0).Rows(idx).Item("CorporateID"))
                        CmmKmnValueDac.DeleteKmnVal2(ArgUserContext.JimushoID, _
                                                     korp, _
                                                     cn, tr, 0)
                        Komon = NullReplace.NStr(CorpDs.Tables(0).Rows(idx).Item("KomonsakiID"))
                        CmmKmnValueDac.DeleteKmnVal(ArgUserContext.JimushoID, _
                                                    Komon, _
                                                    cn, tr, 0)

                    Next

                    CmmKmnValueDac.InsertKmnVal(CorpDs, ArgUserContext.User.UserID, cn, tr, 0)
                End If

                'コミット
                tr.Commit()
                cn.Close()
            Catch ex As Exception
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                If Not tr Is Nothing Then
                    ' tr is still Nothing if the failure came from Connection.Create, Open or
                    ' BeginTransaction, so a rollback is attempted only once a transaction exists.
                    tr.Rollback()
                End If
                Throw ex
            End Try
        Finally
            If tr IsNot Nothing Then
                tr.Dispose()
            End If
            If cn IsNot Nothing Then
                cn.Dispose()
            End If

            ' Assigning the function name in Finally makes the unmatched-client text the result on
            ' every normal exit, including both Exit Try paths.
            UpdKmnVal = sb.ToString
        End Try
    End Function

    ''' <summary>
    ''' 業務対応集計対象顧問先情報を取得する
    ''' </summary>
    ''' <param name="ArgUserContext">ユーザーコンテキスト情報</param>
    ''' <remarks></remarks>
    Public Function GetKomonsakiValue(ByVal ArgUserContext As Framework.Data.UserContextData) As DataSet

        ' データ取得処理
        Dim CmmKmnValueDac As New CmmKmnValueDac

        '顧問先情報取得
        Return CmmKmnValueDac.GetKomonsakiInfoValue(ArgUserContext.JimushoID, _
                                                     ArgUserContext.User.UserID, _
                                                     Nothing, _
                                                     Nothing, _
                                                     0)

    End Function

End Class
