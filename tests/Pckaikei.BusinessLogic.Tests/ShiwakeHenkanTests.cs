/*
 * Tests the batch's conversion rules against small in-memory tables. Each test registers field
 * properties in the dictionary, adds text, number or date rules to the rule set, and runs Convert,
 * Validate or ReadCsv. It then checks the output cells and the validator's error rows. The
 * dictionary, rule set and validator are instance fields, and xUnit builds a new class instance
 * for each test, so tests share no rules or errors.
 */
using System.Data;
using System.IO;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Microsoft.VisualBasic.FileIO;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>仕訳データ変換の規則(PckaikeiShiwakeHenkanBatch.Convert / Validate / ReadCsv)。</summary>
    public class ShiwakeHenkanTests
    {
        private readonly PckaikeiShiwakeDataDictionary dictionary = new PckaikeiShiwakeDataDictionary();
        /// <summary>
        /// Rules and parts are all created with the same 1001 key, so the parts built by Part
        /// belong to the same set.
        /// </summary>
        private readonly PckaikeiShiwakeDefCollection rules = new PckaikeiShiwakeDefCollection(1001);
        private readonly PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();

        private static DataTable Csv(params string[][] rows)
        {
            DataTable table = new DataTable();
            // Columns are named "1" to "n" from the first row's width, so every later row must be
            // no wider than the first.
            for (int c = 1; c <= rows[0].Length; c++) table.Columns.Add(c.ToString());
            foreach (string[] row in rows) table.Rows.Add(row);
            return table;
        }

        private static PckaikeiShiwakeDtl Part(int column, string kotei, string fugou = "0")
        {
            PckaikeiShiwakeDtl dtl = new PckaikeiShiwakeDtl(1001, 0);
            // A positive column makes the part read that CSV column; zero or less makes it a fixed
            // part that takes KoteiText instead.
            if (column > 0) dtl.TorikomiFileColumnNumber = column;
            else dtl.KoteiKbn = PckaikeiConst.KoteitiKbnAri;
            dtl.KoteiText = kotei;
            dtl.FugouKbn = fugou;
            return dtl;
        }

        private DataTable Run(DataTable csv, DataTable henkanDtl = null)
        {
            // Without a conversion master, an empty table with the three expected columns is
            // passed, so no code mapping can match.
            if (henkanDtl == null)
            {
                henkanDtl = new DataTable();
                foreach (string c in new[] { "HenkanCode", "HenkanMotoCode", "EPAPCode" }) henkanDtl.Columns.Add(c);
            }
            return PckaikeiShiwakeHenkanBatch.Convert(csv, rules, dictionary, henkanDtl, validator, null);
        }

        [Fact]
        public void TextPartsAreJoinedThenCutByByteRange()
        {
            dictionary.AddProperty(36, new PckaikeiShiwakeDataProperty("摘要", "1", "2", 20));
            PckaikeiShiwakeDefText text = new PckaikeiShiwakeDefText(1001, 36);
            text.DtlList.Add(Part(2, null));
            text.DtlList.Add(Part(0, "/"));
            text.DtlList.Add(Part(1, null));
            rules.Add(text);
            // Parts join in list order: column 2 "売上", the fixed "/", then column 1 "A1".
            Assert.Equal("売上/A1", (string)Run(Csv(new[] { "A1", "売上" })).Rows[0][0]);

            text.UseTextKetaShitei = true;
            text.TextKetaShiteiFrom = 3;
            text.TextKetaShiteiTo = 6;
            // Each kanji counts as two bytes here, so bytes 3 to 6 of "売上/A1" cover 上, / and A.
            Assert.Equal("上/A", (string)Run(Csv(new[] { "A1", "売上" })).Rows[0][0]);
        }

        [Fact]
        public void NumbersAreCalculatedWithSignsAndRounded()
        {
            dictionary.AddProperty(20, new PckaikeiShiwakeDataProperty("借方金額", "2", "1", 15));
            PckaikeiShiwakeDefNumber number = new PckaikeiShiwakeDefNumber(1001, 20);
            number.DtlList.Add(Part(1, null));
            number.DtlList.Add(Part(2, null, PckaikeiConst.FugouKbnHiku));
            number.DtlList.Add(Part(3, null, PckaikeiConst.FugouKbnWaru));
            rules.Add(number);
            // Parts apply left to right: row 1 is (100 − 125) / 10 = −2.5, and row 2 is (1,000 −
            // (−5)) / 2 = 502.5, which also shows the thousands comma being accepted.
            DataTable csv = Csv(new[] { "100", "125", "10" }, new[] { "1,000", "-5", "2" });

            number.NumberMarumeKbn = PckaikeiConst.MarumeKbnKirisute;
            Assert.Equal(new object[] { "-2", "502" }, Column(Run(csv)));
            // Rounding up moves away from zero, so −2.5 becomes −3 rather than −2.
            number.NumberMarumeKbn = PckaikeiConst.MarumeKbnKiriage;
            Assert.Equal(new object[] { "-3", "503" }, Column(Run(csv)));
            number.NumberMarumeKbn = PckaikeiConst.MarumeKbnShisyagonyu;
            Assert.Equal(new object[] { "-3", "503" }, Column(Run(csv)));
            // Half-up rounding to one decimal also moves away from zero: −2.45 becomes −2.5.
            Assert.Equal(-2.5m, PckaikeiShiwakeHenkanBatch.Round(-2.45m, PckaikeiConst.MarumeKbnShisyagonyu, 1));
            Assert.False(validator.IsErrorExist);
        }

        private static object[] Column(DataTable table)
        {
            object[] values = new object[table.Rows.Count];
            // Only the first column is collected, because each test registers a single output
            // field.
            for (int i = 0; i < values.Length; i++) values[i] = table.Rows[i][0];
            return values;
        }

        [Fact]
        public void DatesAreReadInThePackageFormatAndWrittenAsYmd()
        {
            dictionary.AddProperty(3, new PckaikeiShiwakeDataProperty("年月日", "3", "1", 10));
            PckaikeiShiwakeDefDate date = new PckaikeiShiwakeDefDate(1001, 3);
            date.DtlList.Add(Part(1, null));
            rules.Add(date);

            date.DateFormat = "09";
            // Under format code 09, the era-prefixed H.31/04/30 is written as 2019/04/30.
            Assert.Equal("2019/04/30", (string)Run(Csv(new[] { "H.31/04/30" })).Rows[0][0]);
            date.DateFormat = "02";
            // "2020043" has only seven digits, so it fails the format and gives one error at
            // zero-based row 1.
            DataTable result = Run(Csv(new[] { "20200403" }, new[] { "2020043" }));
            Assert.Equal("2020/04/03", (string)result.Rows[0][0]);
            Assert.Equal(1, validator.ErrorList.Rows.Count);
            Assert.Equal(1, ((PckaikeiShiwakeHenkanErrorData)validator.ErrorList.Rows[0][0]).Target.Row);
        }

        [Fact]
        public void UserDateFormatReadsMAsTheMonth()
        {
            dictionary.AddProperty(3, new PckaikeiShiwakeDataProperty("年月日", "3", "1", 10));
            PckaikeiShiwakeDefDate date = new PckaikeiShiwakeDefDate(1001, 3) { DateFormat = "12" };
            date.DtlList.Add(Part(1, null));
            rules.Add(date);
            DataTable formats = new DataTable();
            foreach (string c in new[] { "id", "type", "format" }) formats.Columns.Add(c);
            // A user format is registered under id "12"; "mm" must be read as the month, so
            // 2026.04.15 gives April.
            formats.Rows.Add("12", 0, "yyyy.mm.dd");
            PckaikeiDateFormatDictionary.AddDateFormat(formats);

            // June has no 31st, so the second row is the single error.
            DataTable result = Run(Csv(new[] { "2026.04.15" }, new[] { "2026.06.31" }));
            Assert.Equal("2026/04/15", (string)result.Rows[0][0]);
            Assert.Equal(1, validator.ErrorList.Rows.Count);
        }

        [Fact]
        public void ANewRuleEditedBeforeItsFirstSaveIsNoDeletion()
        {
            PckaikeiShiwakeDefText rule = new PckaikeiShiwakeDefText(1001, 6);
            rule.UseTextKetaShitei = true;
            rules.Add(rule);

            // A rule added and edited before any save must not count as a deletion of all rules.
            Assert.False(rules.IsDeleteAll);
        }

        [Fact]
        public void CodesAreMappedByTheConversionMasterAndUnmappedCodesAreErrors()
        {
            dictionary.AddProperty(6, new PckaikeiShiwakeDataProperty("借方勘定科目コード", "1", "1", 10));
            dictionary.AddProperty(8, new PckaikeiShiwakeDataProperty("借方補助コード", "1", "2", 10));
            PckaikeiShiwakeDefText kamoku = new PckaikeiShiwakeDefText(1001, 6) { IsHenkan = true, HenkanCode = 1 };
            kamoku.DtlList.Add(Part(1, null));
            PckaikeiShiwakeDefText hojo = new PckaikeiShiwakeDefText(1001, 8) { IsHenkan = true, HenkanCode = 2 };
            hojo.DtlList.Add(Part(2, null));
            rules.Add(kamoku);
            rules.Add(hojo);
            DataTable henkanDtl = new DataTable();
            foreach (string c in new[] { "HenkanCode", "HenkanMotoCode", "EPAPCode" }) henkanDtl.Columns.Add(c);
            // Master code 1 maps 100 to 111, and code 2 maps 01 to "111-005"; the output keeps
            // only 005 from the latter.
            henkanDtl.Rows.Add("1", "100", "111");
            henkanDtl.Rows.Add("2", "01", "111-005");

            // The unmapped 999 gives the only error, at column 0 of row 1, while the empty sub
            // code in that row gives none.
            DataTable result = Run(Csv(new[] { "100", "01" }, new[] { "999", "" }), henkanDtl);
            Assert.Equal(new object[] { "111", "005" }, result.Rows[0].ItemArray);
            PckaikeiShiwakeHenkanErrorData error = (PckaikeiShiwakeHenkanErrorData)validator.ErrorList.Rows[0][0];
            Assert.Equal(1, validator.ErrorList.Rows.Count);
            Assert.Equal(0, error.Target.Column);
            Assert.Equal(1, error.Target.Row);
            Assert.Contains("999", error.Message);
        }

        [Fact]
        public void SaveCheckMarksMissingRequiredAndTrimsLongTextOnlyWhenAsked()
        {
            dictionary.AddProperty(3, new PckaikeiShiwakeDataProperty("年月日", "3", "1", 10));
            dictionary.AddProperty(36, new PckaikeiShiwakeDataProperty("摘要", "1", "2", 4));
            // Row 0 has five half-width characters against a length of 4, and row 1 has an empty
            // date.
            DataTable table = Csv(new[] { "2020/04/01", "ｱｲｳｴｵ" }, new[] { "", "売上" });

            // Without trimming, the long text in row 0 column 1 is the first of two errors.
            PckaikeiShiwakeHenkanBatch.Validate(table, dictionary, validator, false);
            Assert.Equal(2, validator.ErrorList.Rows.Count);
            Assert.Equal(1, ((PckaikeiShiwakeHenkanErrorData)validator.ErrorList.Rows[0][0]).Target.Column);

            PckaikeiShiwakeHenkanValidator trimming = new PckaikeiShiwakeHenkanValidator();
            // With trimming, the text is cut to four characters, and the first error left is the
            // empty date in column 0.
            PckaikeiShiwakeHenkanBatch.Validate(table, dictionary, trimming, true);
            Assert.Equal("ｱｲｳｴ", table.Rows[0][1]);
            Assert.Equal(0, ((PckaikeiShiwakeHenkanErrorData)trimming.ErrorList.Rows[0][0]).Target.Column);
        }

        [Fact]
        public void CsvIsReadFromTheStartRowWithQuotedCommas()
        {
            using (TextFieldParser parser = new TextFieldParser(new StringReader("見出し\n1,\"1,000\",x\n2,3\n")))
            {
                // Start row 2 skips the heading line, and the quoted "1,000" stays one field; the
                // column count of 3 comes from the widest line, even though the second data line
                // has only two fields.
                DataTable table = PckaikeiShiwakeHenkanBatch.ReadCsv(parser, 2).Tables[0];
                Assert.Equal(3, table.Columns.Count);
                Assert.Equal(new object[] { "1", "1,000", "x" }, table.Rows[0].ItemArray);
                Assert.Equal(2, table.Rows.Count);
            }
        }

        /// <summary>A saved part removed from its rule by Remove is marked deleted and kept for the save to delete.</summary>
        [Fact]
        public void SavedPartRemovedIsKeptOnTheDeleteList()
        {
            PckaikeiShiwakeDefText text = new PckaikeiShiwakeDefText(1001, 36);
            PckaikeiShiwakeDtl saved = Part(1, null);
            // Resetting the state makes the part count as saved, so Remove marks it Delete and
            // keeps it on DeleteList instead of dropping it.
            saved.ResetDataState();
            text.DtlList.Add(saved);
            text.DtlList.Remove(saved);
            Assert.Equal(PckaikeiDataStateEnum.Delete, saved.DataState);
            Assert.Same(saved, text.DtlList.DeleteList[0]);
        }
    }
}
