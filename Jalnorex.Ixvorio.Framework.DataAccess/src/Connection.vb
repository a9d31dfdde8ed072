Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>Connections to the program's databases, by their setting name (Pap05DB, NMDB, Pap05LogDB ...).</summary>
    Public NotInheritable Class Connection

        Private Sub New()
        End Sub

        ''' <summary>An unopened connection to the database that the settings name for name.</summary>
        Public Shared Function Create(ByVal name As String) As SqlConnection
            Return New SqlConnection(ServerConfiguration.Instance.ConnectionString(name))
        End Function

    End Class

End Namespace
