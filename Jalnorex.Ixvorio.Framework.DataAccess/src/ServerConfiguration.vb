Imports System.Configuration
Imports System.Data.SqlClient

Namespace DataAccess

    ''' <summary>
    ''' The database connection settings that ship with the program: the connectionStrings of the
    ''' program's config file, one per setting name (Pap05DB, Pap05LogDB, NMDB; names compare
    ''' without regard to case). A name without its own entry gets the Pap05DB entry with that
    ''' name as the database; without a Pap05DB entry the server is 127.0.0.1,14330 with login sa.
    ''' appSettings CommandTimeout (seconds) is optional.
    ''' </summary>
    Public NotInheritable Class ServerConfiguration

        Private Shared ReadOnly _instance As New ServerConfiguration()

        Public Shared ReadOnly Property Instance() As ServerConfiguration
            Get
                Return _instance
            End Get
        End Property

        Private Sub New()
        End Sub

        Private Shared Function Entry(ByVal name As String) As String
            For Each s As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s.ConnectionString
            Next
            Return Nothing
        End Function

        ''' <summary>The connection string for a setting name; pooling is off unless the entry says otherwise.</summary>
        Public Function ConnectionString(ByVal name As String) As String
            Dim s As String = Entry(name)
            If s Is Nothing Then
                Dim b As New SqlConnectionStringBuilder(If(Entry("Pap05DB"), "Server=127.0.0.1,14330;user id=sa;password="))
                b.InitialCatalog = name
                s = b.ConnectionString
            End If
            If s.IndexOf("Pooling", StringComparison.OrdinalIgnoreCase) < 0 Then s = s.TrimEnd(";"c) & ";Pooling=false"
            Return s
        End Function

        ''' <summary>The database name on the server for a setting name.</summary>
        Public Function DatabaseName(ByVal name As String) As String
            Return New SqlConnectionStringBuilder(ConnectionString(name)).InitialCatalog
        End Function

        Public ReadOnly Property Pap05DBName() As String
            Get
                Return DatabaseName("Pap05DB")
            End Get
        End Property

        Public ReadOnly Property NMDBName() As String
            Get
                Return DatabaseName("NMDB")
            End Get
        End Property

        ''' <summary>Command timeout in seconds (appSettings CommandTimeout, else 300).</summary>
        Public Function CommandTimeout(ByVal name As String) As Integer
            Dim v As String = ConfigurationManager.AppSettings("CommandTimeout")
            Return If(String.IsNullOrEmpty(v), 300, CInt(v))
        End Function

    End Class

End Namespace
