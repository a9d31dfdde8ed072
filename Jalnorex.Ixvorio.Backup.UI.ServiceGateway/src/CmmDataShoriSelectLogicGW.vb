Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the backup processing-type selection screen. Arguments go to the named logic by
''' position.
''' </summary>
Public Class CmmDataShoriSelectLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：バックアップ処理区分選択（共通ロジック）取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmBackupInfoLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As CmmBackupInfoData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：バックアップ処理区分選択情報
    '******************************************************************************
    Public Function GetCmmBackupInfoLogic( _
        ByVal userContext As UserContextData _
        ) As CmmBackupInfoData
        ' Same name string as the data list and program list gateways, but called through this
        ' gateway.
        Return CType(Me.Invoke(userContext, "GetCmmBackupInfoLogic"), CmmBackupInfoData)
    End Function

    '******************************************************************************
    '* 処理名　     ：バックアップ処理区分選択（共通ロジック）設定のLogicCallファンクション。
    '* 関数名　     ：Public Function SetCmmBackupInfoLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal BackupInfoData As CmmBackupInfoData _
    '* 　    　      ) As Integer
    '* 引数　       ：in userContext  As UserContextData        　： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in BackupInfoData As CmmBackupInfoData    　： バックアップ処理区分選択情報
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：処理結果
    '******************************************************************************
    Public Function SetCmmBackupInfoLogic( _
      ByVal userContext As UserContextData, _
      ByVal BackupInfoData As CmmBackupInfoData _
      ) As Integer
        ' A Nothing reply becomes 0.
        Return CType(Me.Invoke(userContext, "SetCmmBackupInfoLogic", BackupInfoData), Integer)
    End Function

    ''******************************************************************************
    ''* 処理名　     ：バックアップ顧問先選択（共通ロジック）取得のLogicCallファンクション。
    ''* 関数名　     ：Public Function GetCmmKomonsakiInfoLogic( _
    ''* 　　 　         ByVal userContext As UserContextData _
    ''* 　    　      ) As CmmKomonsakiInfoData
    ''* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    ''* 機能説明　   ：Logicを呼び出す
    ''* 戻り値　     ：顧問先情報
    ''******************************************************************************
    Public Function GetCmmKomonsakiInfoLogic( _
        ByVal userContext As UserContextData _
        ) As CmmKomonsakiInfoData
        ' The reply must be a CmmKomonsakiInfoData, or convertible to one, or CType throws.
        Return CType(Me.Invoke(userContext, "GetCmmKomonsakiInfoLogic"), CmmKomonsakiInfoData)

    End Function
    'Cmm採番テーブル保管庫の更新
    Public Function CanNumberHokanko( _
        ByVal userContext As UserContextData _
        ) As Boolean
        ' CType maps a Nothing reply to False, so a missing answer reads as "cannot renumber".
        Return CType(Me.Invoke(userContext, "CanNumberHokanko"), Boolean)

    End Function

End Class
