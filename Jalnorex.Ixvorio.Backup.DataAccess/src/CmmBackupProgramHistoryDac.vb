' Reads and deletes rows of T_CmmBackupProgramHistory for one JimushoID and BRKbn pair. The data
' feeds a history list and three distinct-value dropdowns: Nendo, SubSystemName and
' BackupDriveKind. Each getter builds its parameters and then calls DacBase.ExecSelect. It uses
' the overload without a connection when con is Nothing, and otherwise the caller's connection and
' transaction. The DataSet that comes back is stored in one property of a new
' CmmBackupProgramHistoryData, so each returned object carries only the dataset that its method
' filled. Every select passes CmmBackupProgramHistoryRowConverter as the DataSet factory, and
' deletion follows the same connection choice with a third key, ProgramHistoryID.
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess.DacBase
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>プログラム実行履歴DACクラス</summary>
''' <remarks></remarks>
<ClassVersion("1.0.0")> _
Public Class CmmBackupProgramHistoryDac
    Inherits DacBase


    ''' <summary>プログラム実行履歴取得用SQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_CMMBACKUPPROGRAMHISTORY As String = _
        "select * from T_CmmBackupProgramHistory where JimushoID = @JimushoID " _
            & "   and BRKbn = @BRKbn  " _
            & " order by SubSystemName, ProgramHistoryID"
    ''' <summary>年度コンボボックス用SQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_NENDO_MENU As String = _
        "select distinct Nendo from T_CmmBackupProgramHistory where JimushoID = @JimushoID and   BRKbn = @BRKbn order by Nendo"
    ''' <summary>サブシステム名コンボボックス用SQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_SUBSYSTEMNAME_MENU As String = _
        "select distinct SubSystemName from T_CmmBackupProgramHistory where JimushoID = @JimushoID and   BRKbn = @BRKbn order by SubSystemName"
    ''' <summary>バックアップドライブ種別コンボボックス用SQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_SELECT_BACKUPDRIVEKIND_MENU As String = _
        "select distinct BackupDriveKind from T_CmmBackupProgramHistory where JimushoID = @JimushoID and   BRKbn = @BRKbn order by BackupDriveKind"
    ''' <summary>プログラム実行履歴削除用SQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_DELETE_CMMBACKUPPROGRAMHISTORY As String = _
        "delete T_CmmBackupProgramHistory where JimushoID = @JimushoID   " _
            & " and ProgramHistoryID = @ProgramHistoryID   " _
            & " and BRKbn = @BRKbn "

    ''' <summary>後処理の画面表示
    ''' </summary>
    ''' <param name="jimushoid"></param>
    ''' <param name="brkbn"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="DataVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBackupProgramHistory(ByVal jimushoid As String, ByVal brkbn As String, _
        Optional ByVal con As SqlClient.SqlConnection = Nothing, _
        Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
        Optional ByVal DataVersion As Integer = 0) As CmmBackupProgramHistoryData

        ' A new data object is built on every call, and only CmmBackupProgramHistoryDs is assigned
        ' here; the other dataset properties keep whatever the data type gives them by default.
        Dim CmmBackupProgramHistoryData As New CmmBackupProgramHistoryData
        Dim Params As New DacBase.ParameterCollection
        Dim sql As String
        sql = SQL_SELECT_CMMBACKUPPROGRAMHISTORY
        ' The parameter names must match the @JimushoID and @BRKbn placeholders in the SQL
        ' constant exactly, or the query cannot bind them.
        Params.Add("@JimushoID", jimushoid)
        Params.Add("@BRKbn", brkbn)

        Try
            ' The value of con alone picks the ExecSelect overload; trans is only forwarded
            ' together with a connection, so a transaction passed without a connection is not
            ' used.
            If con Is Nothing Then
                ' The converter delegate supplies the empty DataSet that ExecSelect fills, and
                ' DataVersion is forwarded unchanged.
                CmmBackupProgramHistoryData.CmmBackupProgramHistoryDs = ExecSelect(sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            Else
                '元履歴表示用データセット
                CmmBackupProgramHistoryData.CmmBackupProgramHistoryDs = ExecSelect(con, trans, sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            End If
        Catch exp As SqlClient.SqlException
            ' Both catch branches hand the exception back to the caller; nothing is logged or
            ' suppressed in this class.
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try

        ' The rows come back sorted by SubSystemName and then by ProgramHistoryID, as the SQL
        ' constant orders them.
        Return CmmBackupProgramHistoryData
    End Function

    ''' <summary>後処理の年度のドロップダウンリスト表示
    ''' </summary>
    ''' <param name="jimushoid"></param>
    ''' <param name="brkbn"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="DataVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNendoMenu(ByVal jimushoid As String, ByVal brkbn As String, _
        Optional ByVal con As SqlClient.SqlConnection = Nothing, _
        Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
        Optional ByVal DataVersion As Integer = 0) As CmmBackupProgramHistoryData

        ' Only CmmNendoMenuDS is filled on the returned object.
        Dim CmmBackupProgramHistoryData As New CmmBackupProgramHistoryData
        Dim Params As New DacBase.ParameterCollection
        Dim sql As String
        sql = SQL_SELECT_NENDO_MENU
        Params.Add("@JimushoID", jimushoid)
        Params.Add("@BRKbn", brkbn)

        Try
            If con Is Nothing Then
                ' The query returns each Nendo once, in ascending order. Because the shared
                ' converter is used, the table is still named CmmBackupProgramHistory even though
                ' it holds only the Nendo column.
                CmmBackupProgramHistoryData.CmmNendoMenuDS = ExecSelect(sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            Else
                '元履歴表示用データセット
                CmmBackupProgramHistoryData.CmmNendoMenuDS = ExecSelect(con, trans, sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            End If
        Catch exp As SqlClient.SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try

        Return CmmBackupProgramHistoryData
    End Function

    ''' <summary>後処理のサブシステム種別名のドロップダウンリスト表示のドロップダウンリスト表示
    ''' </summary>
    ''' <param name="jimushoid"></param>
    ''' <param name="brkbn"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="DataVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSubSystemNameMenu(ByVal jimushoid As String, ByVal brkbn As String, _
        Optional ByVal con As SqlClient.SqlConnection = Nothing, _
        Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
        Optional ByVal DataVersion As Integer = 0) As CmmBackupProgramHistoryData

        Dim CmmBackupProgramHistoryData As New CmmBackupProgramHistoryData
        Dim Params As New DacBase.ParameterCollection
        Dim sql As String
        sql = SQL_SELECT_SUBSYSTEMNAME_MENU
        Params.Add("@JimushoID", jimushoid)
        Params.Add("@BRKbn", brkbn)

        Try
            If con Is Nothing Then
                ' SubSystemName values are returned distinct and in ascending order, in a table
                ' named CmmBackupProgramHistory by the shared converter.
                CmmBackupProgramHistoryData.CmmSubSystemNameMenuDS = ExecSelect(sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            Else
                '元履歴表示用データセット
                CmmBackupProgramHistoryData.CmmSubSystemNameMenuDS = ExecSelect(con, trans, sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            End If
        Catch exp As SqlClient.SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try

        Return CmmBackupProgramHistoryData
    End Function

    ''' <summary>後処理のバックアップドライブ種別名のドロップダウンリスト表示のドロップダウンリスト表示
    ''' </summary>
    ''' <param name="jimushoid"></param>
    ''' <param name="brkbn"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <param name="DataVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBackupDriveKindMenu(ByVal jimushoid As String, ByVal brkbn As String, _
        Optional ByVal con As SqlClient.SqlConnection = Nothing, _
        Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
        Optional ByVal DataVersion As Integer = 0) As CmmBackupProgramHistoryData

        Dim CmmBackupProgramHistoryData As New CmmBackupProgramHistoryData
        Dim Params As New DacBase.ParameterCollection
        Dim sql As String
        sql = SQL_SELECT_BACKUPDRIVEKIND_MENU
        Params.Add("@JimushoID", jimushoid)
        Params.Add("@BRKbn", brkbn)

        Try
            If con Is Nothing Then
                ' The distinct BackupDriveKind values go into the CmmBackupDriveNameMenuDS
                ' property, whose name differs from the column it holds.
                CmmBackupProgramHistoryData.CmmBackupDriveNameMenuDS = ExecSelect(sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            Else
                '元履歴表示用データセット
                CmmBackupProgramHistoryData.CmmBackupDriveNameMenuDS = ExecSelect(con, trans, sql, Params, AddressOf CmmBackupProgramHistoryRowConverter, DataVersion)
            End If
        Catch exp As SqlClient.SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try

        Return CmmBackupProgramHistoryData
    End Function

    ''' <summary>プログラム実行履歴用データセットを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CmmBackupProgramHistoryRowConverter() As DataSet
        ' A new DataSet with one empty table named CmmBackupProgramHistory is created on each
        ' call, so no two queries share a table instance.
        Dim resultDS As DataSet
        resultDS = New DataSet
        resultDS.Tables.Add("CmmBackupProgramHistory")
        Return resultDS

    End Function

    ''' <summary>プログラム実行履歴削除メソッド
    ''' 「削除」ボタンクリック時に呼ばれる
    ''' </summary>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="programHistoryID">プログラム処理履歴</param>
    ''' <param name="brKbn">区分</param>
    ''' <param name="con">SQLコネクション</param>
    ''' <param name="trans">SQLトランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>0以上：正常終了、それ以外：異常終了</returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmBackupProgramHistory(ByVal jimushoID As String, _
                                         ByVal programHistoryID As Integer, _
                                         ByVal brKbn As String, _
                                         Optional ByVal con As SqlClient.SqlConnection = Nothing, _
                                         Optional ByVal trans As SqlClient.SqlTransaction = Nothing, _
                                         Optional ByVal DataVersion As Integer = 0) As Integer

        'パラメータクラス初期化
        Dim Params As New DacBase.ParameterCollection

        'SQL文
        Dim sql As String
        ' The delete matches rows on all three keys, JimushoID, ProgramHistoryID and BRKbn, so
        ' rows from another office or another BRKbn value are never touched.
        sql = SQL_DELETE_CMMBACKUPPROGRAMHISTORY

        'パラメータにカラム名を追加
        With Params
            ' The parameters are declared here without values and filled inside the Try block, so
            ' any failure while assigning values reaches the same catch branches as the delete
            ' itself.
            .Add("@JimushoID")
            .Add("@ProgramHistoryID")
            .Add("@BRKbn")
        End With

        '戻り値
        Dim ReturnValue As Integer = 0

        Try
            'SQL文の擬似変数にAPI引数の値を設定
            With Params
                .Item("@JimushoID").Value = jimushoID
                ' ProgramHistoryID is bound as an Integer while the other two keys are bound as
                ' strings.
                .Item("@ProgramHistoryID").Value = programHistoryID
                .Item("@BRKbn").Value = brKbn
            End With

            ' As in the getters, a Nothing connection selects the overload without a connection,
            ' and a non-null one runs the delete inside the caller's transaction.
            If con Is Nothing Then

                'プログラム実行履歴を削除
                ReturnValue += ExecDelete(sql, Params, DataVersion)
            Else

                'プログラム実行履歴を削除
                ReturnValue += ExecDelete(con, trans, sql, Params, DataVersion)

            End If

            ' ReturnValue starts at 0 and receives exactly one ExecDelete result, so the method
            ' returns ExecDelete's value unchanged.
            Return ReturnValue

            'DBエラー発生
        Catch expSql As SqlClient.SqlException
            Throw expSql

            'その他エラー発生
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
