Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for the data list progress screen: export, import, history records, renumbering and
''' client settings. Arguments go to the named logic by position.
''' </summary>
Public Class CmmDataListProgressLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名       ：データリスト情報（共通ロジック）取得処理のLogicCallファンクション。
    '* 関数名       ：Public Function GetCmmBackupInfoLogic( _
    '* 　           　    ByVal userContext As UserContextData _
    '* 　           　    ) As CmmBackupInfoData
    '* 引数         ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明     ：Logicを呼び出す
    '* 戻り値　     ：複数行キーからの行を取り出す（byPass)
    '******************************************************************************
    Public Function GetCmmBackupInfoLogic( _
    ByVal userContext As UserContextData _
    ) As CmmBackupInfoData
        ' The reply must be a CmmBackupInfoData, or convertible to one, or CType throws.
        Return CType(Me.Invoke(userContext, "GetCmmBackupInfoLogic"), CmmBackupInfoData)
    End Function

    '******************************************************************************
    '* 処理名       ：エクスポートデータ取得処理のLogicCallファンクション。
    '* 関数名       ：Public Function GetExportDataLogic( _
    '* 　           　    ByVal userContext As UserContextData, _
    '* 　           　    ByVal TableName As String, _
    '* 　           　    ByVal NaibuID As String() _
    '* 　           　    ) As CmmDataListProgressData
    '* 引数         ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明     ：Logicを呼び出す
    '* 戻り値　     ：複数行キーからの行を取り出す（byPass)
    '******************************************************************************
    Public Function GetExportDataLogic( _
    ByVal userContext As UserContextData, _
    ByVal TableName As String, _
        ByVal NaibuID() As String _
    ) As CmmDataListProgressData
        ' TableName comes before NaibuID. The array is passed as the caller's own instance.
        Return CType(Me.Invoke(userContext, "GetExportDataLogic", TableName, NaibuID), CmmDataListProgressData)
    End Function

    '******************************************************************************
    '* 処理名　     ：インポート処理のLogicCallファンクション。
    '* 関数名　     ：Public Function SetImportDataLogic( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　         ByVal ImportDataTables As DataSet _
    '* 　    　　  ) As String
    '* 機能説明　：各処理ロジックの処理を呼び出す
    '* 戻り値　　：対象データの（内部ID)
    '******************************************************************************
    Public Function SetImportDataLogic( _
        ByVal userContext As UserContextData, _
          ByVal ImportDataTables As DataSet _
       ) As String
        ' CType leaves a Nothing reply as Nothing, so callers must allow for a missing internal
        ' ID.
        Return CType(Me.Invoke(userContext, "SetImportDataLogic", ImportDataTables), String)
    End Function

    '******************************************************************************
    '* 処理名　     ：バックアップ行内部IDの取り出しのLogicCallファンクション。
    '* 関数名　     ：Public Function FuncGetNaibuID( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　         ByVal ArgObjDataTable As DataTable _
    '* 　    　　  ) As string()
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：対象データの（内部ID)
    '******************************************************************************
    Public Function FuncGetNaibuID( _
        ByVal userContext As UserContextData, _
          ByVal ArgObjDataTable As DataTable _
      ) As String()
        ' The reply must be a real String() array. An Object() array holding strings does not
        ' convert and throws.
        Return CType(Me.Invoke(userContext, "FuncGetNaibuID", ArgObjDataTable), String())
    End Function
    '******************************************************************************
    '* 処理名　     ：バックアップデータ履歴情報を取得するLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmBackupDataHistoryLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　    ) As CmmDataListProgressData
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：バックアップデータ履歴情報
    '******************************************************************************
    Public Function GetCmmBackupDataHistoryLogic( _
        ByVal userContext As UserContextData _
    ) As CmmDataListProgressData
        ' Takes only the user context. No filter is passed, so the logic alone decides which
        ' history is read.
        Return CType(Me.Invoke(userContext, "GetCmmBackupDataHistoryLogic"), CmmDataListProgressData)
    End Function

    '******************************************************************************
    '* 処理名　     ：バックアップデータ履歴情報を削除するLogicCallファンクション。
    '* 関数名　     ：Public Function DeleteCmmBackupDataHistoryLogic( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　    ) As Integer
    '* 引数　       ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：削除件数
    '******************************************************************************
    Public Function DeleteCmmBackupDataHistoryLogic( _
    ByVal userContext As UserContextData _
    ) As Integer
        ' A Nothing reply becomes 0, the same value as "nothing deleted".
        Return CType(Me.Invoke(userContext, "DeleteCmmBackupDataHistoryLogic"), Integer)
    End Function

    '******************************************************************************
    '* 処理名　     ：バックアップデータ更新履歴情報を登録するLogicCallファンクション。
    '* 関数名　     ：Public Sub InsertBackupDataHistoryLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal naibuID As Integer, _
    '* 　　 　         ByVal backupUpdateData() As String, _
    '* 　　 　         ByVal subSystemUpdateData() As String, _
    '* 　　 　         ByVal dataVersion As Integer _
    '* 　    　      )
    '* 引数　       ：in userContext  As UserContextData          　： ユーザコンテキスト。認証はされている必要あり。
    '* 　           　 in naibuID　As Integer                      　： レコードID
    '* 　           　 in backupUpdateData　As String[]            　： バックアップテーブルレコード
    '* 　           　 in subSystemUpdateData　As String[]         　： サブシステムテーブルレコード
    '* 　           　 in dataVersion　As int                      　： データバージョン
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：なし
    '******************************************************************************
    Public Sub InsertBackupDataHistoryLogic( _
          ByVal userContext As UserContextData, _
          ByVal naibuID As Integer, _
          ByVal backupUpdateData() As String, _
          ByVal subSystemUpdateData() As String, _
            ByVal dataVersion As Integer _
    )
        ' naibuID and dataVersion are both Integer, and the two arrays are both String(). Swapping
        ' either pair compiles but sends the values to the wrong logic parameters.
        Me.Invoke(userContext, "InsertBackupDataHistoryLogic", naibuID, backupUpdateData, subSystemUpdateData, dataVersion)
    End Sub

    '******************************************************************************
    '* 処理名　     ：データリスト情報の残領域バイト数の更新のLogicCallファンクション。
    '* 関数名　     ：Public Function UpCmmBackupInfoIDYuriCapacityLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal capacity As Long _
    '* 　    　　) As Integer
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in capacity  As Long                  ： 残領域バイト数
    '* 機能説明     ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：更新件数
    '******************************************************************************
    Public Function UpCmmBackupInfoIDYuriCapacityLogic( _
        ByVal userContext As UserContextData, _
        ByVal capacity As Long _
    ) As Integer
        ' capacity is a Long, so byte counts above 2,147,483,647 (about 2 GB) are passed without
        ' overflow. A 10 GB free space is 10,737,418,240.
        Return CType(Me.Invoke(userContext, "UpCmmBackupInfoIDYuriCapacityLogic", capacity), Integer)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先存在チェックのLogicCallファンクション。
    '* 関数名　     ：Public Function KomonsakiExists( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　　) As Boolean
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：チェック対象件数が存在するかどうか
    '******************************************************************************
    Public Function KomonsakiExists( _
        ByVal userContext As UserContextData _
    ) As Boolean
        ' CType maps a Nothing reply to False, so "no client" and "no answer" cannot be told apart
        ' here.
        Return CType(Me.Invoke(userContext, "KomonsakiExists"), Boolean)
    End Function

    '******************************************************************************
    '* 処理名　     ：採番テーブル内部ＩＤの更新のLogicCallファンクション。
    '* 関数名　     ：Public Function UpdateSaibanNaibuID( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　　       ByVal MaxRestoreNaibuID As Integer _
    '* 　    　　  ) As Boolean
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in MaxRestoreNaibuID  As Integer      ： 採番数
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：更新結果
    '******************************************************************************
    Public Function UpdateSaibanNaibuID( _
        ByVal userContext As UserContextData, _
            ByVal MaxRestoreNaibuID As Integer _
    ) As Boolean
        ' As in KomonsakiExists, a Nothing reply becomes False and looks like a failed update.
        Return CType(Me.Invoke(userContext, "UpdateSaibanNaibuID", MaxRestoreNaibuID), Boolean)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先情報取得（母体ＤＢから）処理のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmKomonsakiInfoDBLogic( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　      　   ByVal ArgStrKomonsakiID() As String, _
    '* 　              　ByVal ArgStrNendo() As String _
    '* 　           ) As DataSet
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in ArgStrKomonsakiID() As String      ： 顧問先ID
    '* 　           ：in ArgStrNendo() As String            ： 年度
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：取得対象を格納する構造体
    '******************************************************************************
    Public Function GetCmmKomonsakiInfoDBLogic( _
        ByVal userContext As UserContextData, _
        ByVal ArgStrKomonsakiID As String(), _
       ByVal ArgStrNendo As String() _
   ) As DataSet
        ' The client ID array goes first and the year array second.
        Return CType(Me.Invoke(userContext, "GetCmmKomonsakiInfoDBLogic", ArgStrKomonsakiID, ArgStrNendo), DataSet)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分等一覧情報検索処理のLogicCallファンクション。
    '* 関数名　     ：Public Function GetCmmKomonsakiShoriKbnDBLogic( _
    '* 　　 　         ByVal userContext As UserContextData, _
    '* 　　 　         ByVal ArgStrNaibuID() As String, _
    '* 　　 　         ByVal ArgStrDummy() As String _
    '* 　    　　) As DataSet
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in ArgStrNaibuID() As String          ： 内部ID
    '* 　           ：in ArgStrDummy() As String            ： Dummy
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：取得したテーブル
    '******************************************************************************
    Public Function GetCmmKomonsakiShoriKbnDBLogic( _
        ByVal userContext As UserContextData, _
          ByVal ArgStrNaibuID As String(), _
        ByVal ArgStrDummy As String() _
   ) As DataSet
        ' ArgStrDummy is forwarded exactly as received.
        Return CType(Me.Invoke(userContext, "GetCmmKomonsakiShoriKbnDBLogic", ArgStrNaibuID, ArgStrDummy), DataSet)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分テーブルの更新処理のLogicCallファンクション。
    '* 関数名　     ：Public Function PubFuncReConstParentChildLogic( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　     　    ByVal ArgStrParentKbn As String, _
    '* 　　 　     　    ByVal ArgStrParentNaibuID As String, _
    '* 　　 　         　ByVal ArgStrFukusuJigyoKbn As String, _
    '* 　　 　     　    ByVal ArgStrGroupID As String, _
    '* 　　 　         　ByVal ArgStrKomonsakiID() As String, _
    '* 　　 　         　ByVal ArgStrNendo() As String _
    '* 　    　　　　　　) As String
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in ArgStrKomonsakiID() As String      　： 顧問先ID
    '* 　           ：in ArgStrNendo　As String()      　    ： 年度
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：String
    '******************************************************************************
    Public Function PubFuncReConstParentChildLogic( _
        ByVal userContext As UserContextData, _
        ByVal ArgStrParentKbn As String, _
        ByVal ArgStrParentNaibuID As String, _
        ByVal ArgStrFukusuJigyoKbn As String, _
        ByVal ArgStrGroupID As String, _
        ByVal ArgStrKomonsakiID As String(), _
        ByVal ArgStrNendo As String() _
    ) As String
        ' Four String arguments come before the two arrays. Their order (ParentKbn, ParentNaibuID,
        ' FukusuJigyoKbn, GroupID) is not checked by type and must match the logic.
        Return CType(Me.Invoke(userContext, "PubFuncReConstParentChildLogic", ArgStrParentKbn, ArgStrParentNaibuID, _
                            ArgStrFukusuJigyoKbn, ArgStrGroupID, ArgStrKomonsakiID, ArgStrNendo), String)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分テーブルの前年度内部ID更新処理のLogicCallファンクション
    '* 関数名　     ：Public Function PubFuncReConstZennenNaibuIDLogic( _
    '* 　　 　     　   ByVal userContext As UserContextData, _
    '* 　　 　     　   ByVal ArgStrNaibuID As String, _
    '* 　　 　     　   ByVal ArgStrKomonsakiID As String, _
    '* 　　 　         　ByVal ArgStrZennenFromNendo As String, _
    '* 　　 　     　    ByVal ArgStrZennenToNendo As String _
    '* 　    　　　　　　) As String
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：String
    '******************************************************************************
    Public Function PubFuncReConstZennenNaibuIDLogic( _
        ByVal userContext As UserContextData, _
        ByVal ArgStrNaibuID As String, _
        ByVal ArgStrKomonsakiID As String, _
        ByVal ArgStrZennenFromNendo As String, _
        ByVal ArgStrZennenToNendo As String _
    ) As String
        ' All four arguments are String, so only their position tells the logic which is the ID
        ' and which is the from year or the to year.
        Return CType(Me.Invoke(userContext, "PubFuncReConstZennenNaibuIDLogic", ArgStrNaibuID, _
                        ArgStrKomonsakiID, ArgStrZennenFromNendo, ArgStrZennenToNendo), String)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分テーブルの前年度内部ID 他の顧問先への更新処理のLogicCallファンクション。
    '* 関数名　     ：Public Function UpdateZennenNaibuIDLogic( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　     　    ByVal NaibuID As Integer _
    '* 　    　　) As Object
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in NaibuID As Integer                 ： 内部ID
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：ロジックの戻り値
    '******************************************************************************
    Public Function UpdateZennenNaibuIDLogic( _
        ByVal userContext As UserContextData, _
        ByVal NaibuID As Integer _
    ) As Object
        ' Returns the logic's reply uncast as Object. Callers must convert it themselves.
        Return Me.Invoke(userContext, "UpdateZennenNaibuIDLogic", NaibuID)
    End Function
    '******************************************************************************
    '* 処理名       ：インポート処理のLogicCallファンクション。
    '* 関数名       ：Public Function SetImportDataLogic2( _
    '* 　                ByVal userContext As UserContextData, _
    '* 　                ByVal ImportDataTables As DataSet, _
    '*                   ByVal JimushoID As String, _
    '*                   ByVal SubSystemID As String, _
    '*                   ByVal DataVersion As Integer _
    '* 　           ) As String
    '* 機能説明     ：各ロジックの処理を呼び出す
    '* 戻り値       ：対象データの内部ID
    '******************************************************************************
    Public Function SetImportDataLogic2( _
        ByVal userContext As UserContextData, _
          ByVal ImportDataTables As DataSet, _
          ByVal JimushoID As String, _
          ByVal SubSystemID As String, _
           ByVal DataVersion As Integer _
       ) As String
        ' JimushoID and SubSystemID are both String, so swapping them compiles silently. This
        ' differs from SetImportDataLogic, which passes only the DataSet.
        Return CType(Me.Invoke(userContext, "SetImportDataLogic2", ImportDataTables, JimushoID, SubSystemID, DataVersion), String)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先のCMM_DS_KOMONSAKIの件数との比較を行うLogicCallファンクション。
    '* 関数名　     ：Public Function GetKomonsakiCount( _
    '* 　           　    ByVal userContext As UserContextData, _
    '* 　           　    ByVal KomonsakiID As String, _
    '* 　           　    ByVal JigyoNendo As Date, _
    '* 　           　    ByVal IsFromNendo As Integer, _
    '* 　           　    ByVal ArgToJigyoNendo As Date _
    '* 　           　    ) As Integer
    '* 引数         ：in userContext  As UserContextData              　： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明     ：Logicを呼び出す
    '* 戻り値　     ：件数
    '******************************************************************************
    Public Function GetKomonsakiCount( _
    ByVal userContext As UserContextData, _
        ByVal KomonsakiID As String, _
        ByVal JigyoNendo As Date, _
        ByVal IsFromNendo As Integer, _
    ByVal ArgToJigyoNendo As Date _
    ) As Integer
        ' JigyoNendo and ArgToJigyoNendo are both Date, with IsFromNendo between them. The order
        ' must match the logic. A Nothing reply becomes 0.
        Return CType(Me.Invoke(userContext, "GetKomonsakiCount", KomonsakiID, JigyoNendo, IsFromNendo, ArgToJigyoNendo), Integer)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分等一覧情報検索のLogicCallファンクション。
    '* 関数名　     ：Public Function GetKmnShoriKbnAll( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　　) As CmmKomonsakiShoriKbnData
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：取得したテーブル情報
    '******************************************************************************
    Public Function GetKmnShoriKbnAll( _
        ByVal userContext As UserContextData _
    ) As CmmKomonsakiShoriKbnData
        ' Takes no key, so the logic decides which client processing-type rows come back.
        Return CType(Me.Invoke(userContext, "GetKmnShoriKbnAll"), CmmKomonsakiShoriKbnData)
    End Function

    '******************************************************************************
    '* 処理名　     ：顧問先処理区分テーブルの更新処理のLogicCallファンクション。
    '* 関数名　     ：Public Function UpdateKmnShoriKbn( _
    '* 　　 　     　    ByVal userContext As UserContextData, _
    '* 　　 　     　    ByVal ArgUPDDS As　DataSet _
    '* 　    　　) As CmmKomonsakiShoriKbnData
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 　           ：in ArgUPDDS　As DataSet               　： 更新データ
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：顧問先処理区分情報
    '******************************************************************************
    Public Function UpdateKmnShoriKbn( _
        ByVal userContext As UserContextData, _
        ByVal ArgUPDDS As DataSet _
    ) As CmmKomonsakiShoriKbnData
        ' The updated data set goes in, and the client processing-type information comes back from
        ' the logic.
        Return CType(Me.Invoke(userContext, "UpdateKmnShoriKbn", ArgUPDDS), CmmKomonsakiShoriKbnData)
    End Function

    '******************************************************************************
    '* 処理名　     ：統合センターにてデータバージョン取得のLogicCallファンクション。
    '* 関数名　     ：Public Function GetZaiRevision( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　　) As String
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：取得したデータバージョン
    '******************************************************************************
    Public Function GetZaiRevision( _
        ByVal userContext As UserContextData _
     ) As String
        ' The data version comes back as a String. Nothing stays Nothing.
        Return CType(Me.Invoke(userContext, "GetZaiRevision"), String)
    End Function

    '******************************************************************************
    '* 処理名　     ：開始及び確認画面にて、データをバックアップ先に作成のLogicCallファンクション。
    '* 関数名　     ：Public Sub InsertCmmKomonsakiKanyoZeirishiInfo( _
    '* 　　 　         ByVal userContext As UserContextData _
    '* 　    　　) 
    '* 引数　       ：in userContext  As UserContextData    ： ユーザコンテキスト。認証はされている必要あり。
    '* 機能説明　   ：各処理ロジックの処理を呼び出す
    '* 戻り値　     ：なし
    '******************************************************************************
    Public Sub InsertCmmKomonsakiKanyoZeirishiInfo( _
        ByVal userContext As UserContextData _
    )
        ' Returns nothing. The caller gets no count or status from this call.
        Me.Invoke(userContext, "InsertCmmKomonsakiKanyoZeirishiInfo")
    End Sub


    ''' <summary>
    ''' Returns FwkVersionSystemData, unlike SelectSystemList and GetSystemControl in the program
    ''' list gateway, which return FwkSystemControlData.
    ''' </summary>
    Public Function GetSystemList( _
                ByVal userContext As UserContextData _
            ) As FwkVersionSystemData
        Return CType(Me.Invoke(userContext, "GetSystemList"), FwkVersionSystemData)
    End Function

End Class
