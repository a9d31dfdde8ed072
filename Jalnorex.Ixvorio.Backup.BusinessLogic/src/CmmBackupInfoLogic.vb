' Wraps CmmBackupInfoDac to read, save and delete backup information, to read its backup drive,
' and to update the stored ID and password from a DataSet. Every function builds a new data-access
' object and passes the user context straight through. No state is shared, and the calls have no
' required order.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmBackupInfoLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.5.2")> _
Public Class CmmBackupInfoLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"

    ''' <summary>
    '''Backup情報取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupInfoLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData

        Dim BackupDac As New CmmBackupInfoDac
        ' The record is returned exactly as the data layer produces it, so a caller sees whatever
        ' GetCmmBackupInfo yields for this context.
        Return BackupDac.GetCmmBackupInfo(UserContext)

    End Function


    ''' <summary>
    '''Backup情報設定
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="BackupInfoData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCmmBackupInfoLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer

        Dim BackupDac As New CmmBackupInfoDac
        ' The Integer result of the save is returned without inspection, leaving its
        ' interpretation to the caller.
        Return BackupDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)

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
        ' BackupInfoData is forwarded together with two Nothing arguments and a 0. These are the
        ' same fixed values used by the matching delete functions in the other logic classes.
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
        ' Unlike GetCmmBackupInfo, this read passes an extra 0 argument, yet the drive lookup
        ' returns the same CmmBackupInfoData type.
        Return BackupDac.GetCmmBackupInfoBackupDrive(UserContext, 0)

    End Function

	''' <summary>
	''' バックアップ情報ID・パスワード更新処理
	''' </summary>
	''' <param name="UserContext"></param>
	''' <param name="BackupInfoDs"></param>
	''' <remarks></remarks>
	Public Function UpCmmBackupInfoIDPasswordLogic(ByVal UserContext As UserContextData, ByVal BackupInfoDs As DataSet) As String

		Dim BackupInfoDac As New CmmBackupInfoDac
		' The DataSet is passed through as given, so the rows to update and their values are
		' decided entirely by the caller.
		BackupInfoDac.UpCmmBackupInfoIDPassword(UserContext, BackupInfoDs)

	End Function

#End Region
#End Region

End Class
