Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the processing program history list. brKbn selects backup or restore history.
''' </summary>
Public Class CmmProgramListHistoryLogicGW
    Inherits ServiceGatewayBase

    ''******************************************************************************
    ''* 処理名　     ：処理履歴リスト情報を取得するLogicCallファンクション。
    ''* 関数名　     ：Public Function GetProgramListHistoryData( _
    ''* 　　 　         ByVal userContext As UserContextData, _
    ''*                  ByVal brKbn As String _
    ''* 　    　      ) As CmmBackupProgramHistoryData
    ''* 引数　       ：in userContext  As UserContextData          　： ユーザコンテキスト。認証はされている必要あり。
    ''* 　           ：in brKbn   As String                        　： バックアップ/リストア区分
    ''* 機能説明　   ：Logicを呼び出す
    ''* 戻り値　     ：処理履歴リスト情報
    ''******************************************************************************
    Public Function GetProgramListHistoryData( _
        ByVal userContext As UserContextData, ByVal brKbn As String) As CmmBackupProgramHistoryData
        ' The reply must be a CmmBackupProgramHistoryData, or convertible to one.
        Return CType(Me.Invoke(userContext, "GetProgramListHistoryData", brKbn), CmmBackupProgramHistoryData)
    End Function

    ''******************************************************************************
    ''* 処理名　     ：処理履歴リスト情報を削除するLogicCallファンクション。
    ''* 関数名　     ：Public Sub DeleteProgramListHistoryData( _
    ''* 　　 　         ByVal userContext As UserContextData, _
    ''* 　　 　         ByVal programID As ArrayList, _
    ''*                  ByVal brKbn As String _
    ''* 　    　      )
    ''* 引数　       ：in userContext  As UserContextData          　： ユーザコンテキスト。認証はされている必要あり。
    ''* 　           ：in programID As ArrayList                   　： プログラムID
    ''* 　           ：in brKbn   As String                        　： バックアップ/リストア区分
    ''* 機能説明　   ：Logicを呼び出す
    ''* 戻り値　     ：なし
    ''******************************************************************************
    Public Sub DeleteProgramListHistoryData( _
      ByVal userContext As UserContextData, _
      ByVal programID As ArrayList, ByVal brKbn As String _
    )
        ' The program IDs are sent as an ArrayList. Any value the logic returns is discarded.
        Me.Invoke(userContext, "DeleteProgramListHistoryData", programID, brKbn)
    End Sub

    ''******************************************************************************
    ''* 処理名　     ：BRKbn(backup or restore)を取得するLogicCallファンクション。
    ''* 関数名　     ：Public Function GetBRKbn( _
    ''* 　　 　         ByVal userContext As UserContextData, _
    ''* 　　 　         ByVal ShoriKbn As String _
    ''* 　    　      ) As String
    ''* 引数　       ：in ShoriKbn  As String          　： 処理区分
    ''* 機能説明　   ：Logicを呼び出す
    ''* 戻り値　     ：BRKbn
    ''******************************************************************************
    Public Function GetBRKbn( _
        ByVal userContext As UserContextData, ByVal shoriKbn As String) As String
        ' Maps a processing type to a BRKbn. The reply is a String and stays Nothing if the logic
        ' returns Nothing.
        Return CType(Me.Invoke(userContext, "GetBRKbn", shoriKbn), String)
    End Function

End Class
