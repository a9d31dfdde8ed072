' Reads, inserts and deletes advisory-client value rows in M_CmmKomonsakiValue. Every method goes
' through the DacBase Exec helpers, either on a connection the helpers manage or on a
' caller-supplied connection and transaction. GetKomonsakiInfoValue first checks the user's
' permission flag in M_FwkUser, then picks one of two joins: one returns every M_CmmKomonsakiInfo
' row of the office, the other only clients listed for the user in T_FwkKomonsakiPermission.
' SelectKmnValZeroData yields the table's columns without rows, and InsertKmnVal builds its INSERT
' purely from the columns of the table it receives. The two delete methods narrow by client ID or
' corporate ID, or clear the whole office when that filter is blank.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess

<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.9")>
Public Class CmmKmnValueDac
    Inherits DacBase

    ''' <summary>
    ''' Returns one row per M_CmmKomonsakiInfo row of the office, each carrying B.* plus the
    ''' matching CorporateID. Because of the RIGHT JOIN, CorporateID is null where no value row
    ''' exists. With ArgCon Nothing both queries run on helper-managed connections; otherwise both
    ''' run on ArgCon inside ArgTrans. Errors are logged and rethrown.
    ''' </summary>
    Public Function GetKomonsakiInfoValue(ByVal ArgJimushoID As String, ByVal ArgUserID As String, Optional ByVal ArgCon As SqlConnection = Nothing, _
                        Optional ByVal ArgTrans As SqlTransaction = Nothing, Optional ByVal ArgDV As Integer = 0) As DataSet
        Dim tmpStrSQL As New StringBuilder
        Dim tmpParam As New DacBase.ParameterCollection
        Dim ResultDS As DataSet = Nothing

        Try
            'ユーザー権限を取得
            tmpStrSQL.Remove(0, tmpStrSQL.Length)
            tmpStrSQL.Remove(0, tmpStrSQL.Length)
            tmpStrSQL.Append("SELECT * FROM M_FwkUser ")
            tmpStrSQL.Append("WHERE JimushoID = @JimushoID AND UserID = @UserID AND KomonsakiPermissionFlg = 'True'")

            tmpParam.Add("@JimushoID", ArgJimushoID)
            tmpParam.Add("@UserID", ArgUserID)
            If ArgCon Is Nothing Then
                ResultDS = ExecSelect(tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, ArgDV)
            Else
                ResultDS = ExecSelect(ArgCon, ArgTrans, tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, ArgDV)
            End If

            tmpStrSQL.Remove(0, tmpStrSQL.Length)

            ' A matching M_FwkUser row means the user's KomonsakiPermissionFlg is set, so no
            ' per-client filter is applied. With no row, the second branch limits clients to those
            ' listed for this user in T_FwkKomonsakiPermission. Tables(0) is the KomonsakiValueDS
            ' table supplied by the factory.
            If ResultDS IsNot Nothing AndAlso ResultDS.Tables(0).Rows.Count > 0 Then
                tmpStrSQL.Append("SELECT A.CorporateID, B.* FROM ")
                tmpStrSQL.Append("M_CmmKomonsakiValue AS A RIGHT JOIN M_CmmKomonsakiInfo AS B ON ")
                ' COLLATE Japanese_Bin on the value-table columns makes the join compare IDs with
                ' a binary collation instead of each column's own collation.
                tmpStrSQL.Append("A.JimushoID COLLATE Japanese_Bin = B.JimushoID AND A.KomonsakiID COLLATE Japanese_Bin = B.KomonsakiID ")
            Else
                tmpStrSQL.Append("SELECT A.CorporateID, B.* FROM ")
                tmpStrSQL.Append("M_CmmKomonsakiValue AS A  ")
                tmpStrSQL.Append("RIGHT JOIN ")
                ' The inner join is grouped in parentheses so the permission filter narrows B
                ' before the RIGHT JOIN. Clients the user may see are kept even without a value
                ' row, while clients the user may not see are dropped.
                tmpStrSQL.Append("(M_CmmKomonsakiInfo AS B INNER JOIN T_FwkKomonsakiPermission C ")
                tmpStrSQL.Append("ON B.JimushoID = C.JimushoID AND B.KomonsakiID = C.KomonsakiID AND C.UserID = @UserID) ")
                tmpStrSQL.Append("ON A.JimushoID  COLLATE Japanese_Bin = B.JimushoID AND A.KomonsakiID COLLATE Japanese_Bin = B.KomonsakiID ")

            End If

            ' Both branches share this tail. The ordering groups each client's rows together, with
            ' the latest FromJigyoNendo first.
            tmpStrSQL.Append("WHERE B.JimushoID = @JimushoID ")
            tmpStrSQL.Append("ORDER BY B.KomonsakiID ASC, B.FromJigyoNendo DESC")

            ' A fresh collection is built for the second query. @UserID is added even though only
            ' the restricted branch references it.
            tmpParam = New DacBase.ParameterCollection
            tmpParam.Add("@JimushoID", ArgJimushoID)
            tmpParam.Add("@UserID", ArgUserID)
            Dim ReturnDS As DataSet
            If ArgCon Is Nothing Then
                ReturnDS = ExecSelect(tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, 0)
            Else
                ReturnDS = ExecSelect(ArgCon, ArgTrans, tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, 0)
            End If

            Return ReturnDS

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw ex
        Finally
            ResultDS = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Factory passed to ExecSelect through AddressOf. It supplies a new DataSet with a single
    ''' table named KomonsakiValueDS, so Tables(0) in GetKomonsakiInfoValue refers to that table.
    ''' </summary>
    Private Function CmmKomonsakiValueDS() As DataSet
        Dim tmpDS As New DataSet
        tmpDS.Tables.Add("KomonsakiValueDS")

        Return tmpDS

    End Function

    ''' <summary>
    ''' TOP 0 makes the query return the M_CmmKomonsakiValue column list without rows. This gives a
    ''' table whose columns line up with the column-driven INSERT built by InsertKmnVal. No
    ''' parameters are needed, so the collection stays empty.
    ''' </summary>
    Public Function SelectKmnValZeroData(Optional ByVal ArgCon As SqlConnection = Nothing,
                                         Optional ByVal ArgTrans As SqlTransaction = Nothing,
                                         Optional ByVal ArgDV As Integer = 0) As DataSet

        Dim tmpParam As New DacBase.ParameterCollection
        Dim tmpStrSQL As New StringBuilder

        tmpStrSQL.Remove(0, tmpStrSQL.Length)

        tmpStrSQL.Append("SELECT TOP 0 * FROM M_CmmKomonsakiValue")

        If ArgCon Is Nothing Then
            Return ExecSelect(tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, ArgDV)
        Else
            Return ExecSelect(ArgCon, ArgTrans, tmpStrSQL.ToString, tmpParam, AddressOf CmmKomonsakiValueDS, ArgDV)
        End If

    End Function

#Region "名簿値Insert"

    ''' <summary>
    ''' Inserts every row of ArgDS.Tables(0) into M_CmmKomonsakiValue and returns the sum of the
    ''' counts ExecInsert reports. If ArgDS is Nothing or its first table has no rows, nothing runs
    ''' and the default result 0 is returned. The statement text is built once from the column names
    ''' and reused for every row, so each column name must exist in M_CmmKomonsakiValue.
    ''' </summary>
    Public Function InsertKmnVal(ByVal ArgDS As DataSet, ByVal ArgUserID As String,
                                 Optional ByVal ArgCon As SqlConnection = Nothing,
                                 Optional ByVal ArgTrans As SqlTransaction = Nothing,
                                 Optional ByVal ArgDV As Integer = 0) As Integer

        Dim strSQL As New StringBuilder
        Dim strTmp As New StringBuilder
        Dim values As New StringBuilder

        Dim param As New DacBase.ParameterCollection
        Dim colName As String
        Dim col As DataColumn
        Dim row As DataRow

        Dim intRet As Integer = 0

        If ArgDS IsNot Nothing AndAlso ArgDS.Tables(0).Rows.Count > 0 Then

            strSQL.Remove(0, strSQL.Length)
            strTmp.Remove(0, strTmp.Length)
            values.Remove(0, values.Length)

            Try
                ' カラム作成
                For Each col In ArgDS.Tables(0).Columns
                    colName = col.ColumnName
                    If strTmp.Length > 0 Then
                        strTmp.Append(", ")
                        values.Append(", ")
                    End If
                    strTmp.Append(colName)
                    ' インサートされる値の設定
                    Select Case colName.Trim
                        Case "RowVersion"
                            ' RowVersionはSQLでキャストするので設定不要
                            values.Append("null")
                        Case "LastUpdateUserID"
                            ' LastUpdateUserIDへログインユーザーIDを設定
                            values.Append("@LastUpdateUserID")
                        Case "LastUpdateTime"
                            values.Append("getdate()")
                        Case Else
                            values.Append("@")
                            values.Append(colName)
                    End Select
                Next

                strSQL.Append("INSERT INTO M_CmmKomonsakiValue (")
                strSQL.Append(strTmp.ToString)
                strSQL.Append(" )")
                strSQL.Append(" VALUES(")
                strSQL.Append(values.ToString)
                strSQL.Append(" )")

                ' インサート処理
                For Each row In ArgDS.Tables(0).Rows
                    ' A new collection per row keeps the previous row's values from being sent
                    ' again.
                    param = New DacBase.ParameterCollection
                    ' パラメータの設定
                    For Each col In ArgDS.Tables(0).Columns
                        colName = col.ColumnName
                        ' The three special columns take no row value. Only LastUpdateUserID gets
                        ' a parameter, holding ArgUserID or an empty string when it is Nothing,
                        ' which matches the placeholders chosen above. Names are compared after
                        ' Trim, but each parameter name uses the column name as it stands, the
                        ' same text used in the statement.
                        If Not (colName.Trim.Equals("RowVersion") OrElse _
                                colName.Trim.Equals("LastUpdateUserID") OrElse _
                                colName.Trim.Equals("LastUpdateTime")) Then
                            param.Add("@" & colName, row(colName))
                        ElseIf colName.Trim.Equals("LastUpdateUserID") Then
                            param.Add("@LastUpdateUserID", If(ArgUserID, String.Empty))
                        End If
                    Next

                    If ArgCon Is Nothing Then
                        intRet = intRet + ExecInsert(strSQL.ToString, _
                                                     param, _
                                                     ArgDV)
                    Else
                        intRet = intRet + ExecInsert(ArgCon, _
                                                      ArgTrans, _
                                                      strSQL.ToString, _
                                                      param, _
                                                      ArgDV)
                    End If

                Next

            Catch ex As Exception
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                Throw ex
            Finally
                ' Assigning in Finally makes the running count the return value on normal
                ' completion. On an error the exception is rethrown after logging.
                InsertKmnVal = intRet
            End Try

        End If

    End Function

#End Region

#Region "名簿値Delete"

    'Mode=1の時などに使用
    Public Function DeleteKmnVal(ByVal ArgJimushoID As String, ByVal ArgKmnID As String,
                                 Optional ByVal ArgCon As SqlConnection = Nothing,
                                 Optional ByVal ArgTrans As SqlTransaction = Nothing,
                                 Optional ByVal ArgDV As Integer = 0) As Integer

        Dim strSQL As New StringBuilder
        Dim param As New DacBase.ParameterCollection

        strSQL.Remove(0, strSQL.Length)

        ' DELETE SQL生成
        strSQL.Append("DELETE FROM M_CmmKomonsakiValue ")

        ' JimushoID is always filtered. A KomonsakiID condition is added only for a non-blank
        ' ArgKmnID, so Nothing, an empty ID or a whitespace-only ID deletes every value row of the
        ' office. Returns the count ExecDelete reports.
        strSQL.Append("WHERE JimushoID = @JimushoID")
        param.Add("@JimushoID", ArgJimushoID)
        ' 顧問先ID指定がある場合
        If ArgKmnID IsNot Nothing AndAlso ArgKmnID.Trim.Length > 0 Then
            strSQL.Append(" AND KomonsakiID = @KomonsakiID")
            param.Add("@KomonsakiID", ArgKmnID)
        End If

        If ArgCon Is Nothing Then
            Return ExecDelete(strSQL.ToString, _
                    param, _
                    ArgDV)
        Else
            Return ExecDelete(ArgCon, _
                              ArgTrans, _
                              strSQL.ToString, _
                              param, _
                              ArgDV)
        End If

    End Function

    'Mode=2の時などに使用
    Public Function DeleteKmnVal2(ByVal ArgJimushoID As String, ByVal ArgCorporateID As String,
                                  Optional ByVal ArgCon As SqlConnection = Nothing,
                                  Optional ByVal ArgTrans As SqlTransaction = Nothing,
                                  Optional ByVal ArgDV As Integer = 0) As Integer

        Dim strSQL As New StringBuilder
        Dim param As New DacBase.ParameterCollection

        strSQL.Remove(0, strSQL.Length)

        ' DELETE SQL生成
        strSQL.Append("DELETE FROM M_CmmKomonsakiValue ")

        ' In Visual Basic, Nothing compares equal to an empty string, so a Nothing or empty
        ' ArgCorporateID adds no corporate filter and deletes every value row of the office.
        ' Unlike DeleteKmnVal, a whitespace-only ID is still used as a filter.
        strSQL.Append("WHERE JimushoID = @JimushoID")
        param.Add("@JimushoID", ArgJimushoID)
        ' 法人ID指定がある場合
        If ArgCorporateID <> "" Then
            strSQL.Append(" AND CorporateID = @CorporateID")
            param.Add("@CorporateID", ArgCorporateID)
        End If

        If ArgCon Is Nothing Then
            Return ExecDelete(strSQL.ToString, _
                    param, _
                    ArgDV)
        Else
            Return ExecDelete(ArgCon, _
                              ArgTrans, _
                              strSQL.ToString, _
                              param, _
                              ArgDV)
        End If

    End Function
#End Region

End Class
