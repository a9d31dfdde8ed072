Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the program list selection screen. Every call takes only the user context.
''' </summary>
Public Class CmmProgramListSelectLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：プログラムリスト選択（共通ロジック）取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmBackupInfoLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As CmmBackupInfoData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：バックアップ情報
    '******************************************************************************
    Public Function GetCmmBackupInfoLogic( _
        ByVal userContext As UserContextData _
        ) As CmmBackupInfoData
        ' Returns the program list backup information as a CmmBackupInfoData.
        Return CType(Me.Invoke(userContext, "GetCmmBackupInfoLogic"), CmmBackupInfoData)
    End Function

    '******************************************************************************
    '* 処理名　     ：データバージョン管理情報を取得するLogicCallファンクション。
    '* 関数名　     ：Public Function SelectDataVersion( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As FwkVersionControlData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：データバージョン管理情報
    '******************************************************************************
    Public Function SelectDataVersion( _
        ByVal userContext As UserContextData _
        ) As FwkVersionControlData
        ' The reply must be a FwkVersionControlData, or convertible to one.
        Return CType(Me.Invoke(userContext, "SelectDataVersion"), FwkVersionControlData)
    End Function

    '******************************************************************************
    '* 処理名　     ：システム一覧情報を取得するLogicCallファンクション。
    '* 関数名　     ：Public Function SelectSystemList( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As FwkSystemControlData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：システム一覧情報
    '******************************************************************************
    Public Function SelectSystemList( _
        ByVal userContext As UserContextData _
        ) As FwkSystemControlData
        ' SelectSystemList and GetSystemControl both return FwkSystemControlData but call
        ' differently named logic.
        Return CType(Me.Invoke(userContext, "SelectSystemList"), FwkSystemControlData)
    End Function

    '******************************************************************************
    '* 処理名　     ：システムリストを取得するLogicCallファンクション。
    '* 関数名　     ：Public Function GetSystemControl( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As FwkSystemControlData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：システムリスト
    '******************************************************************************
    Public Function GetSystemControl( _
        ByVal userContext As UserContextData _
        ) As FwkSystemControlData
        ' Calls the logic named "GetSystemControl" and returns a FwkSystemControlData.
        Return CType(Me.Invoke(userContext, "GetSystemControl"), FwkSystemControlData)
    End Function

End Class
