' Builds a table of client records for the data-list progress screen from temporary tables fetched
' through InstDBBakResDelGW, and puts such a table onto the sheet. GetPap05TempKmnInfo keeps the
' client rows that match the client IDs and fiscal years held in MyDataHolder. It copies each kept
' row into the table from CreateKomonsakiInfoFileDataTable and adds one numbered column group per
' active subsystem. GetTempDBSubSysNaibuID picks the internal ID whose data really exists, and
' GetTempDBCmmKomonsakiInfo reads a "from～to" calendar string. PrvFuncSetDataListScreen sorts a
' table with FromJigyoNendo and KomonsakiID columns and passes each row to PrvFuncSetDataListSht.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.Library.Constants
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports System.ServiceProcess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "メンバ変数"

#End Region

#Region " 登録メソッド"

#Region "Pap05テンポラリテーブルより必要な公正先情報を読み込む(Sub)"
    ''' <summary>
    ''' Returns one output row per selected client. Each row carries display-formatted dates,
    ''' parent/child data and, for every active subsystem, a group of columns suffixed 1, 2, 3 and
    ''' so on. Logs and rethrows any failure.
    ''' </summary>
    Private Function GetPap05TempKmnInfo() As DataTable

        Dim TempDataKixonDS As DataSet
        Dim ZennenLsKmnDS As DataSet
        Dim TempGetAllTableDS As DataSet
        Dim i As Integer
        Dim j As Integer
        Dim DataKixonDr() As DataRow
        Dim NewestKomonsakiDT As DataTable
        Dim ZennenLstKmnDt As DataTable
        Dim TempKomonsakiInfoNewKomonsakiDr As DataRow
        Dim KomonsakiInfoTable As DataTable
        Dim TempKomonsakiShoriDS As DataSet

        Dim SubSysNendoKbnDr() As DataRow

        Dim ChkBreakFlgObj As String
        Dim k As Integer
        Dim InpWhere As String
        Dim TempNaibuID As String
        Dim SubSystemDataTable() As DataRow
        Dim Ln As Integer

        Try
            ' The table list feeds the existence check, the data list gives the per-subsystem
            ' table names, and the client info is reused below for parent and calendar lookups.
            TempGetAllTableDS = InstDBBakResDelGW.GetDBTableList(UserContext).IsExistDBDS
            TempDataKixonDS = InstDBBakResDelGW.GetTempDataList(UserContext).DataListDS
            ZennenLsKmnDS = InstDBBakResDelGW.GetTempKomonsakiInfo(UserContext).KomonsakiInfoDS

            ' Only the first entry of PrtStrNendo decides the mode. With the latest-year marker,
            ' the rows come from the first table of the DataSet that owns the table returned by
            ' PrvFuncSetNewestKomonsakiNaibuID, not straight from the fetched client info.
            If Trim(MyDataHolder.PrtStrNendo(0)) = "最新年度" Then

                'テンポラリテーブルから公正先情報を取得します。
                NewestKomonsakiDT = InstDBBakResDelGW.GetTempKomonsakiInfo(UserContext).KomonsakiInfoDS.Tables(0)
                ZennenLstKmnDt = PrvFuncSetNewestKomonsakiNaibuID(NewestKomonsakiDT)
                DataKixonDr = ZennenLstKmnDt.DataSet.Tables(0).Select()

            Else
                DataKixonDr = ZennenLsKmnDS.Tables(0).Select()
            End If

            TempKomonsakiShoriDS = InstDBBakResDelGW.GetTempKomonsakiShori(UserContext).KomonsakiShoriDS
            ' The output columns are fixed here, so every column name written below, numbered
            ' subsystem columns included, must exist in this table, or the DataRow indexer throws.
            KomonsakiInfoTable = CreateKomonsakiInfoFileDataTable()

            For i = 0 To DataKixonDr.Length - 1
                Dim TempPap05KomonsakiID As String
                TempPap05KomonsakiID = NStr(DataKixonDr(i)("KomonsakiID"))

                Dim TempKomonsakiInfoFromJigyoNendo As String
                TempKomonsakiInfoFromJigyoNendo = NStr(DataKixonDr(i)("FromJigyoNendo"))
                ' Reformatted to yyyy/MM/dd only so it can be compared with the PrtStrNendo
                ' strings. A blank or non-date value makes CDate throw.
                TempKomonsakiInfoFromJigyoNendo = CDate(TempKomonsakiInfoFromJigyoNendo).ToString("yyyy/MM/dd")
                Dim ChkExtraction As Boolean
                ChkExtraction = False

                ' PrtStrKomonsakiId and PrtStrNendo are read as parallel arrays when a specific
                ' year is chosen. For example, with IDs {"100","200"} and years
                ' {"2020/04/01","2021/04/01"}, client 200 with year 2021/04/01 matches at j=1.
                ' Client 200 with year 2020/04/01 does not, because index 0 pairs that year with
                ' client 100.
                If MyDataHolder.PrtStrKomonsakiId(0) <> "すべて" Then

                    For j = 0 To MyDataHolder.PrtStrKomonsakiId.Length - 1

                        ' This indexes PrtStrNendo(j) for every client index j, so the year array
                        ' must be at least as long as the ID array.
                        Select Case Trim(MyDataHolder.PrtStrNendo(0))

                            Case "すべて", "最新年度"

                                If Trim(TempPap05KomonsakiID) = Trim(MyDataHolder.PrtStrKomonsakiId(j)) Then
                                    ChkExtraction = True
                                    Exit For
                                Else
                                    Continue For
                                End If

                            Case Else

                                If Trim(TempPap05KomonsakiID) = Trim(MyDataHolder.PrtStrKomonsakiId(j)) And _
                                  Trim(TempKomonsakiInfoFromJigyoNendo) = Trim(MyDataHolder.PrtStrNendo(j)) Then
                                    ChkExtraction = True
                                    Exit For
                                Else
                                    Continue For
                                End If

                        End Select

                    Next j

                Else
                    ' With every client selected, an "all" or latest-year marker keeps every row.
                    ' Otherwise a row is kept when its start date equals any listed year.
                    For j = 0 To MyDataHolder.PrtStrNendo.Length - 1

                        Select Case Trim(MyDataHolder.PrtStrNendo(0))
                            Case "すべて", "最新年度"
                                ChkExtraction = True
                                Exit For
                            Case Else
                                If Trim(TempKomonsakiInfoFromJigyoNendo) = Trim(MyDataHolder.PrtStrNendo(j)) Then
                                    ChkExtraction = True
                                    Exit For
                                Else
                                    Continue For
                                End If
                        End Select

                    Next j

                End If

                ' Rows that fail the filter add nothing to the output, and the subsystem lookups
                ' below are skipped for them.
                If ChkExtraction = True Then
                    TempKomonsakiInfoNewKomonsakiDr = KomonsakiInfoTable.NewRow

                    TempKomonsakiInfoNewKomonsakiDr("KomonsakiID") = NStr(DataKixonDr(i)("KomonsakiID"))



                    TempKomonsakiInfoNewKomonsakiDr("KomonsakiName") = NStr(DataKixonDr(i)("KomonsakiName"))
                    '期間(自)
                    TempKomonsakiInfoFromJigyoNendo = NStr(DataKixonDr(i)("FromJigyoNendo"))
                    ' The stored dates switch to the display form yyyy年M月d日. For example,
                    ' 2021/04/01 becomes 2021年4月1日.
                    TempKomonsakiInfoNewKomonsakiDr("FromJigyoNendo") = Format(CDate(TempKomonsakiInfoFromJigyoNendo), "yyyy年M月d日")
                    '期間(至)
                    TempKomonsakiInfoFromJigyoNendo = NStr(DataKixonDr(i)("ToJigyoNendo"))
                    TempKomonsakiInfoNewKomonsakiDr("ToJigyoNendo") = Format(CDate(TempKomonsakiInfoFromJigyoNendo), "yyyy年M月d日")

                    '法人個人区分
                    TempKomonsakiInfoNewKomonsakiDr("HojinKojinKbn") = NInt(DataKixonDr(i)("HojinKojinKbn"))

                    '更新日時
                    TempKomonsakiInfoNewKomonsakiDr("Kosin") = CommonAction.NullChangedate(DataKixonDr(i)("LastUpdateTime"))

                    'キーポイント
                    TempKomonsakiInfoNewKomonsakiDr("KensakuKey") = NStr(DataKixonDr(i)("KensakuKey"))

                    '親子フラグ
                    If DataKixonDr(i)("ParentKbn") = False Then

                        ' The Boolean parent flag is stored as 0 or 1.
                        TempKomonsakiInfoNewKomonsakiDr("ParentKbn") = 0

                    Else

                        TempKomonsakiInfoNewKomonsakiDr("ParentKbn") = 1

                    End If

                    ' Both parent/child values are fetched with GetParentInf from the full client
                    ' info, not from the filtered rows.
                    TempKomonsakiInfoNewKomonsakiDr("ParentChildKomonsakiID") = _
                                    NStr(GetParentInf(ZennenLsKmnDS, DataKixonDr(i), "KomonsakiID"))

                    TempKomonsakiInfoNewKomonsakiDr("ParentChildNendo") = _
                                    NStr(GetParentInf(ZennenLsKmnDS, DataKixonDr(i), "FromJigyoNendo"))

                    '基準カレンダー（自）

                    TempNaibuID = NStr(DataKixonDr(i)("NaibuID"))
                    Dim TempCalendarInfo() As String
                    ' GetTempDBCmmKomonsakiInfo returns "from～to", or just "～" when nothing is
                    ' found. Splitting "～" still gives two empty elements, so index 1 below is
                    ' always present for those results.
                    TempCalendarInfo = Split(GetTempDBCmmKomonsakiInfo(ZennenLsKmnDS, TempNaibuID, "ZENNEN"), "～")
                    If Trim(TempCalendarInfo(0)) <> "" Then

                        TempKomonsakiInfoNewKomonsakiDr("ZennenFromJigyoNendo") = Format(CDate(TempCalendarInfo(0)), "yyyy年M月d日")

                    Else

                        TempKomonsakiInfoNewKomonsakiDr("ZennenFromJigyoNendo") = ""

                    End If

                    If Trim(TempCalendarInfo(1)) <> "" Then
                        TempKomonsakiInfoNewKomonsakiDr("ZennenToJigyoNendo") = Format(CDate(TempCalendarInfo(1)), "yyyy年M月d日")
                    Else
                        TempKomonsakiInfoNewKomonsakiDr("ZennenToJigyoNendo") = ""
                    End If

                    ' k numbers the subsystem column groups from 1 for each client. The third
                    ' active subsystem fills SubSystemID3, SubSystemNaibuID3 and the rest.
                    k = 0
                    InpWhere = "NaibuID = '" & TempNaibuID & "' AND " _
                                         & "SubSystemUseFlg = True "

                    ' Only subsystems flagged as in use for this client's internal ID get a column
                    ' group. The order of the groups follows the order Select returns.
                    SubSysNendoKbnDr = TempKomonsakiShoriDS.Tables(0).Select(InpWhere)

                    For Ln = 0 To SubSysNendoKbnDr.Length - 1

                        k = k + 1

                        Dim TempPap05SubSystemID As String
                        TempPap05SubSystemID = NStr(SubSysNendoKbnDr(Ln)(ConstSubSystemID))

                        TempKomonsakiInfoNewKomonsakiDr(ConstSubSystemID & k) = TempPap05SubSystemID

                        Dim TempPap05SubSysNaibuID As String

                        ' This may return an earlier year's internal ID when this client has no
                        ' restorable data for the subsystem. The calendars and parent info below
                        ' are read for that resolved ID, not for TempNaibuID.
                        TempPap05SubSysNaibuID = GetTempDBSubSysNaibuID(ZennenLsKmnDS, TempDataKixonDS, TempGetAllTableDS, TempNaibuID, TempPap05SubSystemID, NStr(SubSysNendoKbnDr(Ln)("DataVersion")))
                        TempKomonsakiInfoNewKomonsakiDr("SubSystemNaibuID" & k) = TempPap05SubSysNaibuID

                        TempKomonsakiInfoNewKomonsakiDr("SubSystemDataVersion" & k) = NStr(SubSysNendoKbnDr(Ln)("DataVersion"))

                        TempKomonsakiInfoFromJigyoNendo = NStr(SubSysNendoKbnDr(Ln)("FromJigyoNendo"))
                        TempKomonsakiInfoNewKomonsakiDr("SubSystemFromJigyoNendo" & k) = Format(CDate(TempKomonsakiInfoFromJigyoNendo), "yyyy年M月d日")

                        TempKomonsakiInfoFromJigyoNendo = NStr(SubSysNendoKbnDr(Ln)("ToJigyoNendo"))
                        TempKomonsakiInfoNewKomonsakiDr("SubSystemToJigyoNendo" & k) = Format(CDate(TempKomonsakiInfoFromJigyoNendo), "yyyy年M月d日")

                        '基準カレンダー～JIGYO～（自）
                        TempCalendarInfo = Split(GetTempDBCmmKomonsakiInfo(ZennenLsKmnDS, TempPap05SubSysNaibuID, "JIGYO"), "～")

                        ' The JIGYO lookup gives the resolved ID's own period. The ZENNEN lookup
                        ' just after it gives the period of that ID's previous-year record.
                        If Trim(TempCalendarInfo(0)) <> "" Then
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseFromJigyoNendo" & k) = Format(CDate(TempCalendarInfo(0)), "yyyy年M月d日")
                        Else
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseFromJigyoNendo" & k) = ""
                        End If

                        If Trim(TempCalendarInfo(1)) <> "" Then
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseToJigyoNendo" & k) = Format(CDate(TempCalendarInfo(1)), "yyyy年M月d日")
                        Else
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseToJigyoNendo" & k) = ""
                        End If


                        '基準カレンダー～前年～（自）

                        TempCalendarInfo = Split(GetTempDBCmmKomonsakiInfo(ZennenLsKmnDS, TempPap05SubSysNaibuID, "ZENNEN"), "～")

                        If Trim(TempCalendarInfo(0)) <> "" Then

                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseZennenFromJigyoNendo" & k) = Format(CDate(TempCalendarInfo(0)), "yyyy年M月d日")

                        Else

                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseZennenFromJigyoNendo" & k) = ""

                        End If

                        If Trim(TempCalendarInfo(1)) <> "" Then
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseZennenToJigyoNendo" & k) = Format(CDate(TempCalendarInfo(1)), "yyyy年M月d日")
                        Else
                            TempKomonsakiInfoNewKomonsakiDr("SubSystemBaseZennenToJigyoNendo" & k) = ""
                        End If

                        '子システム用顧問先内部ID 前年度/親子前年仮想顧問先区分編集
                        Dim TempZennenParentChildFlg As String
                        TempZennenParentChildFlg = ""
                        ' The resolved ID must exist in the client info; if it does not,
                        ' SubSystemDataTable(0) throws.
                        SubSystemDataTable = ZennenLsKmnDS.Tables(0).Select("NaibuID = '" & TempPap05SubSysNaibuID & "'")

                        If SubSystemDataTable(0)("ParentKbn") = False Then
                            ChkBreakFlgObj = "0"
                        Else
                            ChkBreakFlgObj = "1"
                        End If

                        Dim ShStKomonsakiIDArray() As String
                        Dim ShJIgyoFromArray() As String
                        ' GetParentInf values come back comma-separated, and the two arrays are
                        ' paired by index. The year array must hold at least as many entries as
                        ' the ID array.
                        ShStKomonsakiIDArray = Split(NStr(GetParentInf(ZennenLsKmnDS, SubSystemDataTable(0), "KomonsakiID")), ",")
                        ShJIgyoFromArray = Split(NStr(GetParentInf(ZennenLsKmnDS, SubSystemDataTable(0), "FromJigyoNendo")), ",")
                        For j = 0 To ShStKomonsakiIDArray.Length - 1

                            ' A pair is skipped when either side is blank. For example, flag 1
                            ' with IDs "100,200" and years "2020/04/01,2020/04/01" gives
                            ' "1_100_2020/04/01,1_200_2020/04/01".
                            If Not Trim(ShStKomonsakiIDArray(j)) = "" And Not Trim(ShJIgyoFromArray(j)) = "" Then
                                If Trim(TempZennenParentChildFlg) = "" Then
                                    TempZennenParentChildFlg = ChkBreakFlgObj & "_" & _
                                                          ShStKomonsakiIDArray(j) & "_" & _
                                                          ShJIgyoFromArray(j)
                                Else

                                    TempZennenParentChildFlg = TempZennenParentChildFlg & "," & _
                                                          ChkBreakFlgObj & "_" & _
                                                          ShStKomonsakiIDArray(j) & "_" & _
                                                          ShJIgyoFromArray(j)

                                End If
                            End If
                        Next j

                        TempKomonsakiInfoNewKomonsakiDr("SubSystemParentChildInfo" & k) = TempZennenParentChildFlg

                        SubSystemDataTable = Nothing
                    Next
                    ' The row is added only after every subsystem group is filled. A failure
                    ' partway through adds nothing for this client and ends the whole call.
                    KomonsakiInfoTable.Rows.Add(TempKomonsakiInfoNewKomonsakiDr)
                End If

            Next

            Return KomonsakiInfoTable

        Catch ex As Exception
            ' Logs and then rethrows, so the caller still sees the failure.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex

        End Try

    End Function
#End Region

#Region "子システム用顧問先内部IDを取得する（Function）"
    ''' <summary>
    ''' Resolves which internal ID holds data for a subsystem. It first checks every table of the
    ''' subsystem with TableAttribute 2 for restore rows under ArgKmnNaibuID. If none has rows, it
    ''' recurses down the ZennenNaibuID chain. For example, if A and B have no data and C has none
    ''' and no previous ID, the result is C. If B had data, the result would be B. A is returned
    ''' only when its own info row is missing or has no previous ID. The ZennenNaibuID chain must
    ''' end, because each step recurses once.
    ''' </summary>
    Public Function GetTempDBSubSysNaibuID(ByVal ArgKmnInfDS As DataSet, ByVal ArgDataListDS As DataSet, ByVal ArgGetAllTBDS As DataSet, ByVal ArgKmnNaibuID As String, ByVal ArgSubSysID As String, ByVal ArgSubSysDV As String) As String

        Dim DataListDr() As DataRow
        Dim TempZennenSubSysNaibuID As String
        Dim RestoreDataDr() As DataRow
        Dim KmnInfDr() As DataRow
        Dim NaibuIDArray(0) As String
        Dim i As Integer
        Dim InpWhere As String
        Dim DataExistFlg As Boolean = False
        Dim TempTableName As String
        Dim TempZennenNaibuID As String

        Try
            InpWhere = "SubSystemID = '" & ArgSubSysID & "' AND TableAttribute = 2"
            DataListDr = ArgDataListDS.Tables(0).Select(InpWhere)

            For i = 0 To DataListDr.Length - 1

                TempTableName = NStr(DataListDr(i)("TableName"))

                '年度区分ありの場合はテーブル名にデータバージョンを付加
                If CBool(DataListDr(i)("NendoKbn")) And (Not ArgSubSysDV = "0" Or Trim(ArgSubSysDV) = "") Then
                    ' For year-split tables a non-zero data version is appended. For example,
                    ' "T_X" with version "3" becomes "T_X3", while version "0" keeps "T_X".
                    TempTableName = TempTableName & ArgSubSysDV
                End If

                ' Only tables present in the database list are queried, which avoids a restore
                ' request against a table that does not exist.
                If ArgGetAllTBDS.Tables(0).Select("TABLE_NAME = '" & TempTableName & "'").Length > 0 Then

                    NaibuIDArray(0) = ArgKmnNaibuID
                    RestoreDataDr = Nothing
                    ' CInt needs a numeric version string here.
                    RestoreDataDr = InstDBBakResDelGW.GetTempDBRestoreData(UserContext, TempTableName, NaibuIDArray, CInt(ArgSubSysDV)).RestoreDataDS.Tables(0).Select()

                    ' The first table with any rows for the ID settles it, and the remaining
                    ' tables are not checked.
                    If Not RestoreDataDr Is Nothing AndAlso RestoreDataDr.Length > 0 Then
                        DataExistFlg = True
                        Exit For
                    End If

                End If

            Next

            'データが存在しない場合は前年度の顧問先から取得
            If Not DataExistFlg Then

                KmnInfDr = Nothing
                ' The previous-year link is looked up only within the current user's office.
                InpWhere = "JimushoID = '" & UserContext.JimushoID & "' AND  NaibuID = '" & ArgKmnNaibuID & "'"
                KmnInfDr = ArgKmnInfDS.Tables(0).Select(InpWhere)

                If Not KmnInfDr Is Nothing AndAlso KmnInfDr.Length > 0 Then

                    TempZennenSubSysNaibuID = ""
                    TempZennenNaibuID = NStr(KmnInfDr(0)("ZennenNaibuID"))

                    If Trim(TempZennenNaibuID) <> "" Then

                        ' Each level of recursion reuses the same datasets, subsystem and version,
                        ' and changes only the internal ID.
                        TempZennenSubSysNaibuID = GetTempDBSubSysNaibuID(ArgKmnInfDS, ArgDataListDS, ArgGetAllTBDS, TempZennenNaibuID, ArgSubSysID, ArgSubSysDV)

                        If Trim(TempZennenSubSysNaibuID) <> "" Then
                            Return TempZennenSubSysNaibuID
                        End If

                    End If

                End If

            End If

            ' Reached when data exists for this ID, or when there is no usable previous-year ID to
            ' follow.
            Return ArgKmnNaibuID

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try

    End Function
#End Region

#Region "顧問先の基準カレンダーを取得する（Function）"
    ''' <summary>
    ''' Returns "from～to" built from the raw FromJigyoNendo and ToJigyoNendo values, or "～" when the
    ''' row is missing. Only ZENNEN and JIGYO, after trimming and upper-casing, produce a string.
    ''' Any other value falls out of the Select, and the function returns Nothing.
    ''' </summary>
    Private Function GetTempDBCmmKomonsakiInfo(ByVal ArgKmnInfDS As DataSet, ByVal ArgNaibuID As String, ByVal ArgKbn As String) As String

        Dim TempCalendar As String = ""
        Dim KmnInfDr() As DataRow
        Dim TempZennenNaibuID As String = ""

        Try
            ' The ID goes into the filter without quotes, so it is compared as a plain value. A
            ' blank ArgNaibuID gives an invalid expression.
            KmnInfDr = ArgKmnInfDS.Tables(0).Select("NaibuID = " & ArgNaibuID)

            Select Case Trim(UCase(ArgKbn))

                Case "ZENNEN"

                    If Not KmnInfDr Is Nothing AndAlso KmnInfDr.Length > 0 Then
                        TempZennenNaibuID = CommonAction.NullChangestr(KmnInfDr(0)("ZennenNaibuID"))
                    End If

                    If Trim(TempZennenNaibuID) = "" Then
                        ' A client with no previous-year link gets an empty period rather than an
                        ' error.
                        Return "～"
                    End If

                    ' The previous-year row is found through the current row's ZennenNaibuID. Its
                    ' own period is returned, not the current one.
                    KmnInfDr = ArgKmnInfDS.Tables(0).Select("NaibuID = " & TempZennenNaibuID)

                    If Not KmnInfDr Is Nothing AndAlso KmnInfDr.Length > 0 Then
                        TempCalendar = CommonAction.NullChangestr(KmnInfDr(0)("FromJigyoNendo"))
                        TempCalendar = TempCalendar & "～" & CommonAction.NullChangestr(KmnInfDr(0)("ToJigyoNendo"))
                        Return TempCalendar
                    End If

                    If Trim(TempCalendar) = "" Then
                        Return "～"
                    End If

                ' Only the first matching row is used. Either of its dates may be empty, which
                ' gives strings such as "～2021/03/31".
                Case "JIGYO"

                    If Not KmnInfDr Is Nothing AndAlso KmnInfDr.Length > 0 Then
                        TempCalendar = CommonAction.NullChangestr(KmnInfDr(0)("FromJigyoNendo"))
                        TempCalendar = TempCalendar & "～" & CommonAction.NullChangestr(KmnInfDr(0)("ToJigyoNendo"))
                        Return TempCalendar
                    End If

                    If Trim(TempCalendar) = "" Then
                        Return "～"
                    End If

            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "一覧表へセット（Sub）"
    ''' <summary>
    ''' The Integer result is never assigned, so callers always get 0. An empty list is reported
    ''' through PrvIntErrNum = 2 after an error message is shown.
    ''' </summary>
    Private Function PrvFuncSetDataListScreen(ByVal ArgObjDataTable As DataTable) As Integer

        Dim i As Integer
        Dim DrSelectArray() As DataRow

        Try

            'シートへのセット処理
            shtDataList.Rows.SetAllRowsHeight(21)

            ' The row count is set before the empty check, so an empty table leaves the sheet with
            ' no rows.
            shtDataList.MaxRows = ArgObjDataTable.Rows.Count

            ' Widths are reduced from their current values. Each call narrows columns 1–4 again by
            ' 10, 40, 10 and 10.
            shtDataList.Columns(1).Width = shtDataList.Columns(1).Width - 10
            shtDataList.Columns(2).Width = shtDataList.Columns(2).Width - 40
            shtDataList.Columns(3).Width = shtDataList.Columns(3).Width - 10
            shtDataList.Columns(4).Width = shtDataList.Columns(4).Width - 10
            dgdDataList.ScrollBars = ScrollBars.Both


            shtDataList.Columns(5).Hidden = False

            ' Rows are ordered by start date, newest first, and then by client ID within the same
            ' date. Sheet row i receives the i-th sorted row.
            DrSelectArray = ArgObjDataTable.Select("", "FromJigyoNendo DESC, KomonsakiID ASC")

            If DrSelectArray Is Nothing Then
                ShowErrorMessage("一覧画面に表示する顧問先の情報がありません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvIntErrNum = 2
                Exit Function

            ElseIf DrSelectArray.Length = 0 Then

                ShowErrorMessage("一覧画面に表示する顧問先の情報がありません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvIntErrNum = 2
                Exit Function

            End If

            ' PrvFuncSetDataListSht fills sheet row i from the sorted row.
            For i = 0 To DrSelectArray.Length - 1

                Call PrvFuncSetDataListSht(DrSelectArray(i), i)

            Next

        Catch ex As Exception
            Throw ex
        End Try


    End Function

#End Region


#End Region

End Class
