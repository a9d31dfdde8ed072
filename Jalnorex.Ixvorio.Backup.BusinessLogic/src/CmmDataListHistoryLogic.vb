' Reads and deletes data-list history held in PAP05LOGDB and also passes system-control and
' drive-kind requests through to their DACs. Each history method gets a connection from
' Connection.Create with the Pap05DB key, switches it to PAP05LOGDB, hands it to a new
' CmmDataListHistoryDac and disposes it in Finally. Only the delete uses a transaction, committing
' or rolling back around its one DAC call. The reads pass a transaction that is still Nothing.
' Exceptions are rethrown without being logged.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports System.Data.SqlClient
'************************************************************************************************
'機能：DL履歴のデータ操作クラス
'備考：
'履歴：   2008.06.17:V18.0.0:新規作成
'**************************************************************************************************
<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("10.0.4")>
Public Class CmmDataListHistoryLogic
	Inherits Jalnorex.Ixvorio.Framework.BusinessLogic.BusinessLogicBase

#Region " データを削除する "
	'************************************************************************************************
	'機能：データを削除する
	'備考：
	'履歴：   2008.06.17:V18.0.0:新規作成
	'**************************************************************************************************
	Public Function DeleteCmmDataListHistoryLogic(ByVal UserContext As UserContextData, ByVal DataListHistoryID As ArrayList, ByVal BRKbn As String) As Integer
		Dim DataListHistoryDac As New CmmDataListHistoryDac
		Dim con As SqlConnection = Nothing
		Try
			con = Connection.Create("Pap05DB")
			con.Open()
			' The switch to PAP05LOGDB happens before BeginTransaction, so the transaction belongs
			' to that database.
			con.ChangeDatabase("PAP05LOGDB")

			Dim transaction As SqlTransaction = con.BeginTransaction()
			' The inner Try rolls back and rethrows. The outer Try only rethrows, so the Finally
			' below still disposes the connection after either outcome.
			Try
				'データの削除
				DataListHistoryDac.DeleteCmmDataListHistory(UserContext, DataListHistoryID, BRKbn, con, transaction, 0)
				'トランザクションコミット.
				transaction.Commit()

			Catch ex As Exception
				'トランザクションロールバック.
				transaction.Rollback()
				Throw ex
			End Try

		Catch ex As Exception
			Throw ex
		Finally
			If Not con Is Nothing Then
				' Dispose closes the connection whether the delete committed or was rolled back.
				con.Dispose()
			End If
		End Try
	End Function
#End Region

	''' <summary>
	''' システム制御を取得する
	''' </summary>
	''' <param name="UserContext"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetFwkSystemControlLogic(ByVal UserContext As UserContextData) As FwkSystemControlData
		Dim FwkSystemControlDac As New FwkSystemControlDac
		' No connection is made here; the DAC receives only the context and 0, and this read does
		' not go through PAP05LOGDB.
		Return FwkSystemControlDac.SelectSystemList(UserContext, 0)
	End Function

#Region "住民選択された場合の制御のためのフィルタ用事業年度セレクトボックスのオプション値取得"
	''' <summary>
	''' 住民選択された場合の制御のためのフィルタ用事業年度セレクトボックスのオプション値取得
	''' </summary>
	''' <param name="User"></param>
	''' <param name="BRKbn"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetJigyoNendo(ByVal User As UserContextData, ByVal BRKbn As String) As CmmDataListHistoryData
		Dim CmmDataListHistoryDac As New CmmDataListHistoryDac
		Dim con As SqlConnection = Nothing
		Dim JigyoNendoDs As CmmDataListHistoryData
		Dim trans As SqlTransaction = Nothing

		' trans is never assigned, so the DAC is given Nothing and the read runs outside any
		' transaction.
		con = Connection.Create("Pap05DB")
		con.Open()
		con.ChangeDatabase("PAP05LOGDB")

		Try
			JigyoNendoDs = CmmDataListHistoryDac.GetJigyoNendo(User, BRKbn, con, trans, 0)
		Catch ex As Exception
			Throw ex
		Finally
			If Not con Is Nothing Then
				con.Dispose()
			End If
		End Try
		Return JigyoNendoDs

	End Function
#End Region

#Region "住民選択された場合の制御のためのフィルタ用機器名セレクトボックスのオプション値取得"
	''' <summary>
	''' 住民選択された場合の制御のためのフィルタ用機器名セレクトボックスのオプション値取得
	''' </summary>
	''' <param name="User"></param>
	''' <param name="BRKbn"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetDevice(ByVal User As UserContextData, ByVal BRKbn As String) As CmmDataListHistoryData
		Dim CmmDataListHistoryDac As New CmmDataListHistoryDac
		Dim con As SqlConnection = Nothing
		Dim DeviceDs As CmmDataListHistoryData
		Dim trans As SqlTransaction = Nothing

		' Same setup as GetJigyoNendo; only the DAC method differs.
		con = Connection.Create("Pap05DB")
		con.Open()
		con.ChangeDatabase("PAP05LOGDB")

		Try
			DeviceDs = CmmDataListHistoryDac.GetDevice(User, BRKbn, con, trans, 0)
		Catch ex As Exception
			Throw ex
		Finally
			If Not con Is Nothing Then
				con.Dispose()
			End If
		End Try
		Return DeviceDs

	End Function
#End Region


#Region "条件に一致する履歴、データ件数取得"
	''' <summary>
	'''条件に一致する履歴、データ件数取得
	''' </summary>
	''' <param name="User">ユーザーコンテクストデータクラス</param>
	''' <returns>CmmDataListHistoryData</returns>
	'''<remarks>  
	'''    </remarks>
	Public Function GetCmmDataListHistoryCount( _
	ByVal User As UserContextData, _
	ByVal BRKbn As String, _
	ByVal hojinKojinSelect As String, _
	ByVal deviceSelect As String, _
	ByVal fromJigyoNendo As String) As CmmDataListHistoryData
		Dim CmmDataListHistoryDac As New CmmDataListHistoryDac
		Dim con As SqlConnection = Nothing
		Dim DataInfoDs As CmmDataListHistoryData
		Dim trans As SqlTransaction = Nothing

		con = Connection.Create("Pap05DB")
		con.Open()
		con.ChangeDatabase("PAP05LOGDB")

		Try
			' The three filter strings are forwarded unchanged, with no validation or defaulting
			' here.
			DataInfoDs = CmmDataListHistoryDac.GetCmmDataListHistoryCount( _
				User, BRKbn, _
				hojinKojinSelect, _
				deviceSelect, _
				fromJigyoNendo, _
				con, trans, 0)
		Catch ex As Exception
			Throw ex
		Finally
			If Not con Is Nothing Then
				con.Dispose()
			End If
		End Try
		Return DataInfoDs

	End Function
#End Region

#Region "条件に一致するすべて履歴取得"
	''' <summary>
	'''条件に一致するすべての履歴取得
	''' </summary>
	''' <param name="UserContext">ユーザーコンテクストデータクラス</param>
	''' <returns>CmmDataListHistoryData</returns>
	'''<remarks>  
	'''    </remarks>
	Public Function GetCmmDataListHistory(ByVal UserContext As UserContextData, ByVal BRKbn As String, ByVal pageIndex As Integer, ByVal maxRow As Integer, ByVal count As Integer, ByVal hojinKojinSelect As String, ByVal deviceSelect As String, ByVal fromJigyoNendo As String) As CmmDataListHistoryData
		Dim CmmDataListHistoryDac As New CmmDataListHistoryDac
		Dim con As SqlConnection = Nothing
		Dim DataInfoDs As CmmDataListHistoryData
		Dim trans As SqlTransaction = Nothing

		con = Connection.Create("Pap05DB")
		con.Open()
		con.ChangeDatabase("PAP05LOGDB")
		Try
			' pageIndex, maxRow and count are passed through unchanged; this method does no paging
			' arithmetic itself.
			DataInfoDs = CmmDataListHistoryDac.GetCmmDataListHistory(UserContext, BRKbn, pageIndex, maxRow, count, hojinKojinSelect, deviceSelect, fromJigyoNendo, con, trans, 0)
		Catch ex As Exception
			Throw ex
		Finally
			If Not con Is Nothing Then
				con.Dispose()
			End If
		End Try
		Return DataInfoDs

	End Function
#End Region

#Region "ドライブ種別を変換する"
	''' <summary>
	''' ドライブ種別を変換する
	''' </summary>
	''' <param name="userContext"></param>
	''' <remarks></remarks>
	Public Sub ConvertDriveKind(ByVal userContext As Framework.Data.UserContextData)
		Dim dapper As New Backup.DataAccess.CmmDataListHistoryDac
		' No connection is opened here; the DAC receives only the context.
		dapper.ConvertDriveKind(userContext)
	End Sub
#End Region
End Class
