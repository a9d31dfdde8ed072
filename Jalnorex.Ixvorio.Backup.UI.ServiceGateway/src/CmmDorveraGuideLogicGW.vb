Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the save and restore navigation screen.
''' </summary>
Public Class CmmDorveraGuideLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：データ退避・復元ナビゲーション（共通ロジック）取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmDorveraGuideLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As CmmDorveraGuideData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：ナビゲーション情報
    '******************************************************************************
    Public Function GetCmmDorveraGuideLogic( _
        ByVal userContext As UserContextData _
        ) As CmmDorveraGuideData
        ' The reply must be a CmmDorveraGuideData, or convertible to one, or CType throws.
        Return CType(Me.Invoke(userContext, "GetCmmDorveraGuideLogic"), CmmDorveraGuideData)
    End Function

End Class
