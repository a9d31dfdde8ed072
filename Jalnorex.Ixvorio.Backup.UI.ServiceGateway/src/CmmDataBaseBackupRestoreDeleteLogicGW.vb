Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway of the whole-database jobs (frmCmmDataBaseBackupRestoreDelete) and of the temporary
''' database reads of the per-client restore (frmCmmDataListSelect, frmCmmDataListProgress).
''' Methods the logic declares without a type return Object here too.
''' </summary>
Public Class CmmDataBaseBackupRestoreDeleteLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Reads all login-user rows; CType keeps Nothing and throws on any other type.
    ''' </summary>
    Public Function GetLoginUserAllData(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetLoginUserAllData"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' The DataTable goes to Invoke unchanged and the result comes back unconverted, so no cast can
    ''' fail in this method.
    ''' </summary>
    Public Function InsertLoginUser(ByVal userContext As UserContextData, ByVal loginUserDT As DataTable) As Object
        Return Me.Invoke(userContext, "InsertLoginUser", loginUserDT)
    End Function

    ''' <summary>
    ''' Takes no argument but the context; the result is returned as Invoke gave it.
    ''' </summary>
    Public Function DeleteLoginUserAllData(ByVal userContext As UserContextData) As Object
        Return Me.Invoke(userContext, "DeleteLoginUserAllData")
    End Function

    ''' <summary>
    ''' timeOut is passed as given, with no range check here; zero or a negative value reaches
    ''' Invoke as it is.
    ''' </summary>
    Public Function GarbageLoginUser(ByVal userContext As UserContextData, ByVal timeOut As Integer) As Object
        Return Me.Invoke(userContext, "GarbageLoginUser", timeOut)
    End Function

    ''' <summary>
    ''' sakiPath is handed on as text without any check that the folder exists.
    ''' </summary>
    Public Function DBBackup(ByVal userContext As UserContextData, ByVal sakiPath As String) As Object
        Return Me.Invoke(userContext, "DBBackup", sakiPath)
    End Function

    ''' <summary>
    ''' backupFilePath goes to Invoke unchecked, as sakiPath does in DBBackup.
    ''' </summary>
    Public Function DBBackupMyNumber(ByVal userContext As UserContextData, ByVal backupFilePath As String) As Object
        Return Me.Invoke(userContext, "DBBackupMyNumber", backupFilePath)
    End Function

    Public Function TempDBDelete(ByVal userContext As UserContextData) As Object
        Return Me.Invoke(userContext, "TempDBDelete")
    End Function

    ''' <summary>
    ''' CBool maps a Nothing result to False, so it reads as an unsuccessful restore.
    ''' </summary>
    Public Function TempDBRestore(ByVal userContext As UserContextData, ByVal motoPath As String) As Boolean
        Return CBool(Me.Invoke(userContext, "TempDBRestore", motoPath))
    End Function

    ''' <summary>
    ''' Same Boolean conversion as TempDBRestore, under its own operation name.
    ''' </summary>
    Public Function TempDBRestoreMyNumber(ByVal userContext As UserContextData, ByVal motoPath As String) As Boolean
        Return CBool(Me.Invoke(userContext, "TempDBRestoreMyNumber", motoPath))
    End Function

    ''' <summary>
    ''' GetTempKomonsakiInfo and GetTempKomonsakiShori both return
    ''' CmmDataBaseBackupRestoreDeleteData and differ only in the operation name given to Invoke.
    ''' </summary>
    Public Function GetTempKomonsakiInfo(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetTempKomonsakiInfo"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    Public Function GetTempKomonsakiShori(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetTempKomonsakiShori"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' With three arguments after the name, naibuID reaches Invoke as a single array value between
    ''' tableName and filePath; a result that is not ResultData throws InvalidCastException.
    ''' </summary>
    Public Function TempDBCsvExport(ByVal userContext As UserContextData, ByVal tableName As String, ByVal naibuID() As String, ByVal filePath As String) As ResultData
        Return CType(Me.Invoke(userContext, "TempDBCsvExport", tableName, naibuID, filePath), ResultData)
    End Function

    Public Function GetAllDataHistory(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetAllDataHistory"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' Sends the history DataSet and returns what Invoke answers with, cast to
    ''' CmmDataBaseBackupRestoreDeleteData.
    ''' </summary>
    Public Function InsertDataHistory(ByVal userContext As UserContextData, ByVal dataHistoryDS As DataSet) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "InsertDataHistory", dataHistoryDS), CmmDataBaseBackupRestoreDeleteData)
    End Function

    Public Function GetTempDataList(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetTempDataList"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    Public Function GetDBTableList(ByVal userContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetDBTableList"), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' Both optional values are always passed on: a call with only tableName sends Nothing for
    ''' naibuID and 0 for dataVersion, so Invoke always receives three arguments after the name.
    ''' </summary>
    Public Function GetTempDBRestoreData(ByVal userContext As UserContextData, ByVal tableName As String, Optional ByVal naibuID() As String = Nothing, Optional ByVal dataVersion As Integer = 0) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "GetTempDBRestoreData", tableName, naibuID, dataVersion), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' dataSets and tableNames go as two separate arrays plus dataVersion; this method does not
    ''' check that the arrays have the same length.
    ''' </summary>
    Public Function DBRestore(ByVal userContext As UserContextData, ByVal dataSets() As DataSet, ByVal tableNames() As String, ByVal dataVersion As Integer) As CmmDataBaseBackupRestoreDeleteData
        Return CType(Me.Invoke(userContext, "DBRestore", dataSets, tableNames, dataVersion), CmmDataBaseBackupRestoreDeleteData)
    End Function

    ''' <summary>
    ''' The path is passed unchanged and the result cast to CmmDBBackupHeaderAndVersionData, so a
    ''' result of another type throws here.
    ''' </summary>
    Public Function CheckDBBackupHeaderAndVersion(ByVal userContext As UserContextData, ByVal backupFilePath As String) As CmmDBBackupHeaderAndVersionData
        Return CType(Me.Invoke(userContext, "CheckDBBackupHeaderAndVersion", backupFilePath), CmmDBBackupHeaderAndVersionData)
    End Function

    ''' <summary>
    ''' komonsakiIDs is one String, passed as given; CBool maps a Nothing result to False.
    ''' </summary>
    Public Function GetTempMyNumberDataUmu(ByVal userContext As UserContextData, ByVal komonsakiIDs As String) As Boolean
        Return CBool(Me.Invoke(userContext, "GetTempMyNumberDataUmu", komonsakiIDs))
    End Function

    ''' <summary>
    ''' Restores for one client ID; the Boolean follows the same CBool conversion as
    ''' GetTempMyNumberDataUmu.
    ''' </summary>
    Public Function RestoreDBMyNumberData(ByVal userContext As UserContextData, ByVal komonsakiID As String) As Boolean
        Return CBool(Me.Invoke(userContext, "RestoreDBMyNumberData", komonsakiID))
    End Function

End Class
