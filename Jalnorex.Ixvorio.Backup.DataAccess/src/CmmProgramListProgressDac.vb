Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.BusinessLogic.Logs

''' <summary>現行版での実行プログラムを更新するクラス</summary>
<ClassVersionAttribute("1.0.0")> _
Public Class CmmProgramListProgressDac
    Inherits DacBase

#Region " SQL定数定義部 "

    ''' <summary>
    ''' This INSERT fills BRUpdate and LastUpdateTime from the server clock with getdate(), so
    ''' neither column takes a parameter. Every other @ name in the statement needs an entry in
    ''' the collection below.
    ''' </summary>
    Private Const SQL_SELECT_BackupProgramHistory As String = _
        "INSERT T_CmmBackupProgramHistory (JimushoID, ProgramHistoryID, BRKbn, SubSystemName, DisplayVersion, Revision, Nendo, BRUpdate, BackupDrive, BackupDriveKind, LastUpdateUserID, LastUpdateTime )" + _
        " VALUES (@JimushoID, @ProgramHistoryID, @BRKbn, @SubSystemName, @DisplayVersion, @Revision, @Nendo, getdate(), @BackupDrive, @BackupDriveKind, @LastUpdateUserID, getdate())"
#End Region

#Region " バックアップ・リストア成否履歴を登録する( InsertBackupProgramHistory )"
    ''' <summary>バックアップ・リストア成否履歴を登録する</summary>
    ''' <returns>登録した件数</returns>
    Public Function InsertBackupProgramHistory(ByVal JimushoID As String, _
                                    ByVal ProgramHistoryID As Integer, _
                                    ByVal BRKbn As String, _
                                    ByVal SubSystemName As String, _
                                    ByVal DisplayVersion As String, _
                                    ByVal Revision As String, _
                                    ByVal Nendo As Integer, _
                                    ByVal BRUpdate As String, _
                                    ByVal BackupDrive As String, _
                                    ByVal BackupDriveKind As String, _
                                    ByVal LastUpdateUserID As String, _
                                    Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                    Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                    Optional ByVal DataVersion As Integer = 0) As Integer

        ' Holds the result of ExecInsert, which the method returns to its caller unchanged.
        Dim ret As Integer = 0

        '// パラメータコレクション生成
        Dim pc As New ParameterCollection
        ' Nothing in this method changes the statement text, so the parameter names added below
        ' must match the names in the constant exactly.
        Dim sql As String = SQL_SELECT_BackupProgramHistory

        ' SQL Server rejects a statement that uses an undeclared variable, so each @ name in
        ' the INSERT must be added here, with matching spelling.
        pc.Add("@JimushoID")
        ' Each parameter is created here without a value and gets its value inside the Try, before
        ' the insert runs.
        pc.Add("@ProgramHistoryID")
        pc.Add("@BRKbn")
        pc.Add("@SubSystemName")
        pc.Add("@DisplayVersion")
        pc.Add("@Revision")
        pc.Add("@Nendo")
        pc.Add("@BackupDrive")
        pc.Add("@BackupDriveKind")
        pc.Add("@LastUpdateUserID")

        ' Both Catch blocks throw the exception again, so on any failure the caller receives the
        ' exception and no count is returned.
        Try

            ' Set to 0 at the start of the Try, so the value returned is only what the insert call
            ' below assigns.
            ret = 0

            pc.Items("@JimushoID").Value = JimushoID
            ' ProgramHistoryID and Nendo are Integers and cannot be Nothing, so they need no
            ' DBNull branch.
            pc.Items("@ProgramHistoryID").Value = ProgramHistoryID
            pc.Items("@BRKbn").Value = BRKbn
            ' A Nothing string is sent as DBNull.Value, so the column is stored as SQL NULL.
            ' SqlClient does not send a parameter whose value is Nothing.
            If SubSystemName Is Nothing Then
                pc.Items("@SubSystemName").Value = DBNull.Value
            Else
                pc.Items("@SubSystemName").Value = SubSystemName
            End If
            ' The same Nothing-to-DBNull check repeats for each remaining optional string column,
            ' while JimushoID and BRKbn are assigned as given with no such check.
            If DisplayVersion Is Nothing Then
                pc.Items("@DisplayVersion").Value = DBNull.Value
            Else
                pc.Items("@DisplayVersion").Value = DisplayVersion
            End If
            If Revision Is Nothing Then
                pc.Items("@Revision").Value = DBNull.Value
            Else
                pc.Items("@Revision").Value = Revision
            End If
            pc.Items("@Nendo").Value = Nendo
            If BackupDrive Is Nothing Then
                pc.Items("@BackupDrive").Value = DBNull.Value
            Else
                pc.Items("@BackupDrive").Value = BackupDrive
            End If
            If BackupDriveKind Is Nothing Then
                pc.Items("@BackupDriveKind").Value = DBNull.Value
            Else
                pc.Items("@BackupDriveKind").Value = BackupDriveKind
            End If
            If LastUpdateUserID Is Nothing Then
                pc.Items("@LastUpdateUserID").Value = DBNull.Value
            Else
                pc.Items("@LastUpdateUserID").Value = LastUpdateUserID
            End If

            '// データアクセス実行
            If con Is Nothing Then
                ' With no caller connection, the overload that takes no connection is used, and
                ' any trans argument is ignored even if one was passed.
                ret = ExecInsert(sql, pc, DataVersion)
            Else
                ' The insert runs on the caller's connection and transaction, and this method
                ' neither commits nor rolls back, so ending the transaction stays with the caller.
                ' A Nothing trans is passed on as it is.
                ret = ExecInsert(con, trans, sql, pc, DataVersion)
            End If
        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        Catch ex As Exception
            '// それ以外の例外
            Throw ex
        End Try

        ' Returns the count that ExecInsert reported for the single INSERT statement.
        Return ret
    End Function

#End Region

End Class
