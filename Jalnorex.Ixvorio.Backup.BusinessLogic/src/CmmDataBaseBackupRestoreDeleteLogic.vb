' Handles backup, restore and log-history work for the maintenance database and the separate
' number database, and hands the SQL work to CmmDataBaseBackupRestoreDeleteDac plus a few other
' data-access classes. TempDBRestore and TempDBRestoreMyNumber give the DAC a backup path along
' with the fixed live and temporary database names. The GetTemp methods and TempDBCsvExport then
' read from Pap05TempDB. DBRestore clears the office's data in Pap05DB and inserts the chosen
' DataSets in one transaction, and TempDBDelete is given both temporary names. Temporary-database
' connections are built by SetConnectionString from registry values, while live connections come
' from Connection.Create. Several reads overwrite the shared InstDBData field and return it.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Backup.Data
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic

'************************************************************************************************
'機能：保守ＤＢに関するビジネスロジッククラス
'備考： 
'履歴：   2008.06.12:V18.0.0:新規作成
'**************************************************************************************************
<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("11.8.10")>
Public Class CmmDataBaseBackupRestoreDeleteLogic
	Inherits Jalnorex.Ixvorio.Framework.BusinessLogic.BusinessLogicBase

	''' <summary>
	''' Most methods send their SQL through this one instance. GarbageLoginUser,
	''' CheckDBBackupHeaderAndVersion and DBRestore's delete step create their own data-access
	''' objects instead.
	''' </summary>
	Dim InstDBDac As New Jalnorex.Ixvorio.Backup.DataAccess.CmmDataBaseBackupRestoreDeleteDac			'DB Dac Class
	''' <summary>
	''' Holds the most recent result of GetLoginUserAllData, GetTempKomonsakiInfo,
	''' GetTempKomonsakiShori, GetTempDataList, GetDBTableList and GetTempDBRestoreData. Each of
	''' those calls overwrites it.
	''' </summary>
	Dim InstDBData As New Jalnorex.Ixvorio.Backup.Data.CmmDataBaseBackupRestoreDeleteData			'DB DataClass
	''' <summary>
	''' Error logger used by the catch blocks in this class. GetTempMyNumberDataUmu and
	''' RestoreDBMyNumberData rethrow without logging.
	''' </summary>
	Dim InstDssErrLogLogic As New CmmErrLogLogic				'システムエラーログークラス
	''' <summary>
	''' Used only by RestoreDBMyNumberData, to fetch the list of number-related table names.
	''' </summary>
	Dim InstFwkLogic As New Jalnorex.Ixvorio.Framework.BusinessLogic.DataListLogic

#Region " 関連テーブルの内容をすべて取得 "
	'************************************************************************************************
	'機能：関連テーブルの内容をすべて取得
	'備考：
	'履歴：   2008.06.12:V18.0.0:新規作成
	'**************************************************************************************************
	Public Function GetLoginUserAllData(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData

		Try
			' The DAC result is stored in the shared InstDBData before it is returned, so it
			' replaces whatever an earlier read left there.
			InstDBData = InstDBDac.GetLoginUserAllData(ArgUserContext, Nothing, Nothing, 0)
			Return InstDBData

		Catch ex As Exception

			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region

#Region " ログインユーザを挿入 "
	'************************************************************************************************
	'機能：ログインユーザを挿入
	'備考：
	'履歴：   2008.06.10:V18.0.O:新規作成
	'**************************************************************************************************
	Public Function InsertLoginUser(ByVal ArgUserContext As UserContextData, ByVal ArgFwkLoginUserDT As DataTable)
		' The caller's table goes to the DAC unchanged. No Return statement is reached, so callers
		' get Nothing back.
		Try
			'データの取得（挿入）
			InstDBDac.InsertLoginUser(ArgUserContext, ArgFwkLoginUserDT, Nothing, Nothing, 0)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region

#Region " Dataをすべて削除 "
	'************************************************************************************************
	'機能：Dataをすべて削除
	'備考：
	'履歴：   2008.06.16:V18.0.O:新規作成
	'**************************************************************************************************
	Public Function DeleteLoginUserAllData(ByVal ArgUserContext As UserContextData)
		' The DAC receives only the user context, so the scope of the deletion is decided there
		' and not here.
		Try

			'データ削除
			InstDBDac.DeleteLoginUserAllData(ArgUserContext, Nothing, Nothing, 0)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region

#Region "タイムアウトセッションを削除"
	'************************************************************************************************
	'機能：タイムアウトセッションを削除
	'備考：
	'履歴：     2008/06/25 新規作成
	'************************************************************************************************
	Public Function GarbageLoginUser(ByVal ArgUserContext As UserContextData, ByVal TimeOut As Integer)

		' Uses a separate LoginUserDac rather than the shared DAC. Only the office ID from the
		' context and the timeout are passed on, so no other context field affects the call.
		Dim DataAccess As New LoginUserDac

		Try
			'データ削除
			DataAccess.GarbageLoginUser(ArgUserContext.JimushoID, TimeOut)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		Finally
			' Only clears the local reference. Nothing is disposed here.
			If DataAccess IsNot Nothing Then
				DataAccess = Nothing
			End If
		End Try
	End Function
#End Region

#Region " DBをバックアップする "
	'************************************************************************************************
	'機能：DBをバックアップする
	'備考：
	'履歴：   2008.06.10:V18.0.O:新規作成
	'**************************************************************************************************
	Public Function DBBackup(ByVal ArgUserContext As UserContextData, ByVal ArgSakiPath As String)
		Dim PAP05DBName As String
		Dim storeConnect As New SqlConnection
		Try
			' The database name is the value DataBase under key DataBase\Pap05DB. The connection
			' itself comes from Connection.Create with the fixed key Pap05DB, and the DAC gets the
			' connection, the name and the target path.
			PAP05DBName = RegUtil.GetSettingString("DataBase", "DataBase\Pap05DB")

			'データベースに接続.
			storeConnect = Connection.Create("Pap05DB")

			'データの取得（抽出）
			InstDBDac.DBBackup(storeConnect, PAP05DBName, ArgSakiPath)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region

	''' <summary>
	''' DBをバックアップする
	''' </summary>
	''' <param name="userContext"></param>
	''' <param name="backupFilePath"></param>
	''' <remarks></remarks>
	Public Function DBBackupMyNumber(ByVal userContext As UserContextData, ByVal backupFilePath As String)

		Dim myNumberDBName As String
		Dim storeConnect As New SqlConnection
		Try
			' Unlike DBBackup, the name read from DataBase\NMDB is used both as the key for
			' Connection.Create and as the database name given to the DAC.
			myNumberDBName = RegUtil.GetSettingString("DataBase", "DataBase\NMDB")

			'データベースに接続.
			storeConnect = Connection.Create(myNumberDBName)

			'データの取得（抽出）
			InstDBDac.DBBackup(storeConnect, myNumberDBName, backupFilePath)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function

#Region "一時DBを削除"
	'************************************************************************************************
	'機能：一時DBを削除
	'備考：
	'履歴：     2008/06/23 新規作成
	'************************************************************************************************
	Public Function TempDBDelete(ByVal ArgUserContext As UserContextData)

		Dim Strcon As String
		Dim Contemp As New SqlConnection

		Try
			'一時DB接続情報を作成
			Contemp.ConnectionString = SetConnectionString(Strcon)

			'一時DB削除
			InstDBDac.TempDBDelete(Contemp, "Pap05TempDB")
			' Runs on the same connection as the call above. If the Pap05TempDB call throws, the
			' NMTempDB call is never made.
			InstDBDac.TempDBDelete(Contemp, "NMTempDB")
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try
	End Function
#End Region

#Region "　DBへリストア　"
	''************************************************************************************************
	'機能: DBへリストア
	'備考:
	'履歴:2008/06/23 新規作成
	''************************************************************************************************
	Public Function TempDBRestore(ByVal ArgUserContext As UserContextData, ByVal ArgMotoPath As String) As Boolean
		Dim backupDBName As String
		Dim contemp As New SqlConnection

		Try
			' The connection string targets the live database named in the registry. The server
			' and login come from SetConnectionString, and the DAC receives the fixed names
			' PAP05DB and Pap05TempDB plus the backup path and decides the Boolean result.
			backupDBName = RegUtil.GetSettingString("DataBase", "DataBase\Pap05DB")

			contemp.ConnectionString = SetConnectionString(backupDBName)

			'データの取得（抽出）
			Return InstDBDac.TempDBRestore(contemp, "PAP05DB", "Pap05TempDB", ArgMotoPath)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try
	End Function

#End Region

#Region "　一時DB内の広域関連テーブルの内容をすべて取得 "
	'************************************************************************************************
	'機能：一時DB内の広域関連テーブルの内容をすべて取得
	'備考：
	'履歴：2008/06/24 新規作成
	'**************************************************************************************************
	Public Function GetTempKomonsakiInfo(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData

		Dim conTemp As New SqlConnection
		Try
			' Connects to Pap05TempDB by its fixed name, so that database must already exist. Only
			' the office ID from the context is passed to the DAC.
			conTemp.ConnectionString = SetConnectionString("Pap05TempDB")

			InstDBData = InstDBDac.GetTempDBKomonsakiInfo(ArgUserContext.JimushoID, conTemp, Nothing, 0)

			Return InstDBData
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region

#Region "　一時DB内の処理管理関連テーブルの内容をすべて取得 "
	'************************************************************************************************
	'機能：一時DB内の処理管理関連テーブルの内容をすべて取得
	'備考：
	'履歴：2008/06/24 新規作成
	'**************************************************************************************************
	Public Function GetTempKomonsakiShori(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData

		Dim conTemp As New SqlConnection
		Try
			' Same connection setup as GetTempKomonsakiInfo; only the DAC query differs.
			conTemp.ConnectionString = SetConnectionString("Pap05TempDB")

			InstDBData = InstDBDac.GetTempDBKomonsakiShori(ArgUserContext.JimushoID, conTemp, Nothing, 0)

			Return InstDBData
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try

	End Function
#End Region


#Region "保守テンプへの接続文字列を作成"
	'************************************************************************************************
	'機能：保守テンプへの接続文字列を作成
	'備考：
	'履歴：     2008/06/23 新規作成
	'************************************************************************************************
	Private Function SetConnectionString(ByVal ArgDBName As String) As String

		' Builds a SQL Server connection string whose server, user and password always come from
		' the DataBase\Pap05DB registry key; only the database name varies. As a result,
		' connections to NMTempDB and to the NMDB-named database also use the Pap05DB server and
		' login.
		Dim DataSet As String
		Dim Server As String
		Dim UserID As String
		Dim Password As String

		Server = RegUtil.GetSettingString("Server", "DataBase\Pap05DB") '保守DB,連接先SQLServer名称を取得

		UserID = RegUtil.GetSettingString("UserID", "DataBase\Pap05DB") 'RegistryよりDataBaseユーザID取得

		' The password is stored as bytes in the registry and decoded with FileEncoder each time a
		' connection string is built.
		Password = FileEncoder.DecodeString(RegUtil.GetSettingBytes("Password", "DataBase\Pap05DB"), "<DECODE_KEY>") 'DecodeしてDataBasePasswordを取得

		' For example, ArgDBName Pap05TempDB yields
		' Server=<server>;Database=Pap05TempDB;password=<pwd>;user id=<user>, with the values
		' joined as they are, without quoting.
		DataSet = "Server=" & Server & ";" & "Database=" & ArgDBName & ";" & "password=" & Password & ";" & "user id=" & UserID 'ConnectionString

		Return DataSet

	End Function
#End Region

#Region "　CSVに一時DBテーブルからデータをエクスポート　"
	''************************************************************************************************
	'機能：CSVに一時DBテーブルからデータをエクスポート
	'備考：
	'履歴：2008/06/24 新規作成
	''************************************************************************************************
	Public Function TempDBCsvExport(ByVal ArgUserContext As UserContextData, _
	ByVal ArgTableName As String, _
	ByVal ArgNaibuID() As String, _
	ByVal ArgFilePath As String) As ResultData
		' The DAC is given the name PAP05TempDB rather than a connection, along with the table,
		' the output path and the selected IDs.
		Dim file As FileInfo
		Try
			'データの取得（抽出）
			InstDBDac.TempDBCsvExport("PAP05TempDB", ArgTableName, ArgFilePath, "", ArgNaibuID)

			'エラーまたはデータ無しの場合、CSVファイル削除取得する
			file = New FileInfo(ArgFilePath)
			' A zero-length file is deleted, so an export that wrote nothing leaves no empty CSV
			' behind. A missing file is left alone, and a file with any content is kept.
			If file.Exists Then
				If file.Length = 0 Then
					file.Delete()
				End If
			End If

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex
		End Try
	End Function

#End Region

#Region "全部のデータ履歴をDBから取得 "
	'************************************************************************************************
	'機能：履歴データをDB戻すログを取得
	'備考：
	'履歴：   2008.07.12:V18.0.0:新規作成
	'**************************************************************************************************
	Public Function GetAllDataHistory(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
		Dim OutPutData As New CmmDataBaseBackupRestoreDeleteData

		Try
			' Returns the DAC result directly without touching InstDBData. The user context is not
			' forwarded.
			Return InstDBDac.SelectDBDataHistory(Nothing, 0)
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex
		End Try

	End Function
#End Region


#Region "データをログリストデータベースに挿入する "
	'************************************************************************************************
	'機能：データをログリストデータベースに挿入する
	'備考：
	'履歴：   2008.07.20:V18.0.A:新規作成
	'**************************************************************************************************
	Public Function InsertDataHistory(ByVal ArgUserContext As UserContextData, ByVal ArgDHDS As DataSet) As CmmDataBaseBackupRestoreDeleteData
		Dim outputData As New CmmDataBaseBackupRestoreDeleteData

		Dim storeConnect As New SqlConnection
		Dim storeTransaction As SqlTransaction = Nothing
		Try
			'データベースに接続.
			storeConnect = Connection.Create("Pap05DB")
			'データベース接続を開く.
			storeConnect.Open()

			' Connection.Create targets Pap05DB, so the database is switched to PAP05LOGDB before
			' the transaction starts. Both the trim and the insert below run there.
			storeConnect.ChangeDatabase("PAP05LOGDB")

			'トランザクション開始.
			storeTransaction = storeConnect.BeginTransaction()

			Dim iDataCount As Integer
			' The existing count comes from SelectDBDataHistory, which is not given this
			' connection or transaction. Select with no filter returns every row, so Length is the
			' row count of each first table, added to the incoming rows.
			iDataCount = InstDBDac.SelectDBDataHistory(Nothing, 0).DataHistoryDS.Tables(0).Select.Length + ArgDHDS.Tables(0).Select.Length

			If iDataCount >= 500000 Then
				' For example, 499,990 logged rows plus 20 new ones give iDataCount 500,010.
				' The loop then runs from 500,010 down to 500,001 and calls
				' DeleteDBDataHistory 10 times. Below 500,000 in total it makes no call.
				For i = iDataCount To 500001 Step -1
					' Each trim shares the insert's transaction, so if the insert fails the
					' deletions are rolled back with it.
					InstDBDac.DeleteDBDataHistory(storeConnect, storeTransaction, 0)
				Next
			End If
			'挿入を実行.
			InstDBDac.InsertDBDataHistory(ArgUserContext, ArgDHDS, storeConnect, storeTransaction, 0)

			'トランザクションコミット.
			storeTransaction.Commit()

		Catch ex As Exception
			' storeTransaction is still Nothing if connecting or opening failed, and then there is
			' nothing to roll back.
			If storeTransaction IsNot Nothing Then
				storeTransaction.Rollback()
			End If
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex
		Finally
			'データベース接続を閉じる
			storeConnect.Close()
			' The line above has already closed the connection on every path; this only drops the
			' local reference.
			storeConnect = Nothing
		End Try
	End Function
#End Region

#Region "テンプテーブルのデータす全部を取得 "
	'************************************************************************************************
	'機能：テンプテーブルのデータ種別一覧を取得
	'備考：
	'履歴：   2008.07.02:V18.0.0:新規作成
	'**************************************************************************************************
	Public Function GetTempDataList(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
		Dim conTemp As New SqlConnection

		Try
			'一時DB接続情報を作成
			conTemp.ConnectionString = SetConnectionString("Pap05TempDB")

			InstDBData = InstDBDac.GetTempDBDataList(conTemp, Nothing, 0)
			Return InstDBData
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try
	End Function
#End Region

#Region " DBのテーブル一覧を取得する "
	'************************************************************************************************
	'機能：DBのテーブル一覧を取得する
	'備考：テーブル一覧を取得する
	'履歴：   2008.07.01:V18.0.O:新規作成
	'**************************************************************************************************
	Public Function GetDBTableList(ByVal ArgUserContext As UserContextData) As CmmDataBaseBackupRestoreDeleteData
		Dim conTemp As New SqlConnection

		Try
			'一時DB接続情報を作成
			conTemp.ConnectionString = SetConnectionString("Pap05TempDB")

			InstDBData = InstDBDac.GetDBTableList(conTemp, Nothing)
			Return InstDBData
		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try
	End Function
#End Region

#Region "必要データを取得 "
	'************************************************************************************************
	'機能：必要データを取得
	'備考：テンプのDBを取得します
	'履歴：   2008.07.01:V18.0.O:新規作成
	'**************************************************************************************************
	Public Function GetTempDBRestoreData(ByVal ArgUserContext As UserContextData, ByVal ArgTableName As String, _
																		 Optional ByVal ArgNaibuID() As String = Nothing, _
																		 Optional ByVal ArgDataVersion As Integer = 0 _
																		 ) As CmmDataBaseBackupRestoreDeleteData
		Dim conTemp As New SqlConnection

		Try
			' RestoreDataDS is cleared on the shared object first. If the read below throws, the
			' object returned at the end then carries no DataSet from an earlier call.
			InstDBData.RestoreDataDS = Nothing
			'一時DB接続情報を作成
			conTemp.ConnectionString = SetConnectionString("Pap05TempDB")

			'テンプのDBを取得します
			InstDBData = InstDBDac.GetTempDBRestoreData(ArgTableName, conTemp, ArgUserContext.JimushoID, ArgNaibuID, Nothing, ArgDataVersion)

			Return InstDBData
		Catch ex As Exception
			' Unlike the other methods, a failure here is logged but not rethrown. The caller
			' receives InstDBData as it was after RestoreDataDS was cleared.
			InstDssErrLogLogic.WriteErrLog(ex, "")
		End Try
		Return InstDBData
	End Function
#End Region

#Region "DBへリストア　"
	''************************************************************************************************
	'機能: DBへリストア
	'備考:
	'履歴:2008/07/02 新規作成
	''************************************************************************************************
	Public Function DBRestore(ByVal ArgUserContext As UserContextData, _
															ByVal ArgDataSet() As DataSet, _
															ByVal ArgTableName() As String, _
															ByVal ArgDataVersion As Integer _
															) As CmmDataBaseBackupRestoreDeleteData

		Dim storeConnect As New SqlConnection
		Dim storeTransaction As SqlTransaction = Nothing
		Dim i As Integer

		Dim ImportExportDac As New CmmImportExportDac

		Try
			'データベースに接続.
			storeConnect = Connection.Create("Pap05DB")

			'データベース接続を開く.
			storeConnect.Open()

			'トランザクション開始.
			storeTransaction = storeConnect.BeginTransaction()

			' The office's existing data is deleted inside the same transaction as the inserts, so
			' a failed insert undoes the deletion on rollback.
			ImportExportDac.DeleteKomonData(ArgUserContext, storeConnect, storeTransaction, Nothing, "", "", "")

			' ArgDataSet and ArgTableName are paired by index, so ArgTableName needs at least as
			' many entries as ArgDataSet. An empty ArgDataSet still commits the deletion.
			For i = 0 To ArgDataSet.Length - 1
				'データの取得（挿入）
				InstDBDac.InsertDBData(ArgDataSet(i), ArgTableName(i), storeConnect, storeTransaction, ArgDataVersion)
			Next

			' A single commit covers the deletion and every insert.
			storeTransaction.Commit()

		Catch ex As Exception
			'トランザクションロールバック.
			If storeTransaction IsNot Nothing Then
				storeTransaction.Rollback()
			End If
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex
		Finally
			'データベース接続を閉じる
			If storeConnect IsNot Nothing Then
				storeConnect.Close()
			End If
		End Try

	End Function
#End Region

#Region "バックアップを取ったDBのヘッダとバージョンを確認する"


	''' <summary>
	''' バックアップを取ったDBのヘッダとバージョンを確認する
	''' </summary>
	''' <param name="userContext"></param>
	''' <param name="backupFilePath"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function CheckDBBackupHeaderAndVersion(ByVal userContext As Framework.Data.UserContextData, ByVal backupFilePath As String) As Backup.Data.CmmDBBackupHeaderAndVersionData
		Dim dao As New CmmDataBaseBackupRestoreDeleteDac
		' A new DAC instance reads the name stored in the backup file before any registry setting
		' is consulted.
		Dim dbName As String = dao.GetDBBackupName(userContext, backupFilePath)
		Dim output As New Backup.Data.CmmDBBackupHeaderAndVersionData
		output.DBBackupName = dbName
		' The install version from InstallInfo\InstallVersion is the value the backup name is
		' compared against below.
		output.CmmInstallVersion = RegUtil.GetSettingString("Cmm", "InstallInfo\InstallVersion")

		' Setting OldBackupNoCheck to Y disables old-environment detection, so
		' IsOldEnvironmentDatabase is False whatever the name. Otherwise a name that is blank
		' after trimming marks the backup as old.
		If RegUtil.GetSettingString("OldBackupNoCheck", Nothing) = "Y" Then
			output.IsOldEnvironmentDatabase = False
		Else
			If Trim(output.DBBackupName) = "" Then
				output.IsOldEnvironmentDatabase = True
			Else
				output.IsOldEnvironmentDatabase = False
			End If
		End If
		' Only the backup name is trimmed, so a name with surrounding spaces still matches, while
		' spaces in the install version prevent a match. This check runs even when
		' OldBackupNoCheck is Y.
		If Trim(output.DBBackupName) = output.CmmInstallVersion Then
			output.IsVersionMatch = True
		Else
			output.IsVersionMatch = False
		End If
		Return output
	End Function

#End Region

#Region "　DBへリストア　"


	''' <summary>
	'''DBへリストア
	''' </summary>
	''' <param name="ArgUserContext"></param>
	''' <param name="ArgMotoPath"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function TempDBRestoreMyNumber(ByVal ArgUserContext As UserContextData, ByVal ArgMotoPath As String) As Boolean
		Dim backupDBName As String
		Dim contemp As New SqlConnection

		Try
			backupDBName = RegUtil.GetSettingString("DataBase", "DataBase\NMDB")

			' Mirrors TempDBRestore for the number database. The database name comes from
			' DataBase\NMDB, but the server and login still come from the Pap05DB key through
			' SetConnectionString.
			contemp.ConnectionString = SetConnectionString(backupDBName)

			'データの取得（抽出）
			Return InstDBDac.TempDBRestoreMyNumber(contemp, "NMDB", "NMTempDB", ArgMotoPath)

		Catch ex As Exception
			InstDssErrLogLogic.WriteErrLog(ex, "")
			Throw ex

		End Try
	End Function
#End Region

	''' <summary>
	''' Temp.DB.広域関連テーブルの内容の内容をすべて取得
	''' </summary>
	''' <param name="userContext"></param>
	''' <param name="komonsakiIDs"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetTempMyNumberDataUmu(userContext As Framework.Data.UserContextData, ByVal komonsakiIDs As String) As Boolean
		Dim conTemp As SqlConnection = Nothing
		Dim storeTransaction As SqlTransaction = Nothing
		Dim komonsakiIDList As String()
		Try
			conTemp = New SqlConnection
			conTemp.ConnectionString = SetConnectionString("NMTempDB")
			conTemp.Open()

			' The transaction exists only to give the DAC one. Finally always rolls it back after
			' the Return value has been computed, so nothing written through it is kept.
			storeTransaction = conTemp.BeginTransaction

			' Splits on commas, so 10,20 becomes two IDs; spaces after the commas are kept as part
			' of the IDs.
			komonsakiIDList = Split(komonsakiIDs, ",")
			Return InstDBDac.GetTempMyNumberDataUmu(userContext.JimushoID, komonsakiIDList, conTemp, storeTransaction)
		Catch ex As Exception
			' Rethrown without logging; Finally still rolls back and closes the connection.
			Throw ex
		Finally
			If (storeTransaction IsNot Nothing) Then
				storeTransaction.Rollback()
			End If

			If (conTemp IsNot Nothing) Then
				conTemp.Close()
			End If
		End Try

	End Function

	''' <summary>
	'''DB内のマイナンバ関連テーブルの内容をすべて取得
	''' </summary>
	''' <param name="userContext"></param>
	''' <param name="komonsakiID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function RestoreDBMyNumberData(userContext As Framework.Data.UserContextData, ByVal komonsakiID As String) As Boolean
		Dim conTemp As SqlConnection = Nothing
		Dim umu As Boolean
		Dim storeTransaction As SqlTransaction = Nothing
		' When NMTempDB does not exist, Return Nothing yields False for this Boolean function, and
		' no connection is opened.
		Dim DBExists As Boolean = InstDBDac.IsExistDataBase("NMTempDB", Nothing, Nothing)
		If Not DBExists Then
			Return Nothing
		End If
		' The table list fetched with argument 2 then drops M_DssNumberBasicInfo and
		' M_DssNumberYoshikiInfo, so those two tables are never passed to the restore.
		Dim mynumberDataList As String() = Me.InstFwkLogic.GetMyNumberDataList(userContext, "2")
		' The loop walks backwards so that shifting the tail left never skips an unchecked entry.
		' For example, [A, M_DssNumberBasicInfo, B] at i = 1 copies B into slot 1, giving [A, B,
		' B], and ReDim Preserve then trims it to [A, B].
		For i As Integer = mynumberDataList.Length - 1 To 0 Step -1
			If mynumberDataList(i).Equals("M_DssNumberBasicInfo") OrElse _
					mynumberDataList(i).Equals("M_DssNumberYoshikiInfo") Then
				Array.Copy(mynumberDataList, i + 1, mynumberDataList, i, mynumberDataList.Length - i - 1)
				ReDim Preserve mynumberDataList(mynumberDataList.Length - 2)
			End If
		Next
		umu = False

		Dim FwkKomonsakiUtilLogic As New FwkKomonsakiUtilLogic()
		Dim NewUserContext As UserContextData = FwkKomonsakiUtilLogic.Copy2NewUserContext(userContext)
		' komonsakiID is set on the context returned by Copy2NewUserContext, and that context is
		' what the DAC receives.
		NewUserContext.Komonsaki.KomonsakiID = komonsakiID


		Try
			conTemp = New SqlConnection
			' Connects to NMTempDB with the Pap05DB server and login from SetConnectionString.
			conTemp.ConnectionString = SetConnectionString("NMTempDB")
			conTemp.Open()

			storeTransaction = conTemp.BeginTransaction

			umu = InstDBDac.RestoreDBMyNumberData(NewUserContext, komonsakiID, mynumberDataList, conTemp, storeTransaction)
			' Committed here, unlike GetTempMyNumberDataUmu, which always rolls back. On failure
			' the catch rolls back, closes the connection and rethrows without logging.
			storeTransaction.Commit()
			conTemp.Close()

			Return umu
		Catch ex As Exception
			If (storeTransaction IsNot Nothing) Then
				storeTransaction.Rollback()
			End If

			If (conTemp IsNot Nothing) Then
				conTemp.Close()
			End If
			Throw ex
		End Try
	End Function

End Class
