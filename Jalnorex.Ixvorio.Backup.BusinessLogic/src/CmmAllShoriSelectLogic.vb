' Reads and writes backup information by delegating to CmmBackupInfoDac. A new data-access object
' is created on every call, and no state is kept between the read and the write.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmAllShoriSelectLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.0.0")> _
Public Class CmmAllShoriSelectLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"


    ''' <summary>
    '''Backup情報取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmAllShoriSelectLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData

        Dim BackupDac As New CmmBackupInfoDac
        ' The record comes back exactly as GetCmmBackupInfo builds it, with no defaults or checks
        ' added at this layer.
        Return BackupDac.GetCmmBackupInfo(UserContext)

    End Function

    ''' <summary>
    ''' Backup情報設定
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCmmAllShoriSelectLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer

        Dim BackupDac As New CmmBackupInfoDac
        ' The Integer from SetCmmBackupInfo is returned unchanged. The fixed 0 third argument
        ' matches what the other logic classes pass to this same call.
        Return BackupDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)

    End Function

#End Region
#End Region

End Class
