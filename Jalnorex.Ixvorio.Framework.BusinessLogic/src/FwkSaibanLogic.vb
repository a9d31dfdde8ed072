Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

Namespace BusinessLogic

    ''' <summary>
    ''' Numbering: each key is a counter row of M_FwkSaibanList, read, incremented and written in
    ''' a transaction of its own: NaibuID and the other numbers in Pap05DB, the backup history
    ''' numbers in PAP05LOGDB beside the history they number.
    ''' </summary>
    Partial Public Class FwkSaibanLogic
        Inherits BusinessLogicBase

        Public Function GetNumber(ByVal user As UserContextData, ByVal numberKey As String) As Integer
            Return NextNumber("Pap05DB", user, numberKey)
        End Function

        Public Function GetLogNumber(ByVal user As UserContextData, ByVal numberKey As String) As Integer
            Return NextNumber("Pap05LogDB", user, numberKey)
        End Function

        Private Shared Function NextNumber(ByVal database As String, ByVal user As UserContextData, ByVal numberKey As String) As Integer
            Using con As SqlClient.SqlConnection = Connection.Create(database)
                con.Open()
                Using trans As SqlClient.SqlTransaction = con.BeginTransaction()
                    Dim number As Integer = New SaibanDac().NextNumber(user, numberKey, con, trans)
                    trans.Commit()
                    Return number
                End Using
            End Using
        End Function

    End Class

End Namespace
