Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' Filing forms (frmCmmTodokedeRenkei, office TestH25): creating a form file of the provider's form
''' T01010001 fills the template that ships in [ePAPFolder]Application2\Cmm\ with the client's data.
''' </summary>
Public Class TodokedeTests

    Private Const Office As String = "TestH25"

    <Fact>
    Public Sub CreatingAFormFileFillsTheTemplate()
        Exec("DELETE FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmTodokedeFormTaginfo WHERE TodokedeFormID = 'T01010001'")
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName) VALUES (@p0, N'H25事務所')", Office)
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, FromJigyoNendo, ToJigyoNendo, ParentKbn) " &
             "VALUES (@p0, 2501, '25001', N'届出法人', 0, '2026-04-01', '2027-03-31', 1)", Office)
        Exec("INSERT INTO M_CmmTodokedeFormTaginfo (TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute) VALUES ('T01010001', N'法人名', 'M_CmmKomonsakiInfo', 'KomonsakiName', 1)")
        Dim form As XElement = CreateFormFile()
        Assert.Equal("届出法人", form.Element("OFFICE_NM").Value)
        Assert.Equal("届出法人", form.Element("kyotutag").Element("法人名").Value)
    End Sub

    ' A postcode and a phone number stored without hyphens go whole into their first parts, in the
    ' fixed fields and in a tag field alike; the parts after them stay empty.
    <Fact>
    Public Sub APostcodeAndPhoneWithoutHyphensStillGiveTheFormFile()
        Exec("DELETE FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmTodokedeFormTaginfo WHERE TodokedeFormID = 'T01010001'")
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName) VALUES (@p0, N'H25事務所')", Office)
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, FromJigyoNendo, ToJigyoNendo, ParentKbn, ZipCode, Tel1) " &
             "VALUES (@p0, 2501, '25001', N'届出法人', 0, '2026-04-01', '2027-03-31', 1, '1234567', '0312345678')", Office)
        Exec("INSERT INTO M_CmmTodokedeFormTaginfo (TodokedeFormID, TodokedeFormTagName, ePAPMasterName, ePAPFieldName, ePAPFieldAttribute, ePAPFieldAttribute2) VALUES ('T01010001', N'電話3', 'M_CmmKomonsakiInfo', 'Tel1', 4, 'T3')")
        Dim form As XElement = CreateFormFile()
        Assert.Equal({"1234567", "", "0312345678", "", ""},
                     {"OFFICE_YUUBIN1", "OFFICE_YUUBIN2", "OFFICE_TEL1", "OFFICE_TEL2", "OFFICE_TEL3"}.Select(Function(name) form.Element(name).Value).ToArray())
        Assert.Equal("", form.Element("kyotutag").Element("電話3").Value)
    End Sub

    ' An export folder setting that names a file leaves the client's form folder unmade: 作成済みの
    ' 帳表を呼び出す then shows an empty library tree.
    <Fact>
    Public Sub TheLibraryOpensEmptyWhenTheFormFolderCannotBeMade()
        Dim export As String = Path.Combine(Path.GetTempPath(), "TestH25-export-file")
        File.WriteAllText(export, "")
        Exec("DELETE FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, JimushoName, ExportFolderPath) VALUES (@p0, N'H25事務所', @p1)", Office, export)
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, HojinKojinKbn, FromJigyoNendo, ToJigyoNendo, ParentKbn) " &
             "VALUES (@p0, 2501, '25001', N'届出法人', 0, '2026-04-01', '2027-03-31', 1)", Office)
        Dim ctx As UserContextData = AdminContext(Office)
        ctx.Komonsaki.KomonsakiID = "25001"
        ctx.Komonsaki.NaibuID = 2501
        Using opener As New FormBase With {.UserContext = ctx}, timer As Timer = AnswerYes(New List(Of String), DialogResult.No)
            opener.Show()
            FormController.Instance.Open("frmCmmTodokedeRenkei", opener, Nothing)
            Dim frm As Form = FormController.Instance.OpenForms.Single(Function(f) f.Name = "frmCmmTodokedeRenkei")
            DirectCast(Find(frm, "EditorRadioButton"), RadioButton).Checked = True
            Assert.Equal(0, DirectCast(Find(frm, "CategoryTree"), Infragistics.Win.UltraWinTree.UltraTree).Nodes.Count)
            frm.Close()
        End Using
    End Sub

    ' Creates the form file of T01010001 for client 25001 as the screen does, and reads it back.
    Private Shared Function CreateFormFile() As XElement
        ' The screen's Load makes the folder; the form file goes there.
        Dim created As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "Temp", "Create.xfd")
        Directory.CreateDirectory(Path.GetDirectoryName(created))
        File.Delete(created)
        Dim ctx As New UserContextData With {.JimushoID = Office, .SubSystemID = "Cmm"}
        ctx.Komonsaki.KomonsakiID = "25001"
        ctx.Komonsaki.NaibuID = 2501

        ' [ePAPFolder] as start.sh fills it: the shipped Application2 folder of Common.UI.
        Dim root As String = PathInfo.GetProgramFolder()
        Do Until Directory.Exists(Path.Combine(root, "Jalnorex.Ixvorio.Common.UI", "Application2"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim old As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
        RegUtil.SaveSettingString("ePAPFolder", Path.Combine(root, "Jalnorex.Ixvorio.Common.UI"), "SystemInfo")
        Try
            Using frm As New frmCmmTodokedeRenkei With {.UserContext = ctx}
                GetType(frmCmmTodokedeRenkei).GetMethod("SendForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {"T01010001"})
            End Using
        Finally
            RegUtil.SaveSettingString("ePAPFolder", old, "SystemInfo")
        End Try

        Return XDocument.Load(created).Root
    End Function

End Class
