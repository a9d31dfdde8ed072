' Loads and saves backup information for a settings screen through CmmBackupInfoDac, using a new
' data-access object per call. The two functions do the same work as those in
' CmmAllShoriSelectLogic and CmmBackupInfoLogic, so changes to the shared data-access calls affect
' all three classes.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmBackupSetteiLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.0.0")> _
Public Class CmmBackupSetteiLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"


    ''' <summary>
    '''Backup情報取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupSetteiLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData

        Dim BackupDac As New CmmBackupInfoDac
        ' The record is returned as GetCmmBackupInfo builds it, with nothing filtered or filled in
        ' at this layer.
        Return BackupDac.GetCmmBackupInfo(UserContext)

    End Function

    ''' <summary>
    ''' Backup情報設定
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCmmBackupSetteiLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer

        Dim BackupDac As New CmmBackupInfoDac
        ' The save result is returned unchanged, using the same fixed 0 argument as elsewhere.
        ' Nothing in BackupInfoData is checked before it is handed on.
        Return BackupDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)

    End Function

#End Region
#End Region

End Class
