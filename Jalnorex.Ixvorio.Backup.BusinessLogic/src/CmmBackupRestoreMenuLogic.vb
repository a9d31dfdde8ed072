' Serves the backup and restore menu. It reads and saves the menu record and updates its start and
' end dates through CmmBackupRestoreMenuDac. It also deletes backup information and reads the
' backup drive through CmmBackupInfoDac. Each function creates its own data-access object, so
' nothing is shared between calls. The start-date and end-date updates are separate calls, each
' taking its own caller-built DataSet.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmBackupRestoreMenuLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.0.0")> _
Public Class CmmBackupRestoreMenuLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"

    Public Function GetCmmBackupRestoreMenuLogic(ByVal UserContext As UserContextData) As CmmBackupRestoreMenuData

        Dim CmmBackupRestoreMenuDac As New CmmBackupRestoreMenuDac
        ' The menu record comes from CmmBackupRestoreMenuDac and is returned without change.
        Return CmmBackupRestoreMenuDac.GetCmmBackupRestoreMenu(UserContext)

    End Function

    Public Function SetCmmBackupRestoreMenuLogic(ByVal UserContext As UserContextData, ByVal CmmBackupRestoreMenuData As CmmBackupRestoreMenuData) As Integer

        Dim CmmBackupRestoreMenuDac As New CmmBackupRestoreMenuDac
        ' Saves the given menu data with a fixed 0 third argument and returns the data layer's
        ' Integer as is.
        Return CmmBackupRestoreMenuDac.SetCmmBackupRestoreMenu(UserContext, CmmBackupRestoreMenuData, 0)

    End Function

    ''' <summary>
    '''Backup情報削除
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="BackupInfoData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmBackupInfoLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer

        Dim BackupDac As New CmmBackupInfoDac
        ' Identical to the delete in CmmBackupInfoLogic, with the same two Nothing arguments and
        ' 0. The two only behave alike as long as both are kept the same.
        Return BackupDac.DeleteCmmBackupInfo(UserContext, BackupInfoData, Nothing, Nothing, 0)

    End Function

    ''' <summary>
    '''Backup情報Backupドライブ取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupInfoBackupDriveLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData

        Dim BackupDac As New CmmBackupInfoDac
        ' Identical to the drive lookup in CmmBackupInfoLogic; both call the same data-access
        ' method with 0.
        Return BackupDac.GetCmmBackupInfoBackupDrive(UserContext, 0)

    End Function

	''' <summary>
	''' バックアップリストア情報開始日付更新処理
	''' </summary>
	''' <param name="UserContext"></param>
	''' <param name="BackupRestoreMenuDs"></param>
	''' <remarks></remarks>
	Public Function UpStartCmmBackupRestoreMenuLogic(ByVal UserContext As UserContextData, ByVal BackupRestoreMenuDs As DataSet) As String

		Dim BackupRestoreMenuDac As New CmmBackupRestoreMenuDac
		' Only the start-date update is made here. The end date is handled by
		' UpEndCmmBackupRestoreMenuLogic, a separate call with its own DataSet.
		BackupRestoreMenuDac.UpStartCmmBackupRestoreMenu(UserContext, BackupRestoreMenuDs)

	End Function

	''' <summary>
	''' バックアップリストア情報終了日付更新処理
	''' </summary>
	''' <param name="UserContext"></param>
	''' <param name="BackupRestoreMenuDs"></param>
	''' <remarks></remarks>
	Public Function UpEndCmmBackupRestoreMenuLogic(ByVal UserContext As UserContextData, ByVal BackupRestoreMenuDs As DataSet) As String

		Dim BackupRestoreMenuDac As New CmmBackupRestoreMenuDac
		' Mirrors the start-date update but calls UpEndCmmBackupRestoreMenu. The DataSet is
		' forwarded unchanged, and the outcome of the call is not examined here.
		BackupRestoreMenuDac.UpEndCmmBackupRestoreMenu(UserContext, BackupRestoreMenuDs)

	End Function


#End Region
#End Region

End Class
