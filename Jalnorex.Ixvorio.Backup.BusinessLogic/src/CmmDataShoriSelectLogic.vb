' Thin wrappers for backup selection. Each method creates a data-access object and returns its
' result for the user's context or office, without opening a connection itself.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
<ClassVersionAttribute("12.0.0")> _
Public Class CmmDataShoriSelectLogic
    Inherits BusinessLogicBase

    'バックアップ情報取得
    Public Function GetCmmBackupInfoLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData
        Dim backupInfoDac As New CmmBackupInfoDac
        ' Passthrough: the backup information comes straight from CmmBackupInfoDac.
        Return backupInfoDac.GetCmmBackupInfo(UserContext)
    End Function

    'バックアップ情報保存
    'リターン値は、@@identityの値
    Public Function SetCmmBackupInfoLogic(ByVal UserContext As UserContextData, ByVal BackupInfoData As CmmBackupInfoData) As Integer
        Dim backupInfoDac As New CmmBackupInfoDac
        Try
            ' Any exception from SetCmmBackupInfo is rethrown to the caller.
            Return backupInfoDac.SetCmmBackupInfo(UserContext, BackupInfoData, 0)

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function GetCmmKomonsakiInfoLogic(ByVal UserContext As UserContextData) As CmmKomonsakiInfoData
        Dim KomonsakiInfoDac As New CmmKomonsakiInfoDac
        Dim CmmBackupInfoDac As New CmmBackupInfoDac


        Try
            ' Returns client information for the user's whole office; no connection or transaction
            ' is passed.
            Return KomonsakiInfoDac.GetKomonsakiInfoJimushoID(UserContext.JimushoID, Nothing, Nothing, 0)
        Catch ex As Exception
            Throw ex

        Finally

        End Try

    End Function
    '2010.03.29
    Public Function CanNumberHokanko(ByVal usercontext As UserContextData) As Boolean

        Dim dac As New CmmNumberHokankoInfoDac

        ' Only the office ID takes part in the check.
        Return dac.CanNumberHokanko(usercontext.JimushoID)

    End Function

End Class
