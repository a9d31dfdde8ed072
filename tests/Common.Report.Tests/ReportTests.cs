// The Common reports (Common.Report) written through the report engine (Framework.Report) and the
// ExcelCreator stand-in: real .xls files, read back with NPOI.
using System;
using System.Data;
using System.IO;
using Jalnorex.Ixvorio.Common.Data;
using Jalnorex.Ixvorio.Common.Report;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Report.Engine;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using Xunit;

/// <summary>
/// xUnit builds a new instance for every test. Each test therefore gets its own empty folder from
/// the constructor, removed by Dispose, and templates and reports never leak between tests.
/// </summary>
public class ReportTests : IDisposable
{
    /// <summary>
    /// The Guid in "N" form (32 hex digits, no hyphens) makes the folder name unique, so tests
    /// running at once do not share files.
    /// </summary>
    private readonly string folder = Path.Combine(Path.GetTempPath(), "CommonReportTests_" + Guid.NewGuid().ToString("N"));

    public ReportTests()
    {
        Directory.CreateDirectory(folder);
    }

    public void Dispose()
    {
        Directory.Delete(folder, true);
    }

    [Fact]
    public void OyakoListTakesFortyClientsAPageAndMarksChildren()
    {
        HSSFWorkbook template = new HSSFWorkbook();
        ISheet layout = template.CreateSheet("List");
        // Cells holding "**"-prefixed names are where the edit writes. Row 0 gets the page number,
        // read back as "2" on the second sheet.
        layout.CreateRow(0).CreateCell(0).SetCellValue("**PageNo");
        // Slot n of a page is sheet row n, with n in two digits (_01 to _40), so a page holds 40
        // clients.
        for (int line = 1; line <= 40; line++)
        {
            IRow row = layout.CreateRow(line);
            row.CreateCell(0).SetCellValue("**ChildMark_" + line.ToString("00"));
            row.CreateCell(1).SetCellValue("**KomonnsakiID_" + line.ToString("00"));
            row.CreateCell(2).SetCellValue("**KomonnsakiName_" + line.ToString("00"));
        }
        Save(template, "CmmOyakoList.xls");
        CmmOyakoKmnListData data = new CmmOyakoKmnListData();
        data.ShoriNendo = "R06";
        data.KomonsakiID = new string[45];
        data.KomonsakiName = new string[45];
        data.ParentChildKbn = new int[45];
        data.LineKbn = new int[45];
        for (int i = 0; i < 45; i++)
        {
            data.KomonsakiID[i] = "K" + i;
            data.KomonsakiName[i] = "Name" + i;
            // Every third client from index 2 is a child (1): 2, 5, 8 and so on. Client 2 lands on
            // sheet row 3, the first child checked below.
            data.ParentChildKbn[i] = i % 3 == 2 ? 1 : 0;
        }

        // 45 clients: a second page (sheet) for the last 5; a child's line shows its mark and an
        // indented name, a parent's mark is hidden.
        IWorkbook book = Write(new CmmOyakoListEdit(), ReportSyurui.List, data);

        Assert.Equal(2, book.NumberOfSheets);
        ISheet first = book.GetSheetAt(0);
        // Client 0 is a parent, so its mark cell is blank.
        Assert.Equal("", Text(first, 1, 0));
        Assert.Equal("  ∟ ", Text(first, 3, 0));
        Assert.Equal("     Name2", Text(first, 3, 2));
        ISheet second = book.GetSheetAt(1);
        Assert.Equal("2", Text(second, 0, 0));
        // 45 minus the 40 on the first page leaves K40 to K44 on rows 1 to 5, and row 6 stays
        // empty.
        Assert.Equal("K40", Text(second, 1, 1));
        Assert.Equal("K44", Text(second, 5, 1));
        Assert.Equal("", Text(second, 6, 1));
    }

    [Fact]
    public void ConfirmationSheetAddsALinePerSubsystemAndClient()
    {
        SaveConfirmationTemplate();
        CmmConfirmationSheetResultData data = NewConfirmationData(3, 2);

        // 3 subsystems: 2 lines are inserted after line 48 (the marks below move down 2), the
        // clients are listed from line 55 and the print area ends at the last client.
        IWorkbook book = Write(new CmmConfirmationSheetEdit(), ReportSyurui.Cmm, data);

        ISheet sheet = book.GetSheetAt(0);
        Assert.Equal("User", Text(sheet, 2, 2));
        // The template's "-" row at index 47 becomes the first subsystem line, so Subsystem2 is on
        // index 49.
        Assert.Equal("Subsystem2", Text(sheet, 49, 4));
        // Tel was on index 59 in the template; the two inserted lines move it to 61.
        Assert.Equal("03-0000-0000", Text(sheet, 61, 3));
        // C1 on index 55 puts C0 on 54; the ID is in column 5 and the name in column 15.
        Assert.Equal("C1", Text(sheet, 55, 5));
        Assert.Equal("Client1", Text(sheet, 55, 15));
        // In A1 form, row 56 is index 55, which is C1's row, so the area stops at the last client.
        Assert.Equal("Sheet!$A$1:$AQ$56", book.GetPrintArea(0));
    }

    [Fact]
    public void ConfirmationSheetOfAUserWithoutSubsystemsListsTheClientsOnTheirOwnLine()
    {
        SaveConfirmationTemplate();

        ISheet sheet = Write(new CmmConfirmationSheetEdit(), ReportSyurui.Cmm, NewConfirmationData(0, 1)).GetSheetAt(0);

        // With no lines inserted, the first client sits on index 52, two rows above its place with
        // three subsystems, and the row above it stays empty.
        Assert.Equal("", Text(sheet, 51, 5));
        Assert.Equal("C0", Text(sheet, 52, 5));
    }

    private void SaveConfirmationTemplate()
    {
        HSSFWorkbook template = new HSSFWorkbook();
        ISheet layout = template.CreateSheet("Sheet");
        layout.CreateRow(2).CreateCell(2).SetCellValue("**UserName");
        layout.CreateRow(47).CreateCell(4).SetCellValue("-");
        layout.CreateRow(59).CreateCell(3).SetCellValue("**Tel");
        Save(template, "CmmUserConfirmation.xls");
    }

    /// <summary>
    /// Runs the edit against a fresh engine that reads templates from this test's folder, then
    /// saves to report.xls. The file is read back with NPOI, so the asserts see the workbook as
    /// written to disk. The report name passed in is the edit's class name.
    /// </summary>
    private IWorkbook Write(EditBase edit, ReportSyurui syurui, object data)
    {
        EngineExcel engine = new EngineExcel();
        engine.TemplateFolder = folder;
        edit.OutputEdit(engine, new OutputInfoItem(null, edit.GetType().Name, 1, syurui, null, data));
        string file = Path.Combine(folder, "report.xls");
        engine.Save(file);
        using (FileStream stream = File.OpenRead(file))
        {
            return new HSSFWorkbook(stream);
        }
    }

    private static CmmConfirmationSheetResultData NewConfirmationData(int subsystems, int clients)
    {
        DataSet subsystemData = new DataSet();
        DataTable subsystemTable = subsystemData.Tables.Add("SubSystemPermission");
        subsystemTable.Columns.Add("SubSystemName");
        for (int i = 0; i < subsystems; i++)
        {
            subsystemTable.Rows.Add("Subsystem" + i);
        }
        DataSet clientData = new DataSet();
        DataTable clientTable = clientData.Tables.Add("KomonsakiPermission");
        clientTable.Columns.Add("KomonsakiID");
        clientTable.Columns.Add("KomonsakiName");
        for (int i = 0; i < clients; i++)
        {
            clientTable.Rows.Add("C" + i, "Client" + i);
        }
        CmmJimushoInfoData office = new CmmJimushoInfoData();
        office.M_CmmJimushoInfo.Rows.Add("1", "Office", "100-0001", "Address1", "Address2", "03-0000-0000");
        CmmConfirmationSheetResultData data = new CmmConfirmationSheetResultData();
        data.SubSystemPermissionData = subsystemData;
        data.KomonsakiPermissionData = clientData;
        data.UserInfoData = new UserSetteiData();
        data.UserInfoData.UserName = "User";
        data.JimushoInfoData = office;
        return data;
    }

    private void Save(IWorkbook template, string name)
    {
        using (FileStream stream = File.Create(Path.Combine(folder, name)))
        {
            template.Write(stream, false);
        }
    }

    /// <summary>
    /// A missing row or cell reads as an empty string. Other cells come back as their displayed
    /// text, so numbers compare as text.
    /// </summary>
    private static string Text(ISheet sheet, int row, int column)
    {
        IRow line = sheet.GetRow(row);
        ICell cell = line == null ? null : line.GetCell(column);
        return cell == null ? "" : new DataFormatter().FormatCellValue(cell);
    }
}
