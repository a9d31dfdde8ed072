' Sets up the progress form's data list grid for the current processing kind and restores
' backed-up data. The restore functions export temporary-table rows to text files under a MELT
' work folder, then pass those folders to the CSV import gateway. Both restore functions make one
' pass per saved entry plus a final common pass, and report outcomes by setting PrvStrErrMsg to a
' "code,function" string instead of returning a value. Other members load subsystem gateway
' assemblies by file name and call their methods by reflection, and read one value from a
' header-less subsystem info file. PrvStrSaveSubSysInf, PrvStrSaveNaibuID, PrvStrSaveDataVersion
' and PrvStrSaveFolPath must be filled before these methods run.
Imports Jalnorex.Ixvorio.Backup.Data

Partial Public Class frmCmmDataListProgress
	Inherits Global.Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "プライベート変数"

	''' <summary>
	''' Holds ten string fields of one text record; Dim inside a Structure declares Public members.
	''' </summary>
	Private Structure CommTextStructure
		Dim StKeyname As String
		Dim StParam As String
		Dim StId As String
		Dim StPass As String
		Dim StComno As String
		Dim StDocname As String
		Dim StComment As String
		Dim StPerson As String
		Dim StName As String
		Dim StDate As String
	End Structure

	''' <summary>
	''' Reference fields of a structure start as Nothing, so each ArrayList must be created before
	''' anything is added to it.
	''' </summary>
	Private Structure RRKDataStructure
		Dim UpdNaibuIDList As ArrayList
		Dim UpdSubSystemIDList As ArrayList
	End Structure
#End Region

#Region "一覧設定"
	''' <summary>
	''' 一覧設定処理
	''' </summary>
	Private Sub SetListScreen()

		' Number of leading grid columns left visible: five for backup and send, six for restore,
		' receive and delete.
		Const ConstColBackupInfo As Integer = 5
		Const ConstColOperationDateInfo As Integer = 6
		Const TxtConst As String = "更新日時"
		Const TxtConst2 As String = "保存日時"
		Const TxtConst3 As String = "送信・出力日時"

		Dim IntshowCol As Integer

		Dim IntCol As Integer
		Dim IntRow As Integer

		Dim StrHouResType As String
		'処理名取得
		StrHouResType = Trim(UCase(MyDataHolder.ShoriKbn))

		'バックアップ・送信の場合
		Select Case StrHouResType
			' Backup and send kinds show five columns and place the label and grid at x=175 with
			' width 674.
			Case "BACKUP",
				"TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
				IntshowCol = ConstColBackupInfo
				lblKomonsakiInfo.Left = 175
				dgdDataList.Left = 175
				dgdDataList.Width = 674
				dgdDataList.Height = 496
				'復元・受信・削除の場合
			Case "RESTORE", "RECEPTION", "DELETE",
				"COMDELETE", "RECEPTION_ZAI", "COMDELETE_ZAI", "RECEPTION_ZEI", "COMDELETE_ZEI"
				' Restore, receive and delete kinds show six columns on a wider grid at x=142; the
				' sixth column (index 5) is the one whose header is renamed below.
				IntshowCol = ConstColOperationDateInfo
				lblKomonsakiInfo.Left = 142
				dgdDataList.Left = 142
				dgdDataList.Width = 741
				dgdDataList.Height = 496
				Select Case Trim(UCase(MyDataHolder.ShoriKbn))
					Case "RESTORE", "DELETE"
						' "DB" selects the update-time caption; any other MethodKbn value,
						' including Nothing, selects the saved-time caption.
						If MyDataHolder.MethodKbn = "DB" Then
							'DBの場合、バックアップ日時の見出し名を変更する
							shtDataList.ColumnHeaders(5).Caption = TxtConst
						Else
							'フォルダの場合、バックアップ日時の見出し名を変更する
							shtDataList.ColumnHeaders(5).Caption = TxtConst2
						End If

					Case "RECEPTION", "COMDELETE",
						 "RECEPTION_ZAI", "COMDELETE_ZAI", "RECEPTION_ZEI", "COMDELETE_ZEI"
						'バックアップ日時の見出し名を変更する
						shtDataList.ColumnHeaders(5).Caption = TxtConst3
				End Select

		End Select

		'列をシートの最大列まで回して、表示未表示設定を行う
		For IntCol = 0 To shtDataList.MaxColumns - 1
			' Example: with IntshowCol 6, columns 0 to 5 stay visible and 6 onward are hidden. If
			' ShoriKbn matches no case, IntshowCol stays 0 and every column is hidden.
			If IntCol < IntshowCol Then
				'表示対象列の場合、表示にする
				shtDataList.Columns(IntCol).Hidden = False
			Else
				'表示対象列以外の場合、非表示にする
				shtDataList.Columns(IntCol).Hidden = True
			End If
		Next

		'DBデータ一覧のシートの行分回す
		For IntRow = 0 To shtDataList.MaxRows - 1
			shtDataList.Rows(IntRow).Lock = True
		Next

		' Protection is switched on only after every row has been locked, so the lock applies to
		' the whole list.
		shtDataList.Protect = True

	End Sub

#End Region

#Region "復元処理"
	''' <summary>
	''' サブシステム別データの復元処理
	''' </summary>
	''' <returns></returns>
	Private Function TxtRestoreDBKmnData() As String

		' Each saved subsystem entry is split on "_": part 0 is the update ID, part 1 the
		' subsystem ID, part 2 the year and part 3 the backup internal ID. For each pass, rows
		' with Option3 '0' are exported to MELT\<subsystem>\, folders that received files are
		' registered in impinf, and one import covers them all.
		Dim DataSet As DataSet
		Dim PrvMeltFilPath As String
		Dim StrRecordFil As String 		 			'抽出条件
		Dim PrvTableList() As DataRow
		Dim StPrvChkCsvPath As String
		Dim IntPrvSendDataCnt As Integer 			'レコードが存在しないサブシステムの数をカウント

		Dim i As Integer
		Dim j As Integer
		Dim IntDataCnt As Integer 						'出力ファイルが存在しないサブシステムの数をカウント
		Dim imp As New ServiceGateway.CmmImportExportLogicGW
		Dim impinf As New CmmImportInfoCollection

		Dim AryBackupNaibuIDBK() As String
		Dim AryBackupNaibuID() As String
		Dim AryBackupTmpNaibuID() As String

		Dim StrZaimu As String
		Dim AryInfo() As String 						' Split(StrInfo, "_")
		Dim AryMeltFil() As String 						'移動先フォルダ内のファイル

		'例外処理
		Try
			'移動先フォルダパス取得(暫定フォルダ)
			If Not Framework.UI.AccessController.Instance.isCloud() Then
				' The ePAP folder's PAPBACK\MELT\, e.g. "C:\X\ePAP\PAPBACK\MELT\".
				PrvMeltFilPath = Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "PAPBACK\MELT\"
			Else
				' Keeps the startup path up to the last "\EPAP" (case-insensitive) and appends the
				' cloud folder; for "D:\Apps\ePAP\bin" this gives
				' "D:\Apps\ePAPCloud\PAPBACK\MELT\". If "\EPAP" is absent, LastIndexOf returns -1
				' and Mid throws.
				PrvMeltFilPath = Mid(System.Windows.Forms.Application.StartupPath, 1, UCase(System.Windows.Forms.Application.StartupPath).LastIndexOf("\EPAP")) + "\ePAPCloud\PAPBACK\MELT\"
			End If

			'サブシステムの数だけ回す
			DataSet = Me.InstDBBakResDelGW.GetTempDataList(UserContext).DataListDS
			' Runs Length+1 times; the extra final index is the common "CMM" pass.
			For j = 0 To PrvStrSaveSubSysInf.Length
				If j = PrvStrSaveSubSysInf.Length Then
					'共通用の場合
					'バックアップしてある内部ID配列を設定
					AryBackupNaibuID = PrvStrSaveNaibuID
					' AryBackupNaibuID keeps the whole "update_backup" entries, while the BK array
					' keeps only the part after the first underscore, e.g. "A_200" gives "200".
					ReDim Preserve AryBackupNaibuIDBK(PrvStrSaveNaibuID.Length - 1)
					For i = 0 To PrvStrSaveNaibuID.Length - 1
						AryBackupTmpNaibuID = Split(PrvStrSaveNaibuID(i), "_")
						AryBackupNaibuIDBK(i) = AryBackupTmpNaibuID(1)
					Next
					StrZaimu = "CMM"
				Else
					'サブシステム項目の場合
					'バックアップしてある内部IDとサブシステム配列を設定
					AryInfo = Split(PrvStrSaveSubSysInf(j), "_")
					' ReDim shrinks both arrays to one element, because a subsystem pass uses a
					' single internal ID.
					ReDim Preserve AryBackupNaibuIDBK(0)
					ReDim Preserve AryBackupNaibuID(0)
					AryBackupNaibuIDBK(0) = AryInfo(3)
					' Rebuilt in the same "update_backup" shape, so the registration loop below
					' can split every entry the same way.
					AryBackupNaibuID(0) = AryInfo(0) + "_" + AryInfo(3)	'SMK_200
					StrZaimu = AryInfo(1)

				End If

				'移動先フォルダが存在しない場合は作成
				If Not System.IO.Directory.Exists(PrvMeltFilPath & StrZaimu & "\") Then
					System.IO.Directory.CreateDirectory(PrvMeltFilPath & StrZaimu & "\")
				End If

				'テンポラリテーブルから当該サブシステムのレコードを取得
				StrRecordFil = "SubSystemID = '" + StrZaimu + "' AND Option3 = '0'"
				PrvTableList = DataSet.Tables(0).Select(StrRecordFil)
				' Counts passes without matching rows; with n saved entries there are n+1 passes
				' in total.
				If PrvTableList Is Nothing OrElse PrvTableList.Length = 0 Then
					'レコードが見つからない場合は処理なし
					IntPrvSendDataCnt = IntPrvSendDataCnt + 1

				Else
					For i = 0 To PrvTableList.Length - 1

						' TableName doubles as the output file name, with the year appended for
						' year-based tables.
						StPrvChkCsvPath = CStr(PrvTableList(i).Item("TableName"))
						' 年度区分がTrueでCMM以外、かつ年度が0でも空でもない場合
						If PrvTableList(i).Item("NendoKbn") = True And Trim(UCase(StrZaimu)) <> "CMM" _
										AndAlso (Trim(AryInfo(2)) <> "0" And Trim(AryInfo(2)) <> "") _
										Then
							'テーブル名に年度を付加
							StPrvChkCsvPath = StPrvChkCsvPath & AryInfo(2)
						End If

						'CSVファイルを出力
						Me.InstDBBakResDelGW.TempDBCsvExport(UserContext,
									StPrvChkCsvPath,
									AryBackupNaibuIDBK,
									PrvMeltFilPath & StrZaimu & "\" _
									& StPrvChkCsvPath & ".txt")

					Next

					'移動先フォルダ内にファイルが存在するか確認
					AryMeltFil = System.IO.Directory.GetFiles(PrvMeltFilPath & StrZaimu)
					' The folder counts as having data if it holds at least one file of any kind.
					If AryMeltFil.Length = 0 Then

						'移動先フォルダ内にファイルが存在しない場合は処理なし
						IntDataCnt = IntDataCnt + 1

					Else
						' The entry is keyed by subsystem ID. BackupNaibuID receives the part
						' after the underscore and UpdateNaibuID the part before it, while
						' NowNaibuID is only sized.
						impinf.Add(StrZaimu)
						With impinf(StrZaimu)
							.BackupNaibuID = New String(AryBackupNaibuID.Length - 1) {}
							.NowNaibuID = New String(AryBackupNaibuID.Length - 1) {}
							.UpdateNaibuID = New String(AryBackupNaibuID.Length - 1) {}
						End With
						For i = 0 To AryBackupNaibuID.Length - 1
							AryBackupTmpNaibuID = Split(AryBackupNaibuID(i), "_")
							With impinf.Item(StrZaimu)
								.BackupNaibuID(i) = AryBackupTmpNaibuID(1)
								.UpdateNaibuID(i) = AryBackupTmpNaibuID(0)
							End With
						Next
						'移動先フォルダパス格納
						impinf.Item(StrZaimu).MeltFolPath = PrvMeltFilPath & StrZaimu
					End If

				End If

			Next

			'全てのサブシステムに対して復元するファイルがなかった場合
			If IntPrvSendDataCnt = PrvStrSaveSubSysInf.Length + 1 Then
				' Every one of the n+1 passes found no rows.
				PrvStrErrMsg = "ERR_IMP" + "," + "RestoreDBKmnData"
			ElseIf IntPrvSendDataCnt + IntDataCnt = PrvStrSaveSubSysInf.Length + 1 Then
				' Every pass either had no rows or produced no files. For example, with n=2, one
				' pass with no rows plus two with no files totals 3.
				PrvStrErrMsg = "ERR_IMP" + "," + "RestoreDBKmnData"
			Else
				'CSVインポート処理を起動（移動先からインポート）
				Application.DoEvents()
				Try
					'問せき先ＩＤ取得
					impinf.DelKomonsakiID = Nothing
					' A single import handles every registered folder. A failure is logged and
					' reported as ERR_IMP without rethrowing, so the cleanup below still runs.
					imp.CsvImport(UserContext, Me.MyDataHolder.ShoriKbn, impinf, Nothing)

				Catch exIMP As Exception
					PrvStrErrMsg = "ERR_IMP" + "," + "RestoreDBKmnData"
					PrvObjCommon.PubSubWriteLog(exIMP, "")
				End Try

			End If

			'一時フォルダのデータ削除
			For j = 0 To impinf.Count - 1
				' Only folders registered in impinf are deleted; folders created above for passes
				' that never produced files remain.
				If System.IO.Directory.Exists(impinf.Item(j).MeltFolPath) Then
					System.IO.Directory.Delete(impinf.Item(j).MeltFolPath, True)
				End If
			Next

		Catch ex As Framework.Library.Pap05InvalidOperationException
			'ユーザーキャンセルした場合
			PrvStrErrMsg = "CANCEL" + "," + "RestoreDBKmnData"

		Catch ex As Exception
			'予期しない例外をキャッチした場合
			PrvObjCommon.PubSubWriteLog(ex, "")
			Throw ex
		End Try

	End Function

	''' <summary>
	''' 共通データの復元処理
	''' </summary>
	''' <returns></returns>
	''' <remarks>保存バージョンを全て復元するため、いずれかの復元が成功していればエラーとしない。
	''' </remarks>
	Private Function TxtRestoreDBCmmData() As String

		' Makes one pass per saved data version with NendoKbn True, then a common pass with
		' NendoKbn False, both filtered on Option3 '1'. Files go straight into the MELT folder,
		' which is emptied before the loop and after each import. Each import therefore reads only
		' that pass's files, and an import failure is counted rather than stopping the loop.
		Dim DataSet As DataSet
		Dim StSQLfilter As String													'テーブルのselect文
		Dim StNendoKbn As String
		Dim ArySendHozonFil() As String
		Dim PrvTableList() As DataRow
		Dim s As Integer
		Dim r As Integer
		Dim PrvMeltFilPath As String
		Dim PrvKommsakiPath As String
		Dim select_img As New ServiceGateway.CmmImportExportLogicGW
		Dim impinf As New CmmImportInfoCollection

		'例外処理
		Try

			'移動先フォルダパス取得（暫定フォルダ)
			If Not Framework.UI.AccessController.Instance.isCloud() Then
				PrvMeltFilPath = Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "PAPBACK\MELT\"
			Else
				PrvMeltFilPath = Mid(System.Windows.Forms.Application.StartupPath, 1, UCase(System.Windows.Forms.Application.StartupPath).LastIndexOf("\EPAP")) + "\ePAPCloud\PAPBACK\MELT\"
			End If

			'移動先フォルダが存在しない場合は作成、
			'存在する場合、ファイルがあったら削除する
			If Not System.IO.Directory.Exists(PrvMeltFilPath) Then
				System.IO.Directory.CreateDirectory(PrvMeltFilPath)
			Else
				' GetFiles lists only top-level files, so per-subsystem subfolders are left
				' untouched.
				ArySendHozonFil = System.IO.Directory.GetFiles(PrvMeltFilPath)
				If ArySendHozonFil.Length > 0 Then
					For i As Integer = 0 To ArySendHozonFil.Length - 1
						System.IO.File.Delete(ArySendHozonFil(i))
					Next
				End If
			End If

			'テンポラリデータの数だけ回す
			Dim IntPrvSendDataCnt As Integer 										'レコードが存在しないバージョンの数をカウント
			Dim IntDataCnt As Integer 														'出力ファイルが存在しないバージョンの数をカウント
			Dim IntImpErrCnt As Integer 													'インポートに失敗したバージョンの数をカウント
			DataSet = Me.InstDBBakResDelGW.GetTempDataList(UserContext).DataListDS
			' Length+1 passes; the last index is the common pass.
			For s = 0 To PrvStrSaveDataVersion.Length
				If s = PrvStrSaveDataVersion.Length Then
					'共通用の場合
					StSQLfilter = "NendoKbn = False AND Option3 = '1'"
					StNendoKbn = ""
				Else
					'サブシステム項目の場合
					StSQLfilter = "NendoKbn = True AND Option3 = '1'"
					StNendoKbn = Trim(PrvStrSaveDataVersion(s))
				End If
				' A version of "0" skips the pass entirely and adds to no counter. The common pass
				' uses "" and always runs.
				If StNendoKbn <> "0" Then

					'バックアップした年度のデータを元に年度に応じたテンポラリ内のテーブル数だけ回す
					PrvTableList = DataSet.Tables(0).Select(StSQLfilter)
					If PrvTableList Is Nothing OrElse PrvTableList.Length = 0 Then
						'レコードが見つからない場合
						IntPrvSendDataCnt = IntPrvSendDataCnt + 1

					Else
						For r = 0 To PrvTableList.Length - 1
							PrvKommsakiPath = CStr(PrvTableList(r).Item("TableName"))
							' Year-based tables get the version appended, e.g. "TBL" with version
							' "3" becomes "TBL3".
							If PrvTableList(r).Item("NendoKbn") = True Then
								PrvKommsakiPath = PrvKommsakiPath & PrvStrSaveDataVersion(s)
							End If

							'CSVファイルを出力
							Me.InstDBBakResDelGW.TempDBCsvExport(UserContext,
									PrvKommsakiPath,
									Nothing,
									PrvMeltFilPath & PrvKommsakiPath & ".txt")
						Next

						'移動先フォルダ内にファイルが存在するか確認
						ArySendHozonFil = System.IO.Directory.GetFiles(PrvMeltFilPath)
						If ArySendHozonFil.Length = 0 Then
							'存在しない場合は処理なし
							IntDataCnt = IntDataCnt + 1
						Else
							' Registered with an empty key and the shared MELT folder path, with
							' no internal IDs.
							impinf.Add("", PrvMeltFilPath, Nothing, Nothing, Nothing)
							'問せき先ＩＤをセット
							impinf.DelKomonsakiID = Nothing
							Try
								'CSVインポート処理を起動（移動先からインポート）
								Application.DoEvents()
								select_img.CsvImport(UserContext, Me.MyDataHolder.ShoriKbn, impinf, Nothing)
							Catch exc As Exception
								' A failed import is logged and counted, and the loop moves on to
								' the next version.
								IntImpErrCnt = IntImpErrCnt + 1
								PrvObjCommon.PubSubWriteLog(exc, "")
							End Try

							'完了したらファイル削除
							ArySendHozonFil = System.IO.Directory.GetFiles(PrvMeltFilPath)
							If ArySendHozonFil.Length > 0 Then
								For i As Integer = 0 To ArySendHozonFil.Length - 1
									System.IO.File.Delete(ArySendHozonFil(i))
								Next
							End If
						End If
					End If
				End If
			Next
			'全てのテーブルがデータなしの場合
			If IntPrvSendDataCnt = PrvStrSaveDataVersion.Length + 1 Then
				' Every pass, including the common one, found no rows.
				PrvStrErrMsg = "ERR_TABLE" + "," + "RestoreDBCmmData"
			ElseIf IntDataCnt = PrvStrSaveDataVersion.Length Then
				' Set when the number of passes that had rows but produced no files equals the
				' number of saved versions.
				PrvStrErrMsg = "ERR_CMMDATA" + "," + "RestoreDBCmmData"
			ElseIf IntImpErrCnt = PrvStrSaveDataVersion.Length + 1 Then
				' Every pass's import failed. If any import succeeds, PrvStrErrMsg is left
				' unchanged.
				PrvStrErrMsg = "ERR_IMP" + "," + "RestoreDBCmmData"
			End If

		Catch ex As Framework.Library.Pap05InvalidOperationException
			'ユーザーキャンセルした場合
			PrvStrErrMsg = "CANCEL" + "," + "RestoreDBCmmData"

		Catch ex As Exception
			'予期しない例外をキャッチした場合
			PrvObjCommon.PubSubWriteLog(ex, "")
			Throw ex
		End Try


	End Function

#End Region

#Region "外部サブシステムの呼び出し"
	''' <summary>
	''' Space-separated IDs expand to subsystems: "Jug" adds Nen and Nky, and "Trh" adds Hcs and
	''' Htt. For each subsystem, a copied user context carries komonsakiID, and gateway DLLs are
	''' tried from the current version downward, calling ReplaceMyNumberID on each. Any exception
	''' outside the inner call is logged and shown in an error message box.
	''' </summary>
	Private Sub callSubsystemNumberID(ByVal komonsakiID As String, ByVal numberShoriID As String)

		Dim UI As Object = Nothing
		Dim MTRHInstance As String
		Dim LowestSubSystemVersion As Integer

		Try
			'外部提供データ用サブシステムリスト
			Dim ShoriIDAry() As String = Split(numberShoriID, " ")
			Dim SubSystemIDAry() As String = Nothing

			' Each recognized ID adds its subsystems to the list. If no ID is recognized,
			' the list stays Nothing and the loop below throws into the outer Catch.
			For lngRow As Integer = 0 To ShoriIDAry.Length - 1
				Select Case ShoriIDAry(lngRow)
					Case "Jug"
						' Concat appends, so "Jug Trh" yields Nen, Nky, Hcs, Htt; repeating an ID
						' repeats its subsystems.
						SubSystemIDAry = If(SubSystemIDAry Is Nothing, New String() {"Nen", "Nky"}, SubSystemIDAry.Concat(New String() {"Nen", "Nky"}).ToArray())
					Case "Trh"
						SubSystemIDAry = If(SubSystemIDAry Is Nothing, New String() {"Hcs", "Htt"}, SubSystemIDAry.Concat(New String() {"Hcs", "Htt"}).ToArray())
				End Select
			Next

			Dim DI As New Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW

			'外部システムの呼び出し処理
			Dim UCIO As Framework.Data.UserContextData

			Dim ZaimuKinyuLowestSubSystemVersion As Integer = 0 '前々年度を基準とする
			Dim shori_info As Framework.Data.ShoriKbnCollection

			For i As Integer = 0 To SubSystemIDAry.Length - 1
				UCIO = Framework.UI.FormController.Instance.Copy2NewUserContext(UserContext)

				UCIO.Komonsaki.NaibuID = komonsakiID

				' Only Nen and Hcs look up their DataVersion; the others use 0, which means a
				' single unversioned DLL.
				If SubSystemIDAry(i) = "Nen" OrElse SubSystemIDAry(i) = "Hcs" Then
					shori_info = DI.ShoriKbnInfo(UserContext)
					LowestSubSystemVersion = shori_info.GetShoriKbnData(SubSystemIDAry(i)).DataVersion
				Else
					LowestSubSystemVersion = 0
				End If

				' A nonzero version makes the loop step down to the 2005 bound inclusive; version
				' 0 makes exactly one iteration.
				ZaimuKinyuLowestSubSystemVersion = If(LowestSubSystemVersion <> 0, 2005, 0)

				For j As Integer = LowestSubSystemVersion To ZaimuKinyuLowestSubSystemVersion Step -1
					If j = 0 Then
						' Version 0 loads a name without a suffix, such as
						' "Nky.UI.ServiceGateway.dll"; other versions put the number before
						' ".dll".
						MTRHInstance = SubSystemIDAry(i) & ".UI.ServiceGateway" & ".dll"
					Else
						MTRHInstance = SubSystemIDAry(i) & ".UI.ServiceGateway" & j.ToString() & ".dll"
					End If

					'呼び出し先のサブシステムアセンブリがディレクトリ内に存在しない場合を考慮する
					If System.IO.File.Exists(Framework.Library.PathInfo.GetUIAssemblyPath(False) & "\" & MTRHInstance) Then

						' A missing DLL file is skipped without error, and the scan moves to the
						' next lower version.
						UI = Framework.Library.InstanceUtil.CreateInstance(MTRHInstance,
																				 SubSystemIDAry(i) & "ToMnbBusinessLogic",
																				 New Object() {})

						' Exit For leaves only the version loop, so processing continues with the
						' next subsystem.
						If UI Is Nothing Then Exit For


						Try
							' A successful call does not end the scan, so any existing
							' lower-version DLLs are called as well.
							Framework.Library.InstanceUtil.ExcuteInstanceMethod(UI,
																				   "ReplaceMyNumberID",
																				 New Object() {UCIO})
						Catch ex As Exception

							' A failed call is swallowed and ends the scan for this subsystem
							' only.
							Exit For
						End Try

					End If
				Next

			Next


		Catch ex As Exception
			Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.Error, ex.ToString(), New Object() {})
			Framework.UI.UIUtil.ShowErrorMessage(
				"サブシステムの呼び出し処理でエラーが発生しました。" + vbNewLine + vbNewLine + ex.Message,
				MessageBoxButtons.OK, MessageBoxIcon.Error, False)
		End Try

	End Sub

	''' <summary>
	''' 入力支援の年長連動対象区分更新処理を呼び出すためのプライベートメソッド
	''' </summary>
	''' <param name="naibuIDList"></param>
	''' <remarks></remarks>
	Private Sub CallUpdateNenchoRendoTaishoKbn(ByVal naibuIDList As List(Of Integer))
		' In the cloud, the Nky gateway is created without checking for the file; otherwise it is
		' created only if the DLL exists. The method returns silently when there is no instance or
		' no method of that name, matched by name only. It then calls the method once per distinct
		' internal ID.
		Dim UCIO As Framework.Data.UserContextData
		UCIO = Framework.UI.FormController.Instance.Copy2NewUserContext(UserContext)

		Dim instance As Object = Nothing

		If Framework.UI.AccessController.Instance.isCloud() Then
			instance = Framework.Library.InstanceUtil.CreateInstance(
				"Nky.UI.ServiceGateway.dll",
				"NkyNenchoRendoLogicGW",
				Nothing)
		Else
			If IO.File.Exists(IO.Path.Combine(Framework.Library.PathInfo.GetUIAssemblyPath(False), "Nky.UI.ServiceGateway.dll")) Then
				instance = Framework.Library.InstanceUtil.CreateInstance(
					"Nky.UI.ServiceGateway.dll",
					"NkyNenchoRendoLogicGW",
					Nothing)
			End If
		End If

		If instance Is Nothing Then
			Return
		End If

		Dim methodInfoList As System.Reflection.MethodInfo() = instance.GetType().GetMethods()
		Dim isMethodExist As Boolean = False
		For methodInfoIndex As Integer = 0 To methodInfoList.Length - 1
			If methodInfoList(methodInfoIndex).Name.Equals("UpdateNenchoRendoTaishoKbn") Then
				isMethodExist = True
				Exit For
			End If
		Next

		If Not isMethodExist Then
			Return
		End If

		' Distinct ensures each internal ID is updated only once.
		naibuIDList = naibuIDList.Distinct.ToList

		'母体とシステム区分が異なっている場合があるので、依存サブシステムの内部IDがある場合に備えて、
		'処理対象サブシステムのシステム区分を設定しておく
		With UCIO
			.SubSystemID = "Nky"
			.SubSystemVersion = 0
		End With

		' The same context object is reused, with NaibuID overwritten on each iteration; each call
		' passes True and a new empty list.
		For Each naibuID As Integer In naibuIDList
			UCIO.Komonsaki.NaibuID = naibuID
			Framework.Library.InstanceUtil.ExcuteInstanceMethod(instance,
																   "UpdateNenchoRendoTaishoKbn",
																   New Object() {UCIO, True, New List(Of Integer)})
		Next

	End Sub
#End Region
#Region "前々年度サブシステム処理"
	''' <summary>
	''' サブシステム情報ファイルから指定された値を返す
	''' </summary>
	''' <param name="komosakiID">問先ＩＤ：サブシステム情報ファイルの名称一部になる</param>
	''' <param name="FromJigyoNendo">サブシステム情報取得時点の事業年度(前々年度サブシステム処理)</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function GetImportZaimuDataRevision(komosakiID As String, FromJigyoNendo As String) As String

		' Reads "COMZAISP_<id>_<year>" (no extension) from the saved folder and returns the first
		' cell of the first row. It returns String.Empty when the file is missing or the load
		' reports failure.
		Dim fileName As String = IO.Path.Combine(PrvStrSaveFolPath, "COMZAISP_" & komosakiID & "_" & FromJigyoNendo)
		If IO.File.Exists(fileName) Then
			'サブシステム情報ファイルは、ヘッダーなし
			Dim result As Global.Framework.Library.CSV.CsvLoadResultData =
				New Global.Framework.Library.CSV.CsvUtility().LoadCsvEx(fileName, False, New Global.Framework.Library.CSV.CsvFormat(), True)
			If result.Result Then
				Return result.CsvData.Rows.Item(0).Item(0).ToString
			End If
		End If

		Return String.Empty

	End Function

#End Region

End Class
