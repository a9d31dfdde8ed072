Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.Data

''' <summary>
''' Gateway for CSV import and export. Arguments go to the named logic by position.
''' </summary>
Public Class CmmImportExportLogicGW
    Inherits ServiceGatewayBase

    '******************************************************************************
    '* 処理名　     ：インポート処理のLogicCallファンクション。
    '* 関数名       ：Public Function CsvImport(ByVal userContext As UserContextData, _
    '*  　                                 ByVal ShoriKbn As String, _
    '*  　                                 ByVal ImportData As CmmImportInfoCollection, _
    '*  　                                 ByVal ArgZaiChkData As CmmZaimuCheckData) As Integer
    '* 引数         ：
    '*    in userContext As UserContextData! ：ユーザコンテキスト。認証はされている必要あり。
    '* 　             in ShoriKbn As String：処理区分
    '* 　             in ImportData As CmmImportInfoCollection：取込対象データ
    '* 　             in ArgZaiChkData As CmmZaimuCheckData：財務チェックデータ
    '* 機能説明     ：
    '* 各ロジックの処理を呼び出す
    '*　
    '* 戻り値　     ：処理結果
    '******************************************************************************
    Public Function CsvImport(ByVal userContext As UserContextData, _
                                ByVal ShoriKbn As String, _
                                 ByVal ImportData As CmmImportInfoCollection, _
                                ByVal ArgZaiChkData As CmmZaimuCheckData) As Integer

        ' ShoriKbn comes first, then the import collection, then the check data. A Nothing reply
        ' becomes 0.
        Return CType(Me.Invoke(userContext, "CsvImport", ShoriKbn, ImportData, ArgZaiChkData), Integer)
    End Function


    '******************************************************************************
    '* 処理名　     : エクスポート処理のLogicCallファンクション。
    '* 関数名　     ：Public Function CsvExport( _
    '* 　   　         ByVal userContext As UserContextData, _
    '* 　    　        ByVal ShoriKbn As String, _
    '* 　    　        ByVal tableName As String, _
    '* 　    　        ByVal naibuID() As String, _
    '* 　    　        ByVal fileName As String) As ResultData
    '* 引数　       ：in userContext  As UserContextData! ： ユーザコンテキスト。認証はされている必要あり。
    '* 　          　 in ShoriKbn As String               ： 処理区分
    '* 　    　　     in tableName As String              ： テーブル名
    '* 　    　　     in naibuID As String()              ： 内部ID文字列配列。
    '* 　    　　     in fileName As String               ： ファイル名称
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：ResultData
    '******************************************************************************
    Public Function CsvExport( _
   ByVal userContext As UserContextData, _
   ByVal ShoriKbn As String, _
   ByVal tableName As String, _
   ByVal naibuID() As String, _
   ByVal fileName As String) As ResultData
        ' tableName and fileName are both String, so swapping them compiles but exports to the
        ' wrong target.
        Return CType(Me.Invoke(userContext, "CsvExport", ShoriKbn, tableName, naibuID, fileName), ResultData)

    End Function


    '******************************************************************************
    '* 処理名　     : CSVファイルの出力データ作成のLogicCallファンクション。
    '* 関数名　     ：Public Function CsvExportMyNumber( _
    '* 　   　         ByVal userContext As UserContextData, _
    '* 　    　        ByVal tableName As String, _
    '* 　    　        ByVal komonsakiID() As String, _
    '* 　    　        ByVal fileName As String, _
    '* 　    　        ByVal dataKbn() As String) As ResultData
    '* 引数　       ：in userContext  As UserContextData! ： ユーザコンテキスト。認証はされている必要あり。
    '* 　          　 in tableName As String               ： テーブル名
    '* 　    　　     in komonsakiID As String()          ： 顧問先ID文字列配列。
    '* 　    　　     in fileName As String               ： ファイル名称
    '* 　    　　     in dataKbn As String()              ： データ区分文字列配列
    '* 機能説明　   ：Logicを呼び出す
    '* 戻り値　     ：ResultData
    '******************************************************************************
    Public Function CsvExportMyNumber( _
   ByVal userContext As UserContextData, _
   ByVal tableName As String, _
   ByVal komonsakiID() As String, _
   ByVal fileName As String, _
   ByVal dataKbn() As String) As ResultData
        ' The komonsakiID and dataKbn arrays are separated by fileName. Their order must match the
        ' logic.
        Return CType(Me.Invoke(userContext, "CsvExportMyNumber", tableName, komonsakiID, fileName, dataKbn), ResultData)

    End Function
    ''' <summary>
    ''' Imports the number data for one client. It takes the list of internal IDs to update, whether
    ''' data types are present, and the text file folder path.
    ''' </summary>
    Public Function CsvImportMyNumber( _
   ByVal userContext As UserContextData, _
   ByVal komonsakiID As String, _
   ByVal UPDNaibuIDList As System.Collections.Generic.List(Of String), _
   ByVal isDataKbnAri As Boolean _
   , ByVal txtFileHolderPath As String _
) As String

        ' CStr converts a non-String reply to text instead of throwing.
        Return CStr(Me.Invoke(userContext, "CsvImportMyNumber", komonsakiID, UPDNaibuIDList, isDataKbnAri, txtFileHolderPath))

    End Function


    ''' <summary>
    ''' Takes only the user context. Which rows are replaced is decided by the logic.
    ''' </summary>
    Public Sub ReplaceKomonsakiNozeishaKazokuNumberID( _
ByVal userContext As UserContextData)

        Me.Invoke(userContext, "ReplaceKomonsakiNozeishaKazokuNumberID")
    End Sub

End Class
