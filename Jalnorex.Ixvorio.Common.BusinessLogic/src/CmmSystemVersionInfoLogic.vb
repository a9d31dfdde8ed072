' Builds the data for a version-information display: handled-year table values, SQL Server version
' strings, file versions of installed UI assemblies, and licence-dependent option lists. Each
' public method creates its own data-access object, queries with the caller's
' userContext.JimushoID, and returns a DataSet or string. No state is kept between calls.
' GetSystemVersionInfo2 is the central path: it walks the version-control rows and merges each
' with its check-list rows, system-control row, option licence data, INI files and assembly file
' versions into one SystemInfo table, then appends a single Dss row. Private helpers supply the
' history flag, the Dss registration flag and the Zai option test.
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic

''' <summary>
''' Declares no fields of its own, and every method builds the DAC instances it needs, so calls on
''' one instance do not affect each other.
''' </summary>
Public Class CmmSystemVersionInfoLogic
    Inherits Framework.BusinessLogic.BusinessLogicBase
#Region "システム基本情報・共通システム構成情報対象の取扱年度テーブルのテーブルの値を取得する"
    ''' <summary>
    ''' Both parts of the result come from one DAC instance keyed by JimushoID and are passed
    ''' through unchanged.
    ''' </summary>
    Public Function GetSystemVersionInfo(ByVal userContext As UserContextData) As SystemVersionInfoResultData
        Dim ret As New SystemVersionInfoResultData

        Dim dac As New SystemVersionInfoDac

        'システム情報（取扱年度テーブル）を取得
        ret.SystemVersionInfo = dac.GetSystemVersionInfo(userContext.JimushoID)
        ret.CommonVersionInfo = dac.GetCommonVersionInfo(userContext.JimushoID)

        Return ret
    End Function
#End Region
#Region "システム基本情報・SQLのバージョンを取得する"
    ''' <summary>
    ''' userContext is not read here; the version string comes straight from the DAC query.
    ''' </summary>
    Public Function GetSQLVersionInfo(ByVal userContext As UserContextData) As String
        Dim dac As New SystemVersionInfoDac
        'システム情報（SQLバージョン)
        Return dac.GetSQLVersionInfo()
    End Function
#End Region

#Region "クライアント側のSQLServerのバージョンを SELECT @@VERSION の実行結果を返します"
    ''' <summary>
    ''' The isRemote result alone picks the DAC query: remote callers get GetClientSQLVersionInfo2
    ''' and all others get GetClientSQLVersionInfo.
    ''' </summary>
    Public Function GetClientSQLVersionInfo(ByVal userContext As UserContextData) As String
        Dim fac As New FwkAccessControllerLogic
        Dim isOk As Boolean
        isOk = fac.isRemote(userContext)

        'システム情報（SQLバージョン)
        Dim dac As New SystemVersionInfoDac
        If isOk Then
            Return dac.GetClientSQLVersionInfo2()
        Else
            Return dac.GetClientSQLVersionInfo()
        End If
    End Function
#End Region

#Region "雑所得ＤＬＬバージョン情報を取得します"
    ''' <summary>
    ''' Turns each Zai.*.UI.dll in the Application folder under the ePAPFolder registry setting into
    ''' one ZaiAssemblyInfo row with display name, file version and sort number. Rows are added in
    ''' the order Directory.GetFiles returns them and are not sorted; SortNumber is there for the
    ''' caller to order by.
    ''' </summary>
    Public Function GetZaiDllVersionInfo(ByVal userContext As UserContextData) As DataSet
        Dim arr As New ArrayList
        Dim ds As New DataSet
        Dim dt As New DataTable
        dt = New DataTable
        dt.TableName = "ZaiAssemblyInfo"
        dt.Columns.Add("DllName", GetType(String))
        dt.Columns.Add("FileVersion", GetType(String))
        dt.Columns.Add("SortNumber", GetType(Integer))


        ' The folder value is joined directly to "Application", so it must already end with a path
        ' separator. GetFiles returns full paths, and no matching file gives an empty table.
        Dim ePAPFolder As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
        Dim eraValues As String() = System.IO.Directory.GetFiles(ePAPFolder + "Application", "Zai.*.UI.dll")

        arr.AddRange(eraValues)
        For i As Integer = 0 To arr.Count - 1
            'アプリケーションフォルダにある「Zai.」で始まり「.UI.dll」で終わるDLLのファイルバージョンを取得
            Dim TargetAssemblyFileName As String = Replace(arr(i).ToString, ePAPFolder + "Application\", "")

            ' A new DAC and a separate query are created for every file found.
            Dim dac As New SystemVersionInfoDac
            Dim dsAssembly As DataSet = dac.GetZaiAssemblyInfo(userContext.JimushoID, TargetAssemblyFileName)
            Dim drNew = dt.NewRow()
            Dim displayName As String

            ' The row count is taken from Tables(0) but values are read from the ZaiAssemblyName
            ' table, so the DAC must return that table first. With no match, the file name is used
            ' as the display name and the loop index as the sort number, e.g. the third file found
            ' gets SortNumber 2.
            If dsAssembly.Tables(0).Rows.Count > 0 Then
                displayName = dsAssembly.Tables("ZaiAssemblyName").Rows(0)("TargetAssemblyDisplayName").ToString
                drNew("DllName") = NullReplace.NStr(displayName)
                drNew("SortNumber") = NullReplace.NInt(dsAssembly.Tables("ZaiAssemblyName").Rows(0)("SortNumber").ToString)
            Else
                drNew("DllName") = NullReplace.NStr(TargetAssemblyFileName)
                drNew("SortNumber") = i
            End If

            ' Nothing is caught in this method, so an exception from the version lookup reaches
            ' the caller and no DataSet is returned.
            Dim afv As FileVersionInfo = FileVersionInfo.GetVersionInfo(arr(i).ToString)
            drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)

            dt.Rows.Add(drNew)
        Next
        ds.Tables.Add(dt)

        Return ds
    End Function
#End Region
#Region "サブシステム毎のバージョン情報を取得する"
    ''' <summary>
    ''' Returns one SystemInfo table in which ParentKbn 1 marks a parent row and 0 an indented child
    ''' row. SortNumber groups a parent with its children and ChildSortNumber orders them; rows are
    ''' added in processing order, not sorted. GetFileVersion is 1 where a file version was looked
    ''' up and 0 for child rows that only name an assembly. History and DssUmuKbn hold 1/0 flags
    ''' from ExistsHistory and ExistsDss.
    ''' </summary>
    Public Function GetSystemVersionInfo2(ByVal userContext As UserContextData) As DataSet
        Dim childSortNumber As Integer
        Dim verSuffix As String
        Dim dsDssLicence As DataSet
        Dim dssSortNumber As Integer
        Dim dtSystemInfo As DataTable
        Dim ePAPFolder As String
        Dim afv As FileVersionInfo
        Dim targetAssemblyFileName As String
        Dim targetAssemblyPath As String
        Dim systemFolder As String
        Dim dssDac As DssLicenceInfoDac
        Dim drDss As DataRow
        Dim beforeSubSystemID As String
        Dim ret As DataSet
        Dim subSystemID As String
        Dim dsSystemControl As DataSet
        Dim dssIniPath As String
        Dim dsCheckList As DataSet

        ' The version-control, system-control and Dss licence data are read once before the loop;
        ' the check list is read again for every version row.
        Dim dsVersionControl As DataSet = GetVersionControl(userContext)
        dsSystemControl = GetSystemControl(userContext)
        dssDac = New DssLicenceInfoDac
        dsDssLicence = dssDac.GetDssLicenceInfo(userContext.JimushoID, Nothing, Nothing)
        systemFolder = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
        ' The Case Else branch compares each SubSystemID against this value to decide parent or
        ' child. Only that branch updates it.
        beforeSubSystemID = "***"
        verSuffix = ""
        ' Default SortNumber for the final Dss row. It is replaced by the SortNumber of a Cmm
        ' check-list row naming Dss.UI.dll, if one exists.
        dssSortNumber = 18
        childSortNumber = 0
        ret = New DataSet
        dtSystemInfo = New DataTable
        dtSystemInfo = New DataTable
        dtSystemInfo.TableName = "SystemInfo"
        dtSystemInfo.Columns.Add("SortNumber", GetType(Integer))
        dtSystemInfo.Columns.Add("ChildSortNumber", GetType(Integer))
        dtSystemInfo.Columns.Add("ParentKbn", GetType(Integer))
        dtSystemInfo.Columns.Add("SubSystemID", GetType(String))
        dtSystemInfo.Columns.Add("SubSystemName", GetType(String))
        dtSystemInfo.Columns.Add("DisplayVersion", GetType(String))
        dtSystemInfo.Columns.Add("Revision", GetType(String))
        dtSystemInfo.Columns.Add("FileVersion", GetType(String))
        dtSystemInfo.Columns.Add("ToKigen", GetType(DateTime))
        dtSystemInfo.Columns.Add("History", GetType(Integer))
        dtSystemInfo.Columns.Add("TargetAssemblyFileName", GetType(String))
        dtSystemInfo.Columns.Add("GetFileVersion", GetType(Integer))
        dtSystemInfo.Columns.Add("DssUmuKbn", GetType(Integer))

        ' The loop bound comes from the VersionControl table but rows are read from Tables(0), so
        ' that table must come first. Each row is dispatched on its SubSystemID.
        For idx As Integer = 0 To dsVersionControl.Tables("VersionControl").Rows.Count - 1
            Dim drVersion As DataRow = dsVersionControl.Tables(0).Rows(idx)
            Dim drNew As DataRow = dtSystemInfo.NewRow()
            subSystemID = NullReplace.NStr(drVersion("SubSystemID"))
            ' Check-list rows for the current SubSystemID. The first row gives the parent's
            ' assembly file name, with %NENDO% replaced by the row's DataVersion, and in some
            ' branches its SortNumber.
            dsCheckList = GetCommonVersionCheckList(userContext, subSystemID)
            Select Case subSystemID
                Case "Fwk"
                    '基本システム
                    drNew("SortNumber") = NullReplace.NInt(dsCheckList.Tables("CommonVersionCheckList").Rows(0)("SortNumber"))
                    drNew("ChildSortNumber") = 0
                    drNew("ParentKbn") = 1
                    drNew("SubSystemID") = subSystemID
                    drNew("SubSystemName") = "基本システム"
                    drNew("DssUmuKbn") = 0
                    drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                    targetAssemblyPath = PathInfo.GetBLAssemblyPath(True) & "Framework.UI.dll"
                    Try
                        afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                        drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                    Catch ex As Exception
                        Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                        drNew("FileVersion") = ""
                    End Try
                    drNew("TargetAssemblyFileName") = "Framework.UI.dll"
                    drNew("GetFileVersion") = 1
                    If ExistsHistory(userContext, subSystemID) Then
                        drNew("History") = 1
                    Else
                        drNew("History") = 0
                    End If
                    ' A non-empty Ver app setting is appended in parentheses, e.g. DisplayVersion
                    ' "1.0" with Ver "A" gives "1.0(A)". An empty setting leaves "1.0".
                    verSuffix = ConfigUtil.GetAppSettingsProperty("Ver", "")
                    If verSuffix = "" Then
                        verSuffix = ""
                    Else
                        verSuffix = "(" & verSuffix & ")"
                    End If
                    drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion")) & verSuffix
                    dtSystemInfo.Rows.Add(drNew)

                Case "Cmm"
                    '共通システム
                    If dsCheckList.Tables(0).Rows.Count = 0 Then
                        targetAssemblyFileName = ""
                        targetAssemblyPath = ""
                    Else
                        targetAssemblyFileName = Replace(NullReplace.NStr(dsCheckList.Tables("CommonVersionCheckList").Rows(0)("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                        targetAssemblyPath = PathInfo.GetBLAssemblyPath(False) & targetAssemblyFileName
                    End If
                    ' Cmm uses a fixed SortNumber of 10, and its parent shows "-" instead of an
                    ' assembly name.
                    drNew("SortNumber") = 10
                    drNew("ChildSortNumber") = 0
                    drNew("ParentKbn") = 1
                    drNew("SubSystemID") = subSystemID
                    drNew("SubSystemName") = "共通システム"
                    drNew("DssUmuKbn") = 0
                    drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion"))
                    drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                    Try
                        afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                        drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                    Catch ex As Exception
                        Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                        drNew("FileVersion") = ""
                    End Try
                    drNew("TargetAssemblyFileName") = "-"
                    drNew("GetFileVersion") = 1
                    If ExistsHistory(userContext, subSystemID) Then
                        drNew("History") = 1
                    Else
                        drNew("History") = 0
                    End If
                    dtSystemInfo.Rows.Add(drNew)

                    ' The child loop does real work only when there are two or more check-list
                    ' rows; with exactly one it exits at once. It starts at index 0, so the row
                    ' that named the parent assembly is processed as well.
                    For checkIdx As Integer = 0 To dsCheckList.Tables("CommonVersionCheckList").Rows.Count - 1
                        If dsCheckList.Tables("CommonVersionCheckList").Rows.Count = 1 Then
                            Exit For
                        End If
                        Dim drCheck As DataRow = dsCheckList.Tables("CommonVersionCheckList").Rows(checkIdx)
                        drNew = dtSystemInfo.NewRow()
                        ' When OptionLicenceOuterDispKbn is "1", the check-list row becomes its
                        ' own top-level row under its own SortNumber, with SubSystemID holding the
                        ' raw assembly file name. It leaves TargetAssemblyFileName, History and
                        ' DssUmuKbn unset.
                        If NullReplace.NStr(drCheck("OptionLicenceOuterDispKbn")) = "1" Then
                            drNew("SortNumber") = NullReplace.NInt(drCheck("SortNumber"))
                            drNew("ChildSortNumber") = 0
                            drNew("ParentKbn") = 1
                            drNew("SubSystemID") = NullReplace.NStr(drCheck("TargetAssemblyFileName"))
                            drNew("SubSystemName") = NullReplace.NStr(drCheck("TargetAssemblyDisplayName"))
                            drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion"))
                            drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                            ' GetFileVersion is set only after the version is read; if the read
                            ' fails it stays unset.
                            Try
                                targetAssemblyFileName = Replace(NullReplace.NStr(drCheck("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                                targetAssemblyPath = PathInfo.GetBLAssemblyPath(False) & targetAssemblyFileName
                                afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                                drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                                drNew("GetFileVersion") = 1
                            Catch ex As Exception
                                Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                                drNew("FileVersion") = ""
                            End Try
                        Else
                            ' Otherwise the row becomes an indented child of the Cmm group at
                            ' ChildSortNumber = checkIdx + 1 (index 2 gives 3). It has no file
                            ' version and GetFileVersion 0.
                            drNew("SortNumber") = 10
                            drNew("ChildSortNumber") = checkIdx + 1
                            drNew("ParentKbn") = 0
                            drNew("SubSystemID") = subSystemID
                            drNew("SubSystemName") = "    " & NullReplace.NStr(drCheck("TargetAssemblyDisplayName"))
                            drNew("TargetAssemblyFileName") = NullReplace.NStr(drCheck("TargetAssemblyFileName"))
                            drNew("GetFileVersion") = 0
                            drNew("DssUmuKbn") = 0
                        End If
                        ' The Dss sort number is recorded whichever branch built the row and even
                        ' if the row is skipped below. When several rows name Dss.UI.dll, the last
                        ' one wins.
                        If NullReplace.NStr(drCheck("TargetAssemblyFileName")) = "Dss.UI.dll" Then
                            dssSortNumber = NullReplace.NInt(drCheck("SortNumber"))
                        End If
                        Dim isDisplay As Boolean = True
                        ' When OptionLisenceCheckKbn is "1", the row depends on option licence
                        ' data for the fixed ID "Jalnorex00". A missing licence row, or
                        ' IsVersionInfoDisplay false, hides it. When found, ToKigen is copied only
                        ' if OptionLicenceKigenDispKbn is "1".
                        If NullReplace.NStr(drCheck("OptionLisenceCheckKbn")) = "1" Then
                            Dim optionDac As New SystemVersionInfoDac
                            Dim dsOption As DataSet = optionDac.GetOptionLicence("Jalnorex00", NullReplace.NStr(drCheck("SubSystemID")), NullReplace.NStr(drCheck("OptionLicenceID")))
                            If dsOption.Tables(0).Rows.Count > 0 Then
                                Dim drOption As DataRow = dsOption.Tables("OptionLicenceInfo").Rows(0)
                                If Not NullReplace.NBool(drOption("IsVersionInfoDisplay")) Then
                                    isDisplay = False
                                End If
                                If NullReplace.NStr(drCheck("OptionLicenceKigenDispKbn")) = "1" Then
                                    drNew("ToKigen") = NullReplace.NStr(drOption("ToKigen"))
                                End If
                                Dim optionFolder As String = RegUtil.GetSettingString("ePAPFolder", "Systeminfo")
                                ' The INI file name is the check-list assembly name plus ".ini" in
                                ' the Application folder. Its values replace those copied from the
                                ' version row, and any exception blanks both.
                                Dim optionIniPath As String = optionFolder & "Application\" & NullReplace.NStr(drCheck("TargetAssemblyFileName")) & ".ini"
                                Try
                                    drNew("DisplayVersion") = IniFileUtil.GetIni("VersionInfo", "DisplayVersion", "", optionIniPath)
                                    drNew("Revision") = IniFileUtil.GetIni("VersionInfo", "Revision", "", optionIniPath)
                                Catch ex As Exception
                                    Logger.Instance.WriteLine(LogLevel.Error, NullReplace.NStr(drCheck("TargetAssemblyFileName")) & ".iniが存在しないか壊れている可能性があります。[" & optionIniPath & ".ini]" & vbCrLf & ex.ToString())
                                    drNew("DisplayVersion") = ""
                                    drNew("Revision") = ""
                                End Try
                            Else
                                isDisplay = False
                            End If
                        End If
                        ' Dss.UI.dll rows are skipped because Dss gets one dedicated row after the
                        ' loop. Only child rows set TargetAssemblyFileName, so an outer row naming
                        ' Dss.UI.dll is still added.
                        If NullReplace.NStr(drNew("TargetAssemblyFileName")) = "Dss.UI.dll" Or Not isDisplay Then
                            Continue For
                        End If
                        dtSystemInfo.Rows.Add(drNew)
                    Next

                Case "Zai"
                    '財務会計
                    If dsCheckList.Tables("CommonVersionCheckList").Rows.Count = 0 Then
                        targetAssemblyFileName = ""
                        targetAssemblyPath = ""
                    Else
                        targetAssemblyFileName = Replace(NullReplace.NStr(dsCheckList.Tables("CommonVersionCheckList").Rows(0)("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                        targetAssemblyPath = PathInfo.GetBLAssemblyPath(False) & targetAssemblyFileName
                    End If
                    If System.IO.File.Exists(targetAssemblyPath) Then
                        Dim rowsSystem As DataRow() = dsSystemControl.Tables("SystemControl").Select("SubSystemID = '" & subSystemID & "'")
                        If rowsSystem.Length >= 1 Then
                            ' Zai uses a fixed SortNumber of 50. The display name and ToKigen come
                            ' from the matching SystemControl row instead of fixed text.
                            drNew("SortNumber") = 50
                            drNew("ChildSortNumber") = 0
                            drNew("ParentKbn") = 1
                            drNew("SubSystemID") = subSystemID
                            drNew("SubSystemName") = NullReplace.NStr(rowsSystem(0)("SubSystemName"))
                            drNew("DssUmuKbn") = 0
                            drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion"))
                            drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                            Try
                                afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                                drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                            Catch ex As Exception
                                Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                                drNew("FileVersion") = ""
                            End Try
                            drNew("TargetAssemblyFileName") = targetAssemblyFileName
                            drNew("GetFileVersion") = 1
                            drNew("ToKigen") = NullReplace.NStr(rowsSystem(0)("ToKigen"))
                            If ExistsHistory(userContext, NullReplace.NStr(drVersion("SubSystemID"))) Then
                                drNew("History") = 1
                            Else
                                drNew("History") = 0
                            End If
                            ' The Dss check for Zai always passes DataVersion 0, whatever this
                            ' version row's DataVersion is.
                            drNew("DssUmuKbn") = ExistsDss(dsDssLicence, NullReplace.NStr(drNew("SubSystemID")), 0)
                            dtSystemInfo.Rows.Add(drNew)

                            ' Same structure as the Cmm child loop, with children at SortNumber
                            ' 50, but without the Dss.UI.dll skip.
                            For zaiIdx As Integer = 0 To dsCheckList.Tables("CommonVersionCheckList").Rows.Count - 1
                                If dsCheckList.Tables(0).Rows.Count = 1 Then
                                    Exit For
                                End If
                                Dim drCheck As DataRow = dsCheckList.Tables("CommonVersionCheckList").Rows(zaiIdx)
                                drNew = dtSystemInfo.NewRow()
                                If NullReplace.NStr(drCheck("OptionLicenceOuterDispKbn")) = "1" Then
                                    drNew("SortNumber") = NullReplace.NInt(drCheck("SortNumber"))
                                    drNew("ChildSortNumber") = 0
                                    drNew("ParentKbn") = 1
                                    drNew("SubSystemID") = NullReplace.NStr(drCheck("TargetAssemblyFileName"))
                                    drNew("SubSystemName") = NullReplace.NStr(drCheck("TargetAssemblyDisplayName"))
                                    drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion"))
                                    drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                                    Try
                                        targetAssemblyFileName = Replace(NullReplace.NStr(drCheck("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                                        targetAssemblyPath = PathInfo.GetBLAssemblyPath(False) & targetAssemblyFileName
                                        afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                                        drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                                        drNew("GetFileVersion") = 1
                                    Catch ex As Exception
                                        Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                                        drNew("FileVersion") = ""
                                    End Try
                                Else
                                    drNew("SortNumber") = 50
                                    drNew("ChildSortNumber") = zaiIdx + 1
                                    drNew("ParentKbn") = 0
                                    drNew("SubSystemID") = subSystemID
                                    drNew("SubSystemName") = "    " & NullReplace.NStr(drCheck("TargetAssemblyDisplayName"))
                                    drNew("TargetAssemblyFileName") = NullReplace.NStr(drCheck("TargetAssemblyFileName"))
                                    drNew("GetFileVersion") = 0
                                    drNew("DssUmuKbn") = 0
                                End If
                                Dim isDisplay As Boolean = True
                                If NullReplace.NStr(drCheck("OptionLisenceCheckKbn")) = "1" Then
                                    Dim optionDac As New SystemVersionInfoDac
                                    Dim dsOption As DataSet = optionDac.GetOptionLicence("Jalnorex00", NullReplace.NStr(drCheck("SubSystemID")), NullReplace.NStr(drCheck("OptionLicenceID")))
                                    If dsOption.Tables(0).Rows.Count > 0 Then
                                        Dim drOption As DataRow = dsOption.Tables("OptionLicenceInfo").Rows(0)
                                        If Not NullReplace.NBool(drOption("IsVersionInfoDisplay")) Then
                                            isDisplay = False
                                        End If
                                        If NullReplace.NStr(drCheck("OptionLicenceKigenDispKbn")) = "1" Then
                                            drNew("ToKigen") = NullReplace.NStr(drOption("ToKigen"))
                                        End If
                                        Dim optionFolder As String = RegUtil.GetSettingString("ePAPFolder", "Systeminfo")
                                        Dim optionIniPath As String = optionFolder & "Application\" & NullReplace.NStr(drCheck("TargetAssemblyFileName")) & ".ini"
                                        Try
                                            drNew("DisplayVersion") = IniFileUtil.GetIni("VersionInfo", "DisplayVersion", "", optionIniPath)
                                            drNew("Revision") = IniFileUtil.GetIni("VersionInfo", "Revision", "", optionIniPath)
                                        Catch ex As Exception
                                            Logger.Instance.WriteLine(LogLevel.Error, NullReplace.NStr(drCheck("TargetAssemblyFileName")) & ".iniが存在しないか壊れている可能性があります。[" & optionIniPath & ".ini]" & vbCrLf & ex.ToString())
                                            drNew("DisplayVersion") = ""
                                            drNew("Revision") = ""
                                        End Try
                                    Else
                                        isDisplay = False
                                    End If
                                End If
                                ' A row with an OptionID is added only when IsZaiOption returns
                                ' True, even if isDisplay is False. A row without an OptionID is
                                ' added only when isDisplay is True.
                                If Not IsDBNull(drCheck("OptionID")) Then
                                    If IsZaiOption(userContext, NullReplace.NStr(drCheck("OptionID"))) Then
                                        dtSystemInfo.Rows.Add(drNew)
                                    End If
                                Else
                                    If Not isDisplay Then
                                        Continue For
                                    End If
                                    dtSystemInfo.Rows.Add(drNew)
                                End If
                            Next
                        End If
                    End If

                Case Else
                    'その他のサブシステム
                    If dsCheckList.Tables(0).Rows.Count = 0 Then
                        targetAssemblyFileName = ""
                        targetAssemblyPath = ""
                    Else
                        targetAssemblyFileName = Replace(NullReplace.NStr(dsCheckList.Tables(0).Rows(0)("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                        targetAssemblyPath = PathInfo.GetBLAssemblyPath(False) & targetAssemblyFileName
                    End If
                    If System.IO.File.Exists(targetAssemblyPath) OrElse subSystemID = "Kyu" Then
                        Dim rowsSystem As DataRow() = dsSystemControl.Tables(0).Select("SubSystemID = '" & subSystemID & "'")
                        ' A row is added only when both SystemControl and the check list have at
                        ' least one row for this ID; otherwise the version row produces nothing.
                        If rowsSystem.Length >= 1 AndAlso dsCheckList.Tables("CommonVersionCheckList").Rows.Count >= 1 Then
                            drNew("SortNumber") = NullReplace.NInt(dsCheckList.Tables("CommonVersionCheckList").Rows(0)("SortNumber"))
                            drNew("SubSystemID") = subSystemID
                            drNew("DisplayVersion") = NullReplace.NStr(drVersion("DisplayVersion"))
                            drNew("Revision") = NullReplace.NStr(drVersion("Revision"))
                            drNew("DssUmuKbn") = 0
                            ' Grouping depends on one subsystem's rows being consecutive in
                            ' VersionControl. Example: Hts with DataVersion 5, then Hts with 4,
                            ' gives parent "<name>5" at ChildSortNumber 0 and child "    <name>4"
                            ' at 1. A following Kkt row resets the counter to 0.
                            If beforeSubSystemID = subSystemID Then
                                '同一サブシステムの別年度は子行として追加
                                childSortNumber += 1
                                drNew("ChildSortNumber") = childSortNumber
                                drNew("ParentKbn") = 0
                                ' DataVersion 0 shows the bare SystemControl name; any other value
                                ' is appended to it, as in "<name>5".
                                If NullReplace.NInt(drVersion("DataVersion")) = 0 Then
                                    drNew("SubSystemName") = "    " & NullReplace.NStr(rowsSystem(0)("SubSystemName"))
                                Else
                                    drNew("SubSystemName") = "    " & NullReplace.NStr(rowsSystem(0)("SubSystemName")) & NullReplace.NStr(drVersion("DataVersion"))
                                End If
                                ' Child rows get no FileVersion, ToKigen or History. Their
                                ' TargetAssemblyFileName is the check-list name with this row's
                                ' DataVersion substituted.
                                drNew("GetFileVersion") = 0
                                drNew("TargetAssemblyFileName") = Replace(NullReplace.NStr(dsCheckList.Tables("CommonVersionCheckList").Rows(0)("TargetAssemblyFileName")), "%NENDO%", NullReplace.NStr(drVersion("DataVersion")))
                            Else
                                childSortNumber = 0
                                drNew("ChildSortNumber") = childSortNumber
                                drNew("ParentKbn") = 1
                                If NullReplace.NInt(drVersion("DataVersion")) = 0 Then
                                    drNew("SubSystemName") = NullReplace.NStr(rowsSystem(0)("SubSystemName"))
                                Else
                                    drNew("SubSystemName") = NullReplace.NStr(rowsSystem(0)("SubSystemName")) & NullReplace.NStr(drVersion("DataVersion"))
                                End If
                                Try
                                    afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
                                    drNew("FileVersion") = NullReplace.NStr(afv.FileVersion)
                                Catch ex As Exception
                                    Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]")
                                    drNew("FileVersion") = ""
                                End Try
                                drNew("TargetAssemblyFileName") = targetAssemblyFileName
                                drNew("GetFileVersion") = 1
                                ' Only a parent row updates beforeSubSystemID, so every later
                                ' consecutive row with the same ID becomes a child of it.
                                beforeSubSystemID = NullReplace.NStr(drVersion("SubSystemID"))
                                drNew("ToKigen") = NullReplace.NStr(rowsSystem(0)("ToKigen"))
                                If ExistsHistory(userContext, NullReplace.NStr(drVersion("SubSystemID"))) Then
                                    drNew("History") = 1
                                Else
                                    drNew("History") = 0
                                End If
                            End If
                            ' Shz always shows the bare SystemControl name, replacing the indent
                            ' and DataVersion suffix, including on child rows.
                            If NullReplace.NStr(drVersion("SubSystemID")) = "Shz" Then
                                drNew("SubSystemName") = NullReplace.NStr(rowsSystem(0)("SubSystemName"))
                            End If
                            Dim dataVersion As Integer = NullReplace.NInt(drVersion("DataVersion"))
                            ' The row's DataVersion is passed so the Dss check matches that
                            ' version, except for Shz, which ExistsDss matches on package alone.
                            drNew("DssUmuKbn") = ExistsDss(dsDssLicence, NullReplace.NStr(drNew("SubSystemID")), dataVersion)
                            dtSystemInfo.Rows.Add(drNew)
                        End If
                    End If
            End Select
        Next

        '電子申告システム
        drDss = dtSystemInfo.NewRow()
        ' The Dss row is built after the loop from fixed values plus INI and file lookups, so it
        ' appears exactly once. Its SortNumber is dssSortNumber: 18 unless a Cmm check-list row
        ' supplied one.
        drDss = dtSystemInfo.NewRow()
        drDss("SortNumber") = dssSortNumber
        drDss("ChildSortNumber") = 0
        drDss("ParentKbn") = 1
        drDss("SubSystemID") = "Dss"
        drDss("SubSystemName") = "電子申告システム"
        drDss("DssUmuKbn") = 0
        drDss("TargetAssemblyFileName") = "Dss.UI.dll"
        drDss("History") = 0
        drDss("GetFileVersion") = 1
        ePAPFolder = RegUtil.GetSettingString("ePAPFolder", "Systeminfo")
        ' DisplayVersion and Revision come from Dss\VersionInfo.ini and FileVersion from
        ' Application\Dss.UI.dll, both under ePAPFolder. Each failure is logged with the exception
        ' and blanks only its own values.
        dssIniPath = ePAPFolder & "Dss\VersionInfo.ini"
        Try
            drDss("DisplayVersion") = IniFileUtil.GetIni("VersionInfo", "DisplayVersion", "", dssIniPath)
            drDss("Revision") = IniFileUtil.GetIni("VersionInfo", "Revision", "", dssIniPath)
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, "VersionInfo.iniが存在しないか壊れている可能性があります。[" & dssIniPath & "]" & vbCrLf & ex.ToString())
            drDss("DisplayVersion") = ""
            drDss("Revision") = ""
        End Try
        targetAssemblyPath = ePAPFolder & "Application\Dss.UI.dll"
        Try
            afv = FileVersionInfo.GetVersionInfo(targetAssemblyPath)
            drDss("FileVersion") = NullReplace.NStr(afv.FileVersion)
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, "アセンブリが存在しないか壊れている可能性があります。[" & targetAssemblyPath & "]" & vbCrLf & ex.ToString())
            drDss("FileVersion") = ""
        End Try
        dtSystemInfo.Rows.Add(drDss)
        ' The table is attached only after every row is added, and the DataSet returned holds only
        ' this table.
        ret.Tables.Add(dtSystemInfo)
        Return ret
    End Function
#End Region
#Region "サブシステムの最大ソート番号を取得する"
    ''' <summary>
    ''' Returns the DAC's maximum SortNumber for the subsystem plus 1, e.g. 30 when the maximum is
    ''' 29. The initial 29 is always overwritten.
    ''' </summary>
    Private Function GetMaxSortNumber(ByVal SubSystemID As String) As Integer
        Dim dac As SystemVersionInfoDac
        Dim val As Integer = 29
        dac = New SystemVersionInfoDac()
        val = dac.GetMaxSortNumber("Jalnorex00", SubSystemID) + 1
        Return val
    End Function
#End Region
#Region "DSS利用登録状況を取得する"
    ''' <summary>
    ''' Maps SubSystemID to a licence PackageID and returns 1 if DssLicenceds.Tables(0) has a
    ''' matching row, otherwise 0. Any ID outside the mapping returns 0 without a lookup.
    ''' </summary>
    Private Function ExistsDss(ByVal DssLicenceds As DataSet, ByVal SubSystemID As String, ByVal DataVersion As Integer) As Integer
        Dim strPackageId As String
        Select Case SubSystemID
            Case "Hts"
                strPackageId = "Hojin"
            Case "Kkt"
                strPackageId = "Kojin"
            Case "Nen"
                strPackageId = "Nencho"
            Case "Zai"
                strPackageId = "Zaimu"
            Case "Nky"
                strPackageId = "Nkyuyo"
            Case "Shz"
                strPackageId = SubSystemID
            Case "Szk"
                strPackageId = "Sozoku"
            Case Else
                Return 0
        End Select
        Dim RowsDss() As DataRow
        ' Shz is matched on PackageID alone. Every other package also needs an equal DataVersion,
        ' e.g. Kkt with 5 filters "PackageID = 'Kojin' AND DataVersion = 5".
        If strPackageId = "Shz" Then
            RowsDss = DssLicenceds.Tables(0).Select("PackageID = '" + strPackageId + "'")
        Else
            RowsDss = DssLicenceds.Tables(0).Select("PackageID = '" + strPackageId + "' AND DataVersion = " & DataVersion)
        End If

        If RowsDss.Length > 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region
#Region "更新履歴の有無の値を取得する"
    ''' <summary>
    ''' Returns True when the first table of the update history from
    ''' FwkModuleDownLoadLogic.GetUpdateHistory has at least one row. Callers store the result as 1
    ''' or 0 in History.
    ''' </summary>
    Private Function ExistsHistory(ByVal usercontext As UserContextData, ByVal SubSystemID As String) As Boolean
        Dim logic As New FwkModuleDownLoadLogic
        Dim ds As DataSet
        ds = logic.GetUpdateHistory(usercontext, SubSystemID)
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "更新履歴テーブルから特定サブシステム(生年度)の更新全履歴を取得する"
    ''' <summary>
    ''' Keyed by JimushoID. Its VersionControl table drives the main loop of GetSystemVersionInfo2.
    ''' </summary>
    Public Function GetVersionControl(ByVal userContext As UserContextData) As System.Data.DataSet
        Dim dac As New SystemVersionInfoDac
        Return dac.GetVersionControl(userContext.JimushoID)
    End Function
#End Region
#Region "システムコントロール情報対象の取扱年度テーブルからの値を取得する"
    ''' <summary>
    ''' Supplies the subsystem names and ToKigen values that GetSystemVersionInfo2 selects by
    ''' SubSystemID.
    ''' </summary>
    Public Function GetSystemControl(ByVal userContext As UserContextData) As System.Data.DataSet
        Dim dac As New SystemVersionInfoDac
        Return dac.GetSystemControl(userContext.JimushoID)
    End Function
#End Region

#Region "共通バージョンチェックリストテーブルからの値を取得する"
    ''' <summary>
    ''' Rows for one subsystem. Their order decides which row supplies a parent's assembly name and
    ''' SortNumber in GetSystemVersionInfo2.
    ''' </summary>
    Public Function GetCommonVersionCheckList(ByVal userContext As UserContextData, ByVal SubSystemID As String) As System.Data.DataSet
        Dim dac As New SystemVersionInfoDac
        Return dac.GetCommonVersionCheckList(userContext.JimushoID, SubSystemID)
    End Function
#End Region

#Region "雑所得オプションが存在するか判断する"
    ''' <summary>
    ''' Used only for Zai child rows that carry an OptionID, where its result alone decides whether
    ''' the row is added.
    ''' </summary>
    Private Function IsZaiOption(ByVal userContext As UserContextData, ByVal OptiionID As String) As Boolean
        Dim dac As New SystemVersionInfoDac
        Return dac.IsZaiOption(userContext.JimushoID, OptiionID)
    End Function
#End Region

#Region "機能強化履歴を取得する"
    ''' <summary>
    ''' Fills KinoKyokaLicenseInfoData with up to three fixed Zai entries, then one row per
    ''' OptionLicenceInfo row. Each Zai entry is added when GetZaiOptionLicenseInfo for Option2,
    ''' Option3 or Option4 reports HasOptionLicense equal to exactly 1. Zai entries use
    ''' SubSystemSortNumber 50 and SortNumber 2 to 4. Rows are not sorted here.
    ''' </summary>
    Public Function GetKinoKyokaLicenseInfo(ByVal userContext As UserContextData) As DataSet
        Dim ret As New DataSet
        ret.Tables.Add("KinoKyokaLicenseInfoData")
        ret.Tables("KinoKyokaLicenseInfoData").Columns.Add("SubsystemName", GetType(String))
        ret.Tables("KinoKyokaLicenseInfoData").Columns.Add("LicenseName", GetType(String))
        ret.Tables("KinoKyokaLicenseInfoData").Columns.Add("SubSystemSortNumber", GetType(Integer))
        ret.Tables("KinoKyokaLicenseInfoData").Columns.Add("SortNumber", GetType(Integer))
        ' 機能強化
        Dim fcontroler As New FwkAccessControllerLogic
        Dim HasOptionLicence As Integer = fcontroler.GetZaiOptionLicenseInfo(userContext, "Option2").HasOptionLicense
        If HasOptionLicence.Equals(1) Then
            AddKinoKyokaLicenseData(ret, "財務会計", "平成24年機能強化版", 50, 2)   '財務会計[２] 平成24年機能強化版
        End If

        ' 財務オプション3
        HasOptionLicence = fcontroler.GetZaiOptionLicenseInfo(userContext, "Option3").HasOptionLicense
        If HasOptionLicence.Equals(1) Then
            AddKinoKyokaLicenseData(ret, "財務会計", "消費税率８％改正対応版", 50, 3)   '財務会計[３] 消費税率８％改正対応版
        End If

        ' 財務オプション4
        HasOptionLicence = fcontroler.GetZaiOptionLicenseInfo(userContext, "Option4").HasOptionLicense
        If HasOptionLicence.Equals(1) Then
            AddKinoKyokaLicenseData(ret, "財務会計", "ＭＡＰ経営シミュレーション３データ出力", 50, 4)   '財務会計[４] ＭＡＰ経営シミュレーション３データ出力
        End If

        '財務以外の機能強化バージョン(オプション) (サブシステム)
        Dim SystemVersionInfoDac As New SystemVersionInfoDac
        ' Entries from the option licence data follow the Zai entries, with names and sort numbers
        ' copied through NStr and NInt.
        Dim OptionLicenceInfoIsOptionLiscenceInfoDisplay As DataSet = Me.GetOptionLicenceIsOptionLiscenceInfoDisplay(True)
        For Each OptionLicence As DataRow In OptionLicenceInfoIsOptionLiscenceInfoDisplay.Tables("OptionLicenceInfo").Rows
            AddKinoKyokaLicenseData(ret, _
            NullReplace.NStr(OptionLicence("SubSystemName")), _
            NullReplace.NStr(OptionLicence("OptionLicenceName")), _
            NullReplace.NInt(OptionLicence("SubSystemSortNumber")), _
            NullReplace.NInt(OptionLicence("SortNumber")))
        Next
        Return ret
    End Function
    ''' <summary>
    ''' オプション一覧情報をData.OptionLicenceInfoIsOptionLiscenceInfoDisplayから取得する
    ''' </summary>
    ''' <param name="IsOptionLiscenceInfoDisplay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOptionLicenceIsOptionLiscenceInfoDisplay(ByVal IsOptionLiscenceInfoDisplay As Boolean) As DataSet
        ' Queries with the fixed ID "Jalnorex00" and a True flag. The caller expects the result to
        ' contain an OptionLicenceInfo table.
        Dim systemVersionInfoDac As New SystemVersionInfoDac
        Dim optionLicenceInfoIsOptionLiscenceInfoDisplay As DataSet = systemVersionInfoDac.GetOptionLicenceIsOptionLiscenceInfoDisplay("Jalnorex00", True)
        Return optionLicenceInfoIsOptionLiscenceInfoDisplay
    End Function
    ''' <summary>
    ''' Appends one row, so KinoKyokaLicenseInfoData must already exist with the four columns
    ''' GetKinoKyokaLicenseInfo creates.
    ''' </summary>
    Private Sub AddKinoKyokaLicenseData(ByVal ret As DataSet, ByVal Subsystem As String, ByVal name As String, ByVal SubSystemSortNumber As Integer, ByVal SortNumber As Integer)
        Dim drNew = ret.Tables("KinoKyokaLicenseInfoData").NewRow()
        drNew("SubsystemName") = Subsystem
        drNew("LicenseName") = name
        drNew("SubSystemSortNumber") = SubSystemSortNumber
        drNew("SortNumber") = SortNumber
        ret.Tables("KinoKyokaLicenseInfoData").Rows.Add(drNew)
    End Sub
#End Region


End Class
