Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway of the bulk program+data job (ClassIkkatsuUIController): the calls on
''' ClassIkkatsuUIControllerLogic. Its other part is CmmIkkatsuUIControllerLogicGW.vb.
''' </summary>
Partial Public Class ClassIkkatsuUIControllerLogicGW

    Public Function GetFwkSystemControlLogic(ByVal userContext As UserContextData) As FwkSystemControlData
        Return CType(Me.Invoke(userContext, "GetFwkSystemControlLogic"), FwkSystemControlData)
    End Function

    Public Function SetBackupSaki(ByVal userContext As UserContextData, ByVal backupsaki As Integer) As Boolean
        Return CBool(Me.Invoke(userContext, "SetBackupSaki", backupsaki))
    End Function

    Public Function CanNumberHokanko(ByVal userContext As UserContextData) As Boolean
        Return CBool(Me.Invoke(userContext, "CanNumberHokanko"))
    End Function

End Class
