Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the backup and restore history screens. Each method passes its arguments, in the
''' order written, to the server logic named by the string, so renaming a method here does not
''' change which logic runs.
''' </summary>
Public Class CmmDataListHistoryLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名       ：Delete処理履歴リスト処理のLogicCallファンクション。
    '* 関数名       ：Public Function DeleteCmmDataListHistoryLogic( _
    '* 　           　    ByVal userContext As UserContextData, _
    '* 　           　    ByVal DataListHistoryID As ArrayList, _
    '* 　           　    ByVal BRKbn As String _
    '* 　           　    ) As Integer
    '* 引数         ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in DataListHistoryID As ArrayList               ： 削除するバックアップリストデータのID
    '* 　           ：in BRKbn As String                              ： 処理区分(0:バックアップ、1:リストア)
    '* 機能説明     ：いくつかの処理をロジックへ委譲する
    '* 戻り値　     ：与えられたデータ数（データがDBになければ0が返ってくる）
    '******************************************************************************
    Public Function DeleteCmmDataListHistoryLogic( _
    ByVal userContext As UserContextData, _
    ByVal DataListHistoryID As ArrayList, _
    ByVal BRKbn As String _
    ) As Integer

        ' CType turns a Nothing result into 0, so a Nothing reply reads the same as "no rows
        ' deleted".
        Return CType(Me.Invoke(userContext, "DeleteCmmDataListHistoryLogic", DataListHistoryID, BRKbn), Integer)
    End Function

    '******************************************************************************
    '* 処理名　     ：システム管理情報取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetFwkSystemControlLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      ) As FwkSystemControlData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：システム管理情報
    '******************************************************************************
    Public Function GetFwkSystemControlLogic( _
        ByVal userContext As UserContextData _
        ) As FwkSystemControlData
        Return CType(Me.Invoke(userContext, "GetFwkSystemControlLogic"), FwkSystemControlData)
    End Function

    ''' <summary>
    ''' Returns the business years for the history filter, based on BRKbn (0 is backup, 1 is
    ''' restore).
    ''' </summary>
    Public Function GetJigyoNendo( _
    ByVal userContext As UserContextData, _
    ByVal BRKbn As String _
    ) As CmmDataListHistoryData
        ' DirectCast converts nothing: the reply must already be a CmmDataListHistoryData or a
        ' derived type, or an InvalidCastException is thrown. Nothing passes through as Nothing.
        Return DirectCast(Me.Invoke(userContext, "GetJigyoNendo", BRKbn), CmmDataListHistoryData)
    End Function


    ''' <summary>
    ''' Returns the device list for the history filter for the given BRKbn. The cast works as in
    ''' GetJigyoNendo.
    ''' </summary>
    Public Function GetDevice( _
    ByVal userContext As UserContextData, _
    ByVal BRKbn As String _
    ) As CmmDataListHistoryData
        Return DirectCast(Me.Invoke(userContext, "GetDevice", BRKbn), CmmDataListHistoryData)
    End Function


    ''' <summary>
    ''' The count comes back as a CmmDataListHistoryData, not as a number.
    ''' </summary>
    Public Function GetCmmDataListHistoryCount( _
    ByVal userContext As UserContextData, _
    ByVal BRKbn As String, _
    ByVal hojinKojinSelect As String, _
    ByVal deviceSelect As String, _
    ByVal fromJigyoNendo As String _
    ) As CmmDataListHistoryData
        Return DirectCast(Me.Invoke(userContext, "GetCmmDataListHistoryCount", BRKbn, hojinKojinSelect, deviceSelect, fromJigyoNendo), CmmDataListHistoryData)
    End Function


    ''' <summary>
    ''' The filters are in the same order as in GetCmmDataListHistoryCount, with pageIndex, maxRow
    ''' and count inserted after BRKbn. All three are Integer, so swapping them still compiles.
    ''' </summary>
    Public Function GetCmmDataListHistory( _
   ByVal userContext As UserContextData, _
   ByVal BRKbn As String, _
   ByVal pageIndex As Integer, _
   ByVal maxRow As Integer, _
   ByVal count As Integer, _
    ByVal hojinKojinSelect As String, _
    ByVal deviceSelect As String, _
    ByVal fromJigyoNendo As String _
   ) As CmmDataListHistoryData
        Return DirectCast(Me.Invoke(userContext, "GetCmmDataListHistory", BRKbn, pageIndex, maxRow, count, hojinKojinSelect, deviceSelect, fromJigyoNendo), CmmDataListHistoryData)
    End Function

    '******************************************************************************
    '* 処理名　     ：デバイス種別の変換のLogicCallファンクション。
    '* 関数名　     ：Public Sub ConvertDriveKind( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　      )
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：なし
    '******************************************************************************
    Public Sub ConvertDriveKind( _
    ByVal userContext As UserContextData _
    )
        ' Any value the logic returns is discarded.
        Me.Invoke(userContext, "ConvertDriveKind")
    End Sub
End Class
