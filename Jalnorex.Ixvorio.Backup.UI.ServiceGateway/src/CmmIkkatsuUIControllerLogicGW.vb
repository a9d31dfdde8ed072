Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the batch upload screen. It has only a read and a write of backup information.
''' </summary>
Partial Public Class ClassIkkatsuUIControllerLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：一括アップ（共通ロジック）取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmIkkatsuUIControllerLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As CmmBackupInfoData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：バックアップ情報
    '******************************************************************************
    Public Function GetCmmIkkatsuUIControllerLogic( _
        ByVal userContext As UserContextData _
        ) As CmmBackupInfoData
        ' Returns the batch upload backup information as a CmmBackupInfoData.
        Return CType(Me.Invoke(userContext, "GetCmmIkkatsuUIControllerLogic"), CmmBackupInfoData)
    End Function

    '******************************************************************************
    '* 処理名　     ：一括アップ（共通ロジック）設定のLogicCallファンクション。
    '* 関数名　     ：Public Function SetCmmIkkatsuUIControllerLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal BackupInfoData As CmmBackupInfoData _
    '* 　    　      ) As Integer
    '* 引数　       ：in userContext  As UserContextData        　： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in BackupInfoData As CmmBackupInfoData    　： バックアップ処理区分選択情報
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：処理結果
    '******************************************************************************
    Public Function SetCmmIkkatsuUIControllerLogic( _
      ByVal userContext As UserContextData, _
      ByVal BackupInfoData As CmmBackupInfoData _
      ) As Integer
        ' The result is an Integer status. A Nothing reply becomes 0.
        Return CType(Me.Invoke(userContext, "SetCmmIkkatsuUIControllerLogic", BackupInfoData), Integer)
    End Function

End Class
