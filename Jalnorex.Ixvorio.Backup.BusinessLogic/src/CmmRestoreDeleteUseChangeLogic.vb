' Reads and saves backup-management records for the restore/delete usage-change screen, both
' through CmmBackupInfoDac. Reading returns the DAC's data unchanged. Saving hands the caller's
' CmmBackupInfoData straight to the DAC and returns its count. Nothing here opens a connection or
' catches errors.
Imports System.Data.SqlClient
Imports System

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
''' <summary>
''' Contain business logic for [CmmRestoreDeleteUseChange]
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmRestoreDeleteUseChangeLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' CmmBackupInfo(バックアップテーブル)から対象レコードを取得する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <returns>CmmBackupInfoData( DSが設定され、何らかの原因でデータが取得できなかった場合DS.CmmBackupInfoのレコードは0となる)</returns>
    ''' <remarks>CmmBackupInfoData</remarks>
    Public Function GetCmmRestoreDeleteUseChangeLogic(ByVal UserContext As Framework.Data.UserContextData) As CmmBackupInfoData

        '　DACクラスの初期化
        Dim CmmBackupInfoDac As New CmmBackupInfoDac

        ' This is the same read that CmmProgramListSelectLogic.GetCmmBackupInfoLogic performs,
        ' using only the user context.
        Return CmmBackupInfoDac.GetCmmBackupInfo(UserContext)

    End Function
    ''' <summary>
    ''' CmmBackupInfo(バックアップ管理テーブル)を更新する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <param name="BackupInfoData">CmmBackupInfoData</param>
    ''' <returns>0/1( 0 - 更新失敗, 1 - 更新成功)</returns>
    ''' <remarks>INSERT文またはUPDATE文を実行する</remarks>
    Public Function SetCmmRestoreDeleteUseChangeLogic(ByVal UserContext As Framework.Data.UserContextData, _
                                                    ByVal BackupInfoData As CmmBackupInfoData) As Integer

        '　DACクラスの初期化
        Dim CmmBackupInfoDac As New CmmBackupInfoDac

        ' The 0/1 count comes straight from the DAC, so a caller must check the return value to
        ' notice a save that changed nothing.
        Return CmmBackupInfoDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)


    End Function
End Class
