Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

Namespace BusinessLogic

    ''' <summary>Licence and mode checks; licences are what the database holds.</summary>
    Partial Public Class FwkAccessControllerLogic
        Inherits BusinessLogicBase

        ''' <summary>A finance option: HasOptionLicense is 1 when the office's M_ZaiSystemInfo column is set, else 0.</summary>
        Public Class ZaiOptionLicenseInfo
            Public Property HasOptionLicense As Integer
        End Class

        Public Function GetZaiOptionLicenseInfo(ByVal user As UserContextData, ByVal optionID As String) As ZaiOptionLicenseInfo
            Dim v As Object = New OfficeSettingDac().GetOfficeColumn("M_ZaiSystemInfo", optionID, user.JimushoID)
            Return New ZaiOptionLicenseInfo With {.HasOptionLicense = If(v Is Nothing OrElse IsDBNull(v) OrElse Not CBool(v), 0, 1)}
        End Function

        ''' <summary>Valid while the option licence row's end date is today or later, a licence error once it has passed, not used without a row.</summary>
        Public Function HasOptionLicence(ByVal user As UserContextData, ByVal subSystemID As String, ByVal optionFuncID As String) As OptionLicenceData
            Dim result As New OptionLicenceData With {.LicenceState = FwkConst.OptionLicenceKbn.Not_Used}
            Dim toKigen As Object = New OfficeSettingDac().GetOptionLicenceToKigen(user.JimushoID, subSystemID, optionFuncID)
            If toKigen Is Nothing OrElse IsDBNull(toKigen) Then Return result
            result.ToKigen = CDate(toKigen)
            result.LicenceState = If(result.ToKigen.Date >= Date.Today, FwkConst.OptionLicenceKbn.Valid_Licence, FwkConst.OptionLicenceKbn.Misalemnt_Licence)
            Return result
        End Function

        ''' <summary>The cloud edition: the setting SystemInfo\CloudKbn is "1", as the UI's AccessController reads it.</summary>
        Public Function isCloud(ByVal user As UserContextData) As Boolean
            Return RegUtil.GetSettingString("CloudKbn", "SystemInfo") = "1"
        End Function

        ''' <summary>Whether the program runs in a remote desktop session.</summary>
        Public Function isRemote(ByVal user As UserContextData) As Boolean
            Return SystemInformation.TerminalServerSession
        End Function

    End Class

    ''' <summary>The tables of each subsystem as M_FwkDataList lists them.</summary>
    Partial Public Class DataListLogic
        Inherits BusinessLogicBase

        ''' <summary>Names of the subsystem's tables of the attribute; a NendoKbn table's name carries the data version.</summary>
        Public Function GetDataList(ByVal user As UserContextData, ByVal subSystemID As String, ByVal dataVersion As Integer, ByVal tableAttribute As String) As String()
            Return GetDataListUsingTransfer(Nothing, Nothing, user, subSystemID, dataVersion, tableAttribute)
        End Function

        Public Function GetDataListUsingTransfer(ByVal con As SqlConnection, ByVal trans As SqlTransaction, ByVal user As UserContextData, ByVal subSystemID As String, ByVal dataVersion As Integer, ByVal tableAttribute As String) As String()
            Return Names(New DataListDac().GetDataList(subSystemID, con, trans), tableAttribute, Nothing, dataVersion)
        End Function

        ''' <summary>The tables of the attribute whose Option3 is the given kind ("0": ordinary client tables).</summary>
        Public Function GetNaibuIDPKCheckDataList(ByVal user As UserContextData, ByVal subSystemID As String, ByVal dataVersion As Integer, ByVal tableAttribute As String, ByVal option3 As String) As String()
            Return Names(New DataListDac().GetDataList(subSystemID, Nothing, Nothing), tableAttribute, option3, dataVersion)
        End Function

        ''' <summary>The My Number tables (M_*Number*Info) of the attribute, of every subsystem.</summary>
        Public Function GetMyNumberDataList(ByVal user As UserContextData, ByVal tableAttribute As String) As String()
            Dim all As String() = Names(New DataListDac().GetDataList(Nothing, Nothing, Nothing), tableAttribute, Nothing, 0)
            Return Array.FindAll(all, Function(n) n Like "M_*Number*Info")
        End Function

        Private Shared Function Names(ByVal data As DataListResultData, ByVal tableAttribute As String, ByVal option3 As String, ByVal dataVersion As Integer) As String()
            Dim list As New List(Of String)
            For Each d As DataListResultData.DataListData In data.DataListDatas
                If d.TableAttribute.Trim() <> tableAttribute Then Continue For
                If option3 IsNot Nothing AndAlso d.Option3.Trim() <> option3 Then Continue For
                Dim name As String = If(d.NendoKbn = 1, d.TableName & dataVersion.ToString(), d.TableName)
                If Not list.Contains(name) Then list.Add(name)
            Next
            Return list.ToArray()
        End Function

    End Class

    ''' <summary>The data versions of a subsystem (T_FwkVersionControl).</summary>
    Partial Public Class FwkVersionControlLogic
        Inherits BusinessLogicBase

        ''' <summary>The subsystem's versions, newest first; MaxVersionData is the newest.</summary>
        Public Function GetSubSystemVersionHistory(ByVal user As UserContextData, ByVal subSystemID As String) As VersionControlDataCollection
            Dim result As New VersionControlDataCollection
            For Each r As DataRow In New VersionControlDac().GetVersionList(user.JimushoID, subSystemID).Tables(0).Rows
                result.Add(New VersionControlData With {.SubSystemID = CStr(r("SubSystemID")).Trim(), .Revision = If(IsDBNull(r("Revision")), "", CStr(r("Revision")))})
            Next
            If result.Count > 0 Then result.MaxVersionData = result(0)
            Return result
        End Function

    End Class

    ''' <summary>The update history of a subsystem: its versions as T_FwkVersionControl records them.</summary>
    Partial Public Class FwkModuleDownLoadLogic
        Inherits BusinessLogicBase

        ''' <summary>Table UpdateHistory: UpdateDate (when the version was recorded), DisplayVersion, Revision, DocumentPath (empty: no documents ship).</summary>
        Public Function GetUpdateHistory(ByVal user As UserContextData, ByVal subSystemID As String) As DataSet
            Dim ds As DataSet = New VersionControlDac().GetVersionList(user.JimushoID, subSystemID)
            Dim result As New DataSet
            Dim t As DataTable = result.Tables.Add("UpdateHistory")
            t.Columns.Add("UpdateDate", GetType(Date))
            t.Columns.Add("DisplayVersion", GetType(String))
            t.Columns.Add("Revision", GetType(String))
            t.Columns.Add("DocumentPath", GetType(String))
            For Each r As DataRow In ds.Tables(0).Rows
                t.Rows.Add(r("LastUpdateTime"), r("DisplayVersion"), r("Revision"), "")
            Next
            Return result
        End Function

    End Class

    ''' <summary>The office's folders (columns of M_CmmJimushoInfo, e.g. ExportFolderPath).</summary>
    Partial Public Class FwkFolderSettingLogic
        Inherits BusinessLogicBase

        Public Function GetFolderPath(ByVal user As UserContextData, ByVal folderKey As String) As String
            Dim v As Object = New OfficeSettingDac().GetOfficeColumn("M_CmmJimushoInfo", folderKey, user.JimushoID)
            Return If(v Is Nothing OrElse IsDBNull(v), "", CStr(v))
        End Function

    End Class

End Namespace
