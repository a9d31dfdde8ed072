' Backup and restore logic in which each writing method opens its own SqlConnection from the
' "Pap05DB" setting. Some methods then switch that connection to another database. The connection
' and a transaction go to a data-access object that runs the SQL, and the commit happens only
' after every step has run. Exceptions are rethrown, and the connection is disposed in Finally.
' Most read-only methods call their data-access object without passing any connection. The two
' import methods write a DataSet table by table, and SetImportDataLogic first uses FuncGetNaibuID
' to learn which internal IDs each table carries.
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library
<ClassVersionAttribute("1.33.0")> _
Public Class CmmDataListProgressLogic
    Inherits BusinessLogicBase

    '2010.02.25 バックアップ情報取得
    Public Function GetCmmBackupInfoLogic(ByVal UserContext As UserContextData) As CmmBackupInfoData
        ' Passthrough: CmmBackupInfoDac reads the backup information for the given user context,
        ' and no connection is supplied from here.
        Dim dac As New CmmBackupInfoDac
        Return dac.GetCmmBackupInfo(UserContext)
    End Function

    '2010.02.25 DB退避
    Public Function GetExportDataLogic(ByVal UserContext As UserContextData, ByVal TableName As String, ByVal NaibuID() As String) As CmmDataListProgressData
        Dim Dac As New CmmDataListProgressDac
        ' Exports the rows of TableName that belong to the given internal IDs and the user's
        ' office; connection and transaction are passed as Nothing.
        Return Dac.GetExportData(NaibuID, UserContext.JimushoID, TableName, Nothing, Nothing, 0)
    End Function

    '2010.02.25 DB復元
    Public Function SetImportDataLogic(ByVal UserContext As UserContextData, ByVal ImportDataTables As DataSet) As String
        Dim Cn As SqlConnection = Nothing
        Dim Tn As SqlTransaction
        Dim Dac As New Fwk_DatalistDac
        Dim NaibuID As String()
        Dim Cnt As Integer

        Dim ObjDataTable As DataTable
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            ' One transaction spans every table in the DataSet, so a failure on any table also
            ' undoes the deletes and inserts already done for earlier tables.
            Tn = Cn.BeginTransaction
            For Cnt = 0 To ImportDataTables.Tables.Count - 1
                ObjDataTable = ImportDataTables.Tables(Cnt)

                '内部ID取得
                NaibuID = Me.FuncGetNaibuID(ObjDataTable)


                ' For this office and table, the delete of the IDs found by FuncGetNaibuID runs
                ' before the insert of the table's rows, both inside Tn, so both are kept or
                ' neither is.
                Dac.DeleteFwk_Datalist(UserContext.JimushoID, NaibuID, ObjDataTable.TableName, Cn, Tn, 0)
                Dac.PubFuncInsertCSVFile(ObjDataTable, ObjDataTable.TableName, NaibuID, UserContext, Cn, Tn, 0)

            Next
            ' Commit runs only after the loop has handled every table; "SUCCESS" is the only value
            ' returned, and failures reach the caller as exceptions.
            Tn.Commit()
            Return "SUCCESS"
        Catch ex As Exception
            ' Tn is checked because Connection.Create, Open or BeginTransaction may throw before
            ' Tn is assigned.
            If Not Tn Is Nothing Then Tn.Rollback()
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                ' Disposing a SqlConnection also closes it, so no separate Close is needed here.
                Cn.Dispose()
            End If

        End Try


    End Function

    '概要:FwK_DataListテーブルから内部ID列番号を取得する
    '引数：
    '  第１引数：In Project別のシートを表すData Table
    '戻り値：
    '  なし
    '備考:
    Public Function FuncGetNaibuID(ByVal ArgObjDataTable As DataTable) As String()
        ' Row 0 of the table is treated as a header, and the first cell equal to NAIBUID marks the
        ' ID column; case and surrounding spaces are ignored in that match. The following rows
        ' supply that column's values, de-duplicated after trimming and kept in first-seen order.
        ' Example: a header (Code, NaibuID, Name) followed by rows whose NaibuID cells are 5, 7, 5
        ' gives column 1 and returns {"5", "7"}.
        Dim TblRow As DataRow()
        Dim blFlag As Boolean
        Dim RowCnt As Integer
        Dim ColCnt As Integer
        Dim NaibuIDColumn As Integer
        ' Select() with no filter returns the rows as an array so they can be indexed; the table
        ' must hold at least the header row.
        TblRow = ArgObjDataTable.Select()
        blFlag = False

        Dim ColVal As String
        Dim RetValNaibu() As String

        ' Despite its name, RowCnt walks the header's columns here, and Exit For keeps the first
        ' match if NAIBUID appears more than once.
        For RowCnt = 0 To TblRow(0).ItemArray.Length - 1
            If Trim(UCase(TblRow(0).ItemArray(RowCnt))) = "NAIBUID" Then
                NaibuIDColumn = RowCnt
                blFlag = True
                Exit For
            End If

        Next

        ' With no NAIBUID header, the result is a one-element array holding an empty string rather
        ' than an empty array.
        If Not blFlag Then
            ReDim Preserve RetValNaibu(0)
            RetValNaibu(0) = ""
            Return RetValNaibu
        End If

        ' From here at least one data row after the header is required, because TblRow(1) seeds
        ' the list.
        ReDim Preserve RetValNaibu(0)
        '内部IDの一覧を取得する
        RetValNaibu(0) = CType(TblRow(1).ItemArray(NaibuIDColumn), String)
        If TblRow.Length > 2 Then

            ' Each row from index 2 on is compared with every ID kept so far, so the work grows
            ' with rows times distinct IDs.
            For RowCnt = 2 To TblRow.Length - 1
                blFlag = False
                For ColCnt = 0 To RetValNaibu.Length - 1
                    ColVal = CType(TblRow(RowCnt).ItemArray(NaibuIDColumn), String)
                    If Trim(ColVal) = Trim(RetValNaibu(ColCnt)) Then
                        blFlag = True
                        Exit For
                    End If
                Next
                If blFlag = False Then

                    ' ReDim Preserve to an upper bound equal to the current length grows the array
                    ' by one (length 2 becomes 3), and the new last slot takes the ID untrimmed,
                    ' although comparisons trim.
                    ReDim Preserve RetValNaibu(RetValNaibu.Length)
                    RetValNaibu(RetValNaibu.Length - 1) = CType(TblRow(RowCnt).ItemArray(NaibuIDColumn), String)

                End If


            Next
        End If


        Return RetValNaibu

    End Function

    '2010.02.25 履歴取り込み
    Public Function GetCmmBackupDataHistoryLogic(ByVal UserContext As UserContextData) As CmmDataListProgressData
        Dim Cn As SqlConnection = Nothing
        Dim Dac As New CmmDataListProgressDac
        Try
            Cn = Connection.Create("Pap05DB")
            ' After opening, the connection is switched to PAP05LOGDB, where the history tables
            ' are read.
            Cn.Open()
            'ﾃﾞｰﾀﾍﾞｰｽの変更
            Cn.ChangeDatabase("PAP05LOGDB")

            ' No transaction is begun; Tn stays Nothing and the history select runs on the
            ' connection already switched to the log database.
            Dim Tn As SqlTransaction = Nothing
            Try
                Return Dac.SelectBackupDataHistory(UserContext, Cn, Tn, 0)
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                ' Close followed by Dispose runs whether the select succeeded or threw.
                Cn.Close()
                Cn.Dispose()
            End If
        End Try
    End Function

    '2010.02.25 履歴削除
    Public Function DeleteCmmBackupDataHistoryLogic(ByVal UserContext As UserContextData) As Integer
        Dim Cn As SqlConnection = Nothing
        Dim Ret As Integer
        Dim Dac As New CmmDataListProgressDac
        Dim Data As New CmmDataListProgressData
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            'ﾃﾞｰﾀﾍﾞｰｽの変更
            Cn.ChangeDatabase("PAP05LOGDB")

            ' The select and the delete share Tn on the log database, so they commit or roll back
            ' together.
            Dim Tn As SqlTransaction = Cn.BeginTransaction
            Try
                Data = Dac.SelectBackupDataHistoryDel(UserContext, Cn, Tn, 0)
                ' Only the first row of the first table of the select result is used, and its
                ' JimushoID, DataHistoryID and BRKbn identify what to delete. The select must
                ' therefore return at least one row, and the integer returned by the delete
                ' becomes the method's result.
                Ret = Dac.DeleteCmmDataListHistory(UserContext, CType(Data.CmmBackupDataHistoryDelDS.Tables(0).Rows(0).Item("JimushoID"), String), _
                                                                    CType(Data.CmmBackupDataHistoryDelDS.Tables(0).Rows(0).Item("DataHistoryID"), Integer), _
                                                                    CType(Data.CmmBackupDataHistoryDelDS.Tables(0).Rows(0).Item("BRKbn"), String), _
                                                                    Cn, Tn, 0)

                Tn.Commit()
                Return Ret
            Catch ex As Exception
                ' Rollback undoes the delete if any later step fails, and the exception is then
                ' rethrown.
                Tn.Rollback()
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one backup-history record and one subsystem-history record that share a number taken
    ''' from FwkSaibanLogic.
    ''' </summary>
    Public Sub InsertBackupDataHistoryLogic(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal backupUpdateData As String(), ByVal subSystemUpdateData As String(), ByVal dataVersion As Integer)
        Dim dataHistoryID As Integer
        Dim subSystemHistoryID As Integer
        Dim backupDataHistoryID As Integer
        Dim dac As New CmmDataListProgressDac
        Dim cn As SqlConnection = Nothing
        Dim logNumberLogic As New FwkSaibanLogic
        Try

            ' The number is fetched before the log-database connection opens, so that call is
            ' outside the transaction begun below.
            backupDataHistoryID = logNumberLogic.GetLogNumber(user, "BackupDataHistory")

            cn = Connection.Create("Pap05DB")
            cn.Open()
            'ﾃﾞｰﾀﾍﾞｰｽの変更
            cn.ChangeDatabase("PAP05LOGDB")
            Dim tn As SqlTransaction = cn.BeginTransaction
            Try
                ' Both inserts receive the same backupDataHistoryID, naibuID and dataVersion and
                ' share tn, so one is not committed without the other.
                dataHistoryID = dac.InsertBackupDataHistory(user, naibuID, backupDataHistoryID _
                                                    , backupUpdateData _
                                                    , cn, tn, dataVersion)

                subSystemHistoryID = dac.InsertBackupSubSystemDataHistory(user, naibuID, backupDataHistoryID _
                                                    , subSystemUpdateData _
                                                    , cn, tn, dataVersion)


                tn.Commit()
            Catch ex As Exception
                tn.Rollback()
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        Finally
            If Not (cn Is Nothing) Then
                cn.Close()
                cn.Dispose()
            End If
        End Try

    End Sub

    Public Function UpCmmBackupInfoIDYuriCapacityLogic(ByVal user As UserContextData, ByVal capacity As Long) As Integer
        Dim dac As New CmmBackupInfoDac

        ' Passthrough that stores the capacity through CmmBackupInfoDac and returns its integer
        ' result.
        Return dac.UpBackupInfoYuriCapacity(user, capacity)

    End Function

    Public Function KomonsakiExists(ByVal user As UserContextData) As Boolean
        Dim dac As New CmmKomonsakiInfoDac
        ' The check uses the office ID and the NaibuID of the user's current Komonsaki; no
        ' connection or transaction is passed.
        Return dac.IsKomonsakiDBExists(user.JimushoID, user.Komonsaki.NaibuID, Nothing, Nothing, 0)
    End Function

    '概要：採番の最大内部IDを更新する
    '引数：
    '  第１引数：in 事務所ID
    '  第２引数：保持している採番の最大内部ID
    '戻り値：
    '備考：
    '作成日：2010.03.18
    Public Function UpdateSaibanNaibuID(ByVal UserContext As UserContextData, ByVal MaxRestoreNaibuID As Integer) As Boolean
        Dim Cn As SqlConnection = Nothing
        Dim Dac As New FwkSaibanUpdateDac
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            Dim Tn As SqlTransaction = Nothing
            Try
                ' The Boolean result is whatever UpdateSaibanList returns for the user context and
                ' MaxRestoreNaibuID.
                Return Dac.UpdateSaibanList(UserContext, MaxRestoreNaibuID, Nothing, Nothing, 0)
            Catch ex As Exception
                'システムエラー発生
                UpdateSaibanNaibuID = False
                Throw ex
            End Try
        Catch ex As Exception
            'システムエラー発生
            UpdateSaibanNaibuID = False
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Close()
                Cn.Dispose()
                Cn = Nothing
            End If
        End Try
    End Function

    '概要：コード管理(事件情報)の情報を取得する
    '引数：
    '  第１引数：In ユーザ情報
    '  第２引数：In 事件ID(今回IDに対するのかも)
    '  第３引数：In 事件年度(今回IDに対する事件年度かも)
    '戻り値：
    '  なし
    '備考:
    Public Function GetCmmKomonsakiInfoDBLogic(ByVal UserContext As UserContextData _
                                    , ByVal ArgStrKomonsakiID As String() _
                                    , ByVal ArgStrNendo As String() _
                                    ) As DataSet

        Dim Dac As New CmmKomonsakiInfoDac
        Dim DacK As New CmmKomonsakiShoriKbnDac
        Dim RetDs As New DataSet

        Try

            ' The office ID, together with the Komonsaki ID and Nendo arrays, is passed through as
            ' the filter for the backup read.
            RetDs = Dac.GetKomonsakiInfoBackup(UserContext.JimushoID, ArgStrKomonsakiID, ArgStrNendo, Nothing, Nothing, 0)
            ' The first result table gets the fixed name M_CmmKomonsakiInfo so callers can address
            ' it by that name.
            RetDs.Tables(0).TableName = "M_CmmKomonsakiInfo"


            Return RetDs
        Catch ex As Exception
            Throw ex
        Finally
        End Try


    End Function

    '概要:コード管理(事件処理区分)の情報を取得する
    '引数：
    '  第１引数：In ユーザ情報
    '  第２引数：In 事件ID(今回IDに対するのかも)
    '  第３引数：In 事件年度(今回IDに対する事件年度かも)
    '戻り値：
    '  なし
    '備考:
    Public Function GetCmmKomonsakiShoriKbnDBLogic(ByVal UserContext As UserContextData _
                                    , ByVal ArgStrNaibuID As String() _
                                    , ByVal ArgStrDummy As String() _
                                    ) As DataSet

        Dim Dac As New CmmKomonsakiShoriKbnDac
        Dim RetDs As New DataSet

        Try

            ' Only the office ID and ArgStrNaibuID are passed to the read.
            RetDs = Dac.GetKomonsakiShoriKbn(UserContext.JimushoID, ArgStrNaibuID, Nothing, Nothing, 0)
            ' The first result table gets the fixed name M_CmmKomonsakiShoriKbn so callers can
            ' address it by that name.
            RetDs.Tables(0).TableName = "M_CmmKomonsakiShoriKbn"


            Return RetDs
        Catch ex As Exception
            Throw ex
        Finally
        End Try


    End Function

    '概要：コード管理(事件情報)の親子区分を一括で更新する
    '引数：
    '  第１引数：In ユーザ情報
    '  第２引数：In 親子区分
    '  第３引数：In 親内部ID
    '  第４引数：In 複数事業区分
    '  第５引数：In グループID
    '  第６引数：In 事件ID
    '  第7引数 : In 事件年度
    '戻り値：
    '  なし
    '備考:
    '作成日：2010.04.12
    Public Function PubFuncReConstParentChildLogic(ByVal ArgObjUserContext As UserContextData _
                                                   , ByVal ArgStrParentKbn As String _
                                                   , ByVal ArgStrParentNaibuID As String _
                                                   , ByVal ArgStrFukusuJigyoKbn As String _
                                                   , ByVal ArgStrGroupID As String _
                                                   , ByVal ArgStrKomonsakiID As String() _
                                                   , ByVal ArgStrNendo As String() _
                                                   ) As String
        Dim KomonsakiDac As New CmmKomonsakiInfoDac
        Dim Cn As SqlConnection = Nothing
        Dim Tn As SqlTransaction
        Dim Cnt As Integer
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            Tn = Cn.BeginTransaction
            ' ArgStrKomonsakiID and ArgStrNendo are paired by index, so ArgStrNendo needs at least
            ' as many entries. Every pair is updated with the same ArgStrParentKbn,
            ' ArgStrParentNaibuID, ArgStrFukusuJigyoKbn and ArgStrGroupID.
            For Cnt = 0 To ArgStrKomonsakiID.Length - 1
                KomonsakiDac.PubFuncUpdateParentChild(ArgObjUserContext.JimushoID, ArgStrParentKbn, ArgStrParentNaibuID, ArgStrFukusuJigyoKbn, ArgStrGroupID, ArgStrKomonsakiID(Cnt), ArgStrNendo(Cnt), Cn, Tn, 0)
            Next
            ' All updates in the loop commit together, only after the last pair is done.
            Tn.Commit()
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
            ' The transaction is disposed after the connection has been closed and disposed.
            If Not Tn Is Nothing Then
                Tn.Dispose()
            End If
        End Try
    End Function

    '概要：コード管理(事件情報)の前年度内部IDを一括で更新する
    '引数：
    '  第１引数：In ユーザ情報
    '  第２引数：In 今回内部ID
    '  第３引数：In 今回事件ID
    '  第4 　　:In １つ前の事件管理ID年度(始期)
    '  第5     :In 今回事件管理ID年度(終期)
    '戻り値：
    '  なし
    '備考:
    '作成日：2010.04.12
    Public Function PubFuncReConstZennenNaibuIDLogic(ByVal ArgObjUserContext As UserContextData _
                                                    , ByVal ArgStrNaibuID As String _
                                                    , ByVal ArgStrKomonsakiID As String _
                                                    , ByVal ArgStrZennenFromNendo As String _
                                                    , ByVal ArgStrZennenToNendo As String _
                                                    ) As String
        Dim KomonsakiDac As New CmmKomonsakiInfoDac
        Dim Cn As SqlConnection = Nothing
        Dim Tn As SqlTransaction
        Try
            ' The database name is read through RegUtil under DataBase and \DataBase\Pap05DB, and
            ' ChangeDatabase switches to it before the transaction starts.
            Dim DatabaseName As String = RegUtil.GetSettingString("DataBase", "\DataBase\Pap05DB")

            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            Cn.ChangeDatabase(DatabaseName)
            Tn = Cn.BeginTransaction
            ' A single update for the office, the current NaibuID and KomonsakiID, and the range
            ' from ArgStrZennenFromNendo to ArgStrZennenToNendo.
            KomonsakiDac.PubFuncUpdateZennenNaibuID(ArgObjUserContext.JimushoID, ArgStrNaibuID, ArgStrKomonsakiID, ArgStrZennenFromNendo, ArgStrZennenToNendo, Cn, Tn, 0)
            Tn.Commit()
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
            If Not Tn Is Nothing Then
                Tn.Dispose()
            End If
        End Try
    End Function

    '概要：コード管理(事件情報)の前年度内部IDを一括で更新する
    '引数：
    '  第１引数：In ユーザ情報
    '  第２引数：In 内部ID
    '戻り値：
    '  なし
    '備考:
    '作成日：2010.05.19
    Public Function UpdateZennenNaibuIDLogic(ByVal UserContext As UserContextData _
                                                    , ByVal NaibuID As Integer _
                                                    ) As Object

        Dim Dac As New CmmKomonsakiInfoDac
        Dim Cn As SqlConnection = Nothing
        Dim Tn As SqlTransaction
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            Tn = Cn.BeginTransaction
            ' One update for the office and NaibuID inside Tn. On failure Tn is rolled back if it
            ' was begun, and in every case it is disposed before the connection closes.
            Dac.UpdateZennenNaibuID(UserContext.JimushoID, NaibuID, Cn, Tn, 0)
            Tn.Commit()
        Catch ex As Exception
            If Not Tn Is Nothing Then Tn.Rollback()
            Throw ex
        Finally
            If Tn IsNot Nothing Then
                Tn.Dispose()
            End If
            If Cn IsNot Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try

    End Function

    '2010.02.25 JustIn時復元
    Public Function SetImportDataLogic2(ByVal UserContext As UserContextData, ByVal ImportDataTables As DataSet, ByVal JimushoID As String, ByVal SubSystemID As String, ByVal DataVersion As Integer) As String
        Dim Cn As SqlConnection = Nothing
        Dim Tn As SqlTransaction
        Dim Dac As New Fwk_DatalistDac
        Dim Cnt As Integer
        Dim ObjDataTable As DataTable

        Dim strReturn As String
        Try
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            ' As in SetImportDataLogic, one transaction covers the deletes and inserts for all
            ' tables.
            Tn = Cn.BeginTransaction
            For Cnt = 0 To ImportDataTables.Tables.Count - 1
                ObjDataTable = ImportDataTables.Tables(Cnt)

                ' Unlike SetImportDataLogic, deletion is scoped by the JimushoID, SubSystemID and
                ' DataVersion arguments rather than by the user's office and per-table internal
                ' IDs.
                strReturn = Dac.DeleteTableData(JimushoID, SubSystemID, DataVersion, ObjDataTable.TableName, Cn, Tn, 0)

                ' The insert receives Nothing for the internal IDs, and the user context is still
                ' passed.
                strReturn = Dac.PubFuncInsertCSVFile(ObjDataTable, ObjDataTable.TableName, Nothing, UserContext, Cn, Tn, 0)

            Next
            Tn.Commit()
            Return "SUCCESS"
        Catch ex As Exception
            ' Tn is checked because Create, Open or BeginTransaction may throw before it is
            ' assigned.
            If Not Tn Is Nothing Then Tn.Rollback()
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Dispose()
            End If

        End Try


    End Function

    '概要：事件取得件数を取得する
    '引数：　第１引数：In ユーザコンテキスト
    '　　　　第２引数：In 事件ID
    '　　　　第３引数：In 事業年度
    '　　　　第４引数：In IsFromNendo
    '戻り値：
    '　　　　事件取得件数：Integer
    Public Function GetKomonsakiCount(ByVal UserContext As UserContextData, _
                                      ByVal KomonsakiID As String, _
                                      ByVal JigyoNendo As Date, _
                                      ByVal IsFromNendo As Integer, ByVal ArgToJigyoNendo As DateTime) As Integer
        Dim objDac As New CmmKomonsakiInfoDac
        Dim Ret As Integer = 0

        ' Comparing a DateTime with Nothing tests for its default value, so an unset end date
        ' becomes 9999-12-31 and the count has no practical upper bound.
        If ArgToJigyoNendo = Nothing Then
            ArgToJigyoNendo = #12/31/9999#
        End If


        ' The start date, IsFromNendo and the possibly replaced end date are passed unchanged to
        ' the data-access count.
        Ret = objDac.GetKomonsakiCount(UserContext, KomonsakiID, JigyoNendo, IsFromNendo, ArgToJigyoNendo)

        Return Ret

    End Function


    '2010.03.08
    '概要:コード管理(事件処理区分)の情報をすべて取得する
    '引数：
    '  第１引数：In ユーザ情報
    '戻り値：
    '  なし
    '備考:
    Public Function GetKmnShoriKbnAll(ByVal ArgUserContext As UserContextData) As CmmKomonsakiShoriKbnData
        Dim DacK As New CmmKomonsakiShoriKbnDac
        Dim RetData As CmmKomonsakiShoriKbnData

        ' All rows are read for the user's office, and no connection or transaction is passed.
        RetData = DacK.GetKmnShoriKbnAll(ArgUserContext.JimushoID, Nothing, Nothing, 0)
        Return RetData

    End Function

    Public Function UpdateKmnShoriKbn(ByVal ArgUserContext As UserContextData, ByVal ArgUPDDS As DataSet) As CmmKomonsakiShoriKbnData
        Dim DacK As New CmmKomonsakiShoriKbnDac
        Dim UPDRows As DataRow()
        Dim Cnt As Integer
        Dim Cn As SqlConnection
        Dim Tn As SqlTransaction
        Try
            ' Each row of the first table is sent to UpdateKmnShoriKbn in order.
            UPDRows = ArgUPDDS.Tables(0).Select()
            Cn = Connection.Create("Pap05DB")
            Cn.Open()
            ' ReadCommitted is requested explicitly, and all row updates commit or roll back
            ' together.
            Tn = Cn.BeginTransaction(IsolationLevel.ReadCommitted)
            For Cnt = 0 To UPDRows.Length - 1
                DacK.UpdateKmnShoriKbn(ArgUserContext, UPDRows(Cnt), Cn, Tn, 0)
            Next
            Tn.Commit()
        Catch ex As Exception
            If Not Tn Is Nothing Then Tn.Rollback()
            Throw ex
        Finally
            If Not Cn Is Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try


    End Function

    '======================================================================
    ' 機能：ファームウェアに設定されているリビジョンを取得する
    '
    ' 備考：fwstart.5000は171なので、それに合わせた値を返却する。
    '       値が不正の場合、0を返す（トータルリビジョンチェックをかけない）
    '======================================================================
    Public Function GetZaiRevision(ByVal user As UserContextData) As String
        Dim fwkver As New FwkVersionControlDac
        Dim verctrl As FwkVersionControlData

        verctrl = fwkver.GetZaiRevision(user)
        ' Falls back to "0" when the DataSet is missing, when the FwkVersionControlDs table has no
        ' rows, or when the first row's Revision is blank as returned by NullReplace.NStr.
        If (Not verctrl.FwkVersionControlDs Is Nothing) Then
            If (0 < verctrl.FwkVersionControlDs.Tables("FwkVersionControlDs").Rows.Count) Then
                If (NullReplace.NStr(verctrl.FwkVersionControlDs.Tables("FwkVersionControlDs").Rows(0).Item("Revision")) <> "") Then
                    ' Only the first row's Revision is used, returned as a string.
                    Return NullReplace.NStr(verctrl.FwkVersionControlDs.Tables("FwkVersionControlDs").Rows(0).Item("Revision"))
                End If
            End If
        End If

        Return "0"
    End Function

    Public Sub InsertCmmKomonsakiKanyoZeirishiInfo(ByVal userContext As UserContextData)
        Dim cn As SqlConnection = Nothing
        Dim dac As New CmmDataListProgressDac
        Dim tn As SqlTransaction
        Try
            cn = Connection.Create("Pap05DB")
            cn.Open()
            ' A single insert runs in its own transaction, and tn is checked on failure because
            ' Create or Open may throw before tn is assigned.
            tn = cn.BeginTransaction
            Call dac.InsertCmmKomonsakiKanyoZeirishiInfo(userContext, cn, tn, 0)
            tn.Commit()

        Catch ex As Exception
            If Not tn Is Nothing Then tn.Rollback()
            Throw ex

        Finally
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
        End Try
    End Sub

    '2010.02.25 DB退避用システムリスト取得
    Public Function GetSystemList(ByVal userContext As UserContextData) As FwkVersionSystemData
        Dim dac As New FwkVersionSystemDac
        ' Passthrough: the system list comes straight from FwkVersionSystemDac.
        Return dac.SelectSystemList(userContext, 0)

    End Function

End Class
