' Forwards a read and a write of backup information to the server-side logic through the inherited
' Invoke, passing the user context and the logic method name as a string, and casts each reply to
' the declared return type.
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data


Public Class CmmRestoreDeleteUseChangeLogicGW
    Inherits ServiceGatewayBase
    ''' <summary>
    ''' 顧問先選択ト契約者使用可読込変更書込の共通処理のLogicCallファンクション。
    ''' <para>
    '''   引数値／戻り値
    '''   引数：in userContext  As UserContextData   AccessLog出力のために必要な、ユーザコンテキスト
    '''   戻り値： バックアップ情報
    ''' 処理概要／制限事項／注意事項：ロジックオブジェクトの該当関数呼び出しを行う
    ''' </para>
    ''' </summary>
    ''' <returns>バックアップ情報</returns>
    Public Function GetCmmRestoreDeleteUseChangeLogic(ByVal userContext As UserContextData) As CmmBackupInfoData
        ' The string must match the logic method's name, and CType throws if the reply cannot
        ' convert to CmmBackupInfoData.
        Return CType(Me.Invoke(userContext, "GetCmmRestoreDeleteUseChangeLogic"), CmmBackupInfoData)
    End Function

    Public Function SetCmmRestoreDeleteUseChangeLogic(ByVal userContext As UserContextData, _
                                                      ByVal BackupInfoData As CmmBackupInfoData) As Integer
        ' If Invoke returns Nothing, CType to Integer gives 0 rather than throwing.
        Return CType(Me.Invoke(userContext, "SetCmmRestoreDeleteUseChangeLogic", BackupInfoData), Integer)
    End Function

End Class
