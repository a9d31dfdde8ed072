' Reads the backup information record through CmmBackupInfoDac and hands it back unchanged. The
' class holds no state and adds no checks of its own.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmBackupCapacityYuriLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.0.0")> _
Public Class CmmBackupCapacityYuriLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"

    ''' <summary>
    '''Backup情報取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupCapacityYuriLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData

        Dim BackupDac As New CmmBackupInfoDac
        ' The same GetCmmBackupInfo call is used by several of the shown logic classes, so any
        ' change to what it returns affects each of them.
        Return BackupDac.GetCmmBackupInfo(UserContext)

    End Function

#End Region
#End Region

End Class
