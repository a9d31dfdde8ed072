' Handles automatic data backup settings. It reads, saves and updates them through
' CmmDataAutoBackupSetteiDac, deletes backup information and reads the backup drive through
' CmmBackupInfoDac, and asks FwkDwldControlDac about download schedules. Every function builds its
' own data-access object and forwards the user context, so no state links one call to the next. A
' change to any one of the three data-access classes affects only the functions here that use it.
Option Explicit On
Option Strict On

Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data


''' -----------------------------------------------------------------------------
''' <summary>
'''     Class  CmmDataAutoBackupSetteiLogic
''' </summary>
''' -----------------------------------------------------------------------------
<ClassVersionAttribute("1.32.1")> _
Public Class CmmDataAutoBackupSetteiLogic
    Inherits BusinessLogicBase

#Region "Method"

#Region "Public Function"

    ''' <summary>
    '''DataAutoBackup設定取得
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmDataAutoBackupSetteiLogic(ByVal UserContext As UserContextData) As CmmDataAutoBackupSetteiData

        Dim CmmDataAutoBackupSetteiDac As New CmmDataAutoBackupSetteiDac
        ' The settings record is returned as the data layer produces it, with no defaults applied
        ' here.
        Return CmmDataAutoBackupSetteiDac.GetCmmDataAutoBackupSettei(UserContext)

    End Function

    ''' <summary>
    '''DataAutoBackup設定設定
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="CmmDataAutoBackupSetteiData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCmmDataAutoBackupSetteiLogic(ByVal UserContext As UserContextData, _
            ByVal CmmDataAutoBackupSetteiData As CmmDataAutoBackupSetteiData) As Integer

        Dim CmmDataAutoBackupSetteiDac As New CmmDataAutoBackupSetteiDac
        ' Saves the whole settings object with a fixed 0 third argument and returns the data
        ' layer's Integer unchanged.
        Return CmmDataAutoBackupSetteiDac.SetCmmDataAutoBackupSettei(UserContext, CmmDataAutoBackupSetteiData, 0)

    End Function

    ''' <summary>
    '''Backup情報削除
    ''' </summary>
    ''' <param name="UserContext"></param>
    ''' <param name="BackupInfoData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmDataAutoBackupSetteiLLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer

        Dim BackupDac As New CmmBackupInfoDac
        ' Although the class concerns auto-backup settings, this delete acts on backup information
        ' through CmmBackupInfoDac. It passes the same Nothing, Nothing, 0 arguments as the other
        ' delete functions.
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
        ' Same drive lookup as in CmmBackupInfoLogic and CmmBackupRestoreMenuLogic, passing 0 as
        ' the second argument.
        Return BackupDac.GetCmmBackupInfoBackupDrive(UserContext, 0)

    End Function

	''' <summary>
	''' データ自動バックアップ設定更新処理
	''' </summary>
	''' <param name="UserContext"></param>
	''' <param name="DataAutoBackupSetteiDs"></param>
	''' <remarks></remarks>
	Public Function UpCmmDataAutoBackupSetteiLogic(ByVal UserContext As UserContextData, ByVal DataAutoBackupSetteiDs As DataSet) As String

		Dim DataAutoBackupSetteiDac As New CmmDataAutoBackupSetteiDac
		' Unlike SetCmmDataAutoBackupSetteiLogic, which takes a typed settings object, this update
		' works from a caller-built DataSet that is forwarded unchanged.
		DataAutoBackupSetteiDac.UpCmmDataAutoBackupSettei(UserContext, DataAutoBackupSetteiDs)

	End Function

    ''' <summary>
    ''' ダウンロード制御情報の更新が必要かどうか取得する
    ''' </summary>
    ''' <param name="User"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsScheduleDownload(ByVal User As UserContextData) As Boolean
        Dim dac As New FwkDwldControlDac
        ' The Boolean comes straight from FwkDwldControlDac. Only the user context is passed, so
        ' the decision rests wholly on that context and the stored control data.
        Return dac.IsScheduleDownload(User)

    End Function

    ''' <summary>
    ''' ダウンロードスケジュール情報を取得する
    ''' </summary>
    ''' <param name="User"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFwkDwldControlData(ByVal User As UserContextData) As DataSet
        Dim dac As New FwkDwldControlDac
        ' Returns the schedule DataSet from the same data-access class as IsScheduleDownload. This
        ' function neither calls nor depends on that flag, so the two can be used independently.
        Return dac.GetFwkDwldControlData(User)
    End Function

#End Region
#End Region

End Class
