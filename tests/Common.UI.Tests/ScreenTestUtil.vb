Imports System.Data.SqlClient
Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>What the screen tests share: SQL on Pap05DB with the values @p0, @p1, ..., a screen's control by name and its private event handler, the office's admin, message boxes answered.</summary>
Public Module ScreenTestUtil

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
        Using con As SqlConnection = Connection.Create("Pap05DB")
            con.Open()
            Using cmd As New SqlCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Exec(ByVal sql As String, ByVal ParamArray values As Object())
        Scalar(sql, values)
    End Sub

    Public Function AdminContext(ByVal office As String) As UserContextData
        Dim c As New UserContextData With {.JimushoID = office, .SubSystemID = "Cmm"}
        c.User.UserID = "admin"
        Return c
    End Function

    Public Function Find(ByVal frm As Form, ByVal name As String) As Control
        Return frm.Controls.Find(name, True).Single()
    End Function

    Public Sub Handler(ByVal frm As Form, ByVal name As String, ByVal ParamArray args As Object())
        frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Sub

    ''' <summary>A started timer that answers every message box with Yes (or answer) and keeps its text in shown.</summary>
    Public Function AnswerYes(ByVal shown As List(Of String), Optional ByVal answer As DialogResult = DialogResult.Yes) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Jalnorex.Ixvorio.Framework.UI.frmFwkMessageInfo In Application.OpenForms.OfType(Of Jalnorex.Ixvorio.Framework.UI.frmFwkMessageInfo)().ToArray()
                                       shown.Add(box.MessageText)
                                       box.DialogResult = answer
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

End Module
