Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' CmmImportExportDacクラス
''' </summary>
''' <remarks>データインポート処理に関する基盤クラスです。</remarks>
Public Class CmmImportExportDac
    Inherits DacBase

#Region "テーブル名の定数値"
    ''' <summary>
    ''' Name of the session temporary table that the import methods stage data in. It is created
    ''' empty with the target's columns by SELECT TOP 0 * INTO, filled by BULK INSERT, copied into
    ''' the target and dropped. Several statements spell "#Backup_Temp" directly instead of using
    ''' this constant, so the two must stay identical. SELECT INTO fails when the table already
    ''' exists on the connection, so each method that creates it drops it again before returning
    ''' normally.
    ''' </summary>
    Private Const BackupTableName As String = "#Backup_Temp"
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Old NumberIDs read from the staged number rows, index-aligned with mAryNewNumberID: position
    ''' i maps the old ID at i to the new ID at i. CsvImportMyNumber fills both lists only while
    ''' this one is empty, so once it has entries, later calls on the same instance reuse the same
    ''' mapping.
    ''' </summary>
    Private mAryNewNumberID As New ArrayList
    ''' <summary>
    ''' Newly issued NumberIDs, one per entry of mAryOldNumberID. The collision pass in
    ''' CsvImportMyNumber may shift them left and top them up with fresh numbers.
    ''' </summary>
    Private mAryOldNumberID As New ArrayList
    ''' <summary>
    ''' Comma-joined NumberShoriID values found in staged M_CmmNumberInfo rows during restores.
    ''' Within this class it is only appended to, so values from repeated calls on one instance
    ''' accumulate.
    ''' </summary>
    Public mNumberShoriID As String = ""
    ''' <summary>
    ''' NumberIDs of the M_CmmNumberInfo rows that CsvImportMyNumber deleted for the restored
    ''' processing categories. They are read back when M_CmmNumberBasicInfo is processed, to delete
    ''' the matching basic-info rows, so the info table has to be imported first on the same
    ''' instance.
    ''' </summary>
    Private m_NumberDS As DataSet = Nothing
#End Region

#Region "パブリックメソッド"

#Region "CsvImportメソッド"
    ''' <summary>
    ''' CsvImportメソッド
    ''' </summary>
    ''' <param name="tableName">カーソル上のデータ</param>
    ''' <param name="jimushoID">顧問先の事務所ID</param>
    ''' <param name="naibuID">顧問先のNaibuID</param>
    ''' <param name="updateNaibuID">更新後の内部ID</param>
    ''' <param name="fileName">物理ファイル名</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <remarks>CSV形式のデータをインポートします。</remarks>
    Public Sub CsvImport(ByVal ShoriKbn As String, _
                         ByVal tableName As String, _
                         ByVal jimushoID As String, _
                         ByVal naibuID() As String, _
                         ByVal updateNaibuID() As String, _
                         ByVal fileName As String, _
                         ByVal con As SqlConnection, _
                         ByVal trans As SqlTransaction)
        ' CsvImport replaces the target rows of an office and a set of internal IDs with the rows
        ' of a native-format file. It builds one shared filter, deletes the matching rows, stages
        ' the file in #Backup_Temp, optionally renames internal IDs in the staging table, and
        ' inserts the staged rows into the target. When both ID arrays are given, the work runs
        ' through ExecUpdate with an @JimushoID parameter. Otherwise the whole batch runs on cmd,
        ' which carries the same parameter when the table has a JimushoID column.
        Dim cmd As SqlCommand
        Dim sqlParam As New SqlParameter
        Dim sqlCon As New StringBuilder
        Dim sbSql As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim sbValues As New StringBuilder
        Dim sbUpdate As New StringBuilder
        Dim dsUpdate As New DataSet

        '出力パラメータ格納用データセット
        Dim ds As New DataSet
        Dim MoveDV As DataView
        Dim MoveDR As DataRowView

        Dim flg As Boolean
        Dim zaiParam As DacBase.ParameterCollection

        ' Parameterチェック
        If con Is Nothing Or trans Is Nothing Then
            ' Both the connection and the transaction are required because the temporary table
            ' exists only in that session, and every statement here must see it inside the
            ' caller's transaction.
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If
        Try
            cmd = con.CreateCommand()
            cmd.Transaction = trans
            cmd.CommandType = CommandType.Text
            ' The timeout from the Pap05DB configuration entry applies to statements run directly
            ' on cmd.
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            ' sp_columns decides whether JimushoID can be part of the filter; a table without that
            ' column is filtered by internal ID only.
            Dim fs As Boolean = IsExistField(tableName, "JimushoID", con, trans)
            sqlCon.Remove(0, sqlCon.Length)
            '事務所IDの指定がある場合
            If (fs) Then
                sqlCon.Append(" JimushoID = @jimushoID")
                ' This parameter serves the batch run directly on cmd in the plain-copy path; the
                ' ExecUpdate path passes its own collection holding @JimushoID.
                sqlParam = cmd.Parameters.Add("@jimushoID", SqlDbType.VarChar, 10)
                sqlParam.Value = jimushoID
            End If
            '内部IDの指定がある場合
            If (Not (updateNaibuID Is Nothing)) AndAlso (updateNaibuID.Length > 0) Then
                If Trim(sqlCon.ToString).Length > 0 Then
                    sqlCon.Append(" AND")
                End If
                ' Target IDs go into the IN list unquoted, so each entry must be numeric text.
                ' Example: a table with JimushoID and updateNaibuID {12,13} gives " JimushoID =
                ' @jimushoID AND NaibuID IN (12,13)". With no JimushoID column and an empty array
                ' the filter stays empty.
                sqlCon.Append(" NaibuID IN (")
                Dim iBuf As Integer
                For iBuf = 0 To updateNaibuID.Length - 1
                    If iBuf > 0 Then
                        sqlCon.Append(",")
                    End If
                    sqlCon.Append(updateNaibuID(iBuf))
                Next
                sqlCon.Append(")")
            End If

            Dim ZennenNaibuIDExist As DataSet = Nothing
            Dim isZennen As Boolean = False

            ' For the client information table, the current ZennenNaibuID of each row about to be
            ' deleted is read first so it can be written back onto the imported rows. The CASE
            ' turns NULL into the text NULL, so the value can later be spliced into SQL as a
            ' literal either way.
            If Trim(UCase(tableName)).Equals("M_CMMKOMONSAKIINFO") Then
                zaiParam = New DacBase.ParameterCollection
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("SELECT JimushoID,NaibuID,")
                sbSql.Append("CASE WHEN ZennenNaibuID IS NULL THEN 'NULL' ELSE CAST(ZennenNaibuID AS VARCHAR(20)) END ZennenNaibuID FROM ")
                sbSql.Append(tableName)
                If Trim(sqlCon.ToString).Length > 0 Then
                    sbSql.Append(" Where")
                    sbSql.Append(sqlCon.ToString())
                End If
                zaiParam.Add("@JimushoID", jimushoID)
                If (con Is Nothing) Then
                    ZennenNaibuIDExist = Me.ExecSelect(sbSql.ToString, zaiParam, AddressOf BackupTempDataSet)
                Else
                    ZennenNaibuIDExist = Me.ExecSelect(con, trans, sbSql.ToString, zaiParam, AddressOf BackupTempDataSet)
                End If
                ' isZennen turns on only when at least one target row existed before the import;
                ' with no prior rows the rename below carries no Zen column.
                If Not ZennenNaibuIDExist Is Nothing AndAlso ZennenNaibuIDExist.Tables(0).Rows.Count > 0 Then
                    isZennen = True
                End If
            End If

            '顧問先対象のデータを消去
            sbSql.Remove(0, sbSql.Length)
            ' The DELETE uses the shared filter. When the filter is empty (no JimushoID column and
            ' no target IDs), the statement has no WHERE and clears the whole table.
            sbSql.Append("DELETE FROM ")
            sbSql.Append(tableName)
            If Trim(sqlCon.ToString).Length > 0 Then
                sbSql.Append(" Where ")
                sbSql.Append(sqlCon.ToString)
            End If
            sbSql.Append(";")

            '消込確定月マスタはテーブル定義が異なる為
            If (ShoriKbn.ToUpper = "RECEPTION" AndAlso _
                tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") OrElse _
               (ShoriKbn.ToUpper = "RECEPTION_ZAI" AndAlso _
                tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") Then
                sbSql.Append("SELECT TOP 0 JimushoID,NaibuID,KakuteiTsukiKbn1,KakuteiTsukiKbn2,KakuteiTsukiKbn3,KakuteiTsukiKbn4,KakuteiTsukiKbn5,KakuteiTsukiKbn6,KakuteiTsukiKbn7,KakuteiTsukiKbn8,KakuteiTsukiKbn9,KakuteiTsukiKbn10,KakuteiTsukiKbn11,KakuteiTsukiKbn12,KakuteiTsukiKbn13,KakuteiTsukiKbnYoku1,KakuteiTsukiKbnYoku2,KakuteiTsukiKbnYoku3,RowVersion,LastUpdateUserID,LastUpdateTime INTO ")
                sbSql.Append(BackupTableName)
                sbSql.Append(" FROM ")
                sbSql.Append(tableName)
                cmd.CommandText = sbSql.ToString
                sbSql.Append(";")
            Else
                sbSql.Append("SELECT TOP 0 * INTO ")
                sbSql.Append(BackupTableName)
                sbSql.Append(" FROM ")
                sbSql.Append(tableName)
                cmd.CommandText = sbSql.ToString
                sbSql.Append(";")
            End If

            ' Native format matches the bcp -n export in CsvExport. BULK INSERT opens fileName
            ' from the database server's side, so the path must be reachable from that server.
            sbSql.Append("BULK INSERT ")
            sbSql.Append(BackupTableName)
            sbSql.Append(" FROM '")
            sbSql.Append(fileName)
            sbSql.Append("' WITH (DATAFILETYPE = 'native');")

            ' Timestamp (rowversion) columns are excluded because SQL Server rejects explicit
            ' values for them; the remaining names drive the column lists of the INSERT statements
            ' below.
            Dim aryNotTimeStampFields As String() = _
                GetNotTimeStampFields(tableName, con, trans)

            ' The rename path needs both the source and the target ID arrays to be non-empty; any
            ' other case falls through to the plain copy at the end.
            If Not naibuID Is Nothing AndAlso naibuID.Length > 0 And _
                Not updateNaibuID Is Nothing AndAlso updateNaibuID.Length > 0 Then
                Dim existNaibuID As Boolean = False
                Dim iBuf As Integer

                sbFields.Remove(0, sbFields.Length)
                sbUpdate.Remove(0, sbUpdate.Length)
                sbValues.Remove(0, sbValues.Length)
                ' Builds the comma list of insertable columns. For the kakutei-month table under
                ' RECEPTION or RECEPTION_ZAI, columns starting with KOMONSAKI are skipped because
                ' staging lacks them; the per-month updates fill them afterwards.
                For iBuf = 0 To aryNotTimeStampFields.Length - 1
                    If aryNotTimeStampFields(iBuf) = "NaibuID" Then
                        existNaibuID = True
                    End If

                    '消込確定月マスタの場合、顧問先項目の内容は引き継がない
                    If (ShoriKbn.ToUpper = "RECEPTION" AndAlso _
                        tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") OrElse _
                       (ShoriKbn.ToUpper = "RECEPTION_ZAI" AndAlso _
                        tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") Then
                        Dim fieldName As String = aryNotTimeStampFields(iBuf)
                        If fieldName.ToUpper.StartsWith("KOMONSAKI") Then
                            Continue For
                        End If
                    End If
                    If Trim(sbFields.ToString).Length <> 0 Then
                        sbFields.Append(",")
                    End If
                    sbFields.Append(aryNotTimeStampFields(iBuf))
                Next

                ' Renaming happens only when the table has a NaibuID column; otherwise the staged
                ' rows are inserted with their original IDs.
                If existNaibuID Then
                    Dim preNaibuID As String = ""
                    ' Builds a derived table of old-to-new pairs from the parallel arrays, so
                    ' naibuID must be at least as long as updateNaibuID. A source ID equal to the
                    ' one just before it is skipped, and pairs whose two IDs are equal need no
                    ' rename. Example: naibuID {5,5,8} with updateNaibuID {20,20,8} yields only
                    ' "SELECT 5 ID,20 New".
                    For iBuf = 0 To updateNaibuID.Length - 1
                        If preNaibuID <> naibuID(iBuf) Then
                            preNaibuID = naibuID(iBuf)
                            If naibuID(iBuf) <> updateNaibuID(iBuf) Then
                                If sbValues.Length <> 0 Then
                                    sbValues.Append(" UNION ALL ")
                                End If
                                sbValues.Append(String.Format("SELECT {0} ID,{1} New", _
                                                          naibuID(iBuf), updateNaibuID(iBuf)))
                                If isZennen Then
                                    ' Looks up the saved ZennenNaibuID of the target row. The
                                    ' value is either a number or the text NULL from the earlier
                                    ' CASE, and both read as SQL literals; a target ID with no
                                    ' saved row gets NULL.
                                    Dim Zen As DataRow() = ZennenNaibuIDExist.Tables(0).Select(String.Format("JimushoID='{0}' AND NaibuID={1}", jimushoID, updateNaibuID(iBuf)))
                                    If Zen.Length > 0 Then
                                        sbValues.Append(String.Format(",{0} Zen", Zen(0)("ZennenNaibuID")))
                                    Else
                                        sbValues.Append(",NULL Zen")
                                    End If
                                End If
                            End If
                        End If
                    Next
                    If sbValues.Length > 0 Then
                        ' One UPDATE joined to the derived table renames every staged row at once
                        ' against the original IDs, so a chain such as 5→8 plus 8→9 cannot move
                        ' the same row twice. Example: "UPDATE [#Backup_Temp] SET NaibuID=t.New
                        ' FROM (SELECT 5 ID,20 New) t WHERE [#Backup_Temp].NaibuID=t.ID;".
                        sbUpdate.Append(String.Format("UPDATE [{0}] SET NaibuID=t.New{1} FROM ({2}) t WHERE [{0}].NaibuID=t.ID;", _
                                                  BackupTableName, _
                                                      IIf(isZennen, ",ZennenNaibuID=t.Zen", ""), _
                                                  sbValues.ToString))
                    End If
                End If
                ' Copies the staged rows into the target with the same column list on both sides,
                ' then drops the staging table inside the same batch.
                sbUpdate.Append(String.Format("INSERT INTO [{0}] ({1}) SELECT {1} FROM [{2}];", _
                                              tableName, sbFields.ToString, BackupTableName))
                sbUpdate.Append("DROP TABLE #Backup_Temp;")

                ' 顧問先番号さがし
                Dim isKomonsaki As Boolean = False
                Dim str1 As String = "select * from M_ZaiShiwakeKakuteiTsuki"
                Dim ketu_dv As DataView
                Dim ketu_dr As DataRowView

                '消込確定月マスタの場合
                If (ShoriKbn.ToUpper = "RECEPTION" AndAlso _
                    tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") OrElse _
                   (ShoriKbn.ToUpper = "RECEPTION_ZAI" AndAlso _
                    tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") Then
                    For Each fieldName As String In aryNotTimeStampFields
                        If fieldName.ToUpper.StartsWith("KOMONSAKI") Then
                            isKomonsaki = True
                            Exit For
                        End If
                    Next

                    If isKomonsaki Then
                        If updateNaibuID.Length > 0 Then
                            str1 = str1 & " where NaibuID in ("
                            For i As Integer = 0 To updateNaibuID.Length - 1
                                If Not i = 0 Then str1 = str1 & ","
                                str1 = str1 & updateNaibuID(i)
                            Next
                            str1 = str1 & ") "
                        End If
                        ' コマンドを実行します
                        If Not con Is Nothing AndAlso Not trans Is Nothing Then
                            dsUpdate = Me.ExecSelect(con, trans, str1, New DacBase.ParameterCollection, AddressOf GetSiwakeDS)
                        Else
                            dsUpdate = Me.ExecSelect(str1, New DacBase.ParameterCollection, AddressOf GetSiwakeDS)
                        End If
                    End If
                End If

                Dim param As New DacBase.ParameterCollection
                param.Add("@JimushoID", jimushoID)

                ' SQL文の実行
                ExecUpdate(con, trans, sbSql.ToString & sbUpdate.ToString, param)

                '消込確定月マスタの場合
                If (ShoriKbn.ToUpper = "RECEPTION" AndAlso _
                    tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") OrElse _
                   (ShoriKbn.ToUpper = "RECEPTION_ZAI" AndAlso _
                    tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") Then
                    ' After the import, the freshly inserted kakutei rows are read so that their
                    ' month flags can drive the Komonsaki columns.
                    If isKomonsaki Then
                        str1 = "select * from M_ZaiShiwakeKakuteiTsuki"
                        If updateNaibuID.Length > 0 Then
                            str1 = str1 & " where NaibuID in ("
                            For i As Integer = 0 To updateNaibuID.Length - 1
                                If Not i = 0 Then str1 = str1 & ","
                                str1 = str1 & updateNaibuID(i)
                            Next
                            str1 = str1 & ") "
                        End If
                        ' コマンドを実行します
                        If Not con Is Nothing AndAlso Not trans Is Nothing Then
                            ds = Me.ExecSelect(con, trans, str1, New DacBase.ParameterCollection, AddressOf GetSiwakeDS)
                        Else
                            ds = Me.ExecSelect(str1, New DacBase.ParameterCollection, AddressOf GetSiwakeDS)
                        End If

                        ' flg records whether target rows existed before the import; it chooses
                        ' between merging with those rows and copying the imported flags alone.
                        If dsUpdate.Tables(0).Rows.Count <= 0 Then
                            flg = False
                        Else
                            flg = True
                        End If

                        If flg Then
                            ' 顧問先番号がマッチングしている場合だけ処理
                            ketu_dv = New DataView(dsUpdate.Tables(0))

                            ' 出力テーブルの取得
                            MoveDV = New DataView(ds.Tables(0))

                            sbSql.Length = 0 ' クリア
                            For i As Integer = 0 To updateNaibuID.Length - 1
                                ' 出力テーブルのフィルター設定
                                ketu_dv.RowFilter = "NaibuID=" & updateNaibuID(i)
                                MoveDV.RowFilter = "NaibuID=" & updateNaibuID(i)
                                ' 顧問先数繰り返し
                                For j As Integer = 0 To MoveDV.Count - 1
                                    ketu_dr = ketu_dv.Item(j)
                                    MoveDR = MoveDV.Item(j)

                                    '消込確定月
                                    For z As Integer = 1 To 13
                                        If NullReplace.NBool(MoveDR.Item("KakuteiTsukiKbn" & z)) Then
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbn" & z & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                        Else
                                            If NullReplace.NBool(ketu_dr.Item("KomonsakiKakuteiTsukiKbn" & z)) Then
                                                sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbn" & z & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                            Else
                                                sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbn" & z & "=0 where NaibuID=" & updateNaibuID(i) & ";")
                                            End If
                                        End If
                                    Next

                                    '消込確定月（翌）
                                    For z As Integer = 1 To 3
                                        If NullReplace.NBool(MoveDR.Item("KakuteiTsukiKbnYoku" & z)) Then
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbnYoku" & z & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                        Else
                                            If NullReplace.NBool(ketu_dr.Item("KomonsakiKakuteiTsukiKbnYoku" & z)) Then
                                                sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbnYoku" & z & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                            Else
                                                sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbnYoku" & z & "=0 where NaibuID=" & updateNaibuID(i) & ";")
                                            End If
                                        End If
                                    Next
                                Next

                            Next

                        Else
                            ' 出力テーブルの取得
                            MoveDV = New DataView(ds.Tables(0))

                            sbSql.Length = 0
                            ' 対象消込確定月マスタ分繰り返し
                            For i As Integer = 0 To updateNaibuID.Length - 1
                                ' 出力テーブルのフィルター設定
                                MoveDV.RowFilter = "NaibuID=" & updateNaibuID(i)
                                ' 顧問先数繰り返し
                                For j As Integer = 0 To MoveDV.Count - 1
                                    MoveDR = MoveDV.Item(j)

                                    '消込確定月
                                    For k As Integer = 1 To 13
                                        If NullReplace.NBool(MoveDR.Item("KakuteiTsukiKbn" & k)) Then
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbn" & k & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                        Else
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbn" & k & "=0 where NaibuID=" & updateNaibuID(i) & ";")
                                        End If
                                    Next

                                    '消込確定月(翌）
                                    For k As Integer = 1 To 3
                                        If NullReplace.NBool(MoveDR.Item("KakuteiTsukiKbnYoku" & k)) Then
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbnYoku" & k & "=1 where NaibuID=" & updateNaibuID(i) & ";")
                                        Else
                                            sbSql.Append("update M_ZaiShiwakeKakuteiTsuki set KomonsakiKakuteiTsukiKbnYoku" & k & "=0 where NaibuID=" & updateNaibuID(i) & ";")
                                        End If
                                    Next
                                Next
                            Next
                        End If

                        ' The flag batch runs only when at least one statement was produced; it
                        ' passes no parameters because every value is inlined.
                        If sbSql.ToString.Length > 0 Then

                            ' SQL文の実行
                            ExecUpdate(con, trans, sbSql.ToString, New DacBase.ParameterCollection)

                        End If

                    End If

                End If

            Else
                ' Plain copy: each column name gets a leading comma, the first comma is cut, and
                ' the INSERT and DROP are appended after the delete, staging and bulk-load
                ' statements already in sbSql. Example: columns {A,B} give ",A,B", then "A,B".
                sbFields.Remove(0, sbFields.Length)

                For iBuf As Integer = 0 To aryNotTimeStampFields.Length - 1
                    sbFields.Append(",")
                    sbFields.Append(aryNotTimeStampFields(iBuf))
                Next

                If Trim(sbFields.ToString).Length <= 0 Then
                    ' With no insertable columns the jump happens before cmd ever runs, so nothing
                    ' is deleted, staged or loaded.
                    GoTo FINISH
                End If

                ' Limiting Replace to the first character removes only the leading comma.
                sbFields.Replace(",", "", 0, 1)

                sbSql.Append("INSERT INTO ")
                sbSql.Append(tableName)
                sbSql.Append(" (")
                sbSql.Append(sbFields.ToString)
                sbSql.Append(")")
                sbSql.Append(" Select ")
                sbSql.Append(sbFields.ToString)
                sbSql.Append(" FROM ")
                sbSql.Append(BackupTableName)
                sbSql.Append(";")
                sbSql.Append("DROP TABLE #Backup_Temp;")

                ' SQL文の実行
                cmd.CommandText = sbSql.ToString
                ' The whole batch runs here on cmd, which already carries @jimushoID when the
                ' table has a JimushoID column.
                cmd.ExecuteNonQuery()
            End If
FINISH:
        Catch e As Pap05DBException
            ' Database errors are rethrown with the table name appended to the message. Any other
            ' error is wrapped with a generic message plus the table name, keeping the original as
            ' the inner exception.
            Throw New Pap05DBException(e.Message & "[" & tableName & "]", e)
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。" & "[" & tableName & "]", e)
        Finally
            sqlParam = Nothing
            sqlCon = Nothing
            sbSql = Nothing
            sbFields = Nothing
            sbValues = Nothing
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "CsvImportSwk"
    ''' <summary>
    ''' CsvImportSwkメソッド
    ''' </summary>
    ''' <remarks>
    ''' 指定されたCSVファイルからデータをインポート。
    ''' 仕訳の場合は、背番号処理を行う
    ''' </remarks>
    ''' <param name="ArgTxtFLPath">TxtファイルPath</param>
    ''' <param name="ArgTableName">Inport先テーブル名</param>
    ''' <param name="ArgJimushoID">インポート先事務所名</param>
    ''' <param name="ArgMotoNaibuID">バックアップ内部ID</param>
    ''' <param name="ArgUpdateNaibuID">インポート先内部ID</param>
    ''' <param name="ArgSqlCon">コネクション</param>
    ''' <param name="ArgSqlTrans">トランザクション</param>
    Public Function CsvImportSwk(ByVal ArgTxtFLPath As String, _
                                 ByVal ArgTableName As String, _
                                 ByVal ArgJimushoID As String, _
                                 ByVal ArgMotoNaibuID() As String, _
                                 ByVal ArgUpdateNaibuID() As String, _
                                 ByVal ArgSqlCon As SqlConnection, _
                                 ByVal ArgSqlTrans As SqlTransaction) As DataSet

        ' For each target internal ID, these track the last backup serial seen and the last serial
        ' issued; both are indexed like ArgUpdateNaibuID.
        Dim mintPreSerialNumber() As Integer        'バックアップ時の背番号
        Dim mintNewSerialNumber() As Integer        '返還先の背番号
        Dim sbSql As New StringBuilder              'SQL文字列格納
        Dim sbFields As New StringBuilder           'SQL文字列格納
        Dim sbValues As New StringBuilder           'SQL文字列格納
        Dim dstSNo As DataSet
        Dim dtrSNo As DataRow
        Dim i As Integer
        Dim ds As DataSet
        Dim Param As DacBase.ParameterCollection
        Dim cmd As SqlCommand
        Dim zennenFields() As String = {"KariKamokuNaibuID", "KashiKamokuNaibuID"}
        Dim kofuFields() As String = {"KariHojoNaibuID", "KashiHojoNaibuID"}
        Dim bumonFields() As String = {"KariBumonNaibuID", "KashiBumonNaibuID"}

        ' Parameterチェック
        If ArgSqlCon Is Nothing Or ArgSqlTrans Is Nothing Then
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If

        Try
            cmd = ArgSqlCon.CreateCommand()
            cmd.Transaction = ArgSqlTrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            '内部IDの指定がある場合
            If Not ArgUpdateNaibuID Is Nothing AndAlso ArgUpdateNaibuID.Length > 0 Then
                ' Both arrays are sized to the target IDs. They stay unallocated when
                ' ArgUpdateNaibuID is empty, and the renumbering loop then does not run.
                ReDim Preserve mintNewSerialNumber(0 To ArgUpdateNaibuID.Length - 1)
                ReDim Preserve mintPreSerialNumber(0 To ArgUpdateNaibuID.Length - 1)

                For l As Integer = 0 To ArgUpdateNaibuID.Length - 1
                    Param = Nothing
                    Param = New DacBase.ParameterCollection
                    Param.Add("@JimushoID", ArgJimushoID)
                    Param.Add("@NaibuID", ArgUpdateNaibuID(l))
                    ' The issued counter starts at 0 and the previous backup serial at -1, so the
                    ' first backup row for each ID always counts as a new slip.
                    mintNewSerialNumber(l) = 0
                    mintPreSerialNumber(l) = -1
                    sbSql.Remove(0, sbSql.Length)
                    ' Takes the larger of the highest serial in M_ZaiShiwakeDenpyo and in
                    ' M_ZaiHistory for the target, each defaulting to 0, so imported slips are
                    ' numbered after both. Example: slips up to 40 and history up to 45 make the
                    ' first imported slip 46.
                    sbSql.Append("SELECT MAX(SerialNumber) FROM (")
                    sbSql.Append("SELECT ISNULL(MAX(SerialNumber),0) AS SerialNumber ")
                    sbSql.Append("FROM   M_ZaiShiwakeDenpyo ")
                    sbSql.Append("WHERE  JimushoID=@JimushoID AND NaibuID=@NaibuID ")
                    sbSql.Append("UNION ALL ")
                    sbSql.Append("SELECT ISNULL(MAX(SerialNumber),0) AS SerialNumber ")
                    sbSql.Append("FROM   M_ZaiHistory ")
                    sbSql.Append("WHERE  JimushoID=@JimushoID AND NaibuID=@NaibuID ")
                    sbSql.Append(") t")

                    If ArgSqlCon Is Nothing Then
                        dstSNo = Me.ExecSelect(sbSql.ToString, Param, AddressOf BackupTempDataSet)
                    Else
                        dstSNo = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, Param, AddressOf BackupTempDataSet)
                    End If

                    ' The counter stays 0 when the query returns no rows.
                    If Not dstSNo Is Nothing AndAlso dstSNo.Tables(0).Select.Length > 0 Then
                        mintNewSerialNumber(l) = NullReplace.NInt(dstSNo.Tables(0).Rows(0).Item(0))
                    End If
                Next
            End If

            '-- テンポラリーテーブル作成
            sbSql.Remove(0, sbSql.Length)
            ' The backup file is staged in an empty copy of the target's structure on this
            ' command, so the bulk load and the later reads all see it in this session.
            sbSql.Append("SELECT TOP 0 * INTO ")
            sbSql.Append(BackupTableName)
            sbSql.Append(" FROM ")
            sbSql.Append(ArgTableName)
            cmd.CommandText = sbSql.ToString
            cmd.ExecuteNonQuery()

            '-- データ流し込み
            BulkInsert(cmd, BackupTableName, ArgTxtFLPath)

            Dim ncl() As String

            ncl = GetNotTimeStampFields(ArgTableName, ArgSqlCon, ArgSqlTrans)

            Param = Nothing
            Param = New DacBase.ParameterCollection
            sbSql.Remove(0, sbSql.Length)
            ' Ordering by NaibuID and then SerialNumber puts all rows of one slip next to each
            ' other. The renumbering below depends on this, because it issues a new number only
            ' when the serial changes from the previous row of the same ID.
            sbSql.Append("SELECT * FROM ")
            sbSql.Append(BackupTableName)
            sbSql.Append(" ORDER BY NaibuID,SerialNumber")
            If ArgSqlCon Is Nothing Then
                ds = Me.ExecSelect(sbSql.ToString, Param, AddressOf BackupTempDataSet)
            Else
                ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, Param, AddressOf BackupTempDataSet)
            End If

            'SQL作成
            sbFields.Remove(0, sbFields.Length)
            sbValues.Remove(0, sbValues.Length)

            For i = 0 To ncl.Length - 1
                If i = 0 Then
                    sbFields.Append("(")
                    sbValues.Append(" VALUES(@")
                Else
                    sbFields.Append(",")
                    sbValues.Append(",@")
                End If
                sbFields.Append(ncl(i))
                sbValues.Append(ncl(i))
            Next

            'マッピング操作用にデータセット作成
            dstSNo = New DataSet("SNoDS")
            ' Mapping of backup serial (MotoSNo) to new serial (SakiSNo), returned to the caller.
            ' Columns added by name alone are strings, which is why CsvImportFusen compares
            ' MotoSNo with a quoted value.
            With dstSNo.Tables.Add("SNoTB")
                .Columns.Add("MotoSNo")
                .Columns.Add("SakiSNo")
            End With


            ' Renumbering needs both ID arrays; without them every staged row is inserted with its
            ' backup IDs and serials, and the mapping stays empty.
            For Each dtr As DataRow In ds.Tables(0).Rows
                If Not ArgMotoNaibuID Is Nothing AndAlso ArgMotoNaibuID.Length > 0 And _
                        Not ArgUpdateNaibuID Is Nothing AndAlso ArgUpdateNaibuID.Length > 0 Then

                    '内部IDと背番号の更新を行う

                    '-- 内部IDの更新 --
                    For j As Integer = 0 To ArgUpdateNaibuID.Length - 1
                        If dtr("NaibuID") = ArgMotoNaibuID(j) Then
                            dtr("NaibuID") = ArgUpdateNaibuID(j)

                            '-- 背番号の更新 --
                            If mintPreSerialNumber(j) <> CInt(dtr("SerialNumber")) Then
                                mintNewSerialNumber(j) += 1
                                dtrSNo = dstSNo.Tables(0).NewRow
                                dtrSNo("MotoSNo") = dtr("SerialNumber")
                                dtrSNo("SakiSNo") = mintNewSerialNumber(j)
                                dstSNo.Tables(0).Rows.Add(dtrSNo)
                                mintPreSerialNumber(j) = dtr("SerialNumber")
                            End If
                            dtr("SerialNumber") = mintNewSerialNumber(j)
                            Exit For
                        End If
                    Next
                End If

            Next

            ' ExecInsert writes the edited rows of the staging DataSet into the target table.
            MyBase.ExecInsert(ds, ds.Tables(0).TableName, ArgTableName, ArgSqlCon, ArgSqlTrans)

            ' Dropping the staging table lets the next import on this connection create it again.
            cmd.CommandText = "drop table #Backup_Temp"
            cmd.ExecuteNonQuery()

            Return dstSNo

        Catch e As Pap05DBException
            Throw New Pap05DBException(e.Message & "[" & ArgTableName & "]", e)
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。" & "[" & ArgTableName & "]", e)
        Finally
            Param = Nothing
            sbSql = Nothing
            sbFields = Nothing
            sbValues = Nothing
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Function
#End Region
#Region "CsvImportFusen"
    ''' <summary>
    ''' CsvImportFusen
    ''' </summary>
    ''' <remarks>
    ''' 指定されたCSVファイルからデータをインポート。
    ''' 各データの抜き差しを行う
    ''' </remarks>
    ''' <param name="ArgTxtFLPath">TxtファイルPath</param>
    ''' <param name="ArgTableName">Inport先テーブル名</param>
    ''' <param name="ArgJimushoID">インポート先事務所名</param>
    ''' <param name="ArgMotoNaibuID">バックアップ内部ID</param>
    ''' <param name="ArgUpdateNaibuID">インポート先内部ID</param>
    ''' <param name="ArgFusenDT">なし</param>
    ''' <param name="ArgSNoDS">仕訳インポート時の背番号割り振り情報</param>
    ''' <param name="ArgSqlCon">コネクション</param>
    ''' <param name="ArgSqltrans">トランザクション</param>
    Public Sub CsvImportFusen(ByVal ArgTxtFLPath As String, _
                              ByVal ArgTableName As String, _
                              ByVal ArgJimushoID As String, _
                              ByVal ArgMotoNaibuID() As String, _
                              ByVal ArgUpdateNaibuID() As String, _
                              ByVal ArgFusenDT As DataTable, _
                              ByVal ArgSNoDS As DataSet, _
                              ByVal ArgSqlCon As SqlConnection, _
                              ByVal ArgSqltrans As SqlTransaction)

        ' CsvImportFusen brings back fusen rows for slips that CsvImportSwk imported. It stages
        ' the file, keeps only rows whose serial appears in ArgSNoDS, and renumbers them. It then
        ' merges them into a copy of ArgFusenDT (or an empty table of the staged layout), renames
        ' internal IDs, and inserts the result. Staged rows whose serial has no mapping are
        ' dropped.
        Dim sbSql As New StringBuilder              'SQL文字列格納
        Dim sbUpdate As New StringBuilder           'SQL文字列格納
        Dim sbFields As New StringBuilder           'SQL文字列格納
        Dim sbValues As New StringBuilder           'SQL文字列格納
        Dim ds As DataSet
        Dim dtrMoto As DataRow
        Dim dtrSaki() As DataRow
        Dim dtrFusen() As DataRow
        Dim dtrFusentmp As DataRow
        Dim dtFusen As DataTable
        Dim i As Integer
        Dim ncl() As String            'Inport先テーブルのフィールド名格納
        Dim cmd As SqlCommand
        Dim Param As DacBase.ParameterCollection
        Dim DS1 As DataSet

        ' Parameterチェック
        If ArgSqlCon Is Nothing Or ArgSqltrans Is Nothing Then
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If


        Try
            cmd = ArgSqlCon.CreateCommand()
            cmd.Transaction = ArgSqltrans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            '-- テンポラリーテーブル作成
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("SELECT TOP 0 * INTO ")
            sbSql.Append(BackupTableName)
            sbSql.Append(" FROM ")
            sbSql.Append(ArgTableName)
            cmd.CommandText = sbSql.ToString
            cmd.ExecuteNonQuery()

            '-- データ流し込み
            BulkInsert(cmd, BackupTableName, ArgTxtFLPath)

            'Inport先テーブルのフィールド名をncl変数に格納
            ncl = GetNotTimeStampFields(ArgTableName, ArgSqlCon, ArgSqltrans)
            Param = Nothing
            Param = New DacBase.ParameterCollection
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("SELECT * FROM ")
            sbSql.Append(BackupTableName)
            If ArgSqlCon Is Nothing Then
                ds = Me.ExecSelect(sbSql.ToString, Param, AddressOf BackupTempDataSet)
            Else
                ds = Me.ExecSelect(ArgSqlCon, ArgSqltrans, sbSql.ToString, Param, AddressOf BackupTempDataSet)
            End If

            ' Working on a copy or a clone leaves the caller's table as it is and gives a table
            ' that is not yet in any DataSet.
            If ArgFusenDT Is Nothing Then
                dtFusen = ds.Tables(0).Clone
            Else
                dtFusen = ArgFusenDT.Copy
            End If


            For Each dtrMoto In ds.Tables(0).Select
                ' MotoSNo is a string column, so the serial is compared as quoted text.
                dtrSaki = ArgSNoDS.Tables(0).Select("MotoSNo = '" & dtrMoto("SerialNumber") & "'")
                If Not dtrSaki Is Nothing AndAlso dtrSaki.Length > 0 Then

                    If Not ArgFusenDT Is Nothing Then
                        dtrFusen = ArgFusenDT.Select("SerialNumber = " & dtrSaki(0)("SakiSNo"))
                        If Not dtrFusen Is Nothing AndAlso dtrFusen.Length > 0 Then
                            'BackuptempdataSetの中にFusenDTのRowを検索して、Rowがある場合は、Rowを削除する。
                            For Each dtrFusentmp In dtrFusen
                                dtFusen.Rows.Remove(dtrFusentmp)
                            Next
                        End If
                    End If

                    '-- 背番号の更新 --
                    dtrMoto("SerialNumber") = dtrSaki(0)("SakiSNo")
                    dtFusen.ImportRow(dtrMoto)
                End If
            Next

            'SQL作成
            sbFields.Remove(0, sbFields.Length)
            sbValues.Remove(0, sbValues.Length)
            For i = 0 To ncl.Length - 1
                If Trim(sbFields.ToString).Length = 0 Then
                    sbFields.Append("(")
                    sbValues.Append(" VALUES(@")
                Else
                    sbFields.Append(",")
                    sbValues.Append(",@")
                End If
                sbFields.Append(ncl(i))
                sbValues.Append(ncl(i))
            Next

            ' A row whose NaibuID equals an entry of ArgMotoNaibuID takes the target ID at the
            ' same index; both arrays must be non-empty for any rename.
            For Each dtrMoto In dtFusen.Rows
                If Not ArgMotoNaibuID Is Nothing AndAlso ArgMotoNaibuID.Length > 0 And _
                        Not ArgUpdateNaibuID Is Nothing AndAlso ArgUpdateNaibuID.Length > 0 Then

                    '内部IDの更新を行う

                    '-- 内部IDの更新 --
                    For j As Integer = 0 To ArgUpdateNaibuID.Length - 1
                        If dtrMoto("NaibuID") = ArgMotoNaibuID(j) Then
                            dtrMoto("NaibuID") = ArgUpdateNaibuID(j)
                            Exit For
                        End If
                    Next
                End If

            Next

            ' A DataTable can belong to only one DataSet. dtFusen came from Copy or Clone and has
            ' none, so it can be added here for ExecInsert.
            DS1 = New DataSet
            DS1.Tables.Add(dtFusen)

            MyBase.ExecInsert(DS1, dtFusen.TableName, ArgTableName, ArgSqlCon, ArgSqltrans)

            cmd.CommandText = "drop table #Backup_Temp"
            cmd.ExecuteNonQuery()

        Catch e As Pap05DBException
            Throw New Pap05DBException(e.Message & "[" & ArgTableName & "]", e)
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。" & "[" & ArgTableName & "]", e)
        Finally
            sbUpdate = Nothing
            sbSql = Nothing
            sbFields = Nothing
            sbValues = Nothing
            ds = Nothing
            dtrMoto = Nothing
            Param = Nothing
            DS1 = Nothing
            dtFusen = Nothing
            dtrFusentmp = Nothing
            dtrSaki = Nothing
            dtrFusen = Nothing

            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "RestoreFusen"
    ''' <summary>
    ''' Re-inserts every non-empty table of ArgFusenDS into the database table named by that
    ''' DataTable's TableName, with one parameterised INSERT per row. Each DataTable must hold every
    ''' non-timestamp column of its database table. LastUpdateTime is replaced with the current
    ''' time.
    ''' </summary>
    Public Sub RestoreFusen(ByVal ArgJimushoID As String, _
                            ByVal ArgFusenDS As DataSet, _
                            ByVal ArgSqlCon As SqlConnection, _
                            ByVal ArgSqltrans As SqlTransaction)

        Const mcSUBNAME As String = "付箋復元"
        Dim sbSql As New StringBuilder
        Dim sbFields As New StringBuilder
        Dim sbValues As New StringBuilder
        Dim dtr As DataRow
        Dim TableName As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        Const mcSEP As String = vbCrLf
        Dim Param As New DacBase.ParameterCollection

        ' Parameterチェック
        If ArgSqlCon Is Nothing Or ArgSqltrans Is Nothing Then
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If


        Try
            For i = 0 To ArgFusenDS.Tables.Count - 1
                ' The bracketed name appears only in the error messages below.
                TableName = String.Format("[{0}]", ArgFusenDS.Tables(i).TableName)

                If ArgFusenDS.Tables(i).Rows.Count > 0 Then
                    sbFields.Remove(0, sbFields.Length)
                    sbValues.Remove(0, sbValues.Length)
                    'DBのColmn名取得
                    Dim ncl() As String
                    ncl = GetNotTimeStampFields(ArgFusenDS.Tables(i).TableName, ArgSqlCon, ArgSqltrans)
                    'ncl配列数分SQL文を追加
                    For j = 0 To ncl.Length - 1
                        ' Builds "(A,B" and " VALUES(@A,@B"; the closing parentheses are added
                        ' when the statement is assembled, giving "INSERT INTO T(A,B)
                        ' VALUES(@A,@B)".
                        If Trim(sbFields.ToString).Length = 0 Then
                            sbFields.Append("(")
                            sbValues.Append(" VALUES(@")
                        Else
                            sbFields.Append(",")
                            sbValues.Append(",@")
                        End If
                        sbFields.Append(ncl(j))
                        sbValues.Append(ncl(j))
                    Next

                    For Each dtr In ArgFusenDS.Tables(i).Rows
                        Param = Nothing
                        Param = New DacBase.ParameterCollection
                        For j = 0 To ncl.Length - 1
                            ' Column names are compared after trimming and upper-casing, so
                            ' LastUpdateTime in any casing gets the current time.
                            Select Case Trim(UCase(ncl(j)))
                                Case "LASTUPDATETIME"
                                    Param.Add("@" & ncl(j), Now())
                                Case Else
                                    Param.Add("@" & ncl(j), dtr(ncl(j)))
                            End Select
                        Next

                        sbSql.Remove(0, sbSql.Length)
                        sbSql.Append("INSERT INTO ")
                        sbSql.Append(ArgFusenDS.Tables(i).TableName)
                        sbSql.Append(sbFields.ToString)
                        sbSql.Append(")")
                        sbSql.Append(sbValues.ToString)
                        sbSql.Append(")")
                        ExecUpdate(ArgSqlCon, ArgSqltrans, sbSql.ToString, Param)
                    Next

                End If

            Next
            Exit Sub

        Catch e As Pap05DBException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。" & TableName, e)
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。" & TableName, e)
        Finally
            sbSql = Nothing
            sbFields = Nothing
            sbValues = Nothing
            Param = Nothing
            dtr = Nothing
        End Try

    End Sub
#End Region

#Region "CsvImportKmn"
    ''' <summary>
    ''' CsvImportKmnメソッド
    ''' </summary>
    ''' <param name="tableName">カーソル上のデータ</param>
    ''' <param name="jimushoID">顧問先の事務所ID</param>
    ''' <param name="naibuID">顧問先のNaibuID</param>
    ''' <param name="updateNaibuID">更新後の内部ID</param>
    ''' <param name="fileName">物理ファイル名</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <remarks>CSV形式のデータをインポートします。</remarks>
    Public Sub CsvImportKmn(ByVal tableName As String, _
                            ByVal jimushoID As String, _
                            ByVal naibuID() As String, _
                            ByVal updateNaibuID() As String, _
                            ByVal fileName As String, _
                            ByVal con As SqlConnection, _
                            ByVal trans As SqlTransaction)
        ' CsvImportKmn stages a backup file only to update a fixed set of columns on existing
        ' target rows: KazeiKbn, JigyobunruiKbn, the Jigyo columns, the Shohizei columns,
        ' ShirekojoAnbunKbn, JunzuruWariai, LastUpdateUserID and LastUpdateTime. It inserts
        ' nothing, so a backup row with no matching target row has no effect. Without both ID
        ' arrays the file is loaded and dropped with no change to the target.
        Dim cmd As SqlCommand
        Dim sqlParam As New SqlParameter
        Dim sbSql As New StringBuilder

        ' Parameterチェック
        If con Is Nothing Or trans Is Nothing Then
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If


        Try

            cmd = con.CreateCommand()
            cmd.Transaction = trans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            ' A .DIF file with the data file's directory and base name can hold one column
            ' definition per line. CsvExport writes such a file beside its export of the client
            ' information table, so the staging table follows the exporting database's layout
            ' rather than the target's.
            Dim difFile As String = Path.Combine( _
                Path.GetDirectoryName(fileName), _
                Path.GetFileNameWithoutExtension(fileName) & ".DIF")
            If File.Exists(difFile) Then
                Using reader As New StreamReader(difFile, Encoding.UTF8)
                    Dim columnDefinitions As String = reader.ReadToEnd
                    ' Every non-blank line must contain an optional comma, a column name, a type,
                    ' an optional (n) or (p,s) size where n may be negative, an optional collate
                    ' clause, and NULL or NOT NULL. Example: ",Amount decimal (5,2)   null"
                    ' passes; any other line aborts the import.
                    For Each line As String In columnDefinitions.Split(New String() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        If Trim(line).Length = 0 Then
                            Continue For
                        End If
                        If Not Regex.IsMatch(line, _
                            "^\s*,?\s*\w+\s+\w+(\s*\(\s*-?\d+(\s*,\s*\d+)?\s*\))?\s+(collate\s+\w+\s+)?(not\s+)?null\s*$", _
                            RegexOptions.IgnoreCase) Then
                            Throw New InvalidDataException("列定義ファイルの形式が正しくありません。")
                        End If
                    Next
                    ' The file text as read, including its line breaks, becomes the column list of
                    ' CREATE TABLE #Backup_Temp.
                    sbSql.AppendFormat("CREATE TABLE {0} (", BackupTableName)
                    sbSql.Append(columnDefinitions)
                    sbSql.Append(");")
                    reader.Close()
                End Using
            Else
                ' Without a .DIF file the staging table copies the target's columns.
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("SELECT TOP 0 * INTO ")
                sbSql.Append(BackupTableName)
                sbSql.Append(" FROM ")
                sbSql.Append(tableName)
            End If
            cmd.CommandText = sbSql.ToString
            cmd.ExecuteNonQuery()

            BulkInsert(cmd, BackupTableName, fileName)

            '内部IDの指定がある場合
            If Not naibuID Is Nothing AndAlso naibuID.Length > 0 And _
                Not updateNaibuID Is Nothing AndAlso updateNaibuID.Length > 0 Then
                Dim dtr As DataRow
                Dim TmpDS As DataSet
                Dim Param As DacBase.ParameterCollection = Nothing

                '-- 元データ取得 --
                Param = New DacBase.ParameterCollection
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("SELECT JimushoID, NaibuID, KazeiKbn, JigyobunruiKbn, JigyoKbn1, JigyoKbn2, JigyoKbn3, JigyoKbn4, JigyoKbn5, JigyoKbn6,")
                sbSql.Append("JigyoName1, JigyoName2, JigyoName3, JigyoName4, JigyoName5, JigyoName6, ShohizeiShoriHoho, ShirekojoAnbunKbn, ")
                sbSql.Append("ShohizeigakuHasuShori, JunzuruWariai, LastUpdateUserID FROM ")
                sbSql.Append(BackupTableName)

                If con Is Nothing Then
                    TmpDS = Me.ExecSelect(sbSql.ToString, Param, AddressOf BackupTempDataSet)
                Else
                    TmpDS = Me.ExecSelect(con, trans, sbSql.ToString, Param, AddressOf BackupTempDataSet)
                End If

                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("UPDATE ")
                sbSql.Append(tableName)
                sbSql.Append(" SET ")
                sbSql.Append("KazeiKbn=@KazeiKbn, ")
                sbSql.Append("JigyobunruiKbn=@JigyobunruiKbn, ")
                sbSql.Append("JigyoKbn1=@JigyoKbn1, ")
                sbSql.Append("JigyoKbn2=@JigyoKbn2, ")
                sbSql.Append("JigyoKbn3=@JigyoKbn3, ")
                sbSql.Append("JigyoKbn4=@JigyoKbn4, ")
                sbSql.Append("JigyoKbn5=@JigyoKbn5, ")
                sbSql.Append("JigyoKbn6=@JigyoKbn6, ")
                sbSql.Append("JigyoName1=@JigyoName1, ")
                sbSql.Append("JigyoName2=@JigyoName2, ")
                sbSql.Append("JigyoName3=@JigyoName3, ")
                sbSql.Append("JigyoName4=@JigyoName4, ")
                sbSql.Append("JigyoName5=@JigyoName5, ")
                sbSql.Append("JigyoName6=@JigyoName6, ")
                sbSql.Append("ShohizeiShoriHoho=@ShohizeiShoriHoho, ")
                sbSql.Append("ShirekojoAnbunKbn=@ShirekojoAnbunKbn, ")
                sbSql.Append("ShohizeigakuHasuShori=@ShohizeigakuHasuShori, ")
                sbSql.Append("JunzuruWariai=@JunzuruWariai, ")
                sbSql.Append("LastUpdateUserID=@LastUpdateUserID, ")
                sbSql.Append("LastUpdateTime=@LastUpdateTime")
                sbSql.Append(" WHERE JimushoID=@JimushoID AND ")
                sbSql.Append("NaibuID=@NaibuID")

                ' The backup row's NaibuID is swapped for the target ID at the matching index.
                ' JimushoID is taken from the backup row, so target rows are updated only when
                ' they carry that same office ID.
                For Each dtr In TmpDS.Tables(0).Rows

                    '新しい内部IDの取得
                    For k As Integer = 0 To updateNaibuID.Length - 1
                        If dtr("NaibuID") = naibuID(k) Then
                            dtr("NaibuID") = updateNaibuID(k)
                            Exit For
                        End If
                    Next

                    Param = Nothing
                    Param = New DacBase.ParameterCollection
                    Param.Add("@JimushoID", dtr("JimushoID"))
                    Param.Add("@NaibuID", dtr("NaibuID"))
                    Param.Add("@KazeiKbn", dtr("KazeiKbn"))
                    Param.Add("@JigyobunruiKbn", dtr("JigyobunruiKbn"))
                    Param.Add("@JigyoKbn1", dtr("JigyoKbn1"))
                    Param.Add("@JigyoKbn2", dtr("JigyoKbn2"))
                    Param.Add("@JigyoKbn3", dtr("JigyoKbn3"))
                    Param.Add("@JigyoKbn4", dtr("JigyoKbn4"))
                    Param.Add("@JigyoKbn5", dtr("JigyoKbn5"))
                    Param.Add("@JigyoKbn6", dtr("JigyoKbn6"))
                    Param.Add("@JigyoName1", dtr("JigyoName1"))
                    Param.Add("@JigyoName2", dtr("JigyoName2"))
                    Param.Add("@JigyoName3", dtr("JigyoName3"))
                    Param.Add("@JigyoName4", dtr("JigyoName4"))
                    Param.Add("@JigyoName5", dtr("JigyoName5"))
                    Param.Add("@JigyoName6", dtr("JigyoName6"))
                    Param.Add("@ShohizeiShoriHoho", dtr("ShohizeiShoriHoho"))
                    Param.Add("@ShirekojoAnbunKbn", dtr("ShirekojoAnbunKbn"))
                    Param.Add("@ShohizeigakuHasuShori", dtr("ShohizeigakuHasuShori"))
                    Param.Add("@JunzuruWariai", dtr("JunzuruWariai"))
                    Param.Add("@LastUpdateUserID", dtr("LastUpdateUserID"))
                    ' LastUpdateTime is set to the current time rather than to the backup's value.
                    Param.Add("@LastUpdateTime", Now())

                    ExecUpdate(con, trans, sbSql.ToString, Param)
                Next
            End If

            ' The staging table is dropped only after the updates, since its rows were already
            ' read into TmpDS.
            cmd.CommandText = "drop table #Backup_Temp"
            cmd.ExecuteNonQuery()

        Catch e As Pap05DBException
            Throw e
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
        Finally
            sqlParam = Nothing
            sbSql = Nothing
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "CsvImportMyNumberメソッド"
    ''' <summary>
    ''' CsvImportMyNumberメソッド
    ''' </summary>
    ''' <param name="userContext">ユーザーコンテキスト</param>
    ''' <param name="tableName">カーソル上のデータ</param>
    ''' <param name="komonsakiID">顧問先ID</param>
    ''' <param name="txtFilePath">物理ファイル名</param>
    ''' <param name="isDataKbnAri">データ復元処理区分</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <remarks>CSV形式のデータをインポートします。</remarks>
    Public Sub CsvImportMyNumber(ByVal userContext As UserContextData, _
                            ByVal tableName As String, _
                            ByVal komonsakiID As String, _
                            ByVal txtFilePath As String, _
                            ByVal isDataKbnAri As Boolean, _
                            ByVal con As SqlConnection, _
                            ByVal trans As SqlTransaction)
        ' CsvImportMyNumber restores one number-related table for one client ID. It deletes
        ' existing rows, stages the file and inserts the staged rows. During a restore, the two
        ' number tables get freshly issued NumberIDs through the mapping kept in the instance
        ' fields, and their deletions are narrowed to what the backup replaces.
        Dim cmd As SqlCommand
        Dim sqlParam As New SqlParameter
        Dim sbSql As New StringBuilder
        Dim sbSql2 As New StringBuilder

        Try

            ' During a restore the numbering list table is not imported at all.
            If isDataKbnAri Then
                '共通採番リストは必要ない
                If tableName.ToUpper = "M_CMMNUMBERSAIBANLIST" Then
                    Return
                End If
            End If

            cmd = con.CreateCommand()
            cmd.Connection = con
            cmd.Transaction = trans
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            sbSql.Remove(0, sbSql.Length)
            '共通情報、共通基本情報のデータ復元あり以外では顧問先ID、事務所IDに該当する情報をすべて削除
            If Not ((tableName.ToUpper = "M_CMMNUMBERINFO" OrElse _
                     tableName.ToUpper = "M_CMMNUMBERBASICINFO") AndAlso isDataKbnAri) Then
                '顧問先対象のデータを消去
                Dim delParams As New DacBase.ParameterCollection
                delParams.Add("@JimushoID", userContext.JimushoID)
                delParams.Add("@KomonsakiID", komonsakiID)
                ExecDelete(con, trans, "DELETE FROM " & tableName & _
                           " WHERE JimushoID = @JimushoID AND KomonsakiID = @KomonsakiID", delParams)
            End If
            ' Staging and the bulk load run as one batch on cmd, which shares the caller's
            ' connection and transaction.
            sbSql.Append("SELECT TOP 0 * INTO #Backup_Temp FROM " & tableName & ";")
            sbSql.Append(" BULK INSERT #Backup_Temp")
            sbSql.Append(" FROM '" & txtFilePath & "'")
            sbSql.Append(" WITH (DATAFILETYPE = 'native');")
            cmd.CommandText = sbSql.ToString()
            cmd.ExecuteNonQuery()


            Dim sqlParams As New DacBase.ParameterCollection
            If isDataKbnAri Then

                If tableName.ToUpper = "M_CMMNUMBERINFO" OrElse _
                  tableName.ToUpper = "M_CMMNUMBERBASICINFO" Then
                    ' The mapping is built only while the old-ID list is empty, so the first
                    ' number table processed on this instance builds it and the next one reuses
                    ' it.
                    If Me.mAryOldNumberID.Count = 0 Then
                        '顧問先のナンバーリングを作成する
                        Dim komonsaki As String

                        Dim cbMyNumberSaiban As New MyNumberSaibanDac
                        Dim dtrku As DataRow
                        ' The context's client ID is switched to komonsakiID while new numbers are
                        ' requested, and set back afterwards.
                        komonsaki = userContext.Komonsaki.KomonsakiID
                        userContext.Komonsaki.KomonsakiID = komonsakiID

                        sbSql.Remove(0, sbSql.Length)
                        sbSql.Append("SELECT * FROM #Backup_Temp")
                        Dim ds As DataSet = Me.ExecSelect(con, trans, sbSql.ToString, sqlParams, AddressOf BackupTempDataSet)
                        ' One new number is requested for each staged row and paired by position
                        ' with that row's old NumberID.
                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            dtrku = ds.Tables(0).Rows(i)
                            Me.mAryOldNumberID.Add(NullReplace.NInt(dtrku("NumberID")))
                            Me.mAryNewNumberID.Add(cbMyNumberSaiban.GetNumber(userContext, con, trans))
                            dtrku = Nothing
                        Next

                        ' When an old ID equals a new ID at position j, the new IDs from j onward
                        ' shift one place left and the last slot gets a fresh number. Example: old
                        ' {3,4} with new {4,5} would let the sequential updates turn 3 into 4 and
                        ' then both rows into 5. After the shift, new becomes {5,N} with N freshly
                        ' issued, giving 3→5 and 4→N.
                        For i As Integer = 0 To Me.mAryOldNumberID.Count - 1
                            For j As Integer = 0 To Me.mAryNewNumberID.Count - 1
                                If Me.mAryOldNumberID.Item(i) = Me.mAryNewNumberID.Item(j) Then
                                    If j = Me.mAryNewNumberID.Count - 1 Then
                                        Me.mAryNewNumberID.Item(j) = cbMyNumberSaiban.GetNumber(userContext, con, trans)
                                    Else
                                        For k As Integer = j To Me.mAryNewNumberID.Count - 1
                                            If k = Me.mAryNewNumberID.Count - 1 Then
                                                Me.mAryNewNumberID.Item(k) = cbMyNumberSaiban.GetNumber(userContext, con, trans)
                                            Else
                                                Me.mAryNewNumberID.Item(k) = Me.mAryNewNumberID.Item(k + 1)
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        Next
                        userContext.Komonsaki.KomonsakiID = komonsaki
                    End If

                    'Backup_TempのNumberIDを変更する
                    For i As Integer = 0 To Me.mAryOldNumberID.Count - 1
                        sbSql.Remove(0, sbSql.Length)
                        sbSql.Append("UPDATE #Backup_Temp SET NumberID = @NewNumberID ")
                        sbSql.Append("WHERE JimushoID = @JimushoID ")
                        sbSql.Append("AND KomonsakiID = @KomonsakiID ")
                        sbSql.Append("AND NumberID = @OldNumberID ")
                        sqlParams = Nothing
                        sqlParams = New DacBase.ParameterCollection
                        sqlParams.Add("@JimushoID", userContext.JimushoID)
                        sqlParams.Add("@KomonsakiID", komonsakiID)
                        sqlParams.Add("@OldNumberID", Me.mAryOldNumberID.Item(i))
                        sqlParams.Add("@NewNumberID", Me.mAryNewNumberID.Item(i))
                        '顧問先のデータを登録する
                        ExecUpdate(con, trans, sbSql.ToString, sqlParams)
                    Next

                    ' The info table also refers to numbers through JugyoinNumberID, which is
                    ' remapped with the same pairs.
                    If tableName.ToUpper = "M_CMMNUMBERINFO" Then
                        'Backup_TempのJugyoinNumberIDを変更する
                        For i As Integer = 0 To Me.mAryOldNumberID.Count - 1
                            sbSql.Remove(0, sbSql.Length)
                            sbSql.Append("UPDATE #Backup_Temp SET JugyoinNumberID = @NewNumberID ")
                            sbSql.Append("WHERE JimushoID = @JimushoID ")
                            sbSql.Append("AND KomonsakiID = @KomonsakiID ")
                            sbSql.Append("AND JugyoinNumberID = @OldNumberID ")
                            sqlParams = Nothing
                            sqlParams = New DacBase.ParameterCollection
                            sqlParams.Add("@JimushoID", userContext.JimushoID)
                            sqlParams.Add("@KomonsakiID", komonsakiID)
                            sqlParams.Add("@OldNumberID", Me.mAryOldNumberID.Item(i))
                            sqlParams.Add("@NewNumberID", Me.mAryNewNumberID.Item(i))
                            '顧問先のデータを登録する
                            ExecUpdate(con, trans, sbSql.ToString, sqlParams)
                        Next
                    End If
                End If
            End If

            ' Restoring the info table replaces only the processing categories present in the
            ' backup. Their NumberShoriID values are collected, the NumberIDs currently stored for
            ' them are kept in m_NumberDS, and those rows are deleted before the staged rows go
            ' in.
            If tableName.ToUpper = "M_CMMNUMBERINFO" AndAlso isDataKbnAri Then
                'データ復元ありで、共通情報の場合
                '数字データを消去する前に数字データの処理区分を取得する
                Dim ds As DataSet
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("select NumberShoriID from #Backup_Temp")
                sbSql.Append(" where JimushoID = @JimushoID")
                sbSql.Append(" and KomonsakiID = @KomonsakiID")
                sbSql.Append(" group by NumberShoriID")
                sqlParams = Nothing
                sqlParams = New DacBase.ParameterCollection
                sqlParams.Add("@JimushoID", userContext.JimushoID)
                sqlParams.Add("@KomonsakiID", komonsakiID)
                ds = Me.ExecSelect(con, trans, sbSql.ToString, sqlParams, AddressOf BackupTempDataSet)

                If ds.Tables(0).Rows.Count > 0 Then
                    sbSql2.Remove(0, sbSql2.Length)
                    For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        If i > 0 Then
                            sbSql2.Append(",")
                            mNumberShoriID &= ","
                        End If
                        ' Builds a quoted IN list such as 'A','B' and appends the same values,
                        ' comma-joined, to mNumberShoriID.
                        sbSql2.Append("'" & NullReplace.NStr(ds.Tables(0).Rows(i)("NumberShoriID")) & "'")
                        mNumberShoriID &= NullReplace.NStr(ds.Tables(0).Rows(i)("NumberShoriID"))
                    Next
                End If
                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("select NumberID from " & tableName)
                sbSql.Append(" where JimushoID = @JimushoID")
                sbSql.Append(" and KomonsakiID = @KomonsakiID")
                sbSql.Append(" and NumberShoriID in (")
                sbSql.Append(sbSql2.ToString & ")")

                ' The same @JimushoID and @KomonsakiID collection serves both this select and the
                ' delete below.
                m_NumberDS = Me.ExecSelect(con, trans, sbSql.ToString, sqlParams, AddressOf GetDS)

                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("delete " & tableName)
                sbSql.Append(" where JimushoID = @JimushoID")
                sbSql.Append(" and KomonsakiID = @KomonsakiID")
                sbSql.Append(" and NumberShoriID in (")
                sbSql.Append(sbSql2.ToString & ")")
                ExecDelete(con, trans, sbSql.ToString, sqlParams)


            ElseIf tableName.ToUpper = "M_CMMNUMBERBASICINFO" Then
                ' Basic-info rows whose NumberID belonged to the deleted info rows are removed.
                ' Example: m_NumberDS holding 7 and 9 gives "NumberID in (7,9)". Nothing is
                ' deleted here unless the info table was processed earlier on this instance.
                If isDataKbnAri AndAlso Not m_NumberDS Is Nothing AndAlso m_NumberDS.Tables(0).Rows.Count > 0 Then
                    Dim numberIDStr As String = ""
                    For i As Integer = 0 To m_NumberDS.Tables(0).Rows.Count - 1
                        Dim dtrku As DataRow
                        dtrku = m_NumberDS.Tables(0).Rows(i)
                        If i > 0 Then numberIDStr &= ","
                        numberIDStr &= NullReplace.NInt(dtrku("NumberID"))
                        dtrku = Nothing
                    Next
                    '共通採番情報を消去する
                    sbSql.Remove(0, sbSql.Length)
                    sbSql.Append("delete " & tableName)
                    sbSql.Append(" where JimushoID = @JimushoID")
                    sbSql.Append(" and KomonsakiID = @KomonsakiID")
                    sbSql.Append(" and NumberID in (")
                    sbSql.Append(numberIDStr & ")")
                    sqlParams = Nothing
                    sqlParams = New DacBase.ParameterCollection
                    sqlParams.Add("@JimushoID", userContext.JimushoID)
                    sqlParams.Add("@KomonsakiID", komonsakiID)
                    ExecDelete(con, trans, sbSql.ToString, sqlParams)
                End If
            End If

            ' Every non-timestamp column is copied from staging to the target, in the same order
            ' on both sides.
            Dim sNoCol() As String
            sNoCol = GetNotTimeStampFields(tableName, con, trans)
            sbSql2.Remove(0, sbSql2.Length)
            For i As Integer = 0 To sNoCol.Length - 1
                If i > 0 Then
                    sbSql2.Append(",")
                End If
                sbSql2.Append(sNoCol(i))
            Next

            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("insert into " & tableName & " (")
            sbSql.Append(sbSql2.ToString & ") select ")
            sbSql.Append(sbSql2.ToString & " from #Backup_Temp")
            cmd.CommandText = sbSql.ToString
            cmd.ExecuteNonQuery()

            cmd.CommandText = "drop table #Backup_Temp"
            cmd.ExecuteNonQuery()

        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
        Finally
            sbSql = Nothing
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' UpdateSwkHojoBumon rewrites Hojo and Bumon internal IDs on slips already stored in
    ''' M_ZaiShiwakeDenpyo. For each internal ID it reads the slips in range and looks up new IDs
    ''' for each slip in ArgHJDS and ArgBMDS. It then sends one UPDATE per slip, batched into one
    ''' ExecUpdate call per internal ID.
    ''' </summary>
    Public Sub UpdateSwkHojoBumon(ByVal ArgJimushoID As String, _
                                  ByVal ArgNaibuID() As String, _
                                  ByVal ArgHJDS As DataSet, _
                                  ByVal ArgBMDS As DataSet, _
                                  ByVal ArgSwkTsukiRange As String, _
                                  ByVal ArgSqlCon As SqlConnection, _
                                  ByVal ArgSqlTrans As SqlTransaction)

        Dim sbSql As New StringBuilder           'SQL文字列格納
        Dim sbUpdate As New StringBuilder        'SQL文字列格納
        Dim strCriterions As String
        Dim dtrFind() As DataRow
        Dim paramWKMax As DacBase.ParameterCollection
        '--科目
        Dim KamokuNaibuIDF() As String = {"KariKamokuNaibuID", "KashiKamokuNaibuID"}
        '--補助
        Dim HojoNaibuIDF() As String = {"KariHojoNaibuID", "KashiHojoNaibuID"}
        '--部門
        Dim BumonNaibuIDF() As String = {"KariBumonNaibuID", "KashiBumonNaibuID"}

        If ArgSqlCon Is Nothing Or ArgSqlTrans Is Nothing Then
            Throw New Pap05ArgumentException("コネクションまたはトランザクションが指定されていません。")
        End If

        Try
            For Each item In ArgNaibuID
                paramWKMax = Nothing
                paramWKMax = New DacBase.ParameterCollection
                paramWKMax.Add("@JimushoID", ArgJimushoID)

                sbSql.Remove(0, sbSql.Length)
                sbSql.Append("SELECT * FROM M_ZaiShiwakeDenpyo WHERE JimushoID = @JimushoID")
                sbSql.Append(" AND NaibuID = ")
                sbSql.Append(item)
                ' ArgSwkTsukiRange is appended verbatim, so it must start with " AND", as the
                ' result of SetSwkTsukiRange does.
                sbSql.Append(ArgSwkTsukiRange)

                Dim ds As DataSet
                If ArgSqlCon Is Nothing Then
                    ds = Me.ExecSelect(sbSql.ToString, paramWKMax, AddressOf BackupTempDataSet)
                Else
                    ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, paramWKMax, AddressOf BackupTempDataSet)
                End If
                sbSql.Remove(0, sbSql.Length)
                For Each dtr As DataRow In ds.Tables(0).Rows
                    sbUpdate.Remove(0, sbUpdate.Length)
                    ' A Hojo ID is matched together with the kamoku ID at the same index (Kari
                    ' with Kari, Kashi with Kashi), and only when the Hojo ID is non-zero. A hit
                    ' appends ",KariHojoNaibuID = <NewHJNaibuID>" to the SET list.
                    If Not ArgHJDS Is Nothing AndAlso ArgHJDS.Tables(0).Select.Length > 0 Then
                        For i As Integer = 0 To HojoNaibuIDF.Length - 1
                            If NullReplace.NInt(dtr(HojoNaibuIDF(i))) <> 0 Then
                                dtrFind = Nothing
                                strCriterions = " KJNaibuID = '" & NullReplace.NStr(dtr(KamokuNaibuIDF(i))) & "' AND HJNaibuID = '" & NullReplace.NStr(dtr(HojoNaibuIDF(i))) & "'"
                                dtrFind = ArgHJDS.Tables(0).Select(strCriterions)
                                If Not dtrFind Is Nothing AndAlso dtrFind.Length > 0 Then
                                    sbUpdate.Append(",")
                                    sbUpdate.Append(HojoNaibuIDF(i))
                                    sbUpdate.Append(" = ")
                                    sbUpdate.Append(dtrFind(0)("NewHJNaibuID"))
                                End If
                            End If
                        Next
                    End If
                    ' Bumon IDs are matched on their own and only when non-empty, appending for
                    ' example ",KashiBumonNaibuID = <NewBMNaibuID>".
                    If Not ArgBMDS Is Nothing AndAlso ArgBMDS.Tables(0).Select.Length > 0 Then
                        For i As Integer = 0 To HojoNaibuIDF.Length - 1
                            If NullReplace.NStr(dtr(BumonNaibuIDF(i))) <> "" Then
                                dtrFind = Nothing
                                strCriterions = " BMNaibuID = '" & NullReplace.NStr(dtr(BumonNaibuIDF(i))) & "'"
                                dtrFind = ArgBMDS.Tables(0).Select(strCriterions)
                                If Not dtrFind Is Nothing AndAlso dtrFind.Length > 0 Then
                                    sbUpdate.Append(",")
                                    sbUpdate.Append(BumonNaibuIDF(i))
                                    sbUpdate.Append(" = ")
                                    sbUpdate.Append(dtrFind(0)("NewBMNaibuID"))
                                End If
                            End If
                        Next
                    End If
                    ' Each slip gets an UPDATE that always sets LastUpdateTime, so a slip with no
                    ' mapped ID still gets a new time; statements are separated by line breaks.
                    ' Example: "UPDATE M_ZaiShiwakeDenpyo SET  LastUpdateTime =
                    ' '<now>',KariHojoNaibuID = 31 WHERE JimushoID = @JimushoID AND NaibuID = 5
                    ' AND SerialNumber = 12".
                    sbSql.Append("UPDATE M_ZaiShiwakeDenpyo SET ")
                    sbSql.Append(" LastUpdateTime = '")
                    sbSql.Append(Now())
                    sbSql.Append("'")
                    sbSql.Append(sbUpdate.ToString)
                    sbSql.Append(" WHERE JimushoID = @JimushoID")
                    sbSql.Append(" AND NaibuID = ")
                    sbSql.Append(item)
                    sbSql.Append(" AND SerialNumber = ")
                    sbSql.Append(NullReplace.NInt(dtr("SerialNumber")))
                    sbSql.AppendLine("")
                Next
                ' The call is skipped when no slip was found for this internal ID.
                If sbSql.Length > 1 Then
                    paramWKMax = Nothing
                    paramWKMax = New DacBase.ParameterCollection()
                    paramWKMax.Add("@JimushoID", ArgJimushoID)

                    ' SQL文の実行

                    ExecUpdate(ArgSqlCon, ArgSqlTrans, sbSql.ToString, paramWKMax)
                End If

            Next
        Catch e As Pap05DBException
            Throw e
        Catch e As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
        Finally
            paramWKMax = Nothing
            sbSql = Nothing
            sbUpdate = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a WHERE fragment starting with " AND" that limits slips by DenpyoDate and KessanKbn.
    ''' With both dates given, the appends join into DenpyoDate &gt;= '&lt;start&gt;' AND DenpyoDate
    ''' &lt;= '&lt;end&gt;', the end part supplying the quote that closes the start literal. Both
    ''' Kbn values "1" select KessanKbn 2. Otherwise "0" selects 0,1 (0,1,2 if either Kbn is "1"),
    ''' "1" selects 1 (1,2 likewise), "2" selects 0,1,2, and any other value adds no KessanKbn
    ''' filter.
    ''' </summary>
    Public Function SetSwkTsukiRange(ByVal ArgZaiChkData As CmmZaimuCheckData) As String

        Dim WhereZAI As New StringBuilder

        WhereZAI.Remove(0, WhereZAI.Length)
        If Trim(ArgZaiChkData.SwkStartNengappi).Length > 0 Then
            WhereZAI.Append(" AND DenpyoDate >= '")
            WhereZAI.Append(Format(CDate(ArgZaiChkData.SwkStartNengappi), "yyyy/MM/dd"))
        End If
        If Trim(ArgZaiChkData.SwkEndNengappi).Length > 0 Then
            WhereZAI.Append("' AND DenpyoDate <= '")
            WhereZAI.Append(Format(CDate(ArgZaiChkData.SwkEndNengappi), "yyyy/MM/dd"))
            WhereZAI.Append("'")
        End If

        If Trim(ArgZaiChkData.SwkStartKbn).Equals("1") And _
           Trim(ArgZaiChkData.SwkEndKbn).Equals("1") Then
            WhereZAI.Append(" AND KessanKbn IN(2) ")
        Else
            Select Case Trim(ArgZaiChkData.KessanKbn)
                Case "0"    '期首
                    If Trim(ArgZaiChkData.SwkStartKbn).Equals("1") OrElse Trim(ArgZaiChkData.SwkEndKbn).Equals("1") Then
                        WhereZAI.Append(" AND KessanKbn IN(0,1,2) ")
                    Else
                        WhereZAI.Append(" AND KessanKbn IN(0,1) ")
                    End If
                Case "1"    '期末
                    If Trim(ArgZaiChkData.SwkStartKbn).Equals("1") OrElse Trim(ArgZaiChkData.SwkEndKbn).Equals("1") Then
                        WhereZAI.Append(" AND KessanKbn IN(1,2) ")
                    Else
                        WhereZAI.Append(" AND KessanKbn IN(1) ")
                    End If
                Case "2"
                    WhereZAI.Append(" AND KessanKbn IN(0,1,2) ")
            End Select
        End If


        Return WhereZAI.ToString()

    End Function

#End Region

#Region "プライベート関数"
    ''' <summary>
    ''' DataSet factory handed to ExecSelect; its single table is named after the staging table, and
    ''' several selects that do not read staging data use it as well.
    ''' </summary>
    Private Function BackupTempDataSet() As DataSet
        Dim ds As New DataSet()
        ds.Tables.Add(BackupTableName)

        Return ds

    End Function


#Region "DeleteKomonData"
    ''' <summary>
    ''' DeleteKomonData removes the current client's rows from each table listed in M_FwkDataList
    ''' with TableAttribute 2, for the subsystems enabled for that client. Tables flagged NendoKbn
    ''' take the client's DataVersion as a suffix. Excluded and absent tables are skipped, as is
    ''' M_ZaiShiwakeKakuteiTsuki. Nothing happens when the client's NaibuID is negative, no
    ''' subsystem is enabled, or the data list is empty.
    ''' </summary>
    Public Sub DeleteKomonData(ByVal ArgUserContext As UserContextData, _
                               ByVal ArgSqlCon As SqlConnection, _
                               ByVal ArgSqlTrans As SqlTransaction, _
                               Optional ByVal ArgDelTable() As String = Nothing, _
                               Optional ByVal ArgSubSysID As String = "", _
                               Optional ByVal ArgOpt3Val As String = "", _
                               Optional ByVal ArgOpt5Val As String = "")

        Dim thisTableName As String
        Dim dtr() As DataRow
        Dim dt1 As DataSet
        Dim DBTablesDS As DataSet
        Dim dtennen, j As Integer
        Dim objKomonsakiUtilLogic As New FwkKomonsakiUtilLogic
        Dim dr As DataRow
        Dim ds As DataSet
        Dim Param As New DacBase.ParameterCollection
        Dim sbSql As New StringBuilder

        Try
            If ArgUserContext.Komonsaki.NaibuID < 0 Then
                Exit Sub
            End If

            'DBのテーブル名称一覧を取得する
            DBTablesDS = Me.GetDBTableList(ArgSqlCon, ArgSqlTrans)

            ds = Nothing

            '-- 顧問先処理区分マスター --
            Dim kbnParam As New DacBase.ParameterCollection
            kbnParam.Add("@JimushoID", ArgUserContext.JimushoID)
            sbSql.Remove(0, sbSql.Length)
            ' Only subsystems flagged SubSystemUseFlg = 1 for this client are used, optionally
            ' narrowed to ArgSubSysID.
            sbSql.Append("SELECT * FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @JimushoID")
            sbSql.Append(" AND NaibuID = ")
            sbSql.Append(ArgUserContext.Komonsaki.NaibuID)
            sbSql.Append(" AND SubSystemUseFlg = 1 ")

            If Trim(ArgSubSysID).Length > 0 Then
                sbSql.Append(" AND SubSystemID = @SubSystemID")
                kbnParam.Add("@SubSystemID", ArgSubSysID)
            End If

            ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, kbnParam, AddressOf CreateKmnShoriKbnDS)

            If ds Is Nothing OrElse ds.Tables(0).Select.Length <= 0 Then
                GoTo FINISH
            End If

            '-- データリストマスター --
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("SELECT * From M_FwkDataList WHERE ")
            sbSql.Append("TableAttribute = 2")

            ' The Option3 and Option5 filters are appended as literals, so they must be valid SQL
            ' values for those columns.
            If Trim(ArgOpt3Val).Length > 0 Then
                sbSql.Append(" AND Option3 = ")
                sbSql.Append(ArgOpt3Val)
            End If

            If Trim(ArgOpt5Val).Length > 0 Then
                sbSql.Append(" AND Option5 = ")
                sbSql.Append(ArgOpt5Val)
            End If

            dt1 = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, Param, AddressOf CreateDataListDS)
            If dt1 Is Nothing OrElse dt1.Tables(0).Select.Length <= 0 Then
                GoTo FINISH
            End If

            For Each dr In ds.Tables(0).Select
                dtennen = NullReplace.NInt(dr("DataVersion"))
                'テーブル名の取得(区分別テーブル)
                If Trim(ArgOpt5Val).Length <= 0 Then
                    ' Without an Option5 filter, each subsystem row picks its own tables; with
                    ' one, every listed table is used for each subsystem row.
                    dtr = dt1.Tables(0).Select("SubSystemID = '" & dr("SubSystemID") & "'")
                Else
                    dtr = dt1.Tables(0).Select()
                End If
                If dtr.Length <= 0 Then
                    Continue For
                End If

                For j = 0 To dtr.Length - 1
                    thisTableName = dtr(j)("TableName")
                    '除外テーブルは飛ばす
                    If ArgDelTable IsNot Nothing AndAlso _
                       ArgDelTable.FirstOrDefault(Function(x) Trim(UCase(x)) = Trim(UCase(thisTableName))) IsNot Nothing Then
                        Continue For
                    End If

                    ' Tables flagged NendoKbn exist per data version: with DataVersion 3 a base
                    ' name T becomes T3, while a version of 0 keeps the base name.
                    If NullReplace.NBool(dtr(j)("NendoKbn")) And dtennen > 0 Then
                        thisTableName &= dtennen.ToString
                    End If

                    'テーブルが存在しない場合、飛ばす
                    If thisTableName = "M_ZaiShiwakeKakuteiTsuki" Then
                        Continue For
                    End If
                    If DBTablesDS.Tables(0).Select("TABLE_NAME = '" & thisTableName & "'").Length <= 0 Then Continue For

                    '顧問先対象のデータを消去
                    Dim delParam As New DacBase.ParameterCollection
                    sbSql.Remove(0, sbSql.Length)
                    sbSql.Append("DELETE FROM ")
                    sbSql.Append(thisTableName)
                    sbSql.Append(" WHERE ")

                    ' JimushoID joins the condition only where the column exists; the NaibuID
                    ' condition is always present.
                    If Me.IsExistField(thisTableName, "JimushoID", ArgSqlCon, ArgSqlTrans) Then
                        sbSql.Append(" JimushoID = @JimushoID AND ")
                        delParam.Add("@JimushoID", ArgUserContext.JimushoID)
                    End If

                    sbSql.Append(" NaibuID = ")
                    sbSql.Append(ArgUserContext.Komonsaki.NaibuID)

                    ExecDelete(ArgSqlCon, ArgSqlTrans, sbSql.ToString, delParam, dtennen)
                Next
            Next

FINISH:

        Catch e As Exception
            Throw e
        Finally
            sbSql = Nothing
        End Try

    End Sub

#End Region

#Region "DeleteSwkData"

    ''' <summary>
    ''' DeleteSwkDataメソッド
    ''' </summary>
    ''' <param name="ArgUserContext">ユーザーコンテキスト</param>
    ''' <param name="ArgSwkStartTsuki">仕訳開始年月</param>
    ''' <param name="ArgSwkEndTsuki">仕訳終了年月</param>
    ''' <param name="ArgSwkStartKbn">仕訳開始期首区分</param>
    ''' <param name="ArgSwkEndKbn">仕訳終了期首区分</param>
    ''' <param name="ArgSwkKessanKbn">期首期中期末区分</param>
    ''' <param name="isZaiVerR04Over">財務会計がR04以降か</param>
    ''' <param name="ArgSqlCon">コネクション</param>
    ''' <param name="ArgSqlTrans">トランザクション</param>
    ''' <remarks>仕訳の削除を行う</remarks>
    Public Function DeleteSwkData(ByVal ArgUserContext As UserContextData, _
                                  ByVal ArgSwkStartTsuki As String, _
                                  ByVal ArgSwkEndTsuki As String, _
                                  ByVal ArgSwkStartKbn As String, _
                                  ByVal ArgSwkEndKbn As String, _
                                  ByVal ArgSwkKessanKbn As String, _
                                  ByVal DataListDS As DataSet, _
                                  ByVal isZaiVerR04Over As Boolean, _
                                  ByVal ArgSqlCon As SqlConnection, _
                                  ByVal ArgSqlTrans As SqlTransaction) As DataSet

        ' DeleteSwkData deletes the client's slips inside the range and, when isZaiVerR04Over is
        ' set, their history rows. For each related table whose Option5 is "2", it returns the
        ' client's rows that belong to slips outside the range. It does not delete anything from
        ' those related tables.
        Dim dtr(), dtch() As DataRow
        Dim dtrku As DataRow
        Dim Param As New DacBase.ParameterCollection
        Dim sbUpdate As New StringBuilder
        Dim sbWhere As New StringBuilder
        Dim DelSwkDS As New DataSet
        Dim dr As DataRow
        Dim ZairiDS As DataSet
        Dim ZairiDS2 As DataSet
        Dim preTable As String
        Dim tbList As New List(Of String)

        ' The related-table list excludes the slip table itself and, when isZaiVerR04Over is set,
        ' M_ZaiHistory, which is cleared by its own statement below.
        For Each item In (From row As DataRow In DataListDS.Tables(0) _
                          Where row.Field(Of String)("Option5") = "2" _
                             AndAlso row.Field(Of String)("TableName").ToUpper <> "M_ZAISHIWAKEDENPYO" _
                             AndAlso Not (isZaiVerR04Over AndAlso row.Field(Of String)("TableName").ToUpper = "M_ZAIHISTORY"))
            tbList.Add(item.Item("TableName"))
        Next

        Try
            ' A negative NaibuID skips all work, and the function then returns Nothing.
            If ArgUserContext.Komonsaki.NaibuID < 0 Then
                GoTo FINISH
            End If

            '指定された仕訳範囲内の仕訳の記録を削除する。
            sbWhere.Append(" WHERE JimushoID = '")
            sbWhere.Append(ArgUserContext.JimushoID)
            sbWhere.Append("' AND NaibuID = ")
            sbWhere.Append(ArgUserContext.Komonsaki.NaibuID)
            If Trim(ArgSwkStartTsuki).Length > 0 Then
                sbWhere.Append(" AND DenpyoDate >= '")
                sbWhere.Append(Format(CDate(ArgSwkStartTsuki), "yyyy/MM/dd"))
            End If
            If Trim(ArgSwkEndTsuki).Length > 0 Then
                sbWhere.Append("' AND DenpyoDate <= '")
                sbWhere.Append(Format(CDate(ArgSwkEndTsuki), "yyyy/MM/dd"))
                sbWhere.Append("'")
            End If

            If Trim(ArgSwkStartKbn).Equals("1") And _
               Trim(ArgSwkEndKbn).Equals("1") Then
                sbWhere.Append(" AND KessanKbn IN(2) ")
            Else
                Select Case Trim(ArgSwkKessanKbn)
                    Case "0"    '期首
                        If Trim(ArgSwkStartKbn).Equals("1") OrElse Trim(ArgSwkEndKbn).Equals("1") Then
                            sbWhere.Append(" AND KessanKbn IN(0,1,2) ")
                        Else
                            sbWhere.Append(" AND KessanKbn IN(0,1) ")
                        End If
                    Case "1"    '期末
                        If Trim(ArgSwkStartKbn).Equals("1") OrElse Trim(ArgSwkEndKbn).Equals("1") Then
                            sbWhere.Append(" AND KessanKbn IN(1,2) ")
                        Else
                            sbWhere.Append(" AND KessanKbn IN(1) ")
                        End If
                    Case "2"
                        sbWhere.Append(" AND KessanKbn IN(0,1,2) ")
                End Select
            End If

            sbUpdate.Remove(0, sbUpdate.Length)
            ' ZairiDS2 holds the serials inside the range; ZairiDS below holds every serial of the
            ' client.
            sbUpdate.Append("SELECT SerialNumber FROM M_ZaiShiwakeDenpyo")
            sbUpdate.Append(sbWhere.ToString)

            If ArgSqlCon Is Nothing Then
                ZairiDS2 = Me.ExecSelect(sbUpdate.ToString, Param, AddressOf GetDS)
            Else
                ZairiDS2 = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbUpdate.ToString, Param, AddressOf GetDS)
            End If

            sbUpdate.Remove(0, sbUpdate.Length)
            sbUpdate.Append("SELECT SerialNumber FROM M_ZaiShiwakeDenpyo WHERE JimushoID = '")
            sbUpdate.Append(ArgUserContext.JimushoID)
            sbUpdate.Append("' AND NaibuID = ")
            sbUpdate.Append(ArgUserContext.Komonsaki.NaibuID)

            If ArgSqlCon Is Nothing Then
                ZairiDS = Me.ExecSelect(sbUpdate.ToString, Param, AddressOf GetDS)
            Else
                ZairiDS = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbUpdate.ToString, Param, AddressOf GetDS)
            End If

            For Each preTable In tbList
                '他テーブルの移送元データを取得
                DelSwkDS.Tables.Add(GetTableDataByNaibuID(preTable, ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, ArgSqlCon, ArgSqlTrans).Tables(preTable).Copy)
                '移送先履歴が存在する場合、仕訳が取得できるデータは削除する
                For Each dtrku In DelSwkDS.Tables(preTable).Select
                    dtr = ZairiDS.Tables(0).Select("SerialNumber = " & dtrku("SerialNumber"))
                    dtch = ZairiDS2.Tables(0).Select("SerialNumber = " & dtrku("SerialNumber"))
                    ' A row stays only if its serial belongs to one of the client's slips and that
                    ' slip is outside the range. Example: all serials {1,2,3} and in-range {2}
                    ' keep rows with 1 and 3 and remove rows with 2 or 4.
                    If dtr Is Nothing OrElse dtr.Length <= 0 OrElse (Not dtch Is Nothing AndAlso dtch.Length > 0) Then
                        DelSwkDS.Tables(preTable).Rows.Remove(dtrku)
                    End If
                Next
            Next

            ' History rows are deleted before the slips because the EXISTS subquery finds them
            ' through the in-range slips it reads from M_ZaiShiwakeDenpyo.
            If isZaiVerR04Over Then
                'R04以降
                'M_ZaiHistoryはM_ZaiShiwakeDenpyoを消し込む際に同一ナンバーの操作履歴を削除する
                sbUpdate.Length = 0
                sbUpdate.Append("DELETE FROM M_ZaiHistory WHERE EXISTS(")
                sbUpdate.Append(GetZaiHistorySQL(ArgUserContext.JimushoID, New String() {ArgUserContext.Komonsaki.NaibuID}, String.Empty, sbWhere.ToString))
                sbUpdate.Append("WHERE [M_ZaiHistory].JimushoID=t0.JimushoID AND [M_ZaiHistory].NaibuID=t0.NaibuID AND ")
                sbUpdate.Append("[M_ZaiHistory].SerialNumber=t0.SerialNumber)")
                ExecDelete(ArgSqlCon, ArgSqlTrans, sbUpdate.ToString, Param)
            End If

            '仕訳を消去
            sbUpdate.Remove(0, sbUpdate.Length)
            sbUpdate.Append("DELETE FROM M_ZaiShiwakeDenpyo")
            sbUpdate.Append(sbWhere.ToString)

            ExecDelete(ArgSqlCon, ArgSqlTrans, sbUpdate.ToString, Param)

            Return DelSwkDS

FINISH:
        Catch e As Exception
            Throw e
        Finally
            Param = Nothing
            sbWhere = Nothing
            ZairiDS2 = Nothing
            ZairiDS = Nothing
            dr = Nothing
            dtch = Nothing
            dtr = Nothing
            dtrku = Nothing
        End Try

    End Function
#End Region

#Region "DeleteAllKomonData"
    ''' <summary>
    ''' DeleteAllKomonData removes every row of one client ID, across all its internal IDs and data
    ''' versions, from the existing tables listed in M_FwkDataList with TableAttribute 2.
    ''' T_FwkExclusion is skipped. M_ZaiShiwakeKakuteiTsuki is included only when ArgShoriKbn is
    ''' RECEPTION_ZEI.
    ''' </summary>
    Public Sub DeleteAllKomonData(ByVal ArgUserContext As UserContextData, _
                                  ByVal ArgDelKomonsakiID As String, _
                                  ByVal ArgShoriKbn As String, _
                                  ByVal ArgSqlCon As SqlConnection, _
                                  ByVal ArgSqlTrans As SqlTransaction)
        Dim thisTableName As String
        Dim DBTablesDS As DataSet
        Dim i, j As Integer
        Dim dr As DataRow
        Dim ds As DataSet
        Dim Param As New DacBase.ParameterCollection
        Dim sbSql As New StringBuilder
        Dim NaibuIDStr() As String = Nothing    '内部ID列
        Dim dv() As String = Nothing
        Dim tableNameList() As String = Nothing

        Try
            i = 0
            '-- 内部ID取得 --
            Dim kmnParam As New DacBase.ParameterCollection
            kmnParam.Add("@JimushoID", ArgUserContext.JimushoID)
            kmnParam.Add("@KomonsakiID", ArgDelKomonsakiID)
            sbSql.Append("SELECT NaibuID From M_CmmKomonsakiInfo WHERE JimushoID = @JimushoID")
            sbSql.Append(" AND KomonsakiID = @KomonsakiID")

            ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, kmnParam, AddressOf CreateKmnInfDS)
            If ds Is Nothing OrElse ds.Tables(0).Select.Length <= 0 Then
                Exit Sub
            End If

            j = 0
            ' Holds one entry per internal ID registered for the client ID; it is used twice as a
            ' numeric IN list. Example: IDs 4 and 9 give "NaibuID IN(4,9)".
            ReDim Preserve NaibuIDStr(0 To ds.Tables(0).Select.Length - 1)
            For Each dr In ds.Tables(0).Select
                NaibuIDStr(j) = NullReplace.NStr(dr("NaibuID"))
                j += 1
            Next

            '-- 顧問先処理区分マスター --
            Dim kbnParam As New DacBase.ParameterCollection
            kbnParam.Add("@JimushoID", ArgUserContext.JimushoID)
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("SELECT * FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @JimushoID")
            sbSql.Append(" AND NaibuID IN(")
            For i = 0 To NaibuIDStr.Length - 1
                sbSql.Append(NullReplace.NInt(NaibuIDStr(i)))
                If i = NaibuIDStr.Length - 1 Then
                    sbSql.Append(")")
                Else
                    sbSql.Append(",")
                End If
            Next
            ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, kbnParam, AddressOf CreateKmnShoriKbnDS)
            If ds Is Nothing OrElse ds.Tables(0).Select.Length <= 0 Then
                Exit Sub
            End If

            j = 0
            dv = Nothing
            ' Collects the distinct data versions, ignoring empty values and "0". Example:
            ' "2","2","3","0" give {"2","3"}.
            For Each dr In ds.Tables(0).Select
                If NullReplace.NStr(dr("DataVersion")).Length > 0 AndAlso _
                   NullReplace.NStr(dr("DataVersion")) <> "0" Then
                    If dv Is Nothing OrElse Array.IndexOf(dv, NullReplace.NStr(dr("DataVersion"))) < 0 Then
                        '世代数
                        ReDim Preserve dv(0 To j)
                        dv(j) = NullReplace.NStr(dr("DataVersion"))
                        j += 1
                    End If
                End If
            Next
            '-- データリストマスター --
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("SELECT * From M_FwkDataList WHERE TableAttribute = 2")
            ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql.ToString, Param, AddressOf CreateDataListDS)
            If ds Is Nothing OrElse ds.Tables(0).Select.Length <= 0 Then
                Exit Sub
            End If
            DBTablesDS = Me.GetDBTableList(ArgSqlCon, ArgSqlTrans)

            j = 0
            For Each dr In ds.Tables(0).Select
                thisTableName = NullReplace.NStr(dr("TableName"))

                ' Jumping to the label just before Next moves straight on to the next table.
                If Trim(UCase(thisTableName)) = "T_FWKEXCLUSION" Then GoTo Fin

                ' A per-version table expands to one name per collected version that exists, such
                ' as T2 and T3 for base name T.
                If NullReplace.NBool(dr("NendoKbn")) Then
                    For i = 0 To dv.Length - 1
                        'テーブルが存在しない場合、飛ばす
                        If DBTablesDS.Tables(0).Select("TABLE_NAME = '" & thisTableName & Trim(dv(i)) & "'").Length <= 0 Then
                            Continue For
                        End If

                        ReDim Preserve tableNameList(0 To j)
                        tableNameList(j) = thisTableName & Trim(dv(i))
                        j += 1
                    Next
                Else
                    If ArgShoriKbn.ToUpper.Trim.Equals("RECEPTION_ZEI") OrElse _
                       thisTableName <> "M_ZaiShiwakeKakuteiTsuki" Then
                        'テーブルが存在しない場合、飛ばす
                        If DBTablesDS.Tables(0).Select("TABLE_NAME = '" & thisTableName & "'").Length <= 0 Then
                            Continue For
                        End If

                        ReDim Preserve tableNameList(0 To j)
                        tableNameList(j) = thisTableName
                        j += 1
                    End If
                End If
Fin:
            Next

            '-- 顧問先情報マスター削除 --
            sbSql.Remove(0, sbSql.Length)
            ' The WHERE clause is built once and appended to each DELETE.
            sbSql.Append(" WHERE JimushoID = @JimushoID")
            sbSql.Append(" AND NaibuID IN(")

            For i = 0 To NaibuIDStr.Length - 1
                sbSql.Append(NullReplace.NInt(NaibuIDStr(i)))
                If i = NaibuIDStr.Length - 1 Then
                    sbSql.Append(")")
                Else
                    sbSql.Append(",")
                End If
            Next

            For i = 0 To tableNameList.Length - 1
                Dim delParam As New DacBase.ParameterCollection
                delParam.Add("@JimushoID", ArgUserContext.JimushoID)
                ExecDelete(ArgSqlCon, ArgSqlTrans, "DELETE FROM " & tableNameList(i) & sbSql.ToString, delParam)
            Next

        Catch e As Exception
            Throw e
        Finally
            Param = Nothing
            sbSql = Nothing
        End Try
    End Sub
#End Region

#Region "GetDBTableList"
    ''' <summary>
    ''' sp_tables with no arguments lists the current database's tables and views; callers filter
    ''' its TABLE_NAME column.
    ''' </summary>
    Public Function GetDBTableList(ByVal ArgSqlcon As SqlConnection, _
                                   Optional ByVal Argtrans As SqlTransaction = Nothing) As DataSet

        Dim sbSql As String
        Dim ds As DataSet

        sbSql = "sp_tables "
        Try
            ds = Me.ExecSelect(ArgSqlcon, Argtrans, sbSql, _
                                 New DacBase.ParameterCollection, _
                                 AddressOf CreateAllTableDS)
        Catch e As Exception
            Throw e
        End Try

        Return ds
    End Function
#End Region

#Region "CreateShoriKbnDS"
    Private Function CreateKmnShoriKbnDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("M_CmmKomonsakiShoriKbn")
        Return ds
    End Function
#End Region

#Region "CreateDataListDS"
    Private Function CreateDataListDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("M_FwkDataList")
        Return ds
    End Function
#End Region

#Region "CreateAllTableDS"
    ''' <summary>
    ''' The table name only labels ExecSelect's result; callers read Tables(0).
    ''' </summary>
    Private Function CreateAllTableDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("AllTabele")
        Return ds
    End Function
#End Region

#Region "CreateKmnInfDS"
    Private Function CreateKmnInfDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("M_CmmKomonsakiInfo")
        Return ds
    End Function
#End Region

#End Region

#Region "日納用プライベート関数"

#Region "CsvExportメソッド"
    ''' <summary>
    ''' CsvExportメソッド
    ''' </summary>
    ''' <param name="tableName">カーソル上Component名</param>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <param name="exportFile">ファイル名</param>
    ''' <remarks>CSV形式でエクスポートします。</remarks>
    Public Sub CsvExport(ByVal ShoriKbn As String, _
                         ByVal tableName As String, _
                         ByVal jimushoID As String, _
                         ByVal naibuID() As String, _
                         ByVal exportFile As String)

        ' CsvExport writes one table's rows for an office, and optionally for given internal IDs,
        ' to exportFile in bcp native format. That is the format BULK INSERT reads back in the
        ' import methods. The query and the connection details are passed to bcp as command-line
        ' arguments. For the client information table under TRANSMISSION_ZAI, a .DIF
        ' column-definition file is also written beside the export.
        Dim sqlUser As String
        Dim sqlPwd As String
        Dim sqlSvr As String
        Dim sqlDB As String
        Dim proc As System.Diagnostics.Process
        Dim sqlcmd As StringBuilder
        Dim argument As String
        Dim connStr As String
        Dim sqlConn() As String
        Dim i As Integer

        ' Connection details come from the configured connection string when the running
        ' executable has one particular file name, and from registry settings otherwise. The
        ' string is split by position: parts 0 to 3 must be Server=, Database=, password= and user
        ' id= in that order and casing, because the prefixes are removed with a case-sensitive
        ' Replace.
        If Path.GetFileName(Environment.GetCommandLineArgs(0)).ToUpper = "EPAPCLOUD.EXE" Then
            connStr = ServerConfiguration.Instance.ConnectionString("Pap05DB")
            sqlConn = connStr.Split(";"c)
            sqlUser = sqlConn(3).Replace("user id=", "")
            sqlPwd = sqlConn(2).Replace("password=", "")
            sqlDB = sqlConn(1).Replace("Database=", "")
            sqlSvr = sqlConn(0).Replace("Server=", "")
        Else
            sqlUser = RegUtil.GetSettingString("UserID", "\DataBase\Pap05DB")
            sqlPwd = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\Pap05DB"), "<DECODE_KEY>")
            sqlSvr = RegUtil.GetSettingString("Server", "\DataBase\Pap05DB")
            sqlDB = RegUtil.GetSettingString("DataBase", "\DataBase\Pap05DB")
        End If
        proc = New System.Diagnostics.Process()
        sqlcmd = New StringBuilder


        Try
            If (ShoriKbn.ToUpper = "TRANSMISSION" AndAlso _
                tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") OrElse _
               (ShoriKbn.ToUpper = "TRANSMISSION_ZAI" AndAlso _
                tableName.ToUpper = "M_ZAISHIWAKEKAKUTEITSUKI") Then
                '消込確定月マスタ
                sqlcmd.Append("""SELECT JimushoID,NaibuID,KakuteiTsukiKbn1,KakuteiTsukiKbn2,KakuteiTsukiKbn3,KakuteiTsukiKbn4,KakuteiTsukiKbn5,KakuteiTsukiKbn6,KakuteiTsukiKbn7,KakuteiTsukiKbn8,KakuteiTsukiKbn9,KakuteiTsukiKbn10,KakuteiTsukiKbn11,KakuteiTsukiKbn12,KakuteiTsukiKbn13,KakuteiTsukiKbnYoku1,KakuteiTsukiKbnYoku2,KakuteiTsukiKbnYoku3,RowVersion,LastUpdateUserID,LastUpdateTime FROM " & sqlDB & "..")
                sqlcmd.Append(tableName)
            Else
                sqlcmd.Append("""SELECT * FROM [" & sqlDB & "]..")
                sqlcmd.Append(tableName)
            End If
            ' IsExistField runs here without a connection. The office filter is added only when
            ' the table has JimushoID and an office ID is given.
            If IsExistField(tableName, "JimushoID") And jimushoID <> "" Then
                sqlcmd.Append(" where JimushoID = '")
                sqlcmd.Append(jimushoID)
                sqlcmd.Append("' ")
            End If

            '-日納の場合
            If Trim(UCase(ShoriKbn)).Equals("TRANSMISSION_ZAI") AndAlso _
                Trim(UCase(tableName)).Equals("M_ZAISHIWAKEDENPYO") Then
                ' For slips under TRANSMISSION_ZAI, the range from M_CmmDataCommunicationsInfo is
                ' added. SetTransmissionZaiSql starts its fragment with AND or WHERE depending on
                ' whether the query already contains WHERE.
                sqlcmd.Append(SetTransmissionZaiSql(sqlcmd, jimushoID))
            End If

            If naibuID Is Nothing OrElse naibuID.Length <= 0 Then
            Else
                ' The internal IDs follow unquoted, as in " and NaibuID in (4,9) ".
                sqlcmd.Append(" and NaibuID in (")
                For i = 0 To naibuID.Length - 1
                    If i > 0 Then
                        'カンマ
                        sqlcmd.Append(",")
                    End If
                    sqlcmd.Append(naibuID(i))
                Next
                sqlcmd.Append(") ")
            End If

            '-日納の場合
            If Trim(UCase(ShoriKbn)).Equals("TRANSMISSION_ZAI") AndAlso _
                Trim(UCase(tableName)).Equals("M_ZAIHISTORY") Then
                ' This applies to history under TRANSMISSION_ZAI when the Zai subsystem's first
                ' recorded revision compares not lower than 34.0.0. ZaiHistoryRecovery first adds
                ' history rows for slips that have none. The query is then replaced by
                ' GetZaiHistorySQL, so only history of the selected slips is exported.
                Dim fwkLogic As New FwkVersionControlLogic
                Dim cuData As New UserContextData With {.JimushoID = jimushoID}
                Dim vers As VersionControlDataCollection = fwkLogic.GetSubSystemVersionHistory(cuData, "Zai")
                If vers IsNot Nothing AndAlso vers.Count <> 0 AndAlso Jalnorex.Ixvorio.Framework.Library.Strings.CompareRevision(vers(0).Revision, "34.0.0") <> -1 Then
                    Dim strBuil As New StringBuilder(String.Format("WHERE JimushoID='{0}' AND NaibuID IN({1})", jimushoID, String.Join(",", naibuID)))
                    strBuil.Append(SetTransmissionZaiSql(strBuil, jimushoID))
                    ZaiHistoryRecovery(sqlDB, strBuil.ToString)
                    sqlcmd.Length = 0
                    sqlcmd.Append("""")
                    sqlcmd.Append(GetZaiHistorySQL(jimushoID, naibuID, sqlDB, strBuil.ToString))
                End If
            End If

            ' パラメータ（サーバー、ユーザー、パスワード）に基づいてコマンドを生成します。
            sqlcmd.Append(""" queryout """)
            sqlcmd.Append(exportFile)
            sqlcmd.Append(""" -S ")
            sqlcmd.Append(sqlSvr)
            sqlcmd.Append(" -U ")
            sqlcmd.Append(sqlUser)
            sqlcmd.Append(" -P ")
            sqlcmd.Append(sqlPwd)
            sqlcmd.Append(" -n")

            argument = sqlcmd.ToString

            With proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = "bcp"
                .Arguments = argument
                .UseShellExecute = False
                .CreateNoWindow = True
            End With

            ' WaitForExit(10) waits at most 10 ms; the loop then polls every 10 ms, so the method
            ' continues only after bcp has exited.
            proc.Start()
            proc.WaitForExit(10)
            Do Until proc.HasExited = True
                Threading.Thread.Sleep(10)
            Loop

            If ShoriKbn.ToUpper = "TRANSMISSION_ZAI" AndAlso _
               tableName.ToUpper = "M_CMMKOMONSAKIINFO" Then
                ' Builds one definition line per column of M_CmmKomonsakiInfo in column order. The
                ' first line starts with a space and the rest with a comma, followed by name,
                ' type, an optional size, the collation when there is one, and NULL or NOT NULL.
                ' The size is omitted when the column length equals the type's own length and that
                ' length is not 8000. nchar and nvarchar lengths are halved from bytes to
                ' characters.
                Dim sql As New StringBuilder
                sql.Append("select ")
                sql.Append("case c.column_id when 1 then ' ' else ',' end + ")
                sql.Append("c.name + space(1) + p.name + ")
                sql.Append("case when p.max_length = c.max_length and p.max_length<>8000 then '' else ' ('+")
                sql.Append("case when p.name in('decimal','numeric') then convert(varchar,c.precision) + ',' + convert(varchar,c.scale)")
                sql.Append("when p.name in('nchar','nvarchar') then convert(varchar,c.max_length / 2) ")
                sql.Append("else convert(varchar,c.max_length) end ")
                sql.Append("+')' end + space(1) +")
                sql.Append("isnull(' collate ' + c.collation_name,'') + space(1) +")
                sql.Append("case c.is_nullable when 1 then ' null' else ' not null' end + space(1) ")
                sql.Append("from sys.tables as t ")
                sql.Append("inner join sys.columns as c on ")
                sql.Append("c.object_id = t.object_id ")
                sql.Append("inner join sys.types as p on ")
                sql.Append("p.user_type_id = c.user_type_id ")
                sql.Append("where t.name='M_CmmkomonsakiInfo' ")
                sql.Append("order by c.column_id;")

                Dim ds As DataSet = Me.ExecSelect(sql.ToString, New DacBase.ParameterCollection, AddressOf BackupTempDataSet)

                ' The .DIF file is overwritten as UTF-8 in the export file's directory under its
                ' base name, which is where and how CsvImportKmn reads it.
                Using sw As New StreamWriter(Path.Combine( _
                    Path.GetDirectoryName(exportFile), _
                    Path.GetFileNameWithoutExtension(exportFile) & ".DIF"), _
                                             False, Encoding.UTF8)
                    For Each dr As DataRow In ds.Tables(0).Rows
                        sw.WriteLine(CStr(dr(0)))
                    Next
                    sw.Close()
                End Using
            End If

        Catch e As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
        Catch e As Exception
            Throw New Pap05DBException("データエクスポート時にエラーが発生しました。", e)
        Finally
            If proc IsNot Nothing Then
                proc.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "CsvExportMyNumberメソッド"
    ''' <summary>
    ''' CsvExportMyNumberメソッド
    ''' </summary>
    ''' <param name="tableName">カーソル上Component名</param>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <param name="komonsakiID">顧問先ID</param>
    ''' <param name="exportFile">ファイル名</param>
    ''' <remarks>CSV形式でエクスポートします。</remarks>
    Public Sub CsvExportMyNumber(ByVal tableName As String, _
                         ByVal jimushoID As String, _
                         ByVal komonsakiID() As String, _
                         ByVal exportFile As String, _
                         ByVal dataKbn() As String)

        ' CsvExportMyNumber exports one number table from the NMDB database to exportFile in bcp
        ' native format. The rows are filtered by office, client IDs and, optionally, processing
        ' categories. Each condition opens with WHERE or AND depending on the conditions already
        ' written.
        Dim sqlUser As String
        Dim sqlPwd As String
        Dim sqlSvr As String
        Dim sqlDB As String
        Dim proc As System.Diagnostics.Process
        Dim sqlcmd As StringBuilder
        Dim argument As String
        Dim connStr As String
        Dim sqlConn() As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        If Path.GetFileName(Environment.GetCommandLineArgs(0)).ToUpper = "EPAPCLOUD.EXE" Then
            connStr = ServerConfiguration.Instance.ConnectionString("NMDB")
            sqlConn = connStr.Split(";"c)
            sqlUser = sqlConn(3).Replace("user id=", "")
            sqlPwd = sqlConn(2).Replace("password=", "")
            sqlSvr = sqlConn(0).Replace("Server=", "")
            sqlDB = sqlConn(1).Replace("Database=", "")
        Else
            sqlUser = RegUtil.GetSettingString("UserID", "\DataBase\NMDB")
            sqlPwd = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "\DataBase\NMDB"), "<DECODE_KEY>")
            sqlSvr = RegUtil.GetSettingString("Server", "\DataBase\NMDB")
            sqlDB = RegUtil.GetSettingString("DataBase", "\DataBase\NMDB")
        End If
        proc = New System.Diagnostics.Process()
        sqlcmd = New StringBuilder

        Try
            sqlcmd.Append("""SELECT A.* FROM [" & sqlDB & "]..")
            sqlcmd.Append(tableName + " AS A")
            ' For basic info with categories, an inner join to M_CmmNumberInfo keeps only numbers
            ' in those categories, and the office condition then extends the join's ON clause with
            ' "and". Example with categories {"1"}: "... and B.NumberShoriID in ('1')  and
            ' A.JimushoID = '<office>' ".
            If tableName.ToUpper = "M_CMMNUMBERBASICINFO" AndAlso Not dataKbn Is Nothing Then
                sqlcmd.Append(" INNER JOIN " & sqlDB & "..M_CmmNumberInfo AS B ON")
                sqlcmd.Append(" A.JimushoID = B.JimushoID and A.KomonsakiID = B.KomonsakiID")
                sqlcmd.Append(" and A.NumberID = B.NumberID and B.NumberShoriID in (")
                For i = 0 To dataKbn.Length - 1
                    If i > 0 Then
                        sqlcmd.Append(",")
                    End If
                    sqlcmd.Append("'" & dataKbn(i) & "'")
                Next
                sqlcmd.Append(") ")
            End If

            If jimushoID <> "" Then
                If tableName.ToUpper = "M_CMMNUMBERBASICINFO" AndAlso Not dataKbn Is Nothing Then
                    sqlcmd.Append(" and A.JimushoID = '")
                Else
                    sqlcmd.Append(" where A.JimushoID = '")
                End If
                sqlcmd.Append(jimushoID)
                sqlcmd.Append("' ")
            End If

            If Not komonsakiID Is Nothing AndAlso komonsakiID.Length > 0 Then
                ' "and" is used when an earlier condition exists (the join or an office ID);
                ' otherwise "where" is used.
                If (tableName.ToUpper = "M_CMMNUMBERBASICINFO" AndAlso Not dataKbn Is Nothing) Or Not jimushoID = "" Then
                    sqlcmd.Append(" and")
                Else
                    sqlcmd.Append(" where")
                End If
                sqlcmd.Append(" A.KomonsakiID in (")
                For j = 0 To komonsakiID.Length - 1
                    If j > 0 Then
                        sqlcmd.Append(",")
                    End If
                    sqlcmd.Append("'" & komonsakiID(j) & "'")
                Next
                sqlcmd.Append(") ")
            End If

            ' For the info table, the categories filter NumberShoriID directly.
            If tableName.ToUpper = "M_CMMNUMBERINFO" AndAlso Not dataKbn Is Nothing Then
                If jimushoID <> "" OrElse Not komonsakiID Is Nothing AndAlso komonsakiID.Length > 0 Then
                    sqlcmd.Append(" and")
                Else
                    sqlcmd.Append(" where")
                End If
                sqlcmd.Append(" NumberShoriID in (")
                For k = 0 To dataKbn.Length - 1
                    If k > 0 Then
                        sqlcmd.Append(",")
                    End If
                    sqlcmd.Append("'" & dataKbn(k) & "'")
                Next
                sqlcmd.Append(") ")
            End If


            ' パラメータ（サーバー、ユーザー、パスワード）に基づいてコマンドを生成します。
            sqlcmd.Append(""" queryout """)
            sqlcmd.Append(exportFile)
            sqlcmd.Append(""" -S ")
            sqlcmd.Append(sqlSvr)
            sqlcmd.Append(" -U ")
            sqlcmd.Append(sqlUser)
            sqlcmd.Append(" -P ")
            sqlcmd.Append(sqlPwd)
            sqlcmd.Append(" -n")

            argument = sqlcmd.ToString

            With proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = "bcp"
                .Arguments = argument
                .UseShellExecute = False
                .CreateNoWindow = True
            End With

            proc.Start()
            proc.WaitForExit(10)
            Do Until proc.HasExited = True
                Threading.Thread.Sleep(10)
            Loop

        Catch e As SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", e)
        Catch e As Exception
            Throw New Pap05DBException("データエクスポート時にエラーが発生しました。", e)
        Finally
            If proc IsNot Nothing Then
                proc.Dispose()
            End If
        End Try

    End Sub

#End Region

#Region "SetTransmissionZaiSql"
    ''' <summary>
    ''' Returns a condition fragment built from the office's row in M_CmmDataCommunicationsInfo: the
    ''' DenpyoDate range and a KessanKbn set; ArgStrBuil is only inspected. For KessanKbn 0 and 1,
    ''' both Kbn flags at 1 select 2. One flag at 1 selects 0,1,2 (for 0) or 1,2 (for 1); neither
    ''' selects 0,1 or 1. KessanKbn 2 selects 0,1,2, and other values add no KessanKbn condition.
    ''' The office must have a row, because the first row is read directly.
    ''' </summary>
    Public Function SetTransmissionZaiSql(ByVal ArgStrBuil As StringBuilder, ArgJimushoID As String)

        Dim dtr() As DataRow
        '-- Where句追加
        Dim sbSql As New StringBuilder

        ' InStr returns the match position, so any non-zero result means WHERE already appears
        ' somewhere in the text.
        If InStr(UCase(ArgStrBuil.ToString), "WHERE") Then
            sbSql.Append(" AND ")

        Else
            sbSql.Append(" WHERE ")

        End If
        dtr = Me.GetDTCmmInfo(ArgJimushoID).Tables(0).Select

        sbSql.Append(" DenpyoDate >= '")
        sbSql.Append(Format(dtr(0)("SwkStart"), "yyyy/MM/dd"))
        sbSql.Append("' AND DenpyoDate <= '")
        sbSql.Append(Format(dtr(0)("SwkEnd"), "yyyy/MM/dd"))
        sbSql.Append("'")

        Select Case NullReplace.NInt(dtr(0)("KessanKbn"))
            Case 0  '期首
                If NullReplace.NInt(dtr(0)("SwkStartKbn")) = 1 AndAlso NullReplace.NInt(dtr(0)("SwkEndKbn")) = 1 Then
                    sbSql.Append(" AND KessanKbn IN (2) ")
                ElseIf NullReplace.NInt(dtr(0)("SwkStartKbn")) = 1 OrElse NullReplace.NInt(dtr(0)("SwkEndKbn")) = 1 Then
                    sbSql.Append(" AND KessanKbn IN (0,1,2) ")
                Else
                    sbSql.Append(" AND KessanKbn IN (0,1) ")
                End If

            Case 1  '期末
                If NullReplace.NInt(dtr(0)("SwkStartKbn")) = 1 AndAlso NullReplace.NInt(dtr(0)("SwkEndKbn")) = 1 Then
                    sbSql.Append(" AND KessanKbn IN (2) ")
                ElseIf NullReplace.NInt(dtr(0)("SwkStartKbn")) = 1 OrElse NullReplace.NInt(dtr(0)("SwkEndKbn")) = 1 Then
                    sbSql.Append(" AND KessanKbn IN (1,2) ")
                Else
                    sbSql.Append(" AND KessanKbn IN (1) ")
                End If

            Case 2  '期中
                sbSql.Append(" AND KessanKbn IN (0,1,2) ")

        End Select

        Return sbSql.ToString

    End Function
#End Region

#Region "BulkInsert処理"
    ''' <summary>
    ''' Runs on the caller's command so that the load reaches the temporary table of that same
    ''' session and transaction.
    ''' </summary>
    Private Sub BulkInsert(ByVal cmd As SqlCommand, ByVal tableName As String, ByVal FileName As String)
        Dim sbSql As New StringBuilder

        Try
            sbSql.Remove(0, sbSql.Length)
            sbSql.Append("BULK INSERT ")
            sbSql.Append(tableName)
            sbSql.Append(" FROM '")
            sbSql.Append(FileName)
            sbSql.Append("' WITH (DATAFILETYPE = 'native')")
            cmd.CommandText = sbSql.ToString
            cmd.ExecuteNonQuery()
        Catch e As Exception
            Throw e
        Finally
            sbSql = Nothing
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' フィールド存在チェック処理
    ''' </summary>
    ''' <param name="TableName">対象テーブル名称</param>
    ''' <param name="FieldName">対象フィールド名称</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsExistField(ByVal TableName As String, _
                                  ByVal FieldName As String, _
                                  Optional ByVal con As SqlConnection = Nothing, _
                                  Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        ' sp_columns lists the table's columns; the caller's connection is used only when both con
        ' and trans are given.
        Dim sbSql As String
        Dim ds As DataSet

        Try
            sbSql = "SP_COLUMNS " & TableName
            If (Not con Is Nothing And Not trans Is Nothing) Then
                ds = Me.ExecSelect(con, trans, sbSql, _
                                     New DacBase.ParameterCollection, _
                                     AddressOf GetFieldDataSet)
            Else
                ds = Me.ExecSelect(sbSql, _
                                     New DacBase.ParameterCollection, _
                                     AddressOf GetFieldDataSet)
            End If

            ' DataTable.Select compares strings without regard to case by default, so the casing
            ' of the field name does not matter.
            Return ds.Tables(0).Select("COLUMN_NAME = '" & FieldName & "'").Length > 0

        Catch e As Exception
            Throw New Pap05DBException("", e)
        End Try

    End Function

    ''' <summary>
    ''' ノットタイムスタンプフィールド取得処理
    ''' </summary>
    ''' <param name="TableName">対象テーブル名称</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNotTimeStampFields(ByVal TableName As String, _
                                           Optional ByVal con As SqlConnection = Nothing, _
                                           Optional ByVal trans As SqlTransaction = Nothing) As String()

        ' Returns column names in sp_columns order, skipping columns whose TYPE_NAME is timestamp.
        ' An unknown table yields zero rows and therefore an empty array, since ReDim to 0 To -1
        ' creates a zero-length array.
        Dim ret() As String

        Dim sbSql As String
        Dim ds As DataSet
        Dim dtr() As DataRow

        sbSql = "SP_COLUMNS " & TableName
        If (Not con Is Nothing And Not trans Is Nothing) Then
            ds = Me.ExecSelect(con, trans, sbSql, _
                                 New DacBase.ParameterCollection, _
                                 AddressOf GetFieldDataSet)
        Else
            ds = Me.ExecSelect(sbSql, _
                                 New DacBase.ParameterCollection, _
                                 AddressOf GetFieldDataSet)
        End If

        dtr = ds.Tables(0).Select("TYPE_NAME <> 'timestamp'")

        ReDim ret(0 To dtr.Length - 1)
        For i As Integer = 0 To dtr.Length - 1
            ret(i) = NullReplace.NStr(dtr(i)("COLUMN_NAME"))
        Next

        Return ret

    End Function

    Private Function GetFieldDataSet() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("CSVData")

        Return ds
    End Function

    ''' <summary>
    ''' 共通情報取得処理
    ''' </summary>
    ''' <param name="ArgJimushoID"></param>
    ''' <param name="con"></param>
    ''' <param name="trans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDTCmmInfo(ByVal ArgJimushoID As String, _
                                  Optional ByVal con As SqlConnection = Nothing, _
                                  Optional ByVal trans As SqlTransaction = Nothing) As DataSet

        ' Reads the office's data communication settings; SetTransmissionZaiSql calls this without
        ' a connection.
        Dim ds As DataSet

        Try
            Dim Param As New DacBase.ParameterCollection
            Dim sbSql As String
            sbSql = "SELECT * FROM M_CmmDataCommunicationsInfo WHERE JimushoID = @JimushoID"
            Param.Add("@JimushoID", ArgJimushoID)

            '  SQL文の実行

            If (Not con Is Nothing And Not trans Is Nothing) Then

                ds = Me.ExecSelect(con, trans, sbSql, Param, AddressOf GetDS)
            Else

                ds = Me.ExecSelect(sbSql, Param, AddressOf GetDS)
            End If

        Catch e As Exception
            Throw New Pap05DBException("", e)
        End Try

        Return ds

    End Function

    Private Function GetDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("DS")

        Return ds
    End Function

    Private Function GetSiwakeDS() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("SiwakeDS")

        Return ds
    End Function

    ''' <summary>
    ''' Returns the M_ZaiFusen rows of one office and internal ID, or Nothing when the internal ID
    ''' is Nothing or empty.
    ''' </summary>
    Public Function SetFusenDS(ByVal ArgJimushoID As String, ByVal ArgNaibuID As String, _
                               ByVal ArgCon As SqlConnection, ByVal ArgTrans As SqlTransaction) As DataSet
        Dim Param As New DacBase.ParameterCollection
        Dim sbSql As New StringBuilder

        Try

            If ArgNaibuID Is Nothing OrElse ArgNaibuID.Length < 1 Then
                Return Nothing
            End If

            sbSql.Append("SELECT * FROM M_ZaiFusen WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID")

            Param.Add("@JimushoID", ArgJimushoID)
            Param.Add("@NaibuID", ArgNaibuID)

            '  SQL文の実行

            Dim Ds As DataSet

            If ArgCon Is Nothing Then
                Ds = Me.ExecSelect(sbSql.ToString, Param, AddressOf GetDS)
            Else
                Ds = Me.ExecSelect(ArgCon, ArgTrans, sbSql.ToString, Param, AddressOf GetDS)
            End If

            Return Ds

        Catch e As Exception
            Throw New Pap05DBException("", e)
        Finally
            Param = Nothing
            sbSql = Nothing

        End Try

    End Function

    ''' <summary>
    ''' The IF EXISTS guard runs the select only when the table exists in sys.tables. The result
    ''' table is renamed to ArgTableName so callers such as DeleteSwkData can index it by name.
    ''' </summary>
    Public Function GetTableDataByNaibuID(ByVal ArgTableName As String, ByVal ArgJimushoID As String, ByVal ArgNaibuID As String, _
                               ByVal ArgCon As SqlConnection, ByVal ArgTrans As SqlTransaction) As DataSet
        Dim Param As New DacBase.ParameterCollection
        Dim sbSql As New StringBuilder

        Try

            If ArgNaibuID Is Nothing OrElse ArgNaibuID.Length < 1 Then
                Return Nothing
            End If

            sbSql.AppendFormat("IF EXISTS(SELECT * FROM SYS.TABLES WHERE name='{0}') ", ArgTableName)
            sbSql.Append("SELECT * FROM ")
            sbSql.Append(ArgTableName)
            sbSql.Append(" WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID")

            Param.Add("@JimushoID", ArgJimushoID)
            Param.Add("@NaibuID", ArgNaibuID)

            '  SQL文の実行

            Dim Ds As DataSet

            If ArgCon Is Nothing Then
                Ds = Me.ExecSelect(sbSql.ToString, Param, AddressOf GetDS)
            Else
                Ds = Me.ExecSelect(ArgCon, ArgTrans, sbSql.ToString, Param, AddressOf GetDS)
            End If
            Ds.Tables(0).TableName = ArgTableName

            Return Ds

        Catch e As Exception
            Throw New Pap05DBException("", e)
        Finally
            Param = Nothing
            sbSql = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows of one office and internal ID through the caller's transaction.
    ''' </summary>
    Public Function GetKomonsakiNozeishaKazoku(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal jimushoID As String, ByVal naibuID As Integer) As DataSet
        Dim Param As New DacBase.ParameterCollection
        Dim sbSql As New StringBuilder

        Try
            sbSql.Append("SELECT * FROM M_CmmKomonsakiNozeishaKazoku ")
            sbSql.Append("WHERE ")
            sbSql.Append("JimushoID = @JimushoID ")
            sbSql.Append("AND ")
            sbSql.Append("NaibuID = @NaibuID")

            Param.Add("@JimushoID", jimushoID)
            Param.Add("@NaibuID", naibuID)

            '  SQL文の実行

            Dim Ds As DataSet
            Ds = Me.ExecSelect(con, trans, sbSql.ToString, Param, AddressOf GetDS)

            Return Ds

        Catch e As Exception
            Throw New Pap05DBException("顧問先納税者家族情報取得時にエラーが発生しました。", e)

        End Try
    End Function

    ''' <summary>
    ''' Writes back NumberID for each row of kazokuDS, keyed by office, internal ID and KazokuID,
    ''' with one UPDATE per row on the caller's transaction.
    ''' </summary>
    Public Sub UpdateKomonsakiNozeishaKazokuNumberID(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal kazokuDS As DataSet)
        Dim sbSql As New StringBuilder
        Dim Param As DacBase.ParameterCollection
        Dim dtr As DataRow
        Try
            sbSql.Append("UPDATE M_CmmKomonsakiNozeishaKazoku ")
            sbSql.Append("SET ")
            sbSql.Append("NumberID = @NumberID ")
            sbSql.Append("WHERE ")
            sbSql.Append("JimushoID = @JimushoID ")
            sbSql.Append("AND ")
            sbSql.Append("NaibuID = @NaibuID ")
            sbSql.Append("AND ")
            sbSql.Append("KazokuID = @KazokuID")

            For Each dtr In kazokuDS.Tables(0).Rows
                Param = New DacBase.ParameterCollection

                Param.Add("@JimushoID", dtr("JimushoID"))
                Param.Add("@NaibuID", dtr("NaibuID"))
                Param.Add("@KazokuID", dtr("KazokuID"))
                Param.Add("@NumberID", dtr("NumberID"))

                '  SQL文の実行

                ExecUpdate(con, trans, sbSql.ToString, Param)
            Next

        Catch e As Exception
            Throw New Pap05DBException("顧問先納税者家族情報更新時にエラーが発生しました。", e)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' データリストマスタSelect処理
    ''' </summary>
    ''' <param name="ArgSqlCon"></param>
    ''' <param name="ArgSqlTrans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataListData(ByVal ArgSqlCon As SqlConnection, _
                                    ByVal ArgSqlTrans As SqlTransaction) As DataSet

        ' Runs the same data-list query as DeleteAllKomonData; its table is named M_FwkDataList.
        Dim sbSql As String
        Dim ds As DataSet

        sbSql = "SELECT * From M_FwkDataList WHERE TableAttribute = 2"
        ds = Me.ExecSelect(ArgSqlCon, ArgSqlTrans, sbSql, _
                             New DacBase.ParameterCollection, _
                             AddressOf CreateDataListDS)
        Return ds

    End Function

#Region "private 操作履歴SQL作成"
    ''' <summary>
    ''' Builds a SELECT over M_ZaiHistory, prefixed by [dbName].. when given, that returns every
    ''' history row of the chosen slips. The slips come from a distinct key set: the latest-Renban
    ''' history row of each slip for the office and internal IDs, filtered by conditon, united with
    ''' the slip keys of M_ZaiShiwakeDenpyo that match conditon. conditon must begin with WHERE
    ''' because it follows each branch. The text ends in an ON clause, so a caller may append its
    ''' own WHERE, as DeleteSwkData does.
    ''' </summary>
    Private Function GetZaiHistorySQL(jimushoID As String, naibuID() As String, dbName As String, conditon As String) As StringBuilder
        If dbName <> String.Empty Then dbName = $"[{dbName}].."
        Dim sql As New StringBuilder
        sql.AppendFormat("SELECT t0.* FROM {0}M_ZaiHistory AS t0 INNER JOIN (SELECT DISTINCT * FROM (SELECT JimushoID,NaibuID,SerialNumber FROM {0}M_ZaiHistory ", dbName)
        sql.AppendFormat("INNER JOIN (SELECT JimushoID AS JimushoID2,NaibuID AS NaibuID2,SerialNumber AS SerialNumber2,Max(Renban) AS Renban2 FROM {0}M_ZaiHistory ", dbName)
        sql.AppendFormat("WHERE JimushoID='{0}' AND NaibuID IN({1}) GROUP BY JimushoID,NaibuID,SerialNumber", jimushoID, String.Join(",", naibuID))
        sql.Append(") AS t1 ON t1.JimushoID2=JimushoID AND t1.NaibuID2=NaibuID AND t1.SerialNumber2=SerialNumber AND t1.Renban2=Renban ")
        sql.AppendFormat("{1} UNION ALL SELECT JimushoID,NaibuID,SerialNumber FROM {0}M_ZaiShiwakeDenpyo {1}) AS T ", dbName, conditon)
        sql.Append(") AS t1 ON t1.JimushoID=t0.JimushoID AND t1.NaibuID=t0.NaibuID AND t1.SerialNumber=t0.SerialNumber ")
        Return sql
    End Function

    ''' <summary>
    ''' Inserts one history row with Renban 1 for each slip that matches conditon and has no history
    ''' yet. ActionKbn is '2' when the slip's DeleteKbn is 1 and '0' otherwise; user and time are
    ''' copied from the slip's last update. conditon must start with WHERE because AND NOT EXISTS
    ''' follows it. The statement runs without the caller's connection.
    ''' </summary>
    Private Sub ZaiHistoryRecovery(dbName As String, conditon As String)
        If dbName <> String.Empty Then dbName = $"[{dbName}].."
        Dim sql As New StringBuilder
        sql.AppendFormat("INSERT INTO {0}M_ZaiHistory", dbName)
        sql.Append("(JimushoID,NaibuID,SerialNumber,Renban,ActionKbn,UserID,TimeStampDate,LastUpdateUserID,LastUpdateTime) ")
        sql.Append("SELECT JimushoID,NaibuID,SerialNumber,1 AS Renban,CASE DeleteKbn WHEN 1 THEN '2' ELSE '0' END AS ActionKbn,LastUpdateUserID,LastUpdateTime,")
        sql.Append("LastUpdateUserID,LastUpdateTime ")
        sql.AppendFormat("FROM {0}M_ZaiShiwakeDenpyo {1} ", dbName, conditon)
        sql.AppendFormat("AND NOT EXISTS(SELECT * FROM {0}M_ZaiHistory AS t1 ", dbName)
        sql.AppendFormat("WHERE t1.JimushoID=[M_ZaiShiwakeDenpyo].JimushoID AND t1.NaibuID=[M_ZaiShiwakeDenpyo].NaibuID AND ")
        sql.AppendFormat("t1.SerialNumber=[M_ZaiShiwakeDenpyo].SerialNumber)")
        ExecScalar(sql.ToString, New DacBase.ParameterCollection)
    End Sub

#End Region

End Class
