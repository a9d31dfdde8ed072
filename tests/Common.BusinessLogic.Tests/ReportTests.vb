Imports System.IO
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.Report
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Report.Engine
Imports Xunit

''' <summary>
''' The two Common reports (Common.Report) written by the Excel engine onto plain forms (no template file:
''' each field becomes a line of its own), as ReportController hands them their data.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' No template file exists in this folder, so the engine writes each field onto a plain form.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "h11-reports")

    ' 28. Parent/child list: 40 lines a page, a child line marked and indented.
    <Fact>
    Public Sub OyakoListFillsFortyLinesAPage()
        Dim count As Integer = 45
        Dim data As New CmmOyakoKmnListData With {.ShoriNendo = "R05",
            .KomonsakiID = Enumerable.Range(1, count).Select(Function(i) i.ToString("00000")).ToArray(),
            .KomonsakiName = Enumerable.Range(1, count).Select(Function(i) "顧問先" & i).ToArray(),
            .ParentChildKbn = Enumerable.Range(1, count).Select(Function(i) If(i = 42, 1, 0)).ToArray(),
            .LineKbn = Enumerable.Range(1, count).Select(Function(i) If(i = count, 1, 0)).ToArray()}
        Dim engine As New EngineExcel With {.TemplateFolder = folder}

        Call New CmmOyakoListEdit().OutputEdit(engine, New OutputInfoItem(Nothing, "CmmOyakoListEdit", 1, ReportSyurui.List, Nothing, data))

        ' The creator still holds the sheet last written, so the named fields read here are those
        ' of page 2.
        Dim xls As ExcelCreator.XlsCreator = engine.xlsCreator
        Assert.Equal("00041", CStr(xls.Cell("**KomonnsakiID_01").Value))
        ' The child line's name is indented by five spaces.
        Assert.Equal("     顧問先42", CStr(xls.Cell("**KomonnsakiName_02").Value))
        Assert.Equal(2.0, CDbl(xls.Cell("**PageNo").Value))
        engine.Save(Path.Combine(Path.GetTempPath(), "h11-oyako.xls"))
    End Sub

    ' 27. User confirmation sheet: header, sign-in and the permitted clients.
    <Fact>
    Public Sub ConfirmationSheetWritesTheUserAndClients()
        ' One client permitted and one subsystem permitted give exactly one row for each list on
        ' the sheet.
        Db.Reset()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Permit("11011")
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Zai', N'財務', 1)", Db.Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Zai')", Db.Office, Db.User)
        ' The data comes through the service gateway, as it would for ReportController, rather
        ' than being built by hand.
        Dim data As CmmConfirmationSheetResultData = New CmmConfirmationSheetOutputBusinessLogicGW().OutputData(Db.Ctx(), Db.User)
        Dim engine As New EngineExcel With {.TemplateFolder = folder}

        Call New CmmConfirmationSheetEdit().OutputEdit(engine, New OutputInfoItem(Nothing, "CmmConfirmationSheetEdit", 1, ReportSyurui.Cmm, Nothing, data))

        Dim xls As ExcelCreator.XlsCreator = engine.xlsCreator
        Assert.Equal("H11事務所", CStr(xls.Cell("**JimushoName").Value))
        Assert.Equal(Db.User, CStr(xls.Cell("**UserID").Value))
        ' On the plain form the subsystem name lands at E48 and the client ID at F53.
        Assert.Equal("財務", CStr(xls.Cell("E48").Value))
        Assert.Equal("11011", CStr(xls.Cell("F53").Value))
        ' Saving comes after the asserts, so a failing check leaves no file behind.
        engine.Save(Path.Combine(Path.GetTempPath(), "h11-confirmation.xls"))
    End Sub

End Class
