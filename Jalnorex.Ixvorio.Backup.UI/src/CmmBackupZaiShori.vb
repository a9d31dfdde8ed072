' Checks and prepares financial (Zai) data restored from backup archives before it is moved into
' the logged-in client's records. Most methods read text tables out of nested ZIP files through
' GetDSRecvData. That method melts an outer archive, named from ZaiChkData, into work folders
' under ShoriFolPath, then melts the selected inner ZIPs, keeps only the wanted text files and
' loads them as DataSets through CmmZaimuCheckLogicGW. The hojo and bumon methods pass those
' tables to the gateway to translate codes into NaibuIDs, and report unresolved rows through
' GetErrData and MakeErrDS. Every stateful method shares ZaiChkData, so it must be set first; its
' ErrMSG string is the status channel, holding "SUCCESS" or an "ERR_...,MethodName" code that
' callers read after each call.
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
'''  財務バックアップ機能(Zaimu)
''' </summary>
''' <remarks></remarks>
<Framework.Library.Attribute.ClassVersionAttribute("11.9.0")> _
Public Class CmmBackupZaiShori

    ''' <summary>
    ''' Holds the settings and status that the methods share: folder paths, client ID, fiscal-year
    ''' range, copy mode (MstSwkKbn), journal start settings and the ErrMSG status string. Nothing
    ''' in this class creates it, so a caller must assign ZaiChkData before calling any method that
    ''' reads it, or a NullReferenceException results.
    ''' </summary>
    Private m_ZaiChkData As CmmZaimuCheckData

    ''' <summary>
    '''  財務チェックマスタオブジェクト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ZaiChkData() As CmmZaimuCheckData
        Set(ByVal Value As CmmZaimuCheckData)
            m_ZaiChkData = Value
        End Set
        Get
            ZaiChkData = m_ZaiChkData
        End Get
    End Property

    ''' <summary>
    ''' Passes the request straight to the gateway; a new gateway object is created for each call
    ''' and released in Finally.
    ''' </summary>
    Public Function GetZaiBasicInfo(ByVal ArgUserContext As UserContextData, ByVal ArgNaibuID As Integer) As DataSet
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Try
            GetZaiBasicInfo = objZaiChkGW.GetZaiBasicInfo(ArgUserContext, ArgNaibuID)
        Catch ex As System.Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
        End Try
    End Function

    ''' <summary>
    ''' ArgShoriKbn picks the outer archive, ArgMeltZipFiles lists the inner ZIP names to melt into
    ''' ShoriFolPath\ArgMeltFol, and ArgMeltTxtFiles lists the text files to keep there. Every other
    ''' .txt file is deleted before import. Returns Nothing when a melt fails, in which case ErrMSG
    ''' holds the error code, or when the gateway yields no DataSets.
    ''' </summary>
    Public Function GetDSRecvData(ByVal ArgUserContext As UserContextData, _
                                  ByVal ArgShoriKbn As Integer, _
                                  ByVal ArgMeltFol As String, _
                                  ByVal ArgMeltZipFiles As String(), _
                                  ByVal ArgMeltTxtFiles As String()) As DataSet()

        Dim objImportInfo As New CmmImportInfoCollection
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW

        Try
            Dim strZipFlnm As String
            ' Only 0 and 1 choose a prefix: 0 reads the COMZAIMT_ archive and 1 reads the
            ' COMZAISW_ archive.
            Select Case ArgShoriKbn
                Case 0
                    strZipFlnm = "COMZAIMT_"
                Case 1
                    strZipFlnm = "COMZAISW_"
            End Select
            ' Example: ShoriKbn 1 with KomonsakiID 123 gives COMZAISW_123_, then ChgSeireki of
            ' ZaiFromJigyoNendo formatted as yyyyMMdd, then .ZIP.
            strZipFlnm = strZipFlnm & ZaiChkData.KomonsakiID & "_" & Format(CmmCommon.ChgSeireki(ZaiChkData.ZaiFromJigyoNendo), "yyyyMMdd") & ".ZIP"

            'Zipファイル解凍
            Dim ZaiZipMeltFol As String
            ' The outer archive is melted into a fixed MELTZIP folder. MeltZipFile joins
            ' SaveFolPath to the file name by plain concatenation, so SaveFolPath must end with a
            ' path separator.
            ZaiZipMeltFol = Path.Combine(ZaiChkData.ShoriFolPath, "MELTZIP")
            MeltZipFile(ZaiZipMeltFol, ZaiChkData.SaveFolPath, strZipFlnm)
            ' MeltZipFile reports only through ErrMSG, so the status is checked right after each
            ' call.
            If ZaiChkData.ErrMSG <> "SUCCESS" Then
                Return Nothing
            End If

            'Zipファイル解凍
            Dim MstZipMeltFol As String
            MstZipMeltFol = Path.Combine(ZaiChkData.ShoriFolPath, ArgMeltFol)
            ' Clearing the target folder first keeps files from an earlier call with the same
            ' ArgMeltFol out of this import.
            If System.IO.Directory.Exists(MstZipMeltFol) Then
                System.IO.Directory.Delete(MstZipMeltFol, True)
            End If
            For i As Integer = 0 To ArgMeltZipFiles.Length - 1
                ' Inner archives missing from the outer one are skipped without error, so ErrMSG
                ' can stay "SUCCESS" while fewer tables are loaded. All inner archives are melted
                ' into the same folder.
                If System.IO.File.Exists(Path.Combine(ZaiZipMeltFol, ArgMeltZipFiles(i))) Then
                    ' A trailing backslash is added because MeltZipFile concatenates the folder
                    ' and file name directly.
                    MeltZipFile(MstZipMeltFol, ZaiZipMeltFol & "\", ArgMeltZipFiles(i))
                    If ZaiChkData.ErrMSG <> "SUCCESS" Then
                        Return Nothing
                    End If
                End If
            Next

            '不要なファイルを削除
            DelFiles(MstZipMeltFol, "*.txt", ArgMeltTxtFiles, 1)

            '解凍したファイルをセットし、TxtフィイアルをDsへインポートを行う
            objImportInfo.Add(ArgMeltFol)
            ' The import entry is keyed by ArgMeltFol and points at the folder. After the DelFiles
            ' pass above (mode 1: delete every .txt not named in ArgMeltTxtFiles), that folder
            ' holds only the requested text files.
            objImportInfo(ArgMeltFol).MeltFolPath = MstZipMeltFol
            ' Callers tell the returned DataSets apart by the name of each one's first table.
            Dim ds As DataSet() = objZaiChkGW.GetTxtDS(ArgUserContext, objImportInfo)

            ' Both work folders are removed once the tables are in memory.
            If System.IO.Directory.Exists(ZaiZipMeltFol) Then
                System.IO.Directory.Delete(ZaiZipMeltFol, True)
            End If
            If System.IO.Directory.Exists(MstZipMeltFol) Then
                System.IO.Directory.Delete(MstZipMeltFol, True)
            End If

            ' Nothing and an empty array are both returned as Nothing, so callers need only one
            ' null test; ErrMSG stays "SUCCESS" in these cases.
            If ds Is Nothing Then
                Return Nothing
            End If

            If ds.Length <= 0 Then
                Return Nothing
            End If
            Return ds

        Catch ex As System.Exception
            Throw ex
        Finally
            objImportInfo = Nothing
            objZaiChkGW = Nothing
        End Try
    End Function

    ''' <summary>
    '''  ログインした団体の設定されている科目体系、科目SUBと編集対象財務団体の
    '''  会計科目情報（COMZAIMT）の科目体系、科目SUBが同一かをチェック
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkKamokuTaikei(ByVal ArgUserContext As UserContextData, ByVal ArgNaibuID As Integer) As Boolean
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW

        Try
            ' The IDs compared come from ZaiChkData, so it must describe the backup being restored
            ' before this call. The gateway's answer is returned unchanged.
            ChkKamokuTaikei = objZaiChkGW.ChecKamokuTaikeiID(ArgUserContext, ArgNaibuID, ZaiChkData.KamokuTaikeiID, ZaiChkData.KamokuTaikeiSubID)
        Catch ex As System.Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
        End Try
    End Function

    ''' <summary>
    '''  財務会計情報（ComZai）が登録されている内部IDを取得
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetZaiKmnNaibuID(ByVal ArgUserContext As UserContextData) As Integer()

        Dim objKomonsakiUtil As New FwkKomonsakiUtil
        Dim objCmmZaimuCheckLogicGW As New CmmZaimuCheckLogicGW
        Dim Index As Integer = 0
        ' The array is assigned to the result in Finally, so a missing or empty gateway answer
        ' yields Nothing rather than an empty array.
        GetZaiKmnNaibuID = Nothing
        Dim ZaiKmnorNaibuId As Integer()

        Try
            ' A blank SubSystemID is filled with "Zai" on the context object before the gateway
            ' uses it.
            If Trim(ArgUserContext.SubSystemID) = "" Then
                ArgUserContext.SubSystemID = "Zai"
            End If

            ' The gateway returns NaibuIDs as strings for ZaiChkData.KomonsakiID within the
            ' ZaiFromJigyoNendo to ZaiToJigyoNendo range. CInt below throws on any non-numeric
            ' entry, and that exception is rethrown.
            Dim ZaileBasicInfoResult As String() = objCmmZaimuCheckLogicGW.GetZaimuUseKmnNaibuID(ArgUserContext, ZaiChkData.KomonsakiID, _
                                                                                     ZaiChkData.ZaiFromJigyoNendo, ZaiChkData.ZaiToJigyoNendo)
            If ZaileBasicInfoResult IsNot Nothing Then

                If ZaileBasicInfoResult.Length > 0 Then
                    Index = 0
                    For intLoop As Integer = 0 To ZaileBasicInfoResult.Length - 1

                        'レコードの登録データが財務追加データチェックリストに存在しない場合にチェックリストに追加する
                        Dim blnSumAddFlg As Boolean = True
                        ' Each ID is mapped through GetValidSubSystemNaibuID, then a linear scan
                        ' drops duplicates while keeping first-seen order. Example: if the mapped
                        ' values are 10, 12, 10, the result is {10, 12}.
                        Dim intNaibuID As Integer = FwkKomonsakiUtil.GetValidSubSystemNaibuID(ArgUserContext, CInt(ZaileBasicInfoResult(intLoop)))
                        If ZaiKmnorNaibuId IsNot Nothing Then
                            For i As Integer = 0 To ZaiKmnorNaibuId.Length - 1
                                If ZaiKmnorNaibuId(i) = intNaibuID Then
                                    blnSumAddFlg = False
                                    Exit For
                                End If
                            Next i
                        End If

                        If blnSumAddFlg = True Then
                            ' The array grows by one element per new ID; Index always equals its
                            ' current length.
                            ReDim Preserve ZaiKmnorNaibuId(Index)
                            ZaiKmnorNaibuId(Index) = intNaibuID
                            Index += 1
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            Throw ex
        Finally
            objKomonsakiUtil = Nothing
            objCmmZaimuCheckLogicGW = Nothing
            GetZaiKmnNaibuID = ZaiKmnorNaibuId
        End Try
    End Function

    ''' <summary>
    '''  仕訳伝票の存在チェック
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkShiwakeExists(ByVal ArgUserContext As UserContextData, ByVal ArgNaibuID As String) As Boolean
        ' Returns True when the source chosen by ZaiChkData.MstSwkKbn holds at least one journal
        ' row. Any other MstSwkKbn, or a source that yields no DataSet, gives False.
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        ChkShiwakeExists = False
        Dim dsZaiSwk As DataSet
        Dim strFolderName(0) As String
        Dim strZipName(0) As String

        Try
            dsZaiSwk = Nothing

            Select Case Trim(ZaiChkData.MstSwkKbn) '1:マスタコピー　0：履歴情報
                Case "0"
                    ' Mode "0" reads the journal slips of ArgNaibuID from the gateway, passing -1
                    ' and no check data.
                    dsZaiSwk = objZaiChkGW.GetZaiSwkDenpyo(ArgUserContext, -1, ArgNaibuID, Nothing)
                Case "1"
                    ' Mode "1" ignores ArgNaibuID and reads M_ZaiShiwakeDenpyo.txt from ZAI.ZIP
                    ' inside the COMZAISW_ archive. strFolderName carries the inner archive name
                    ' and strZipName the text file to keep, matching GetDSRecvData's last two
                    ' parameters in that order. This call also rewrites ErrMSG.
                    strZipName(0) = "M_ZaiShiwakeDenpyo.txt"
                    strFolderName(0) = "ZAI.ZIP"
                    Dim ds() As DataSet = GetDSRecvData(ArgUserContext, 1, "ZAI", strFolderName, strZipName)
                    If ds IsNot Nothing AndAlso ds.Length > 0 Then
                        dsZaiSwk = ds(0)
                    End If
                Case "2"　'仕訳コピー
                    ' Mode "2" calls the same gateway method with 1 and ZaiChkData.
                    dsZaiSwk = objZaiChkGW.GetZaiSwkDenpyo(ArgUserContext, 1, ArgNaibuID, ZaiChkData)
            End Select

            If Not dsZaiSwk Is Nothing Then
                ' Only the first table is counted; Select() with no filter returns every row.
                If dsZaiSwk.Tables(0).Select().Length > 0 Then
                    ChkShiwakeExists = True
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
            dsZaiSwk = Nothing
        End Try
    End Function

    ''' <summary>
    '''  仕訳伝票科目情報取得
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgShoriKbn"></param>
    ''' <param name="ArgMotoZaiNaibuID">1：移行元内部ID</param>
    ''' <param name="ArgSakiZaiNaibuID">1：移行先内部ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetShiwakeKanjoInfo(ByVal ArgUserContext As UserContextData, _
                                        ByVal ArgShoriKbn As Integer, _
                                        Optional ByVal ArgMotoZaiNaibuID As String = "", _
                                        Optional ByVal ArgSakiZaiNaibuID As String = "") As DataSet

        Dim objImportInfo As New CmmImportInfoCollection
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim dsZaiSwk, dsKmkSwk As DataSet
        Dim dsKmk As DataSet
        Dim strZaiNaibuID As String
        Dim strMotoNaibuID As String
        Dim strTableName As String
        Dim strFolderName(0) As String
        Dim strZipName(0) As String

        Try
            ' Starts from "SUCCESS", so a Nothing result with ErrMSG unchanged means no matching
            ' data, while an error code means extraction failed.
            ZaiChkData.ErrMSG = "SUCCESS"

            '処理区分（0：財務マスタ情報 1:財務場夫処理）より対象テーブル、取得条件をセット
            Select Case ArgShoriKbn
                ' Mode 0 checks account master rows (M_ZaiKanjoKamoku) with the migration
                ' destination ID as the main ID. Mode 1 checks journal rows (M_ZaiShiwakeDenpyo)
                ' with the two IDs swapped, so the source ID is the main one.
                Case 0
                    strTableName = "M_ZaiKanjoKamoku"
                    strZaiNaibuID = ArgSakiZaiNaibuID
                    strMotoNaibuID = ArgMotoZaiNaibuID
                Case 1
                    strTableName = "M_ZaiShiwakeDenpyo"
                    strZaiNaibuID = ArgMotoZaiNaibuID
                    strMotoNaibuID = ArgSakiZaiNaibuID
            End Select

            strZipName(0) = strTableName & ".txt"
            strFolderName(0) = "ZAI.ZIP"

            ' The same ShoriKbn also selects the outer archive: 0 reads COMZAIMT_ and 1 reads
            ' COMZAISW_.
            Dim ds() As DataSet = GetDSRecvData(ArgUserContext, ArgShoriKbn, "ZAI", strFolderName, strZipName)

            If Trim(ZaiChkData.ErrMSG) <> "SUCCESS" Then
                Return Nothing
            End If

            If ds Is Nothing Then
                Return Nothing
            End If

            If ds.Length < 0 Then
                Return Nothing
            End If

            ' Picks the DataSet whose first table name matches the wanted table, ignoring case and
            ' surrounding spaces. If none matches, dsKmk stays Nothing and is passed on as such.
            For Each dsKmkSwk In ds
                If Trim(UCase(dsKmkSwk.Tables(0).TableName)) = Trim(UCase(strTableName)) Then
                    dsKmk = dsKmkSwk
                    Exit For
                End If
            Next

            '科目、伝票存在チェック
            Select Case ArgShoriKbn
                ' In mode 0 the table goes in the fourth argument, with ZaiChkData passed only for
                ' copy mode "2". In mode 1 it goes in the third argument.
                Case 0
                    If Trim(ZaiChkData.MstSwkKbn) = "2" Then
                        dsZaiSwk = objZaiChkGW.ChkSwkKJExists(ArgUserContext, ZaiChkData, Nothing, dsKmk, strZaiNaibuID, strMotoNaibuID)
                    Else
                        dsZaiSwk = objZaiChkGW.ChkSwkKJExists(ArgUserContext, Nothing, Nothing, dsKmk, strZaiNaibuID, strMotoNaibuID)
                    End If
                Case 1
                    dsZaiSwk = objZaiChkGW.ChkSwkKJExists(ArgUserContext, Nothing, dsKmk, Nothing, strZaiNaibuID, strMotoNaibuID)
            End Select
            ' A result is returned only when its KANJO table has rows. The Finally block clears
            ' the local afterwards, which does not affect the reference already returned.
            If Not dsZaiSwk Is Nothing Then
                If dsZaiSwk.Tables("KANJO").Select().Length > 0 Then
                    'データが存在する場合
                    Return dsZaiSwk
                End If
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        Finally
            objImportInfo = Nothing
            objZaiChkGW = Nothing
            dsZaiSwk = Nothing
        End Try
    End Function

    ''' <summary>
    '''  補助科目情報を仕訳コピーした場合の補助科目情報を取得する
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgMotoZaiNaibuID"></param>
    ''' <param name="ArgSakiZaiNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks>マスタ情報からコピーして仕訳データを取得する</remarks>
    Public Function GetShiwakeHojoInfoMstDate(ByVal ArgUserContext As UserContextData, _
                                              Optional ByVal ArgMotoZaiNaibuID As String = "", _
                                              Optional ByVal ArgSakiZaiNaibuID As String = "") As DataSet

        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim objZipUtil As New ZipUtil
        Dim objImportInfo As New CmmImportInfoCollection
        Dim dsZaiHojoTemp, dsHojoKmkSW As DataSet
        Dim drsErrData() As DataRow
        Dim strFolderName(0) As String
        Dim strZipName(0) As String

        Try
            ' There are three kinds of result. One is the HOJO DataSet with new IDs filled in.
            ' Another is an ERRDS DataSet whose single table, ERRHOJO1 or ERRHOJO2, lists rows
            ' with a blank code or ID. The third is Nothing, where ErrMSG carries an error code if
            ' extraction or mapping failed.
            ZaiChkData.ErrMSG = "SUCCESS"
            '財務移行先内部IDで財務内部データが存在するか
            If ChkShiwakeExists(ArgUserContext, ArgSakiZaiNaibuID) = False Then
                ' If the destination ID has no journal rows, no sub-account mapping is needed. In
                ' copy mode "1", ChkShiwakeExists itself extracts from the archive and may leave
                ' an error code in ErrMSG.
                Return Nothing
            End If

            'データの取得
            If Trim(ZaiChkData.MstSwkKbn) = "2" Then
                ' Gets the HOJO table with HJCD codes from the gateway. The destination ID is
                ' passed for both ID parameters, and ZaiChkData is passed only in copy mode "2".
                dsZaiHojoTemp = objZaiChkGW.GetSwkHojoCDByHojoNaibuID(ArgUserContext, ZaiChkData, Nothing, Nothing, ArgSakiZaiNaibuID, ArgSakiZaiNaibuID)
            Else
                dsZaiHojoTemp = objZaiChkGW.GetSwkHojoCDByHojoNaibuID(ArgUserContext, Nothing, Nothing, Nothing, ArgSakiZaiNaibuID, ArgSakiZaiNaibuID)
            End If

            If dsZaiHojoTemp Is Nothing Then
                Return Nothing
            End If

            If dsZaiHojoTemp.Tables("HOJO").Select().Length <= 0 Then
                Return Nothing
            End If
            'HJCDがNulの場合
            drsErrData = GetErrData(dsZaiHojoTemp, "HOJO", "HJCD")
            ' Rows whose HJCD is blank or DBNull are returned as an ERRHOJO1 table instead of
            ' being mapped.
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRHOJO1")
            End If

            'フォルダ名、ディレクトリファイル名
            strFolderName(0) = "MST.ZIP"
            strZipName(0) = "M_ZaiHojoKamoku.txt"
            ' Mode 0 reads M_ZaiHojoKamoku.txt from MST.ZIP inside the COMZAIMT_ archive into the
            ' MST work folder.
            Dim ds() As DataSet = GetDSRecvData(ArgUserContext, 0, "MST", strFolderName, strZipName)

            If Trim(ZaiChkData.ErrMSG) <> "SUCCESS" Then
                Return Nothing
            End If
            ' Unlike the earlier empty checks, an empty extraction here is treated as an error,
            ' because journal rows needing codes were already found.
            If ds Is Nothing OrElse ds.Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKHOJO,GetShiwakeHojoInfoMstDate"
                Return Nothing
            End If
            For Each dsHojoKmkSW In ds
                ' GetHojoNaibuIDByHojoCD receives the extracted sub-account master and the source
                ' ID, and its result is then checked for blank NewHJNaibuID. If no DataSet matches
                ' by name, the table goes on unmapped.
                If Trim(UCase(dsHojoKmkSW.Tables(0).TableName)) = "M_ZAIHOJOKAMOKU" Then
                    dsZaiHojoTemp = objZaiChkGW.GetHojoNaibuIDByHojoCD(ArgUserContext, dsZaiHojoTemp, dsHojoKmkSW, ArgMotoZaiNaibuID)
                    Exit For
                End If
            Next

            If dsZaiHojoTemp Is Nothing OrElse dsZaiHojoTemp.Tables("HOJO").Select().Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKHOJO,GetShiwakeHojoInfoMstDate"
                Return Nothing
            End If

            'HJCDがNulの場合
            drsErrData = GetErrData(dsZaiHojoTemp, "HOJO", "NewHJNaibuID")
            ' Rows whose code found no NaibuID come back as an ERRHOJO2 table.
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRHOJO2")
            End If

            'フォルダ・ファイルの削除
            If System.IO.Directory.Exists(ZaiChkData.ShoriFolPath & "\MST") Then
                ' GetDSRecvData normally removes ShoriFolPath\MST already, so this delete only
                ' acts if the folder still exists.
                System.IO.Directory.Delete(ZaiChkData.ShoriFolPath & "\MST", True)
            End If

            ' The returned reference survives the Finally block setting dsZaiHojoTemp to Nothing.
            Return dsZaiHojoTemp
        Catch ex As Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
            objZipUtil = Nothing
            objImportInfo = Nothing
            dsHojoKmkSW = Nothing
            dsZaiHojoTemp = Nothing
        End Try
    End Function

    ''' <summary>
    '''  補助科目情報を仕訳コピーした場合の補助科目情報を取得する
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgMotoZaiNaibuID"></param>
    ''' <param name="ArgSakiZaiNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks>データ内に取得する</remarks>
    Public Function GetShiwakeHojoInfoSwkDate(ByVal ArgUserContext As UserContextData, _
                                              Optional ByVal ArgMotoZaiNaibuID As String = "", _
                                              Optional ByVal ArgSakiZaiNaibuID As String = "") As DataSet
        ' Takes both the sub-account master and the journal slips from the COMZAISW_ archive
        ' instead of the database. Codes are resolved with the source ID and new IDs with the
        ' destination ID. The kinds of result match GetShiwakeHojoInfoMstDate.
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim objZipUtil As New ZipUtil
        Dim objImportInfo As New CmmImportInfoCollection
        Dim dsZaiHojoTemp, dsHojoKmk, dsHojoKmkSW As DataSet
        Dim drsErrData() As DataRow
        Dim strFolderName(1) As String
        Dim strZipName(1) As String

        Try
            ZaiChkData.ErrMSG = "SUCCESS"

            strFolderName(0) = "MST.ZIP"
            strFolderName(1) = "ZAI.ZIP"
            strZipName(0) = "M_ZaiHojoKamoku.txt"
            strZipName(1) = "M_ZaiShiwakeDenpyo.txt"

            ' Both inner archives, MST.ZIP and ZAI.ZIP, are melted into the single HJCHK folder,
            ' and only the two listed text files are kept.
            Dim ds() As DataSet = GetDSRecvData(ArgUserContext, 1, "HJCHK", strFolderName, strZipName)

            If Trim(UCase(ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                Return Nothing
            End If

            If ds Is Nothing OrElse ds.Length <= 0 Then
                Return Nothing
            End If

            'フォルダ・ファイルの削除
            If System.IO.Directory.Exists(ZaiChkData.ShoriFolPath & "\HJCHK\") Then
                System.IO.Directory.Delete(ZaiChkData.ShoriFolPath & "\HJCHK\", True)
            End If

            dsHojoKmk = Nothing
            dsHojoKmkSW = Nothing
            For Each dsZaiHojoTemp In ds
                ' There is no Exit For here, so both DataSets can be found; a later match
                ' overwrites an earlier one.
                If Trim(UCase(dsZaiHojoTemp.Tables(0).TableName)) = "M_ZAIHOJOKAMOKU" Then
                    dsHojoKmk = dsZaiHojoTemp
                End If
                If Trim(UCase(dsZaiHojoTemp.Tables(0).TableName)) = "M_ZAISHIWAKEDENPYO" Then
                    dsHojoKmkSW = dsZaiHojoTemp
                End If
            Next

            ' Without journal slips there is nothing to map, whether or not the master was found.
            If dsHojoKmkSW Is Nothing And dsHojoKmk Is Nothing Then
                Return Nothing
            End If

            If dsHojoKmkSW Is Nothing Then
                Return Nothing
            End If

            If dsHojoKmk Is Nothing Then
                '仕訳伝票に補助科目が存在する場合
                If ChkExitsSwkHojoBumon(dsHojoKmkSW, 0) Then
                    ' A missing master is an error only when some slip has a nonzero debit or
                    ' credit sub-account ID. Either way nothing is returned.
                    ZaiChkData.ErrMSG = "ERR_SWKHOJO,GetShiwakeHojoInfoMstDate"
                End If
                Return Nothing
            End If

            ' Codes are looked up in the extracted slips and master, with the source ID passed for
            ' both ID parameters.
            dsZaiHojoTemp = objZaiChkGW.GetSwkHojoCDByHojoNaibuID(ArgUserContext, Nothing, dsHojoKmkSW, dsHojoKmk, ArgMotoZaiNaibuID, ArgMotoZaiNaibuID)

            If dsZaiHojoTemp Is Nothing OrElse dsZaiHojoTemp.Tables("HOJO").Select().Length <= 0 Then
                Return Nothing
            End If

            'HJCDがNulの場合
            drsErrData = GetErrData(dsZaiHojoTemp, "HOJO", "HJCD")
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRHOJO1")
            End If

            ' New IDs are resolved against the destination ID with no master DataSet passed.
            dsZaiHojoTemp = objZaiChkGW.GetHojoNaibuIDByHojoCD(ArgUserContext, dsZaiHojoTemp, Nothing, ArgSakiZaiNaibuID)

            If dsZaiHojoTemp Is Nothing OrElse dsZaiHojoTemp.Tables("HOJO").Select().Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKHOJO,GetShiwakeHojoInfoMstDate"
                Return Nothing
            End If

            'HJCDがNulの場合
            drsErrData = GetErrData(dsZaiHojoTemp, "HOJO", "NewHJNaibuID")
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRHOJO2")
            End If

            Return dsZaiHojoTemp
        Catch ex As Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
            objZipUtil = Nothing
            objImportInfo = Nothing
            dsHojoKmkSW = Nothing
            dsHojoKmk = Nothing
        End Try
    End Function

    ''' <summary>
    '''  仕訳テーブル存在する補助科目を取得する
    ''' </summary>
    ''' <param name="ArgSwkDS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkExitsSwkHojoBumon(ByVal ArgSwkDS As DataSet, _
                                         ByVal ArgShoriKbn As Integer) As Boolean
        Dim drsSwk As DataRow()
        Dim strSearch As String
        ' Mode 0 treats 0 as "no sub-account" and mode 1 treats NULL as "no department", so the
        ' two filters differ. Example: a row with KariHojoNaibuID 0 and KashiHojoNaibuID 5 matches
        ' mode 0. Only the first table is searched.
        Select Case ArgShoriKbn
            Case 0
                strSearch = "KariHojoNaibuID <> 0 OR KashiHojoNaibuID <> 0"
            Case 1
                strSearch = "Not KariBumonNaibuID Is NULL OR Not KashiBumonNaibuID Is NULL"
        End Select

        drsSwk = ArgSwkDS.Tables(0).Select(strSearch)
        If Not drsSwk Is Nothing AndAlso drsSwk.Length > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    '''  部門情報を仕訳コピーした場合に部門情報を取得する
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgMotoZaiNaibuID"></param>
    ''' <param name="ArgSakiZaiNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks>マスタ情報にある購入者から取得する</remarks>
    Public Function GetShiwakeBumonInfoMstDate(ByVal ArgUserContext As UserContextData, _
                                               Optional ByVal ArgMotoZaiNaibuID As String = "", _
                                               Optional ByVal ArgSakiZaiNaibuID As String = "") As DataSet

        ' Department counterpart of GetShiwakeHojoInfoMstDate. It runs the same steps with the
        ' BUMON table, the BMCD and NewBMNaibuID columns, M_CmmZaiKomonsakiBumonInfo.txt from
        ' MST.ZIP, and the error tables ERRBUMON1 and ERRBUMON2.
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim objZipUtil As New ZipUtil
        Dim objImportInfo As New CmmImportInfoCollection
        Dim dsZaiBumonTemp, dsBumonKmkSW As DataSet
        Dim drsErrData() As DataRow
        Dim strFolderName(0) As String
        Dim strZipName(0) As String

        Try
            ZaiChkData.ErrMSG = "SUCCESS"
            '財務移行先内部IDで財務内部データが存在するか
            If ChkShiwakeExists(ArgUserContext, ArgSakiZaiNaibuID) = False Then
                Return Nothing
            End If

            ' MstSwkKbn is compared here without Trim, so only an exact "2" selects the call with
            ' ZaiChkData.
            If ZaiChkData.MstSwkKbn = "2" Then
                dsZaiBumonTemp = objZaiChkGW.GetSwkBmnCDByBmnNaibuID(ArgUserContext, ZaiChkData, Nothing, Nothing, ArgSakiZaiNaibuID, ArgSakiZaiNaibuID)
            Else
                dsZaiBumonTemp = objZaiChkGW.GetSwkBmnCDByBmnNaibuID(ArgUserContext, Nothing, Nothing, Nothing, ArgSakiZaiNaibuID, ArgSakiZaiNaibuID)
            End If

            If dsZaiBumonTemp Is Nothing Then
                Return Nothing
            End If

            If dsZaiBumonTemp.Tables("BUMON").Select().Length <= 0 Then
                Return Nothing
            End If

            'BMCDがNulの場合
            drsErrData = GetErrData(dsZaiBumonTemp, "BUMON", "BMCD")
            ' Rows with a blank or DBNull BMCD are reported as ERRBUMON1 before any archive is
            ' read.
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRBUMON1")
            End If

            'フォルダ名、ディレクトリファイル名
            strFolderName(0) = "MST.ZIP"
            strZipName(0) = "M_CmmZaiKomonsakiBumonInfo.txt"

            Dim ds() As DataSet = GetDSRecvData(ArgUserContext, 0, "MST", strFolderName, strZipName)

            If Trim(UCase(ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                Return Nothing
            End If
            If ds Is Nothing OrElse ds.Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKBMN,GetShiwakeBumonInfoMstDate"
                Return Nothing
            End If
            For Each dsBumonKmkSW In ds
                If Trim(UCase(dsBumonKmkSW.Tables(0).TableName)) = "M_CMMZAIKOMONSAKIBUMONINFO" Then
                    ' Maps department codes to IDs using the extracted department info and the
                    ' source ID.
                    dsZaiBumonTemp = objZaiChkGW.GetBMNNaibuIDByBMNCD(ArgUserContext, dsZaiBumonTemp, dsBumonKmkSW, ArgMotoZaiNaibuID)
                    Exit For
                End If
            Next

            If dsZaiBumonTemp Is Nothing OrElse dsZaiBumonTemp.Tables("BUMON").Select().Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKBMN,GetShiwakeBumonInfoMstDate"
                Return Nothing
            End If

            'BMCDがNulの場合
            drsErrData = GetErrData(dsZaiBumonTemp, "BUMON", "NewBMNaibuID")
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRBUMON2")
            End If

            'フォルダ・ファイルの削除
            If System.IO.Directory.Exists(ZaiChkData.ShoriFolPath & "\MST") Then
                System.IO.Directory.Delete(ZaiChkData.ShoriFolPath & "\MST", True)
            End If

            Return dsZaiBumonTemp
        Catch ex As Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
            objZipUtil = Nothing
            objImportInfo = Nothing
            dsBumonKmkSW = Nothing
            dsZaiBumonTemp = Nothing
        End Try
    End Function

    ''' <summary>
    '''  部門情報を仕訳コピーした場合の補助科目情報を取得する
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgMotoZaiNaibuID"></param>
    ''' <param name="ArgSakiZaiNaibuID"></param>
    ''' <returns></returns>
    ''' <remarks>データ内の仕訳から取得する</remarks>
    Public Function GetShiwakeBumonInfoSwkDate(ByVal ArgUserContext As UserContextData, _
                                               Optional ByVal ArgMotoZaiNaibuID As String = "", _
                                               Optional ByVal ArgSakiZaiNaibuID As String = "") As DataSet
        ' Department counterpart of GetShiwakeHojoInfoSwkDate. It works in the BMCHK folder with
        ' M_CmmZaiKomonsakiBumonInfo.txt and M_ZaiShiwakeDenpyo.txt from the COMZAISW_ archive.
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim objZipUtil As New ZipUtil
        Dim objImportInfo As New CmmImportInfoCollection
        Dim dsZaiBumonTemp, dsSwk As DataSet
        Dim dsBumon As DataSet
        Dim drsErrData() As DataRow
        Dim strFolderName(1) As String
        Dim strZipName(1) As String

        Try
            dsBumon = Nothing
            dsSwk = Nothing

            ZaiChkData.ErrMSG = "SUCCESS"

            strFolderName(0) = "MST.ZIP"
            strFolderName(1) = "ZAI.ZIP"
            strZipName(0) = "M_CmmZaiKomonsakiBumonInfo.txt"
            strZipName(1) = "M_ZaiShiwakeDenpyo.txt"

            Dim ds() As DataSet = GetDSRecvData(ArgUserContext, 1, "BMCHK", strFolderName, strZipName)

            If Trim(UCase(ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                Return Nothing
            End If

            If ds Is Nothing OrElse ds.Length <= 0 Then
                Return Nothing
            End If

            'フォルダ・ファイルの削除
            If System.IO.Directory.Exists(ZaiChkData.ShoriFolPath & "\BMCHK\") Then
                System.IO.Directory.Delete(ZaiChkData.ShoriFolPath & "\BMCHK\", True)
            End If

            For Each dsZaiBumonTemp In ds
                If Trim(UCase(dsZaiBumonTemp.Tables(0).TableName)) = "M_CMMZAIKOMONSAKIBUMONINFO" Then
                    dsBumon = dsZaiBumonTemp
                End If
                If Trim(UCase(dsZaiBumonTemp.Tables(0).TableName)) = "M_ZAISHIWAKEDENPYO" Then
                    dsSwk = dsZaiBumonTemp
                End If
            Next

            If dsBumon Is Nothing And dsSwk Is Nothing Then
                Return Nothing
            End If

            If dsSwk Is Nothing Then
                Return Nothing
            End If

            If dsBumon Is Nothing Then
                '仕訳伝票に部門が存在する場合
                If ChkExitsSwkHojoBumon(dsSwk, 1) Then
                    ' Without department info, an error is set only if some slip has a non-NULL
                    ' debit or credit department ID.
                    ZaiChkData.ErrMSG = "ERR_SWKBMN,GetShiwakeBumonInfoSwkDate"
                End If
                Return Nothing
            End If

            ' Codes are read from the extracted data with the source ID; the next gateway call
            ' then resolves new IDs with the destination ID.
            dsZaiBumonTemp = objZaiChkGW.GetSwkBmnCDByBmnNaibuID(ArgUserContext, Nothing, dsSwk, dsBumon, ArgMotoZaiNaibuID, ArgMotoZaiNaibuID)

            If dsZaiBumonTemp Is Nothing OrElse dsZaiBumonTemp.Tables("BUMON").Select().Length <= 0 Then
                Return Nothing
            End If

            'BMCDがNulの場合
            drsErrData = GetErrData(dsZaiBumonTemp, "BUMON", "BMCD")
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRBUMON1")
            End If

            dsZaiBumonTemp = objZaiChkGW.GetBMNNaibuIDByBMNCD(ArgUserContext, dsZaiBumonTemp, Nothing, ArgSakiZaiNaibuID)

            If dsZaiBumonTemp Is Nothing OrElse dsZaiBumonTemp.Tables("BUMON").Select().Length <= 0 Then
                ZaiChkData.ErrMSG = "ERR_SWKBMN,GetShiwakeBumonInfoSwkDate"
                Return Nothing
            End If

            'BMCDがNulの場合
            drsErrData = GetErrData(dsZaiBumonTemp, "BUMON", "NewBMNaibuID")
            If Not drsErrData Is Nothing AndAlso drsErrData.Length > 0 Then
                Return MakeErrDS(drsErrData, "ERRBUMON2")
            End If

            Return dsZaiBumonTemp
        Catch ex As Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
            objZipUtil = Nothing
            objImportInfo = Nothing
            dsZaiBumonTemp = Nothing
            dsSwk = Nothing
        End Try
    End Function

    ''' <summary>
    '''  チェックしてNulがあるデータを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetErrData(ByVal ArgChkDS As DataSet, _
                                ByVal ArgTBNM As String, _
                                ByVal ArgField As String) As DataRow()
        ' Collects rows of table ArgTBNM whose ArgField is blank after NStr and Trim, so DBNull,
        ' empty and whitespace-only values all count. Returns Nothing, not an empty array, when
        ' the DataSet is Nothing, the table is empty or no row matches, so callers test for
        ' Nothing and length together.
        Dim intCount As Integer = 0
        Dim drChk As DataRow
        Dim dr() As DataRow = Nothing
        GetErrData = Nothing
        Try
            If ArgChkDS Is Nothing Then
                Return Nothing
            End If
            If ArgChkDS.Tables(ArgTBNM).Select().Length <= 0 Then
                Return Nothing
            End If

            For Each drChk In ArgChkDS.Tables(ArgTBNM).Select()
                If Trim(NullReplace.NStr(drChk.Item(ArgField))) = "" Then
                    ' The array grows by one element per match; intCount tracks its length.
                    ReDim Preserve dr(intCount)
                    dr(intCount) = drChk
                    intCount += 1
                End If
            Next
            Return dr
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    '''  Zipファイル解凍
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MeltZipFile(ByVal ArgMeltFolPath As String, _
                                 ByVal ArgZipFolPath As String, _
                                 ByVal ArgZipFlnm As String)

        ' Declared with no return type and never assigned, so callers ignore its value. The
        ' outcome is reported only through ZaiChkData.ErrMSG, which is cleared first and ends as
        ' "SUCCESS" or an "ERR_...,MeltZipFile" code.
        Dim objZipUtil As New ZipUtil
        Try
            Dim blnRet As Boolean = False
            ZaiChkData.ErrMSG = ""
            ' Creates the target folder when it is missing and checks again, setting ERR_CREATEFOL
            ' if it still does not exist.
            If Not System.IO.Directory.Exists(ArgMeltFolPath) Then
                System.IO.Directory.CreateDirectory(ArgMeltFolPath)
                If Not System.IO.Directory.Exists(ArgMeltFolPath) Then
                    ZaiChkData.ErrMSG = "ERR_CREATEFOL,MeltZipFile"
                    Exit Try
                End If
            End If

            ' Folder and file name are joined by plain concatenation, so ArgZipFolPath must end
            ' with a separator. A missing archive gives ERR_EXISTMELTFILE.
            If Not System.IO.File.Exists(ArgZipFolPath & ArgZipFlnm) Then
                ZaiChkData.ErrMSG = "ERR_EXISTMELTFILE,MeltZipFile"
                Exit Try
            End If

            ' Melt reports success as a Boolean; False gives ERR_MELTZIP. Exit Try jumps to
            ' Finally, so ZipUtil is released on every path.
            blnRet = objZipUtil.Melt(ArgZipFolPath & ArgZipFlnm, ArgMeltFolPath)

            If blnRet Then
                ZaiChkData.ErrMSG = "SUCCESS"
                Exit Try
            Else
                ZaiChkData.ErrMSG = "ERR_MELTZIP,MeltZipFile"
            End If
        Catch ex As System.Exception
            Throw ex
        Finally
            objZipUtil = Nothing
        End Try
    End Function

    ''' <summary>
    '''  ファイル削除
    ''' </summary>
    ''' <param name="ArgFolPath"></param>
    ''' <param name="ArgSearchFile"></param>
    ''' <param name="ArgDelFiles"></param>
    ''' <param name="ArgShoriKbn"></param>
    ''' <remarks></remarks>
    Private Sub DelFiles(ByVal ArgFolPath As String, _
                         ByVal ArgSearchFile As String, _
                         Optional ByVal ArgDelFiles As String() = Nothing, _
                         Optional ByVal ArgShoriKbn As Integer = 2)
        ' Deletes files in ArgFolPath that match ArgSearchFile, comparing bare file names
        ' case-insensitively after Trim. Mode 0 deletes the listed names, mode 1 deletes every
        ' name not listed, and mode 2 deletes all matches.
        Dim i, intLoop As Integer
        Dim strSerachFileName As String
        Dim strFiles As String()

        Try
            If Not System.IO.Directory.Exists(ArgFolPath) Then
                Exit Sub
            End If

            If ArgDelFiles Is Nothing Then
                ' Without a list, mode 2 is forced, so modes 0 and 1 never read a null array.
                ArgShoriKbn = 2
            End If

            strFiles = System.IO.Directory.GetFiles(ArgFolPath, ArgSearchFile)
            If strFiles.Length <= 0 Then
                Exit Sub
            End If
            For intLoop = 0 To strFiles.Length - 1

                ' Dir on a full path returns just the file name when the file exists.
                strSerachFileName = Dir(strFiles(intLoop))

                Select Case ArgShoriKbn
                    Case 0　'対象ファイル削除
                        For i = 0 To ArgDelFiles.Length - 1
                            If Trim(UCase(strSerachFileName)) = Trim(UCase(ArgDelFiles(i))) Then
                                System.IO.File.Delete(strFiles(intLoop))
                            End If
                        Next
                    Case 1　'対象以外ファイル削除
                        ' A file is deleted only when the last list entry is reached without a
                        ' match. Example: with the list {"M_ZaiHojoKamoku.txt"}, A.txt is deleted
                        ' at i = 0, while M_ZaiHojoKamoku.txt hits Exit For and stays. An empty
                        ' list leaves every file in place.
                        For i = 0 To ArgDelFiles.Length - 1
                            If Trim(UCase(strSerachFileName)) = Trim(UCase(ArgDelFiles(i))) Then
                                Exit For
                            ElseIf i = ArgDelFiles.Length - 1 Then
                                System.IO.File.Delete(strFiles(intLoop))
                            End If
                        Next
                    Case 2
                        System.IO.File.Delete(strFiles(intLoop))
                End Select
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    '''  課税区分チェック
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkKazeiKbnErr(ByVal ArgUserContext As UserContextData) As DataSet
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW

        Try
            ' Passes the context straight to the gateway's ChkKazeiKbnErr; ChkKazeiKbn below makes
            ' the same call.
            ChkKazeiKbnErr = objZaiChkGW.ChkKazeiKbnErr(ArgUserContext)
        Catch ex As System.Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
        End Try
    End Function

    ''' <summary>
    '''  移行している期間が会計期間内に含まれるかのチェック
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgKbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkSwkTsuki(ByVal ArgUserContext As UserContextData, _
                                ByVal ArgKbn As Integer) As Boolean
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Dim strShiwakeInputKaishiTSUKI As String
        Dim dr As DataRow()
        Dim ds() As DataSet
        Dim strFolderName(0) As String
        Dim strZipName(0) As String

        Try
            ' When the result is False, an error code in ErrMSG means the check could not run,
            ' while "SUCCESS" means the gateway rejected the period.
            ZaiChkData.ErrMSG = "SUCCESS"

            Select Case ArgKbn
                Case 0
                    '財務の基本情報より仕訳期間を取得する
                    strFolderName(0) = "ZAI.ZIP"
                    strZipName(0) = "M_ZaiBasicInfo.txt"
                    ' Mode 0 reads M_ZaiBasicInfo.txt from ZAI.ZIP inside the COMZAIMT_ archive.
                    ds = GetDSRecvData(ArgUserContext, 0, "ZAI", strFolderName, strZipName)

                    If ZaiChkData.ErrMSG <> "SUCCESS" Then
                        ChkSwkTsuki = False
                        Exit Function
                    End If
                    If ds Is Nothing OrElse ds.Length <= 0 Then
                        ZaiChkData.ErrMSG = "ERR_TABLE,ChkSwkTsuki"
                        ' Exit Try leads to the end of the function with the result unassigned, so
                        ' False is returned with ERR_TABLE.
                        Exit Try
                    End If
                    ' Only the first row of the first DataSet is read.
                    dr = ds(0).Tables(0).Select()
                    strShiwakeInputKaishiTSUKI = NullReplace.NStr(dr(0).Item("ShiwakeInputKaishiTsuki"))
                    ' The start month taken from the backup is checked with the fixed arguments 0
                    ' and 1.
                    If objZaiChkGW.ChkTsukiIncludeJigyoNendo(ArgUserContext, 0, 1, strShiwakeInputKaishiTSUKI) = False Then
                        Return False
                    End If
                Case 1
                    '財務仕訳情報の期間に移行している仕訳伝票の期間が含まれるか
                    If objZaiChkGW.ChkTsukiJigyoNendo(ArgUserContext, ChgKikubun(ZaiChkData.SwkStartKbn), ZaiChkData.SwkStartNengappi) = False Then
                        Return False
                    End If
            End Select

            Return True
        Catch ex As System.Exception
            Throw ex
        Finally
            ds = Nothing
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    '''  チェック開始期区分をチェック用区分に変換
    ''' </summary>
    ''' <param name="ArgTsukiKbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChgKikubun(ByVal ArgTsukiKbn As String) As Integer
        ' Any value other than "0", "1" or "2" leaves the Select without a Return and yields 0,
        ' the same as "2".
        Select Case Trim(ArgTsukiKbn)
            Case "0", "1" '当期1月～/前期1月～は事業年度1月～として扱う
                Return 1
            Case "2"
                Return 0
        End Select
    End Function

    ''' <summary>
    '''  課税区分設定チェック
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkKazeiKbn(ByVal ArgUserContext As UserContextData) As DataSet
        Dim objZaiChkGW As New CmmZaimuCheckLogicGW
        Try
            ' Same gateway call as ChkKazeiKbnErr.
            ChkKazeiKbn = objZaiChkGW.ChkKazeiKbnErr(ArgUserContext)
        Catch ex As System.Exception
            Throw ex
        Finally
            objZaiChkGW = Nothing
        End Try
    End Function

    ''' <summary>
    '''  残高を再計算する
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <remarks></remarks>
    Public Sub ZandakaCalc(ByVal ArgUserContext As UserContextData)
        Dim objZaiShoriGW As New CmmZaimuCheckLogicGW
        Dim intShiwakeInputKaishiTSUKI As Integer
        Dim drZai As DataRow()

        Try
            ' Reads the start month from the basic info of the logged-in client's NaibuID, not
            ' from the backup. With no row it stays 0; the Item value is converted to Integer
            ' implicitly.
            drZai = objZaiShoriGW.GetZaiBasicInfo(ArgUserContext, ArgUserContext.Komonsaki.NaibuID).Tables(0).Select()
            If Not drZai Is Nothing AndAlso drZai.Length > 0 Then
                intShiwakeInputKaishiTSUKI = drZai(0).Item("ShiwakeInputKaishiTsuki")
            End If
            ' In copy mode "1" with SwkStartKbn "1" or "2", the month passed on is replaced by 13.
            ' Only exact, untrimmed strings match.
            If ZaiChkData.MstSwkKbn = "1" Then
                If ZaiChkData.SwkStartKbn = "1" OrElse ZaiChkData.SwkStartKbn = "2" Then
                    intShiwakeInputKaishiTSUKI = 13
                End If
            End If
            ' The recalculation itself is done by the gateway.
            objZaiShoriGW.ZandakaReCalc(ArgUserContext, intShiwakeInputKaishiTSUKI)
        Catch ex As System.Exception
            Throw ex
        Finally
            objZaiShoriGW = Nothing
        End Try
    End Sub

    ''' <summary>
    '''  Null以外のエラーデータを指定テーブル名で作成する
    ''' </summary>
    ''' <param name="ArgErrDR"></param>
    ''' <param name="ArgTableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeErrDS(ByVal ArgErrDR() As DataRow, ByVal ArgTableName As String) As DataSet
        Dim clmErrClm As System.Data.DataColumn
        Dim drErr As System.Data.DataRow
        Dim dsErrData As New System.Data.DataSet
        Dim ERRDT As System.Data.DataTable
        Dim drTbl As DataRow

        Try
            ' Copies the given rows into a new DataSet named ERRDS with one table called
            ' ArgTableName. Columns come from the first row's table, so ArgErrDR must hold at
            ' least one row and every row must have those column names.
            dsErrData = New System.Data.DataSet("ERRDS")
            ERRDT = dsErrData.Tables.Add(ArgTableName)

            For Each clmErrClm In ArgErrDR(0).Table.Columns
                ' Adding a column by name alone creates a String column, so every copied value is
                ' stored as text.
                ERRDT.Columns.Add(clmErrClm.ColumnName)
            Next

            For Each drErr In ArgErrDR
                drTbl = ERRDT.NewRow
                For Each clmErrClm In drErr.Table.Columns
                    drTbl(clmErrClm.ColumnName) = drErr.Item(clmErrClm.ColumnName)
                Next
                dsErrData.Tables(ArgTableName).Rows.Add(drTbl)
            Next

            ' The returned reference is unaffected by the Finally block clearing dsErrData.
            Return dsErrData
        Catch ex As Exception
            Throw ex
        Finally
            dsErrData = Nothing
            ERRDT = Nothing
            drTbl = Nothing
        End Try

    End Function

End Class
