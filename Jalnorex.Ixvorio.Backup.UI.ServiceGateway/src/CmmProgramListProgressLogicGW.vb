Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for reading version information and recording program history.
''' </summary>
Public Class CmmProgramListProgressLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：サブシステムバージョン管理情報を取得するLogicCallファンクション。
    '* 関数名　     ：Public Function GetFwkVersionSystemLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal SubSystemID As String, _
    '* 　　 　         ByVal Nendo As String _
    '* 　    　      ) As FwkVersionSystemData
    '* 引数　       ：in userContext  As UserContextData          　： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in SubSystemID   As String　　             　： サブシステムID
    '* 　           ：in Nendo   As String　　                   　： 年度
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：サブシステムバージョン管理情報
    '******************************************************************************
    Public Function GetFwkVersionSystemLogic( _
        ByVal userContext As UserContextData, _
        ByVal SubSystemID As String, _
        ByVal Nendo As String _
    ) As FwkVersionSystemData
        ' SubSystemID comes before Nendo. Both are String, so swapping them compiles.
        Return CType(Me.Invoke(userContext, "GetFwkVersionSystemLogic", SubSystemID, Nendo), FwkVersionSystemData)
    End Function


    '******************************************************************************
    ''* 処理名　     ：処理プログラム履歴データ登録(共通ロジック)取得のLogicCallファンクション。
    ''* 関数名　     ：Public Function InsertBackupProgramHistory( _
   ''* 　           　    ByVal userContext As UserContextData, _
   ''* 　    　         ByVal JimushoID As String, _
   ''* 　           　    ByVal ProgramHistoryID As Integer, _
   ''* 　           　    ByVal BRKbn As String, _
   ''* 　           　    ByVal SubSystemName As String, _
   ''* 　           　    ByVal DisplayVersion As String, _
   ''* 　           　    ByVal Revision As String, _
   ''* 　           　    ByVal Nendo As Integer, _
   ''* 　           　    ByVal BackupDrive As String, _
   ''* 　           　    ByVal BackupDriveKind As String, _
   ''* 　           　    ByVal LastUpdateUserID As String _
   ''* 　           　    ) As Integer
    ''* 引数        ：in userContext  As UserContextData　： ユーザコンテキスト。認証はされている必要あり。
    ''* 　　　      ：in JimushoID As String　　　　　　　　　： 事務所　
    ''* 　　　      ：in ProgramHistoryID As これはPrimary Keyです。これが入ります。
    ''* 　　　      ：in BRKbn As String　　　　　　　　　　　： 0:バックアップ、1:リストア
    ''* 　　　      ：in SubSystemName As String　　　　　　　： サブシステム名称
    ''* 　　　      ：in DisplayVersion　　　　　　　　　　　： 表示用バージョン
    ''* 　　　      ：in Revision As String　　　　　　　　　： リビジョン
    ''* 　　　      ：in Nendo As Integer　　　　　　　　　　： 年度
    ''* 　　　      ：in BackupDrive As String　　　　　　　　：バックアップ/リストア対象の（バックアップ先/リストア元）のドライブ。
    ''* 　　　      ：in BackupDriveKind As String　　　　　　：バックアップ/リストア対象の（バックアップ先/リストア元）のドライブ種類（サーバ/ハードディスク/ＣＤ/DVD）
    ''* 　　　      ：in LastUpdateUserID As String　　　　　　: 最終更新ユーザＩＤ
    ''* 機能説明　  ：Logicを呼び出す
    ''* 戻り値　     ：プログラムID
    ''******************************************************************************
    Public Function InsertBackupProgramHistory(
            ByVal userContext As UserContextData,
            ByVal JimushoID As String,
            ByVal ProgramHistoryID As Integer,
            ByVal BRKbn As String,
            ByVal SubSystemName As String,
            ByVal DisplayVersion As String,
            ByVal Revision As String,
            ByVal Nendo As Integer,
            ByVal BackupDrive As String,
            ByVal BackupDriveKind As String,
            ByVal LastUpdateUserID As String) As Integer
        ' The ten values are sent in the declared parameter order. Eight are String and Nendo and
        ' ProgramHistoryID are Integer, so a reorder on the logic side would not be caught here.
        Return CType(Me.Invoke(userContext, "InsertBackupProgramHistory", JimushoID, ProgramHistoryID, BRKbn, SubSystemName, DisplayVersion, Revision, Nendo, BackupDrive, BackupDriveKind, LastUpdateUserID), Integer)
    End Function
End Class
