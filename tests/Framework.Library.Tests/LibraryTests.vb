Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Library
Imports Xunit

Public Class StringsTests

    <Fact>
    Public Sub MidB_CutsByShiftJisBytes()
        ' 顧 and 問 take two bytes each in Shift_JIS, A one.
        Assert.Equal("問A", Strings.MidB("顧問A", 3, 3))
        ' The characters b, t and n fill bytes 1 to 3, so the cut starts at byte 4. A length of 0
        ' returns everything to the end: "Home".
        Assert.Equal("Home", Strings.MidB("btnHome", 4, 0))
    End Sub

    <Fact>
    Public Sub MidB2_NeverKeepsHalfACharacter()
        ' In "顧問先", a length of 5 bytes covers both bytes of 顧 and 問 and only the first byte of 先,
        ' so 先 is dropped. In "A顧問", bytes 1 to 4 are A, 顧 and half of 問, giving "A顧".
        Assert.Equal("顧問", Strings.MidB2("顧問先", 1, 5).Value)
        Assert.Equal("A顧", Strings.MidB2("A顧問", 1, 4).Value)
    End Sub

    <Fact>
    Public Sub CompareRevision_ComparesPartsAsNumbers()
        ' Parts are compared as numbers, so 50 > 6 even though "50" sorts before "6" as text.
        ' Missing parts match "34.0" to "34.0.0".
        Assert.Equal(1, Strings.CompareRevision("27.0.50", "27.0.6"))
        Assert.Equal(-1, Strings.CompareRevision("-1", "34.0.0"))
        Assert.Equal(0, Strings.CompareRevision("34.0", "34.0.0"))
    End Sub

End Class

Public Class NullReplaceTests

    <Fact>
    Public Sub DbNullBecomesEmptyOrZero()
        Assert.Equal("", NStr(DBNull.Value))
        Assert.Equal(0, NInt(DBNull.Value))
        Assert.False(NBool(DBNull.Value))
        Assert.Equal(0D, NDec(DBNull.Value))
        Assert.Equal(0, NInt(Nothing))
    End Sub

    <Fact>
    Public Sub TextIsConverted()
        Assert.Equal(12, NInt("12"))
        ' Text that cannot be converted gives 0 instead of throwing.
        Assert.Equal(0, NInt("abc"))
        Assert.True(NBool("True"))
        Assert.True(NBool(1))
        Assert.Equal(1.5D, NDec("1.5"))
    End Sub

End Class

Public Class DateUtilTests

    ''' <summary>
    ''' xUnit creates a new instance of the test class for each test, so every test gets its own
    ''' DateUtil.
    ''' </summary>
    Private ReadOnly util As New DateUtil()

    <Fact>
    Public Sub ToJapaneseEra_ChangesEraOnItsFirstDay()
        ' 2019-04-30 is still year 31 of era 4 (symbol H), and 2019-05-01 is year 1 of the next
        ' era. The same switch shows at 1989-01-07, which is year 64, against 1989-01-08.
        Dim h As JapaneseEra = util.ToJapaneseEra(New DateTime(2019, 4, 30))
        Assert.Equal("H"c, h.Symbol)
        Assert.Equal(4, h.EraNumber)
        Assert.Equal(31, h.Year)
        Dim r As JapaneseEra = util.ToJapaneseEra(New DateTime(2019, 5, 1))
        Assert.Equal("令和", r.Era)
        Assert.Equal(1, r.Year)
        Assert.Equal(64, util.ToJapaneseEra(New DateTime(1989, 1, 7)).Year)
        Assert.Equal("平成", util.ToJapaneseEra(New DateTime(1989, 1, 8)).Era)
    End Sub

    <Fact>
    Public Sub ToChristianEra_ReversesToJapaneseEra()
        ' The arguments are era number, era year, month and day. Era 5 year 2 gives 2020, so its
        ' year 1 is 2019. Era 3 year 63 gives 1988.
        Assert.Equal(New DateTime(2020, 4, 1), util.ToChristianEra(5, 2, 4, 1))
        Assert.Equal(New DateTime(1988, 12, 31), util.ToChristianEra(3, 63, 12, 31))
    End Sub

    <Fact>
    Public Sub CheckMultiEra_ShowsBothErasOfAChangeYear()
        ' A year in which the era changes shows both short era years. A year inside a single era
        ' shows one.
        Assert.Equal("H31/R01", util.CheckMultiEra(2019).ToShortEraYear)
        Assert.Equal("R02", util.CheckMultiEra(2020).ToShortEraYear)
    End Sub

    <Fact>
    Public Sub TsukisuCalcDown_CountsWholeMonths()
        ' Only whole months count. April 1 to March 31 is 12 months, and one day less rounds down
        ' to 11.
        Assert.Equal(12, TsukisuUtil.TsukisuCalcDown(New DateTime(2020, 4, 1), New DateTime(2021, 3, 31)))
        Assert.Equal(11, TsukisuUtil.TsukisuCalcDown(New DateTime(2020, 4, 1), New DateTime(2021, 3, 30)))
    End Sub

End Class

Public Class CsvTests

    <Fact>
    Public Sub SaveCsv_WritesShiftJisThatLoadCsvReadsBack()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h1csv_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Try
            Dim table As New DataTable()
            table.Columns.Add("A") : table.Columns.Add("B")
            ' The second value holds a comma, quotes and a line break. It must come back
            ' unchanged, so the writer has to quote and escape it and the reader has to keep the
            ' line break inside the field.
            table.Rows.Add("顧問先", "a,""b""" & vbCrLf & "c")
            table.Rows.Add("2", DBNull.Value)
            table.Rows.Add("not written", "x")
            Dim path As String = IO.Path.Combine(folder, "T.TXT")
            ' With EndRow 1, rows 0 and 1 are written and the third row is not, which is why two
            ' rows are loaded back.
            Dim format As New Global.Framework.Library.CSV.CsvFormat() With {.EndRow = 1}
            Dim util As New Global.Framework.Library.CSV.CsvUtility()

            ' SaveCsv appends ".csv" to the given path. Code page 932 is Shift_JIS, the encoding
            ' the file is read back with.
            Assert.True(util.SaveCsv(path, format, table).Result)
            Assert.True(File.Exists(path & ".csv"))
            Assert.Contains("顧問先", File.ReadAllText(path & ".csv", Text.Encoding.GetEncoding(932)))

            Dim loaded As Global.Framework.Library.CSV.CsvLoadResultData = util.LoadCsv(path & ".csv", False, New Global.Framework.Library.CSV.CsvFormat())
            Assert.True(loaded.Result)
            Assert.Equal(2, loaded.CsvData.Rows.Count)
            ' Without a header, columns get the names Column1, Column2 and so on. The DBNull that
            ' was written reads back as an empty string. With the header flag, the first row's
            ' values become the column names instead.
            Assert.Equal("Column2", loaded.CsvData.Columns(1).ColumnName)
            Assert.Equal("a,""b""" & vbCrLf & "c", loaded.CsvData.Rows(0)(1))
            Assert.Equal("", loaded.CsvData.Rows(1)(1))

            Dim headed = util.LoadCsv(path & ".csv", True, New Global.Framework.Library.CSV.CsvFormat())
            Assert.Equal("顧問先", headed.CsvData.Columns(0).ColumnName)
            ' A missing file gives a False result rather than an exception.
            Assert.False(util.LoadCsvEx(IO.Path.Combine(folder, "none"), False, New Global.Framework.Library.CSV.CsvFormat(), True).Result)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class

Public Class ZipUtilTests

    <Fact>
    Public Sub FilePress_WithWildcard_MeltRestoresTheFiles()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "h1zip_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "in"))
        Try
            File.WriteAllText(Path.Combine(folder, "in", "a.TXT"), "データ")
            ' Matched without regard to case, as on Windows.
            File.WriteAllText(Path.Combine(folder, "in", "b.txt"), "2")
            Dim zip As New ZipUtil()
            ' One source path with a wildcard picks up both files. Melt then extracts them into a
            ' new folder, and a missing archive makes it return False.
            Assert.True(zip.FilePress(New String() {Path.Combine(folder, "in", "*.TXT")}, Path.Combine(folder, "x.zip")))
            Assert.True(zip.Melt(Path.Combine(folder, "x.zip"), Path.Combine(folder, "out")))
            Assert.Equal("データ", File.ReadAllText(Path.Combine(folder, "out", "a.TXT")))
            Assert.True(File.Exists(Path.Combine(folder, "out", "b.txt")))
            Assert.False(zip.Melt(Path.Combine(folder, "missing.zip"), Path.Combine(folder, "out")))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class

Public Class InstanceUtilTests

    <Fact>
    Public Sub CreateInstance2_LoadsAClassByAssemblyFileName()
        ' The assembly is named by file and the class by its bare name. ExcuteInstanceMethod calls
        ' by name: era 5 year 1, May 1 gives 2019-05-01, matching ToChristianEra above.
        Dim util As Object = InstanceUtil.CreateInstance2("Framework.Library.dll", "DateUtil")
        Assert.IsType(Of DateUtil)(util)
        Dim d As Object = InstanceUtil.ExcuteInstanceMethod(util, "ToChristianEra", 5, 1, 5, 1)
        Assert.Equal(New DateTime(2019, 5, 1), d)
    End Sub

    <Fact>
    Public Sub MissingAssemblyOrClassGivesNothing()
        ' A missing assembly or class yields Nothing rather than an exception, through either
        ' factory method.
        Assert.Null(InstanceUtil.CreateInstance2("Common2.UI.dll", "frmCmmKomonsakiNew"))
        Assert.Null(InstanceUtil.CreateInstance("Framework.Library.dll", "NoSuchClass", Nothing))
        Assert.Null(InstanceUtil.CreateInstance("Common2.UI.dll", "frmCmmKomonsakiInfo"))
    End Sub

End Class

Public Class RegUtilTests

    <Fact>
    Public Sub SectionsMatchWithoutRegardToCase()
        ' A GUID in the section name keeps runs from meeting each other's values. The Finally
        ' block deletes the subkey tree under RegUtil.BaseKeyPath without failing if it is absent.
        Dim section As String = "h1Test" & Guid.NewGuid().ToString("N")
        Try
            RegUtil.SaveSettingString("Value", "1", section)
            ' A leading backslash and upper case still find the section just written. A missing
            ' value reads as an empty string.
            Assert.Equal("1", RegUtil.GetSettingString("Value", "\" & section.ToUpperInvariant()))
            Assert.Equal(1, RegUtil.GetSettingInteger("Value", section))
            Assert.Equal("", RegUtil.GetSettingString("Missing", section))
        Finally
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegUtil.BaseKeyPath, True).DeleteSubKeyTree(section, False)
        End Try
    End Sub

End Class
