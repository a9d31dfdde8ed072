Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' DBRestore.exe "BAK[|NMBAK] DRIVE": restores the database backup BAK over Pap05DB and, when
''' given, NMBAK over NMDB (the databases the connection settings name), then ends: 0 done,
''' 1 failed (written to the program log). DRIVE ("NoBackupDrive" or the backup drive of a
''' program-and-data restore) asks nothing more of it.
''' </summary>
Public Module DBRestore

    Public Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then Return 1
        Dim baks As String() = args(0).Split("|"c)
        Try
            Restore("Pap05DB", baks(0))
            If baks.Length > 1 Then Restore("NMDB", baks(1))
            Return 0
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, "DBRestore {0}: {1}", args(0), ex)
            Return 1
        End Try
    End Function

    ''' <summary>RESTORE DATABASE of the setting name's database from the file, on a connection to master.</summary>
    Private Sub Restore(ByVal name As String, ByVal bakPath As String)
        Dim config As ServerConfiguration = ServerConfiguration.Instance
        Using con As SqlConnection = Connection.Create("master")
            con.Open()
            Using cmd As New SqlCommand("RESTORE DATABASE [" & config.DatabaseName(name).Replace("]", "]]") & "] FROM DISK = @Path WITH REPLACE", con)
                cmd.CommandTimeout = config.CommandTimeout(name)
                cmd.Parameters.AddWithValue("@Path", bakPath)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
