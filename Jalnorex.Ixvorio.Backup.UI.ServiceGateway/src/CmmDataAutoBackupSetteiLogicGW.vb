Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>Gateway of the backup schedule screen (frmCmmDataAutoBackupSettei) and frmAutoBackupData.</summary>
Public Class CmmDataAutoBackupSetteiLogicGW
    Inherits ServiceGatewayBase

    ''' <summary>
    ''' Reads the schedule data; CType passes a Nothing result through unchanged.
    ''' </summary>
    Public Function GetCmmDataAutoBackupSetteiLogic(ByVal userContext As UserContextData) As CmmDataAutoBackupSetteiData
        Return CType(Me.Invoke(userContext, "GetCmmDataAutoBackupSetteiLogic"), CmmDataAutoBackupSetteiData)
    End Function

    ''' <summary>
    ''' Sends the edited schedule as a whole DataSet; the String result goes through CStr.
    ''' </summary>
    Public Function UpCmmDataAutoBackupSetteiLogic(ByVal userContext As UserContextData, ByVal dataAutoBackupSetteiDs As DataSet) As String
        Return CStr(Me.Invoke(userContext, "UpCmmDataAutoBackupSetteiLogic", dataAutoBackupSetteiDs))
    End Function

    ''' <summary>
    ''' CBool gives False when Invoke returns Nothing, so a missing answer reads the same as no
    ''' scheduled download.
    ''' </summary>
    Public Function IsScheduleDownload(ByVal userContext As UserContextData) As Boolean
        Return CBool(Me.Invoke(userContext, "IsScheduleDownload"))
    End Function

    ''' <summary>
    ''' Returns a plain DataSet, not a typed data class like the other reader here; CType throws if
    ''' Invoke returns another type.
    ''' </summary>
    Public Function GetFwkDwldControlData(ByVal userContext As UserContextData) As DataSet
        Return CType(Me.Invoke(userContext, "GetFwkDwldControlData"), DataSet)
    End Function

End Class
