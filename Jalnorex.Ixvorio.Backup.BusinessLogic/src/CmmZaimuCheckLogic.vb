' Provides lookups and consistency checks on a client's accounting data through CmmZaimuCheckDac
' and the Zai framework logic: master lookups for accounts, sub-accounts and departments,
' journal-slip scans, month checks, a tax-class scan, text-file import and balance recalculation.
' The lookup helpers turn optional ids or codes into DataTable.Select filters and return Nothing
' when nothing matches. The journal scanners call them for the debit and credit side of each slip
' and gather the results into small string tables, which GetHojoNaibuIDByHojoCD and
' GetBMNNaibuIDByBMNCD resolve back to internal ids. Most methods fetch a master or slip set only
' when the caller passes Nothing or an empty one.
Imports System.IO
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw2.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw2.DataAccess
Imports Jalnorex.Ixvorio.Zai.Fw2.Data
Imports Jalnorex.Ixvorio.Zai.Fw.BusinessLogic
Imports Jalnorex.Ixvorio.Zai.Fw.DataAccess
Imports Jalnorex.Ixvorio.Zai.Fw.Data
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports ICSharpCode.SharpZipLib.Zip
Imports Jalnorex.EpapCloud.EpapWebapi.Model

''' <summary>
''' The class declares no fields. Each method builds its own DAC or logic objects and drops them in
''' Finally, so calls carry no state between them and can run in any order. Methods are linked only
''' by data: a HOJO or BUMON table returned by one scan method can be passed into the matching
''' resolve method.
''' </summary>
<ClassVersion("11.0.0")>
Public Class CmmZaimuCheckLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' Reads the basic-info DataSet of the client whose internal id is ArgNaibuID, not of the
    ''' client in ArgUserContext. It builds a new context that carries only the caller's office id
    ''' and that internal id, and ZaiFwBasicInfoLogic reads from it. Any other context value that
    ''' GetBasicInfoData might consult keeps the default set by the UserContextData constructor.
    ''' </summary>
    Public Function GetZaiBasicInfo(ByVal ArgUserContext As UserContextData, _
                                        ByVal ArgNaibuID As Integer) As DataSet

        Dim VBasicL As ZaiFwBasicInfoLogic = New ZaiFwBasicInfoLogic()
        Dim VBasicLUserContext As UserContextData = New UserContextData()
        Try
            VBasicLUserContext.JimushoID = ArgUserContext.JimushoID
            ' The new context must already hold a Komonsaki object after construction. If it does
            ' not, this line raises NullReferenceException before any read happens.
            VBasicLUserContext.Komonsaki.NaibuID = ArgNaibuID
            Return VBasicL.GetBasicInfoData(VBasicLUserContext)

        Catch ex As Exception
            Throw ex
        Finally
            VBasicL = Nothing
            VBasicLUserContext = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the account master for one client by passing the internal id as text.
    ''' GetKanjoInfoByNaibuID passes "" instead when it has to load the set itself.
    ''' </summary>
    Public Function GetZaiKJKamoku(ByVal ArgUserContext As UserContextData, _
                            ByVal ArgNaibuID As Integer) As DataSet

        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Try
            Return VDac.GetZaiKJKamoku(ArgUserContext.JimushoID, CStr(ArgNaibuID), Nothing, Nothing)
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
        End Try

    End Function

    ''' <summary>
    ''' For every client row found for ArgKomonsakiID, collects the internal ids that ExistsZaimu
    ''' reports as holding data between the two fiscal years for the caller's subsystem. Returns
    ''' Nothing when the code has no client rows, and also when none of them has data, because
    ''' VResult is allocated only on the first hit. Example: for clients 10 and 11, if ExistsZaimu
    ''' yields one row for 10 and none for 11, the result is {"10"}. Ids are appended as returned,
    ''' so a duplicate row gives a duplicate entry.
    ''' </summary>
    Public Function GetZaimuUseKmnNaibuID(ByVal ArgUserContext As UserContextData, _
                            ByVal ArgKomonsakiID As String, _
                            ByVal ArgZaiFromJigyoNendo As String, _
                            ByVal ArgZaiToJigyoNendo As String) As String()

        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDRow As DataRow
        Dim VKmnDs As DataSet
        Dim VZaimuRow As DataRow
        Dim VZaimuDs As DataSet
        Dim VResult() As String = Nothing
        Dim VIdx As Integer = 0

        Try
            VKmnDs = VDac.GetKmnInfoByKomonsakiID(ArgUserContext.JimushoID, ArgKomonsakiID, Nothing, Nothing)

            ' Select with no filter returns every row of the first table, so a length of zero
            ' means the lookup came back empty. Tables(0) must exist or this line throws.
            If VKmnDs Is Nothing OrElse VKmnDs.Tables(0).Select.Length <= 0 Then
                Return Nothing
            End If

            For Each VDRow In VKmnDs.Tables(0).Select

                ' Each client row is checked separately, with its own NaibuID converted to text.
                ' The fiscal-year bounds are passed through unchanged as strings.
                VZaimuDs = VDac.ExistsZaimu(ArgUserContext.JimushoID, CStr(VDRow("NaibuID")), ArgZaiFromJigyoNendo, ArgZaiToJigyoNendo, ArgUserContext.SubSystemID, Nothing, Nothing)

                If VZaimuDs IsNot Nothing AndAlso VZaimuDs.Tables(0).Select.Length > 0 Then
                    For Each VZaimuRow In VZaimuDs.Tables(0).Select
                        ' ReDim Preserve with upper bound VIdx grows the array to VIdx + 1 slots
                        ' and keeps the ids already stored, so after n hits VResult holds exactly
                        ' n entries.
                        ReDim Preserve VResult(VIdx)
                        VResult(VIdx) = CStr(VZaimuRow("NaibuID"))
                        VIdx = VIdx + 1
                    Next
                End If
            Next

            Return VResult
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Passes the office id, the internal id and the two kamoku-taikei ids straight to the DAC and
    ''' returns its Boolean unchanged.
    ''' </summary>
    Public Function ChecKamokuTaikeiID(ByVal ArgUserContext As UserContextData, _
                                    ByVal ArgNaibuID As String, _
                                    ByVal ArgKamokuTaikeiID As String, _
                                    ByVal ArgKamokuTaikeiSubID As String) As Boolean
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()

        Try
            Return VDac.ChkKamokuTaikei(ArgUserContext.JimushoID, ArgNaibuID, ArgKamokuTaikeiID, ArgKamokuTaikeiSubID, Nothing, Nothing)
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the account rows of ArgKJDS that match the given ids, or Nothing when none match. A
    ''' blank id drops its condition, since Trim turns Nothing into "". With both ids blank the
    ''' filter is empty and Select returns every row. Example: "5" and "120" give "NaibuID = 5 AND
    ''' KamokuNaibuID = 120". The ids are inserted without quotes, so they must be numeric text or
    ''' Select raises an expression error.
    ''' </summary>
    Public Function GetKanjoInfoByNaibuID(ByVal ArgUserContext As UserContextData, _
                                       ByVal ArgKJDS As DataSet, _
                                       ByVal ArgNaibuID As String, _
                                       ByVal ArgKJNaibuID As String) As DataRow()
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VFilter As String = ""
        Dim VDRow() As DataRow = Nothing

        Try
            If ArgKJDS Is Nothing Then
                ' ArgKJDS is ByVal, so a set loaded here lives only for this call. A caller that
                ' passes Nothing reloads the whole set on every call, which is why the scanning
                ' methods pass in their own loaded set.
                ArgKJDS = VDac.GetZaiKJKamoku(ArgUserContext.JimushoID, "", Nothing, Nothing)
            End If

            If Trim(ArgNaibuID) <> "" Then
                VFilter = "NaibuID = " & ArgNaibuID
            End If

            If Trim(ArgKJNaibuID) <> "" Then
                ' The AND separator is added only after a first condition exists, so a lone
                ' KamokuNaibuID condition carries no leading AND.
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "KamokuNaibuID = " & ArgKJNaibuID
            End If

            VDRow = ArgKJDS.Tables(0).Select(VFilter)

            ' An empty match becomes Nothing so callers can test a single value. The callers in
            ' this class still check both Nothing and zero length.
            If VDRow Is Nothing OrElse VDRow.Length() <= 0 Then
                VDRow = Nothing
            End If

        Catch ex As Exception
            VDRow = Nothing
            Throw ex
        Finally
            VDac = Nothing
            ' The result is assigned to the function name inside Finally, which sets it on the
            ' normal path. On the error path the rethrown exception still leaves the method.
            GetKanjoInfoByNaibuID = VDRow
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter scheme as GetKanjoInfoByNaibuID, applied to the sub-account set, with
    ''' up to three numeric conditions. Example: "5", "120" and "3" give "NaibuID = 5 AND
    ''' KamokuNaibuID = 120 AND HojoNaibuID = 3". Leaving the last one blank returns every
    ''' sub-account of account 120. A missing ArgHJDS is loaded with an empty internal id, for this
    ''' call only.
    ''' </summary>
    Public Function GetHojoInfoByNaibuID(ByVal ArgUserContext As UserContextData, _
                                        ByVal ArgHJDS As DataSet, _
                                        ByVal ArgNaibuID As String, _
                                        ByVal ArgKJNaibuID As String, _
                                        ByVal ArgHJNaibuID As String) As DataRow()
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VFilter As String = ""
        Dim VDRow() As DataRow = Nothing

        Try
            If ArgHJDS Is Nothing Then
                ArgHJDS = VDac.GetZaiHJKamoku(ArgUserContext.JimushoID, "", Nothing, Nothing)
            End If

            If Trim(ArgNaibuID) <> "" Then
                VFilter = "NaibuID = " & ArgNaibuID
            End If

            If Trim(ArgKJNaibuID) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "KamokuNaibuID = " & ArgKJNaibuID
            End If

            If Trim(ArgHJNaibuID) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "HojoNaibuID = " & ArgHJNaibuID
            End If

            VDRow = ArgHJDS.Tables(0).Select(VFilter)

            If VDRow Is Nothing OrElse VDRow.Length() <= 0 Then
                VDRow = Nothing
            End If

        Catch ex As Exception
            VDRow = Nothing
            Throw ex
        Finally
            VDac = Nothing
            GetHojoInfoByNaibuID = VDRow
        End Try

    End Function

    ''' <summary>
    ''' Department counterpart of GetKanjoInfoByNaibuID. It filters the set from GetZaiKmnBmnInfo on
    ''' NaibuID and BumonNaibuID, both unquoted and optional, and returns Nothing when no row
    ''' matches.
    ''' </summary>
    Public Function GetBumonInfoByNaibuID(ByVal ArgUserContext As UserContextData, _
                                       ByVal ArgBMIFDS As DataSet, _
                                       ByVal ArgNaibuID As String, _
                                       ByVal ArgBMNaibuID As String) As DataRow()
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VFilter As String = ""
        Dim VDRow() As DataRow = Nothing

        Try
            If ArgBMIFDS Is Nothing Then
                ArgBMIFDS = VDac.GetZaiKmnBmnInfo(ArgUserContext.JimushoID, "", Nothing, Nothing)
            End If

            If Trim(ArgNaibuID) <> "" Then
                VFilter = "NaibuID = " & ArgNaibuID
            End If

            If Trim(ArgBMNaibuID) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "BumonNaibuID = " & ArgBMNaibuID
            End If

            VDRow = ArgBMIFDS.Tables(0).Select(VFilter)

            If VDRow Is Nothing OrElse VDRow.Length() <= 0 Then
                VDRow = Nothing
            End If
        Catch ex As Exception
            VDRow = Nothing
            Throw ex
        Finally
            VDac = Nothing
            GetBumonInfoByNaibuID = VDRow
        End Try
    End Function
    ''' <summary>
    ''' Looks up sub-accounts by code instead of internal id. NaibuID and KamokuNaibuID stay numeric
    ''' conditions, while HojoCode is wrapped in single quotes because it is compared as text.
    ''' Example: "5", "120" and "A01" give "NaibuID = 5 AND KamokuNaibuID = 120 AND HojoCode =
    ''' 'A01'". A blank code drops that condition, so every sub-account under the account matches.
    ''' </summary>
    Public Function GetHojoInfoByCode(ByVal ArgUserContext As UserContextData, _
                                        ByVal ArgHJDS As DataSet, _
                                        ByVal ArgNaibuID As String, _
                                        ByVal ArgKJNaibuID As String, _
                                        ByVal ArgHJCD As String) As DataRow()
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VFilter As String = ""
        Dim VDRow() As DataRow = Nothing

        Try
            If ArgHJDS Is Nothing Then
                ArgHJDS = VDac.GetZaiHJKamoku(ArgUserContext.JimushoID, "", Nothing, Nothing)
            End If

            If Trim(ArgNaibuID) <> "" Then
                VFilter = "NaibuID = " & ArgNaibuID
            End If

            If Trim(ArgKJNaibuID) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "KamokuNaibuID = " & ArgKJNaibuID
            End If

            If Trim(ArgHJCD) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "HojoCode = '" & ArgHJCD & "'"
            End If

            ' Makes the code match exact in case, so 'a01' does not find 'A01'. The flag is set on
            ' the caller's DataTable object and stays set after the call, so it also affects later
            ' Select calls on that table.
            ArgHJDS.Tables(0).CaseSensitive = 1

            VDRow = ArgHJDS.Tables(0).Select(VFilter)

            If VDRow Is Nothing OrElse VDRow.Length() <= 0 Then
                VDRow = Nothing
            End If

        Catch ex As Exception
            VDRow = Nothing
            Throw ex
        Finally
            VDac = Nothing
            GetHojoInfoByCode = VDRow
        End Try
    End Function
    ''' <summary>
    ''' Department lookup by code, with NaibuID unquoted and BumonCode quoted, both optional. A
    ''' blank code returns every department in the set for that NaibuID.
    ''' </summary>
    Public Function GetBumonInfoByCode(ByVal ArgUserContext As UserContextData, _
                                ByVal ArgBMIFDS As DataSet, _
                                ByVal ArgNaibuID As String, _
                                ByVal ArgBMCD As String) As DataRow()
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VFilter As String = ""
        Dim VDRow() As DataRow = Nothing

        Try
            If ArgBMIFDS Is Nothing Then
                ArgBMIFDS = VDac.GetZaiKmnBmnInfo(ArgUserContext.JimushoID, "", Nothing, Nothing)
            End If

            If Trim(ArgNaibuID) <> "" Then
                VFilter = "NaibuID = " & ArgNaibuID
            End If

            If Trim(ArgBMCD) <> "" Then
                If Trim(VFilter) <> "" Then VFilter = VFilter & " AND "
                VFilter = VFilter & "BumonCode = '" & ArgBMCD & "'"
            End If

            ' Applies the same case-sensitive switch as GetHojoInfoByCode to the caller's
            ' department table and leaves it in place.
            ArgBMIFDS.Tables(0).CaseSensitive = 1

            VDRow = ArgBMIFDS.Tables(0).Select(VFilter)

            If VDRow Is Nothing OrElse VDRow.Length() <= 0 Then
                VDRow = Nothing
            End If
        Catch ex As Exception
            VDRow = Nothing
            Throw ex
        Finally
            VDac = Nothing
            GetBumonInfoByCode = VDRow
        End Try
    End Function

    ''' <summary>
    ''' Passes the processing kind, internal id and check data to the DAC for journal slips. The
    ''' scanning methods below call the DAC directly and always use processing kind 1.
    ''' </summary>
    Public Function GetZaiSwkDenpyo(ByVal ArgUserContext As UserContextData, _
                            ByVal ArgShoriKbn As Integer, _
                            ByVal ArgNaibuID As String, _
                            ByVal ArgZaiChkData As CmmZaimuCheckData) As DataSet

        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()

        Try
            Return VDac.GetZaiSwkDenpyo(ArgUserContext.JimushoID, ArgShoriKbn, ArgNaibuID, ArgZaiChkData, Nothing, Nothing)
        Catch ex As Exception
            GetZaiSwkDenpyo = Nothing
            Throw ex
        Finally
            VDac = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns one DataSet per TXT file in the import folders that yields at least one row, with
    ''' its first table renamed to the file name without extension. Returns Nothing when no file
    ''' yields rows. Three modes decide which path the reader gets: cloud (from isCloud), local
    ''' (LocalType setting "0" or "4"), or the original file otherwise. Cloud wins when both cloud
    ''' and local hold, because it is tested first in both the staging step and the per-file step.
    ''' </summary>
    Public Function GetTxtDS(ByVal ArgUserContext As UserContextData, ByVal ArgImportData As CmmImportInfoCollection) As DataSet()
        Dim i As Integer
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VResultData As ResultData = New ResultData()

        'アップロードZipファイル
        Dim VKomonsakiDir As String
        Dim VTargetDir As String
        ' The setting is read twice and compared against both values. Any other LocalType value
        ' leaves this False.
        Dim VSourceType As Boolean = (RegUtil.GetSettingString("LocalType", "SystemInfo") = "0") Or (RegUtil.GetSettingString("LocalType", "SystemInfo") = "4")
        Dim VTempDir As String
        Dim VZipPath As String
        Dim VCloudDir As String
        Dim VUploadDir As String
        '展開先ディレクトリ
        Dim VDeletedest As DirectoryInfo
        '展開元ディレクトリ
        Dim VDeleteFiles() As String
        '取込みパス、テキストの場合、取込みDS
        Dim VTxtDir As String
        Dim VDS As DataSet
        Dim VResultDS() As DataSet
        Dim VResultDSIdx As Integer = 0
        Dim VTxtDirList() As String
        Dim VTheCloudkbn As Boolean = New FwkAccessControllerLogic().isCloud(ArgUserContext)

        Try

            '非ローカル用処理(ZIP解凍+Cloud)
            If (VTheCloudkbn) Then

                ' Cuts the application path just before its last "\EPAP", matched
                ' case-insensitively through UCase, and appends the RCP folder. Example:
                ' "C:\Prog\ePAP\Bin" has "\EPAP" at index 7, Mid keeps the first 7 characters, and
                ' the result is "C:\Prog\ePAPCloud\COM\RCP\". If the path has no "\EPAP",
                ' LastIndexOf returns -1 and Mid raises ArgumentException.
                VKomonsakiDir = Mid(My.Application.Info.DirectoryPath, 1, UCase(My.Application.Info.DirectoryPath).LastIndexOf("\EPAP")) & "\ePAPCloud\COM\RCP\"

                Try

                    ' A fixed work folder under the user's roaming AppData. Deleting it first
                    ' keeps files from an earlier run out of this zip.
                    VCloudDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware\ePAP\Temp\Work\CloudBackup")

                    If Directory.Exists(VCloudDir) Then
                        Directory.Delete(VCloudDir, True)
                    End If

                    Directory.CreateDirectory(VCloudDir)

                    For i = 0 To ArgImportData.Count - 1
                        ' Each import folder is copied into a subfolder named after its path, with
                        ' the RCP prefix removed and every backslash stripped. Example: "<RCP>A\B"
                        ' becomes subfolder "AB". Two import paths that differ only in where their
                        ' backslashes fall share one subfolder.
                        VTargetDir = Path.Combine(VCloudDir, ArgImportData.Item(i).MeltFolPath.Replace(VKomonsakiDir, "").Replace("\", ""))
                        System.IO.Directory.CreateDirectory(VTargetDir)
                        ' CopyDirectory shows a dialog only on errors, and a cancel in that dialog
                        ' is ignored instead of raising an exception.
                        My.Computer.FileSystem.CopyDirectory(ArgImportData.Item(i).MeltFolPath, VTargetDir, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                    Next

                    VZipPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware\ePAP\Temp\Work\Komonsaki.ZIP")

                    ' Zip化
                    Dim VFastZip As FastZip = New FastZip()
                    VFastZip.CreateEmptyDirectories = True
                    VFastZip.RestoreDateTimeOnExtract = True
                    ' Zips the whole work folder recursively with no file or folder filter.
                    ' CreateEmptyDirectories keeps empty subfolders in the archive, and
                    ' RestoreDateTimeOnExtract matters only when the archive is extracted.
                    VFastZip.CreateZip(VZipPath, VCloudDir, True, CStr(Nothing), CStr(Nothing))

                    ' ZIPファイルクラウドアップロード
                    Dim VFileInfo As New FileListModel
                    ' Uploads the zip with the caller's auth key. The FullName of the first listed
                    ' file becomes the base path for every per-file path built later, so the
                    ' upload must return at least one file or the indexing throws.
                    VFileInfo = New Framework.Library.CloudUtil().ZipFileUpload(ArgUserContext.AuthKey, VZipPath)
                    VUploadDir = VFileInfo.Files(0).FullName
                Finally
                    '削除
                    If Directory.Exists(VCloudDir) Then
                        ' Runs whether or not zipping or upload succeeded, so neither the work
                        ' folder nor the zip stays on disk. An exception from the Try still
                        ' propagates after this cleanup.
                        Directory.Delete(VCloudDir, True)
                    End If

                    If System.IO.File.Exists(VZipPath) Then
                        System.IO.File.Delete(VZipPath)
                    End If
                End Try

                'ローカル用処理(ZIP解凍処理なし)
            ElseIf VSourceType Then
                ' Local mode reads copies from a per-user folder under the configured ePAP folder.
                ' The setting must end with a backslash, because the subpath is concatenated to it
                ' directly.
                VTempDir = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + "COM\RCP\TMP\"
                VKomonsakiDir = VTempDir & ArgUserContext.User.UserID & "\"
                ' GetFiles lists only top-level files, so emptying the folder leaves any
                ' subfolders in place. The folder must hold no same-named files, because
                ' CreateBulkFile copies without overwrite.
                If Not (System.IO.Directory.Exists(VKomonsakiDir)) Then
                    System.IO.Directory.CreateDirectory(VKomonsakiDir)
                Else
                    VDeleteFiles = System.IO.Directory.GetFiles(VKomonsakiDir)

                    If Not (VDeleteFiles Is Nothing) AndAlso (VDeleteFiles.Length > 0) Then
                        For i = 0 To (VDeleteFiles.Length - 1)
                            System.IO.File.Delete(VDeleteFiles(i))
                        Next
                    End If
                End If
            End If

            For i = 0 To ArgImportData.Count - 1
                ' An import entry whose folder no longer exists is skipped without notice.
                If System.IO.Directory.Exists(ArgImportData.Item(i).MeltFolPath) Then

                    VTxtDirList = Directory.GetFiles(ArgImportData.Item(i).MeltFolPath, "*.TXT")

                    If Not (VTxtDirList Is Nothing) AndAlso (VTxtDirList.Length > 0) Then
                        For j As Integer = 0 To (VTxtDirList.Length - 1)
                            ' Takes the text between the last backslash and the last dot. Example:
                            ' "D:\x\KAMOKU.TXT" gives "KAMOKU", which goes to GetCSVImpDS as the
                            ' table name and then becomes the result table's name.
                            Dim VTableName As String = VTxtDirList(j).Substring(VTxtDirList(j).LastIndexOf("\") + 1, VTxtDirList(j).LastIndexOf(".") - VTxtDirList(j).LastIndexOf("\") - 1)
                            If (VTheCloudkbn) Then
                                ' In cloud mode the reader gets the uploaded base path joined with
                                ' the file's path relative to the RCP folder, not a local file.
                                VTxtDir = Path.Combine(VUploadDir, VTxtDirList(j).Replace(VKomonsakiDir, ""))
                            ElseIf (VSourceType) Then
                                ' In local mode the file is first copied into the user folder, and
                                ' the reader gets the copy, which is deleted right after reading.
                                VTxtDir = CreateBulkFile(VTxtDirList(j), VKomonsakiDir)
                            Else
                                VTxtDir = VTxtDirList(j)
                            End If

                            ' GetCSVImpDS receives the table name and file path. Its result must
                            ' have a first table, because Tables(0) is read next whenever the
                            ' result is not Nothing.
                            VDS = CType(VDac.GetCSVImpDS(VTableName, VTxtDir), DataSet)

                            If Not (VDS Is Nothing) AndAlso (VDS.Tables(0).Select.Length > 0) Then
                                ' Only sets with at least one row are kept, so the array length
                                ' equals the count of non-empty files, not the count of files
                                ' found.
                                ReDim Preserve VResultDS(VResultDSIdx)
                                VResultDS(VResultDSIdx) = VDS
                                VResultDS(VResultDSIdx).Tables(0).TableName = VTableName
                                VResultDSIdx += 1
                            End If

                            ' Deleting each copy after use keeps the user folder clear of a file
                            ' that would make the next CopyTo of the same name fail.
                            If (VSourceType) AndAlso (Not (VTheCloudkbn)) Then
                                System.IO.File.Delete(VTxtDir)
                            End If
                        Next
                    End If
                End If
            Next

            'ローカル用処理
            If (VSourceType) AndAlso (Not (VTheCloudkbn)) Then

                ' Removes only VKomonsakiDir, the current user's folder, and leaves the folders of
                ' other user IDs in place. The next local import recreates the user folder at 410.
                VDeletedest = New DirectoryInfo(VKomonsakiDir)

                'ソースフォルダーを完全に削除する
                VDeletedest.Delete(True)

            End If

            ' VResultDS is never allocated when no file had rows, so the caller receives Nothing
            ' rather than an empty array.
            Return VResultDS
        Catch ioe As Pap05DBException
            ' Only Pap05DBException is caught and rethrown. Other exception types pass through
            ' unchanged, and Finally still runs.
            Throw ioe
        Finally
            VDac = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Copies the source file into ArgBulkFolPath and returns the new path. That folder path must
    ''' end in a backslash, since the file name is appended directly. FileInfo.CopyTo without an
    ''' overwrite flag throws IOException if the target already exists. If the target is missing
    ''' after the copy, the method raises Pap05DBException with the message shown.
    ''' </summary>
    Private Function CreateBulkFile(ByVal ArgSourceFilePath As String, ByVal ArgBulkFolPath As String) As String

        Dim objFileInfo As FileInfo = New FileInfo(ArgSourceFilePath)
        Dim strFileName As String = ArgBulkFolPath & objFileInfo.Name

        Try
            objFileInfo.CopyTo(strFileName)

            If Not(System.IO.File.Exists(strFileName)) Then
                Throw New Pap05DBException("復旧するデータが存在しません。", New Exception())
            End If

            Return strFileName

        Catch ioe As Exception
            Throw ioe
        End Try

    End Function

    ''' <summary>
    ''' Builds a HOJO table of every non-zero sub-account used on either side of the journal slips.
    ''' Each entry is paired with its account id and filled with name and code from the sub-account
    ''' master. A pair the master lacks gets a row with blank name and code. Returns Nothing when no
    ''' slips or no master rows can be obtained. Example: a slip with debit (100, 3) and credit
    ''' (200, 0) adds one row for (100, 3), and the credit side is skipped because its sub-account
    ''' is 0.
    ''' </summary>
    Public Function GetSwkHojoCDByHojoNaibuID(ByVal ArgUserContext As UserContextData, _
                    ByVal ArgZaiChkData As CmmZaimuCheckData, _
                    ByVal ArgSwkDS As DataSet, _
                    ByVal ArgHJDS As DataSet, _
                    ByVal ArgSwkNaibuID As String, _
                    ByVal ArgHJNaibuID As String) As DataSet

        Dim i As Integer
        Dim VDR As DataRow
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDS As DataSet = Nothing, VDT As DataTable
        ' Index i pairs the two arrays: position 0 reads the debit account and sub-account
        ' columns, and position 1 reads the credit ones.
        Dim VHJNID() As String = New String() {"KariKamokuNaibuID", "KashiKamokuNaibuID"}
        Dim VKeyTargetHJNaibuID() As String = New String() {"KariHojoNaibuID", "KashiHojoNaibuID"}
        Dim VKy As String = "", VKeyTargetSource As String, VKeyTargetHJ As String
        Dim VRowAarray() As DataRow
        Dim VSwkRow As DataRow
        Dim i2 As Integer
        Dim VRowHj() As DataRow

        Try
            VDS = New DataSet("HJDS")
            VDT = VDS.Tables.Add("HOJO")
            VDT.Columns.Add("HJName", System.Type.GetType("System.String"))
            VDT.Columns.Add("KJNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("HJNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("HJCD", System.Type.GetType("System.String"))

            ' 仕訳伝票データが指定されているか
            If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then

                ' Slips are loaded only when the caller passed none or an empty set. Processing
                ' kind 1 is fixed here.
                ArgSwkDS = VDac.GetZaiSwkDenpyo(ArgUserContext.JimushoID, _
                                                1, _
                                                ArgSwkNaibuID, _
                                                ArgZaiChkData, _
                                                Nothing, _
                                                Nothing)

                If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            ' 補助科目が指定されているか
            If (ArgHJDS Is Nothing) OrElse (ArgHJDS.Tables(0).Select.Length <= 0) Then
                ' ArgHJNaibuID serves as the internal id both for loading the master and, below,
                ' as the NaibuID filter of GetHojoInfoByNaibuID.
                ArgHJDS = VDac.GetZaiHJKamoku(ArgUserContext.JimushoID, _
                                            ArgHJNaibuID, _
                                            Nothing, _
                                            Nothing)
                If (ArgHJDS Is Nothing) OrElse (ArgHJDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            For Each VSwkRow In ArgSwkDS.Tables(0).Select
                For i = 0 To (VHJNID.Length - 1)
                    VRowAarray = Nothing

                    VKeyTargetSource = NullReplace.NStr(VSwkRow(VHJNID(i)))
                    VKeyTargetHJ = NullReplace.NStr(VSwkRow(VKeyTargetHJNaibuID(i)))
                    ' Checks whether this account and sub-account pair is already in the result,
                    ' so each pair is looked up in the master only once, however many slips use
                    ' it. The values are quoted because the HOJO columns are strings.
                    VKy = "KJNaibuID = '" & VKeyTargetSource & "' AND HJNaibuID = '" & VKeyTargetHJ & "'"
                    ' 仕訳伝票データ内に含まれる勘定科目右左すべての勘定科目ID補助科目IDに該当する補助科目を取得
                    VRowAarray = VDS.Tables("HOJO").Select(VKy)

                    ' Only a trimmed "0" is skipped. A blank sub-account id is not skipped: it
                    ' reaches the master lookup with no sub-account condition and adds every
                    ' sub-account of that account.
                    If Trim(VKeyTargetHJ) <> "0" Then ' 補助０を除去

                        '一時テーブルに該当情報を登録
                        If (VRowAarray Is Nothing OrElse VRowAarray.Length <= 0) Then
                            '補助コードデータを取得
                            VRowHj = GetHojoInfoByNaibuID(ArgUserContext, ArgHJDS, ArgHJNaibuID, VKeyTargetSource, VKeyTargetHJ)

                            If (VRowHj Is Nothing OrElse VRowHj.Length <= 0) Then
                                '該当データなし""を設定
                                VDR = VDT.NewRow
                                VDR("HJName") = ""
                                VDR("KJNaibuID") = Trim(VKeyTargetSource)
                                VDR("HJNaibuID") = Trim(VKeyTargetHJ)
                                VDR("HJCD") = ""

                                VDT.Rows.Add(VDR)

                            Else

                                ' When the master holds several matching rows, one result row is
                                ' added for each of them.
                                For i2 = 0 To VRowHj.Length - 1
                                    VDR = VDT.NewRow
                                    VDR("HJName") = NullReplace.NStr(VRowHj(i2)("HojoName"))
                                    VDR("KJNaibuID") = NullReplace.NStr(VRowHj(i2)("KamokuNaibuID"))
                                    VDR("HJNaibuID") = NullReplace.NStr(VRowHj(i2)("HojoNaibuID"))
                                    VDR("HJCD") = NullReplace.NStr(VRowHj(i2)("HojoCode"))

                                    VDT.Rows.Add(VDR)
                                Next

                            End If
                        End If
                    End If
                Next
            Next

            ' The Return value is captured before Finally runs, so setting VDS to Nothing there
            ' does not change what the caller receives.
            Return VDS
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
            VDS = Nothing
            VDT = Nothing
            VDR = Nothing
            VSwkRow = Nothing
            VRowAarray = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Takes a HOJO table in the layout produced by GetSwkHojoCDByHojoNaibuID. For each row it
    ''' finds the sub-account with the same account id and code in ArgHJDS and copies that
    ''' sub-account's HojoNaibuID into NewHJNaibuID. Rows with no match keep their input values and
    ''' get an empty NewHJNaibuID. ArgHojoTBDS must contain a table named HOJO, because it is read
    ''' without a Nothing check.
    ''' </summary>
    Public Function GetHojoNaibuIDByHojoCD(ByVal ArgUserContext As UserContextData, _
                    ByVal ArgHojoTBDS As DataSet, _
                    ByVal ArgHJDS As DataSet, _
                    ByVal ArgNaibuID As String) As DataSet

        Dim VDR As DataRow
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDS As DataSet = Nothing, VDT As DataTable
        Dim VRowAarray() As DataRow
        Dim VRowItem As DataRow
        Dim strKeyHJName As String, strKeyKJNaibuID As String, strKeyHJNaibuID As String, strKeyHJCD As String
        Dim i2 As Integer

        Try
            VDS = New DataSet("HJDS")
            VDT = VDS.Tables.Add("HOJO")
            VDT.Columns.Add("HJName", System.Type.GetType("System.String"))
            VDT.Columns.Add("KJNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("HJNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("HJCD", System.Type.GetType("System.String"))
            VDT.Columns.Add("NewHJNaibuID", System.Type.GetType("System.String"))

            ' 補助科目が指定されているか
            If (ArgHJDS Is Nothing) OrElse (ArgHJDS.Tables(0).Select.Length <= 0) Then
                ArgHJDS = VDac.GetZaiHJKamoku(ArgUserContext.JimushoID, _
                                            ArgNaibuID, _
                                            Nothing, _
                                            Nothing)
                If (ArgHJDS Is Nothing) OrElse (ArgHJDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            ' One input row can produce several output rows. A blank HJCD drops the code condition
            ' in GetHojoInfoByCode, so every sub-account of the account matches and each is
            ' written out. Rows for unknown pairs from GetSwkHojoCDByHojoNaibuID carry a blank
            ' code, so they take this path.
            For Each VRowItem In ArgHojoTBDS.Tables("HOJO").Select
                strKeyHJName = NullReplace.NStr(VRowItem("HJName"))
                strKeyKJNaibuID = NullReplace.NStr(VRowItem("KJNaibuID"))
                strKeyHJNaibuID = NullReplace.NStr(VRowItem("HJNaibuID"))
                strKeyHJCD = NullReplace.NStr(VRowItem("HJCD"))

                VRowAarray = Nothing
                ' 仕訳伝票データ内に含まれる勘定科目右左すべての勘定科目ID補助科目IDに該当する補助科目を取得
                VRowAarray = GetHojoInfoByCode(ArgUserContext, ArgHJDS, ArgNaibuID, strKeyKJNaibuID, strKeyHJCD)

                '一時テーブルに該当情報を登録
                If (VRowAarray Is Nothing OrElse VRowAarray.Length <= 0) Then
                    '該当データなし""を設定
                    VDR = VDT.NewRow
                    VDR("HJName") = Trim(strKeyHJName)
                    VDR("KJNaibuID") = Trim(strKeyKJNaibuID)
                    VDR("HJNaibuID") = Trim(strKeyHJNaibuID)
                    VDR("HJCD") = Trim(strKeyHJCD)
                    VDR("NewHJNaibuID") = ""
                    VDT.Rows.Add(VDR)
                Else
                    ' In the matched case the account id and code come from the master row, while
                    ' the name and the old internal id come from the input row.
                    For i2 = 0 To VRowAarray.Length - 1
                        VDR = VDT.NewRow
                        VDR("HJName") = Trim(strKeyHJName)
                        VDR("KJNaibuID") = NullReplace.NStr(VRowAarray(i2)("KamokuNaibuID"))
                        VDR("HJNaibuID") = Trim(strKeyHJNaibuID)
                        VDR("HJCD") = NullReplace.NStr(VRowAarray(i2)("HojoCode"))
                        VDR("NewHJNaibuID") = NullReplace.NStr(VRowAarray(i2)("HojoNaibuID"))

                        VDT.Rows.Add(VDR)
                    Next
                End If

            Next

            Return VDS
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
            VDS = Nothing
            VDT = Nothing
            VDR = Nothing
            VRowItem = Nothing
            VRowAarray = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Department counterpart of GetSwkHojoCDByHojoNaibuID. It collects every non-blank department
    ''' id on the debit or credit side of the slips into a BUMON table, with name and code from the
    ''' department master. Ids the master lacks get a row with blank name and code. Returns Nothing
    ''' when no slips or no department rows can be obtained. Example: a slip with debit department 7
    ''' and a blank credit department adds one row, for 7 only.
    ''' </summary>
    Public Function GetSwkBmnCDByBmnNaibuID(ByVal ArgUserContext As UserContextData, _
                        ByVal ArgZaiChkData As CmmZaimuCheckData, _
                        ByVal ArgSwkDS As DataSet, _
                        ByVal ArgBMDS As DataSet, _
                        ByVal ArgSwkNaibuID As String, _
                        ByVal ArgBMNaibuID As String) As DataSet

        Dim i As Integer, i2 As Integer
        Dim VDR As DataRow
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDS As DataSet = Nothing, VDT As DataTable
        Dim VBMNID() As String = New String() {"KariBumonNaibuID", "KashiBumonNaibuID"}
        Dim VKy As String = "", VKeyTargetBUMON As String
        Dim VRowAarray() As DataRow
        Dim VSwkRow As DataRow
        Dim VRowBumon() As DataRow

        Try
            VDS = New DataSet("BMDS")
            VDT = VDS.Tables.Add("BUMON")
            VDT.Columns.Add("BMName", System.Type.GetType("System.String"))
            VDT.Columns.Add("BMNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("BMCD", System.Type.GetType("System.String"))

            ' 仕訳伝票データが指定されているか
            If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then

                ArgSwkDS = VDac.GetZaiSwkDenpyo(ArgUserContext.JimushoID, _
                                                1, _
                                                ArgSwkNaibuID, _
                                                ArgZaiChkData, _
                                                Nothing, _
                                                Nothing)

                If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            ' 部門が指定されているか
            If (ArgBMDS Is Nothing) OrElse (ArgBMDS.Tables(0).Select.Length <= 0) Then
                ' ArgBMNaibuID serves both as the internal id for loading and as the NaibuID
                ' filter for GetBumonInfoByNaibuID.
                ArgBMDS = VDac.GetZaiKmnBmnInfo(ArgUserContext.JimushoID, _
                                               ArgBMNaibuID, _
                                               Nothing, _
                                               Nothing)
                If (ArgBMDS Is Nothing) OrElse (ArgBMDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            For Each VSwkRow In ArgSwkDS.Tables(0).Select
                For i = 0 To (VBMNID.Length - 1)
                    VRowAarray = Nothing

                    VKeyTargetBUMON = NullReplace.NStr(VSwkRow(VBMNID(i)))

                    ' A blank department id is skipped entirely: VRowAarray stays Nothing, and the
                    ' master lookup below is never reached for it.
                    If (Trim(VKeyTargetBUMON) <> "") Then
                        ' The BUMON column is a string, so the id is quoted. A hit means this
                        ' department was already handled for an earlier slip or side.
                        VKy = "BMNaibuID = '" & VKeyTargetBUMON & "'"
                        ' 仕訳伝票データ内に含まれる部門カナの未登録データ情報を取得
                        VRowAarray = VDS.Tables("BUMON").Select(VKy)
                    End If

                    If (Trim(VKeyTargetBUMON) <> "") Then
                        ' 一時テーブルに未登録のデータを登録
                        If (VRowAarray Is Nothing) OrElse (VRowAarray.Length <= 0) Then
                            '検索された部門データを取得
                            VRowBumon = GetBumonInfoByNaibuID(ArgUserContext, ArgBMDS, ArgBMNaibuID, VKeyTargetBUMON)

                            If (VRowBumon Is Nothing) OrElse (VRowBumon.Length <= 0) Then
                                '該当データなし""を設定
                                VDR = VDT.NewRow
                                VDR("BMName") = ""
                                VDR("BMNaibuID") = Trim(VKeyTargetBUMON)
                                VDR("BMCD") = ""

                                VDT.Rows.Add(VDR)
                            Else
                                ' Every master row matching the id is added, and the stored
                                ' BMNaibuID comes from the master row rather than from the slip.
                                For i2 = 0 To VRowBumon.Length - 1
                                    VDR = VDT.NewRow
                                    VDR("BMName") = NullReplace.NStr(VRowBumon(i2)("BumonName"))
                                    VDR("BMNaibuID") = NullReplace.NStr(VRowBumon(i2)("BumonNaibuID"))
                                    VDR("BMCD") = NullReplace.NStr(VRowBumon(i2)("BumonCode"))

                                    VDT.Rows.Add(VDR)
                                Next
                            End If

                        End If
                    End If
                Next
            Next

            Return VDS
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
            VDS = Nothing
            VDT = Nothing
            VDR = Nothing
            VSwkRow = Nothing
            VRowAarray = Nothing
            VRowBumon = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Resolves each row of a BUMON table, in the layout from GetSwkBmnCDByBmnNaibuID, by
    ''' department code against ArgBMDS. The matched BumonNaibuID goes into NewBMNaibuID, or "" when
    ''' no department has that code. There is no account condition, so only NaibuID and code decide
    ''' the match. A blank code matches every department and yields one output row for each.
    ''' ArgBumonTBDS must hold a BUMON table.
    ''' </summary>
    Public Function GetBMNNaibuIDByBMNCD(ByVal ArgUserContext As UserContextData, _
                    ByVal ArgBumonTBDS As DataSet, _
                    ByVal ArgBMDS As DataSet, _
                    ByVal ArgNaibuID As String) As DataSet
        Dim VDR As DataRow
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDS As DataSet = Nothing, VDT As DataTable
        Dim VRowAarray() As DataRow
        Dim VRowItem As DataRow
        Dim VBMName As String, VKeyBMNaibuID As String, VBMCD As String
        Dim i2 As Integer

        Try
            VDS = New DataSet("BMDS")
            VDT = VDS.Tables.Add("BUMON")
            VDT.Columns.Add("BMName", System.Type.GetType("System.String"))
            VDT.Columns.Add("BMNaibuID", System.Type.GetType("System.String"))
            VDT.Columns.Add("BMCD", System.Type.GetType("System.String"))
            VDT.Columns.Add("NewBMNaibuID", System.Type.GetType("System.String"))

            ' 部門が指定されているか
            If (ArgBMDS Is Nothing) OrElse (ArgBMDS.Tables(0).Select.Length <= 0) Then
                ArgBMDS = VDac.GetZaiKmnBmnInfo(ArgUserContext.JimushoID, _
                                               ArgNaibuID, _
                                               Nothing, _
                                               Nothing)
                If (ArgBMDS Is Nothing) OrElse (ArgBMDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            For Each VRowItem In ArgBumonTBDS.Tables("BUMON").Select
                VBMName = NullReplace.NStr(VRowItem("BMName"))
                VKeyBMNaibuID = NullReplace.NStr(VRowItem("BMNaibuID"))
                VBMCD = NullReplace.NStr(VRowItem("BMCD"))

                VRowAarray = Nothing
                ' 一時テーブルに部門カナの未登録データを取得
                VRowAarray = GetBumonInfoByCode(ArgUserContext, ArgBMDS, ArgNaibuID, VBMCD)

                ' 一時テーブルに未登録のデータを登録
                If (VRowAarray Is Nothing) OrElse (VRowAarray.Length <= 0) Then
                    VDR = VDT.NewRow
                    VDR("BMName") = Trim(VBMName)
                    VDR("BMNaibuID") = Trim(VKeyBMNaibuID)
                    VDR("BMCD") = Trim(VBMCD)
                    VDR("NewBMNaibuID") = ""

                    VDT.Rows.Add(VDR)
                Else
                    For i2 = 0 To VRowAarray.Length - 1
                        VDR = VDT.NewRow
                        VDR("BMName") = Trim(VBMName)
                        VDR("BMNaibuID") = Trim(VKeyBMNaibuID)
                        VDR("BMCD") = NullReplace.NStr(VRowAarray(i2)("BumonCode"))
                        VDR("NewBMNaibuID") = NullReplace.NStr(VRowAarray(i2)("BumonNaibuID"))

                        VDT.Rows.Add(VDR)
                    Next
                End If
            Next

            Return VDS
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
            VDS = Nothing
            VDT = Nothing
            VDR = Nothing
            VRowItem = Nothing
            VRowAarray = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists the account ids used on either side of the journal slips in a KANJO table. For a found
    ''' account, it adds the code, name and id of each matching master row whose ShiyoKbn is 0. Ids
    ''' the master lacks get a row with blank code and name. Returns Nothing when no slips or no
    ''' account rows can be obtained. An account that exists but has no row with ShiyoKbn 0 adds
    ''' nothing, so it is absent from the result and is looked up again each time it appears.
    ''' </summary>
    Public Function ChkSwkKJExists(ByVal ArgUserContext As UserContextData, _
                    ByVal ArgZaiChkData As CmmZaimuCheckData, _
                    ByVal ArgSwkDS As DataSet, _
                    ByVal ArgKJDS As DataSet, _
                    ByVal ArgSwkNaibuID As String, _
                    ByVal ArgKJNaibuID As String) As DataSet

        Dim VDR As DataRow
        Dim VDac As CmmZaimuCheckDac = New CmmZaimuCheckDac()
        Dim VDS As DataSet = Nothing, VDT As DataTable
        Dim VKJNID() As String = New String() {"KariKamokuNaibuID", "KashiKamokuNaibuID"}
        Dim VKy As String = "", VKeyTargetKAMOKU As String
        Dim i As Integer, VRowAarray() As DataRow
        Dim VSwkRow As DataRow
        Dim VRowKamoku() As DataRow
        Dim VRowItem As DataRow

        Try

            VDS = New DataSet("KJDS")
            VDT = VDS.Tables.Add("KANJO")
            VDT.Columns.Add("KJCode", System.Type.GetType("System.String"))
            VDT.Columns.Add("KJName", System.Type.GetType("System.String"))
            VDT.Columns.Add("KJNaibuID", System.Type.GetType("System.String"))

            ' 仕訳伝票データが指定されているか
            If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then

                ArgSwkDS = VDac.GetZaiSwkDenpyo(ArgUserContext.JimushoID, _
                                                1, _
                                                ArgSwkNaibuID, _
                                                ArgZaiChkData, _
                                                Nothing, _
                                                Nothing)

                If (ArgSwkDS Is Nothing) OrElse (ArgSwkDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            ' 勘定科目が指定されているか
            If (ArgKJDS Is Nothing) OrElse (ArgKJDS.Tables(0).Select.Length <= 0) Then
                ' ArgKJNaibuID serves as the internal id for loading and as the NaibuID filter of
                ' GetKanjoInfoByNaibuID.
                ArgKJDS = VDac.GetZaiKJKamoku(ArgUserContext.JimushoID, _
                                            ArgKJNaibuID, _
                                            Nothing, _
                                            Nothing)
                If (ArgKJDS Is Nothing) OrElse (ArgKJDS.Tables(0).Select.Length <= 0) Then
                    Return Nothing
                End If
            End If

            For Each VSwkRow In ArgSwkDS.Tables(0).Select
                For i = 0 To (VKJNID.Length - 1)
                    VRowAarray = Nothing

                    ' Unlike the sub-account scan, no value is skipped here. A blank account id
                    ' reaches GetKanjoInfoByNaibuID with its account condition dropped, which
                    ' returns every account of that client.
                    VKeyTargetKAMOKU = NullReplace.NStr(VSwkRow(VKJNID(i)))
                    ' 仕訳伝票データ内に含まれる勘定科目右左すべての勘定科目があれば、一時テーブル内検索
                    VRowAarray = VDS.Tables(0).Select("KJNaibuID = '" & VKeyTargetKAMOKU & "'")

                    '一時テーブルに該当情報を登録
                    If (VRowAarray Is Nothing OrElse VRowAarray.Length <= 0) Then

                        '検索された勘定科目右左すべてのデータを取得
                        VRowKamoku = GetKanjoInfoByNaibuID(ArgUserContext, ArgKJDS, ArgKJNaibuID, VKeyTargetKAMOKU)

                        If Not (VRowKamoku Is Nothing) AndAlso (VRowKamoku.Length > 0) Then
                            For Each VRowItem In VRowKamoku
                                ' CInt on the ShiyoKbn column throws if the column holds DBNull or
                                ' non-numeric text.
                                If (CInt(VRowItem("ShiyoKbn")) = 0) Then
                                    VDR = VDT.NewRow
                                    VDR("KJCode") = NullReplace.NStr(VRowItem("KamokuCode"))
                                    VDR("KJNaibuID") = NullReplace.NStr(VRowItem("KamokuNaibuID"))
                                    VDR("KJName") = NullReplace.NStr(VRowItem("KamokuName"))
                                    VDT.Rows.Add(VDR)
                                End If

                            Next
                        Else
                            ' Unknown ids are stored exactly as read from the slip, without Trim.
                            VDR = VDT.NewRow
                            VDR("KJCode") = ""
                            VDR("KJNaibuID") = VKeyTargetKAMOKU
                            VDR("KJName") = ""
                            VDT.Rows.Add(VDR)
                        End If

                    End If
                Next
            Next

            Return VDS
        Catch ex As Exception
            Throw ex
        Finally
            VDac = Nothing
            VDS = Nothing
            VDT = Nothing
            VDR = Nothing
            VSwkRow = Nothing
            VRowAarray = Nothing
            VRowKamoku = Nothing
            VRowItem = Nothing
        End Try
    End Function
    ''' <summary>
    ''' 仕訳入力開始月が既存事業年度内か
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgShoriKbn"></param>
    ''' <param name="ArgKikbn"></param>
    ''' <param name="ArgChkMonth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkTsukiIncludeJigyoNendo(ByVal ArgUserContext As UserContextData, ByVal ArgShoriKbn As Integer, ByVal ArgKikbn As Integer, ByVal ArgChkMonth As String) As Boolean

        ' Decides whether a month (two characters or fewer, such as "04") or a date string falls
        ' in a period of ArgKikbn that allows the processing named by ArgShoriKbn. Rows from
        ' GetTsukiInfo are walked in order, and the first in-range row that reaches an Exit For
        ' fixes the answer. If no row does, the result is False. An ArgShoriKbn other than 0 or 1
        ' matches no Case and always gives False.
        Dim VLogic As ZaiFwTsukisuCalcLogic = New ZaiFwTsukisuCalcLogic()
        Dim VInRangeFlg As Boolean = False
        Dim VMonth As Boolean
        Dim VResult As Boolean = False
        Dim VData As CZaiTsukisuData
        Dim row As CZaiTsukisuData.C_ZaiTsukisuRow

        Try

            ' Holds the ShiwakeInputUmu of the row visited just before the current one, whatever
            ' that row's KiKbn, and is updated only after a row has been evaluated. It starts
            ' False, so the first row never counts as following a month with entries.
            Dim VHasShiwakeTsukiInputCheck As Boolean = False

            '未入力の場合の再セット(at CheckPeriod)
            If (Trim(ArgChkMonth).Length > 2) Then VMonth = False Else VMonth = True

            ' The month rows are requested with argument 1, and their order decides which row
            ' counts as the previous one.
            VData = VLogic.GetTsukiInfo(ArgUserContext, 1)

            For Each row In VData.C_ZaiTsukisu

                If (row.KiKbn = ArgKikbn) Then
                    ' The month form compares numbers, so "04" and "4" both match Tsuki 4. An
                    ' empty ArgChkMonth counts as the month form, and CDbl("") throws once a row
                    ' with the matching KiKbn is reached.
                    If (VMonth) AndAlso (row.Tsuki = CDbl(ArgChkMonth)) Then
                        VInRangeFlg = True
                    End If
                    ' The date form needs a string that CDate can read, and both period bounds are
                    ' inclusive.
                    If (Not VMonth) AndAlso (row.KikanFrom <= CDate(ArgChkMonth)) AndAlso (row.KikanTo >= CDate(ArgChkMonth)) Then
                        VInRangeFlg = True
                    End If
                End If

                ' VInRangeFlg is never reset. Once a matching row is found, every later row is
                ' evaluated too, whatever its KiKbn, until a branch exits.
                If (VInRangeFlg) Then

                    If (row.ShiwakeInputUmu = True) Then '仕訳をチェック

                        Select Case ArgShoriKbn
                            Case 0 'データの再作成'貸借一致'期末更新の場合

                                ' For kind 0, a one-month row passes outright, and a row of two or
                                ' more months passes only if the preceding row had no entries.
                                ' Example: Tsukisu 2 with the preceding row's ShiwakeInputUmu True
                                ' gives False. A Tsukisu of 0 or less exits no branch, and the
                                ' loop moves on to the next row.
                                If (row.Tsukisu = 1) Then '月数が１の場合はOK
                                    VResult = True
                                    Exit For
                                ElseIf (row.Tsukisu > 1) Then '月数が２以上
                                    If (VHasShiwakeTsukiInputCheck) Then '前月に仕訳あればNG
                                        VResult = False
                                    Else    '無かったらOK
                                        VResult = True
                                    End If
                                    Exit For
                                End If
                            Case 1 '繰越処理の場合

                                ' For kind 1 the row must be the last month: 12 when ArgKikbn is
                                ' 1, and 3 when it is 0. Smaller counts give False. Larger counts,
                                ' or any other ArgKikbn, exit no branch and the loop moves on.
                                If (ArgKikbn = 1 And row.Tsukisu = 12) Or _
                                        (ArgKikbn = 0 And row.Tsukisu = 3) Then    '最終月であればOK
                                    VResult = True
                                    Exit For
                                ElseIf (ArgKikbn = 1 And row.Tsukisu < 12) Or _
                                        (ArgKikbn = 0 And row.Tsukisu < 3) Then    '最終月でなければNG
                                    VResult = False
                                    Exit For
                                End If
                        End Select

                    Else    '仕訳をチェックしない'データの再作成'期末更新'貸借一致

                        ' When the month has no journal entries, kind 0 always passes and kind 1
                        ' always fails.
                        Select Case ArgShoriKbn
                            Case 0 'データの再作成'貸借一致
                                VResult = True
                                Exit For
                            Case 1 '繰越処理の場合
                                VResult = False
                                Exit For
                        End Select
                    End If
                End If

                '前月の仕訳入力チェックサポートのために保持
                VHasShiwakeTsukiInputCheck = row.ShiwakeInputUmu

            Next row

            Return VResult

        Catch ex As Exception
            Throw ex
        Finally
            VLogic = Nothing
            VData = Nothing
            row = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 渡された月の年度に事業年度がかかっているか
    ''' </summary>
    ''' <param name="ArgUserContext"></param>
    ''' <param name="ArgKikbn"></param>
    ''' <param name="ArgChkMonth"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 引数に日付が与えられたのは、再チェック期首チェックリストの取込＆チェックエラーをスルーするため
    ''' </remarks>
    Public Function ChkTsukiJigyoNendo(ArgUserContext As UserContextData, ArgKikbn As Integer, ArgChkMonth As String) As Boolean

        ' Returns whether HasShiwakeTsukiInputCheck reports journal input for the month derived
        ' from ArgChkMonth. A string longer than two characters is read as a date and mapped to
        ' the Tsuki of the first ArgKikbn row whose period contains it. If no row contains it, the
        ' month stays -1 and the result is False. Shorter strings are parsed with CInt: "07"
        ' checks month 7, "0" or a negative value returns False without a call, and an empty
        ' string makes CInt throw.
        Dim VZaiFwTsukisuCalcLogic As ZaiFwTsukisuCalcLogic = New ZaiFwTsukisuCalcLogic()
        Dim VIsChk As Boolean = False
        Dim VChkMonth As Integer
        Dim VData As CZaiTsukisuData
        Dim row As CZaiTsukisuData.C_ZaiTsukisuRow

        Try
            If (Trim(ArgChkMonth).Length > 2) Then 'If it has a date as a string
                VChkMonth = -1
                VData = VZaiFwTsukisuCalcLogic.GetTsukiInfo(ArgUserContext, 1)
                For Each row In VData.C_ZaiTsukisu
                    If (row.KiKbn = ArgKikbn) AndAlso (row.KikanFrom <= CDate(ArgChkMonth)) AndAlso (row.KikanTo >= CDate(ArgChkMonth)) Then
                        VChkMonth = row.Tsuki
                        Exit For
                    End If
                Next
            Else 'Means it has only MM
                VChkMonth = CInt(ArgChkMonth)
            End If

            If (VChkMonth > 0) Then
                VIsChk = VZaiFwTsukisuCalcLogic.HasShiwakeTsukiInputCheck(ArgUserContext, ArgKikbn, VChkMonth)
            Else
                VIsChk = False
            End If

            Return VIsChk

        Catch ex As Exception
            Throw ex
        Finally
            VZaiFwTsukisuCalcLogic = Nothing
            VData = Nothing
            row = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the tax-class check of ZaiFw2ShohizeiKbnLogic on each journal slip of the context
    ''' client, one slip at a time. It returns an ERRKAZEI table listing the slip number, date and
    ''' non-zero result code of each failing slip. Returns Nothing when the check does not apply,
    ''' and an empty table when every slip passes. Client, tax-class, settings, tax-rate and
    ''' basic-info data are each read once before the loop.
    ''' </summary>
    Public Function ChkKazeiKbnErr(ByVal ArgUserContext As UserContextData) As DataSet

        Dim VFromDate As DateTime
        Dim VMonth As Integer
        Dim VToDate As DateTime
        Dim VShohizeiLogic As ZaiFw2ShohizeiKbnLogic
        Dim VKomonDac As CmmKomonsakiInfoDac = New CmmKomonsakiInfoDac()
        Dim VKzKbnDac As ZaiKazeiKbnDac = New ZaiKazeiKbnDac()
        Dim VKzKbnSetteiDac As ZaiKazeiKbnSetteiDac = New ZaiKazeiKbnSetteiDac()
        Dim VShDac As ZaiFw2VShiwakeDenpyoDac
        Dim ZeiInput As ZaiFw2ShiwakeKazeiKbnErrCheckInputData
        Dim VZaiFwTsukisuCalcLogic As ZaiFwTsukisuCalcLogic
        Dim ZeiritsuDac As ZaiZeiritsuDac = New ZaiZeiritsuDac()
        Dim BasicDac As ZaiBasicInfoDac = New ZaiBasicInfoDac()

        VShDac = New ZaiFw2VShiwakeDenpyoDac()                  'インスタンスの生成
        ZeiInput = New ZaiFw2ShiwakeKazeiKbnErrCheckInputData   'インスタンスの生成
        VShohizeiLogic = New ZaiFw2ShohizeiKbnLogic()
        VZaiFwTsukisuCalcLogic = New ZaiFwTsukisuCalcLogic()

        Dim VKzKbnData As ZaiKazeiKbnData
        Dim VKzKbnSetteiData As ZaiKazeiKbnSetteiData
        Dim VKmnInfo As CmmKomonsakiInfoData
        Dim VResult As Integer
        Dim VErrDs As DataSet
        Dim VErrDt As DataTable
        Dim VRow As DataRow
        Dim VShDs As VZaiShiwakeDenpyoData
        Dim VZeiritsuDs As ZaiZeiritsuData

        Try
            VErrDs = New DataSet("KZDS")
            VErrDt = VErrDs.Tables.Add("ERRKAZEI")
            VErrDt.Columns.Add("DenpyoNumber")
            VErrDt.Columns.Add("DenpyoDate")
            VErrDt.Columns.Add("ErrKbn")

            ' Only row 0 of the client info and of the basic info is used below. If either set is
            ' empty, IndexOutOfRangeException is raised.
            VKmnInfo = VKomonDac.SelectInfo(ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, Nothing, Nothing, 0)
            '課税区分情報を取得する
            VKzKbnData = VKzKbnDac.SelectInfo(ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, Nothing, Nothing, 0)
            '課税区分設定単価情報を取得する
            VKzKbnSetteiData = VKzKbnSetteiDac.SelectInfo(ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, Nothing, Nothing, 0)
            '税率情報を取得する
            VZeiritsuDs = ZeiritsuDac.SelectInfo(ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, Nothing, Nothing, 0)

            '基本情報の期中の計算区分を取得
            Dim VBasicDt() As DataRow = BasicDac.SelectInfo(ArgUserContext.JimushoID, ArgUserContext.Komonsaki.NaibuID, Nothing, Nothing, 0).Tables(0).Select()

            ' The check is skipped only when the client's KazeiKbn is 0 and MenzeiShohizeiCalcKbn
            ' is False. If either one is set, the scan runs.
            If (NullReplace.NInt(VKmnInfo.M_CmmKomonsakiInfo(0).KazeiKbn) = 0) AndAlso _
                (NullReplace.NBool(VBasicDt(0)("MenzeiShohizeiCalcKbn")) = False) Then '免税事業者かつ税込入力OFFでなければチェックする

                Return Nothing

            Else

                '入力開始月から期末月 + 3ヶ月後の最終日までの仕訳伝票を取得
                Dim VYear As Integer
                ' The month in which journal input starts decides the first date of the range.
                VMonth = NullReplace.NInt(VBasicDt(0)("ShiwakeInputKaishiTsuki"))

                VYear = 1 '1年分

                VFromDate = VZaiFwTsukisuCalcLogic.GetTsukiFromDate(ArgUserContext, VYear, VMonth) '年数、月数を渡して開始年月日を取得
                ' Round-trips through "yyyyMMdd" plus "000000" so the start value keeps its date
                ' but has a time of exactly midnight.
                VFromDate = DateTime.ParseExact(VFromDate.ToString("yyyyMMdd") & "000000", "yyyyMMddHHmmss", Nothing)

                ' The end date is three months after the fiscal year end: add one day, add three
                ' months, then take one day back. Example: a year ending on the last day of March
                ' moves to the first of April, then the first of July, and ends on the last day of
                ' June. When the year ends on a month end, stepping through the following day
                ' keeps the result on a month end even across months of different length.
                VToDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 3, DateAdd(DateInterval.Day, 1, ArgUserContext.Komonsaki.ToJigyoNendo)))

                VShDs = VShDac.SelectInfoFw2DenpyoDateDeleteKbn(ArgUserContext.JimushoID, _
                                                              ArgUserContext.Komonsaki.NaibuID, _
                                                              VFromDate, VToDate, False, _
                                                              0, _
                                                              0, _
                                                              Nothing, _
                                                              Nothing, 0)    '削除済み仕訳も取得するよう修正
                ' One shiwake dataset is reused for every slip. It is cleared at the start of each
                ' pass, so the checker only ever sees the current slip.
                ZeiInput.CShiwakeDs = New ZaiShiwakeDenpyoData

                '取得件数分ループ
                Dim VSmRow As VZaiShiwakeDenpyoData.V_ZaiShiwakeDenpyoRow
                For Each VSmRow In VShDs.V_ZaiShiwakeDenpyo

                    ' These inputs are the same for every slip but are reassigned on each pass, as
                    ' are the tax rates and client values set further down.
                    ZeiInput.KazeiKbnDs = VKzKbnData                '課税区分情報
                    ZeiInput.KazeiKbnSetteiDs = VKzKbnSetteiData    '課税区分設定情報

                    ZeiInput.CShiwakeDs.M_ZaiShiwakeDenpyo.Clear()                              'クリア

                    ' Every column of the view row is copied one to one into a new typed row. A
                    ' column present in the view but not copied here would reach the checker
                    ' unset.
                    Dim VBodyRow As ZaiShiwakeDenpyoData.M_ZaiShiwakeDenpyoRow = ZeiInput.CShiwakeDs.M_ZaiShiwakeDenpyo.NewM_ZaiShiwakeDenpyoRow '新規行
                    VBodyRow.NJimushoID = VSmRow.NJimushoID
                    VBodyRow.NNaibuID = VSmRow.NNaibuID
                    VBodyRow.NSerialNumber = VSmRow.NSerialNumber
                    VBodyRow.NDeleteKbn = VSmRow.NDeleteKbn
                    VBodyRow.NKessanKbn = VSmRow.NKessanKbn
                    VBodyRow.NNaibuTorihikiKbn = VSmRow.NNaibuTorihikiKbn
                    VBodyRow.NInputSortNumber = VSmRow.NInputSortNumber
                    VBodyRow.NDenpyoNumber = VSmRow.NDenpyoNumber
                    VBodyRow.NDenpyoDate = VSmRow.NDenpyoDate
                    VBodyRow.NKariKamokuNaibuID = VSmRow.NKariKamokuNaibuID
                    VBodyRow.NKariHojoNaibuID = VSmRow.NKariHojoNaibuID
                    VBodyRow.NKariBumonNaibuID = VSmRow.NKariBumonNaibuID
                    VBodyRow.NKariKingaku = VSmRow.NKariKingaku
                    VBodyRow.NKariInputKbn = VSmRow.NKariInputKbn
                    VBodyRow.NKariZeiritsuKbn = VSmRow.NKariZeiritsuKbn
                    VBodyRow.NKariKazeiKbn = VSmRow.NKariKazeiKbn
                    VBodyRow.NKariSeikyuKbn = VSmRow.NKariSeikyuKbn
                    VBodyRow.NKashiKamokuNaibuID = VSmRow.NKashiKamokuNaibuID
                    VBodyRow.NKashiHojoNaibuID = VSmRow.NKashiHojoNaibuID
                    VBodyRow.NKashiBumonNaibuID = VSmRow.NKashiBumonNaibuID
                    VBodyRow.NKashiKingaku = VSmRow.NKashiKingaku
                    VBodyRow.NKashiInputKbn = VSmRow.NKashiInputKbn
                    VBodyRow.NKashiZeiritsuKbn = VSmRow.NKashiZeiritsuKbn
                    VBodyRow.NKashiKazeiKbn = VSmRow.NKashiKazeiKbn
                    VBodyRow.NKashiSeikyuKbn = VSmRow.NKashiSeikyuKbn
                    VBodyRow.NKingaku = VSmRow.NKingaku
                    VBodyRow.NTekiyo = VSmRow.NTekiyo
                    VBodyRow.NKakuninMarkNaibuID = VSmRow.NKakuninMarkNaibuID
                    VBodyRow.NInputStyleKbn = VSmRow.NInputStyleKbn
                    VBodyRow.NModeKbn = VSmRow.NModeKbn
                    VBodyRow.NRowVersion = VSmRow.NRowVersion
                    VBodyRow.NLastUpdateUserID = VSmRow.NLastUpdateUserID
                    VBodyRow.NLastUpdateTime = VSmRow.NLastUpdateTime
                    ZeiInput.CShiwakeDs.M_ZaiShiwakeDenpyo.AddM_ZaiShiwakeDenpyoRow(VBodyRow)
                    ZeiInput.ZeiritsuDs = VZeiritsuDs     '税率情報を設定
                    ZeiInput.JigyobunruiType = VKmnInfo.M_CmmKomonsakiInfo(0).JigyobunruiKbn  '事業分類区分
                    ZeiInput.KazeiType = VKmnInfo.M_CmmKomonsakiInfo(0).KazeiKbn      '課税区分
                    ZeiInput.ShohizeiShoriHoho = VKmnInfo.M_CmmKomonsakiInfo(0).ShohizeiShoriHoho
                    ZeiInput.ShoriKbn = 1 '処理区分　1:再チェック
                    ZeiInput.ShiwakeKazeiCheckLevelKbn = NullReplace.NStr(VBasicDt(0)("ShiwakeKazeiCheckLevelKbn"))
                    ' Any non-zero return counts as an error and is stored as text in ErrKbn. Zero
                    ' means the slip passed.
                    VResult = VShohizeiLogic.IsShiwakeKazeiKbnError(ArgUserContext, ZeiInput)  '入力した課税区分のエラーチェック=1（エラー）

                    If VResult <> 0 Then
                        VRow = VErrDt.NewRow
                        VRow("DenpyoNumber") = NullReplace.NStr(VBodyRow.NDenpyoNumber)
                        VRow("DenpyoDate") = NullReplace.NStr(VBodyRow.NDenpyoDate)
                        VRow("ErrKbn") = CStr(VResult)
                        VErrDt.Rows.Add(VRow)
                    End If

                Next

                ' The table is returned even when no slip failed. Callers must test its row count,
                ' not Nothing, to tell "checked with no errors" from "not checked".
                Return VErrDs

            End If


        Catch ex As Exception
            Throw ex
        Finally
            VKomonDac = Nothing
            VKzKbnData = Nothing
            VKzKbnDac = Nothing
            VKzKbnSetteiData = Nothing
            VKzKbnSetteiDac = Nothing
            VKmnInfo = Nothing
            ZeiritsuDac = Nothing

            VZeiritsuDs = Nothing
            BasicDac = Nothing
            VShDac = Nothing
            VShDs = Nothing
            ZeiInput = Nothing

            VShohizeiLogic = Nothing
            VZaiFwTsukisuCalcLogic = Nothing

        End Try
    End Function

    '***************************************************************************
    ' 機能 : 残高再計算
    '***************************************************************************
    Public Function ZandakaReCalc(ByVal ArgUserContext As UserContextData, _
                                  ByVal ArgSwkStartTsuki As Integer) As DataSet

        ' Recomputes balances through ZaiFw2ZandakaCalcLogic starting from the given journal
        ' month. It always returns Nothing, so the DataSet return type carries no data, and
        ' failures reach the caller only as exceptions.
        Dim VFw2ZandakaCalcLogic As ZaiFw2ZandakaCalcLogic = New ZaiFw2ZandakaCalcLogic()

        Try

            VFw2ZandakaCalcLogic.ZandakaCalc(ArgUserContext, ArgSwkStartTsuki, Nothing, Nothing, 0)
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            VFw2ZandakaCalcLogic = Nothing
        End Try
    End Function

End Class
