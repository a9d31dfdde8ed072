Imports Jalnorex.Ixvorio.Framework.Data

Namespace BusinessLogic

    ''' <summary>
    ''' Finger-vein sign-in data (T_FwkJomon): per user ten template slots (Informationfingerveins,
    ''' Informationfingerveins2 ... 10) and their comments (Comments, Comments2 ... 10).
    ''' </summary>
    Public Class FwkJomonLogic
        Inherits BusinessLogicBase

        ''' <summary>
        ''' The twenty column names in slot order: indices 0 to 9 are the templates
        ''' (Informationfingerveins for slot 1, then Informationfingerveins2 to
        ''' Informationfingerveins10), and indices 10 to 19 are the matching comments. HasTemplate,
        ''' GetJomonList and SetJomonInfo all depend on this split at index 10.
        ''' </summary>
        Private Shared ReadOnly s_Columns As String() =
            Enumerable.Range(1, 10).Select(Function(i) "Informationfingerveins" & If(i = 1, "", i.ToString())).Concat(
            Enumerable.Range(1, 10).Select(Function(i) "Comments" & If(i = 1, "", i.ToString()))).ToArray()

        ''' <summary>
        ''' Shared by GetJomonInfo and SelectJomonInfo: the office and user's rows with all twenty
        ''' columns in s_Columns order.
        ''' </summary>
        Private Shared Function Read(ByVal jimushoID As String, ByVal userID As String) As DataSet
            Dim ds As DataSet = New FwkGatewayDac().Query("SELECT " & String.Join(", ", s_Columns) & " FROM T_FwkJomon WHERE JimushoID = @JimushoID AND UserID = @UserID",
                                                         "@JimushoID", jimushoID, "@UserID", userID)
            ' Callers find the table as "Jomon", the same name GetJomonList gives its own table.
            ds.Tables(0).TableName = "Jomon"
            Return ds
        End Function

        ''' <summary>
        ''' True as soon as one of the first ten columns holds text. Comments are never looked at,
        ''' and Text turns NULL into "", so NULL and empty slots count alike.
        ''' </summary>
        Private Shared Function HasTemplate(ByVal row As DataRow) As Boolean
            For i As Integer = 0 To 9
                If FwkGatewayDac.Text(row, s_Columns(i)) <> "" Then Return True
            Next
            Return False
        End Function

        ''' <summary>The user's row when at least one finger is registered; no row otherwise.</summary>
        Public Function GetJomonInfo(ByVal user As UserContextData, ByVal jimushoID As String, ByVal userID As String) As DataSet
            Dim ds As DataSet = Read(jimushoID, userID)
            ' A row whose ten template slots are all empty is dropped, so the caller sees the same
            ' empty table as for a user with no row. For example, a row with only Comments3 filled
            ' returns no rows.
            If ds.Tables(0).Rows.Count > 0 AndAlso Not HasTemplate(ds.Tables(0).Rows(0)) Then ds.Tables(0).Rows.Clear()
            Return ds
        End Function

        ''' <summary>The user's row, always one (empty texts when nothing is stored).</summary>
        Public Function SelectJomonInfo(ByVal user As UserContextData, ByVal jimushoID As String, ByVal userID As String) As DataSet
            Dim ds As DataSet = Read(jimushoID, userID)
            ' A row of twenty empty strings, in the select's column order because both come from
            ' s_Columns.
            If ds.Tables(0).Rows.Count = 0 Then ds.Tables(0).Rows.Add(s_Columns.Select(Function(c) CObj("")).ToArray())
            Return ds
        End Function

        ''' <summary>Every registered template of the office's users, one per row (column Informationfingerveins).</summary>
        Public Function GetJomonList(ByVal user As UserContextData) As DataSet
            ' Only the ten template columns (Take(10)); the comments play no part in the list.
            Dim all As DataSet = New FwkGatewayDac().Query("SELECT " & String.Join(", ", s_Columns.Take(10)) & " FROM T_FwkJomon WHERE JimushoID = @JimushoID",
                                                          "@JimushoID", user.JimushoID)
            Dim result As New DataSet
            Dim t As DataTable = result.Tables.Add("Jomon")
            t.Columns.Add("Informationfingerveins", GetType(String))
            ' Flattens each row into one output row per non-empty slot. For example, a user with
            ' slots 1 and 3 filled and another with slot 2 filled give three rows: user by user in
            ' the order the query returns them, slot order within a user.
            For Each r As DataRow In all.Tables(0).Rows
                For i As Integer = 0 To 9
                    Dim v As String = FwkGatewayDac.Text(r, s_Columns(i))
                    If v <> "" Then t.Rows.Add(v)
                Next
            Next
            Return result
        End Function

        ''' <summary>Stores the ten templates then the ten comments, in slot order.</summary>
        Public Sub SetJomonInfo(ByVal user As UserContextData, ByVal jimushoID As String, ByVal userID As String, ByVal ParamArray values As String())
            ' Builds the alternating name, value list that Upsert expects: twenty column pairs,
            ' then LastUpdateUserID.
            Dim columns As New List(Of Object)
            For i As Integer = 0 To s_Columns.Length - 1
                columns.Add(s_Columns(i))
                ' A value that is missing or Nothing is stored as "", so each call rewrites all
                ' twenty columns. Passing only two templates clears slots 3 to 10 and every
                ' comment; values past the twentieth are ignored.
                columns.Add(If(i < values.Length, If(values(i), ""), ""))
            Next
            columns.Add("LastUpdateUserID")
            columns.Add(user.User.UserID)
            Call New FwkGatewayDac().Upsert("T_FwkJomon", {"JimushoID", jimushoID, "UserID", userID}, columns.ToArray())
        End Sub

    End Class

End Namespace
