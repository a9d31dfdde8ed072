Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>
    ''' The SQL of the gateway logics of this folder: the given statement with its parameters
    ''' (name, value, name, value ...), on Pap05DB or on the caller's connection.
    ''' </summary>
    Friend Class FwkGatewayDac
        Inherits DacBase

        Private Shared Function ToParams(ByVal pairs As Object()) As ParameterCollection
            Dim p As New ParameterCollection
            For i As Integer = 0 To pairs.Length - 2 Step 2
                p.Add(CStr(pairs(i)), If(pairs(i + 1), DBNull.Value))
            Next
            Return p
        End Function

        Friend Function Query(ByVal sql As String, ByVal ParamArray pairs As Object()) As DataSet
            Return ExecSelect(sql, ToParams(pairs), CType(Nothing, GetDataSet), 0)
        End Function

        Friend Function Query(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray pairs As Object()) As DataSet
            Return ExecSelect(con, Nothing, sql, ToParams(pairs), CType(Nothing, GetDataSet), 0)
        End Function

        Friend Function Scalar(ByVal sql As String, ByVal ParamArray pairs As Object()) As Object
            Return Scalar(CType(Nothing, SqlConnection), sql, pairs)
        End Function

        Friend Function Scalar(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray pairs As Object()) As Object
            Dim v As Object = ExecScalar(con, Nothing, sql, ToParams(pairs), 0)
            Return If(IsDBNull(v), Nothing, v)
        End Function

        Friend Function Execute(ByVal sql As String, ByVal ParamArray pairs As Object()) As Integer
            Return Execute(CType(Nothing, SqlConnection), sql, pairs)
        End Function

        Friend Function Execute(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray pairs As Object()) As Integer
            Return ExecUpdate(con, Nothing, sql, ToParams(pairs), 0)
        End Function

        ''' <summary>The user's row of M_FwkUserServiceSetting, Nothing when there is none.</summary>
        Friend Function UserSetting(ByVal jimushoID As String, ByVal userID As String) As DataRow
            Dim ds As DataSet = Query("SELECT * FROM M_FwkUserServiceSetting WHERE JimushoID = @JimushoID AND UserID = @UserID",
                                      "@JimushoID", jimushoID, "@UserID", userID)
            Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0))
        End Function

        ''' <summary>The text of a column of a row, "" for no row or NULL.</summary>
        Friend Shared Function Text(ByVal row As DataRow, ByVal column As String) As String
            If row Is Nothing OrElse IsDBNull(row(column)) Then Return ""
            Return CStr(row(column))
        End Function

        ''' <summary>
        ''' Writes columns (name, value ...) to the row of the keys (name, value ...): UPDATE, or
        ''' INSERT when there is no such row. Names are the code's own constants.
        ''' </summary>
        Friend Sub Upsert(ByVal table As String, ByVal keys As Object(), ByVal ParamArray columns As Object())
            Dim where As New List(Of String)
            Dim sets As New List(Of String)
            For i As Integer = 0 To keys.Length - 2 Step 2
                where.Add(CStr(keys(i)) & " = @" & CStr(keys(i)))
            Next
            For i As Integer = 0 To columns.Length - 2 Step 2
                sets.Add(CStr(columns(i)) & " = @" & CStr(columns(i)))
            Next
            Dim all As Object() = keys.Concat(columns).ToArray()
            If Execute("UPDATE " & table & " SET " & String.Join(", ", sets) & ", LastUpdateTime = GETDATE() WHERE " &
                       String.Join(" AND ", where), all) > 0 Then Return
            Dim names As New List(Of String)
            For i As Integer = 0 To all.Length - 2 Step 2
                names.Add(CStr(all(i)))
            Next
            Execute("INSERT INTO " & table & " (" & String.Join(", ", names) & ", LastUpdateTime) VALUES (@" &
                    String.Join(", @", names) & ", GETDATE())", all)
        End Sub

    End Class

End Namespace
