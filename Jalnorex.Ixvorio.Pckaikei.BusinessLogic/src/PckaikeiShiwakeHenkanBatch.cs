/*
 * Converts an accounting package's journal CSV into this system's journal columns. ReadCsv loads
 * the file into columns "1".."n". RunBatch loads the column definitions, the package's conversion
 * details and its date formats, and Convert then builds one string column per definition in
 * column-number order, filling each cell through ConvertValue, ConvertNumber or ConvertDate.
 * Conversion errors and ValidateRow's checks go to the validator with 0-based cell positions and a
 * 1-based row number in the text, and cells that failed conversion are not checked again. The
 * edited table is checked again by ValidateSaveData and written unquoted in Shift_JIS by
 * SaveShiwakeCSV.
 */
using System;
using System.Collections;
using System.Data;
using System.Globalization;
using System.IO;
using System.Text;

using Microsoft.VisualBasic.FileIO;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// 仕訳データ変換: 会計パッケージの仕訳CSVを読み、仕訳伝票列設定と変換マスタで
    /// 自システムの仕訳伝票列(表 EPAPShiwakeData)に変換し、チェックして仕訳CSVに保存します。
    /// </summary>
    public class PckaikeiShiwakeHenkanBatch : BusinessLogicBase
    {
        /// <summary>変換後の日付の書式</summary>
        public const string DateOutputFormat = "yyyy/MM/dd";

        /// <summary>
        /// Used for both reading and writing, so files are read and written in the same encoding.
        /// </summary>
        private static readonly Encoding ShiftJis = Encoding.GetEncoding("shift_jis");

        #region 取得

        /// <summary>
        /// 顧問先の会計パッケージ(表 KomonsakiPackage)と戻り値(表 ReturnCode、列 returnCode:
        /// 0 正常、1 パッケージ未設定)を返します。
        /// </summary>
        public DataSet GetKomonsakiPackage(UserContextData userContext)
        {
            DataSet ds = new PckaikeiShiwakeHenkanDac().GetKomonsakiPackage(userContext, userContext.Komonsaki.NaibuID);
            DataTable returnCode = ds.Tables.Add(PckaikeiConst.DtReturnCode);
            returnCode.Columns.Add(PckaikeiConst.DtColReturnCode, typeof(int));
            returnCode.Rows.Add(ds.Tables[PckaikeiShiwakeHenkanDac.DtKomonsakiPackage].Rows.Count == 0 ? 1 : 0);
            return ds;
        }

        /// <summary>事務所情報の出力先フォルダを返します(未設定なら空文字)。</summary>
        public string GetExportFolderPath(UserContextData userContext)
        {
            DataTable table = new PckaikeiShiwakeHenkanDac().GetJimushoInfo(userContext).Tables[0];
            return table.Rows.Count == 0 ? string.Empty : NullReplace.NStr(table.Rows[0]["ExportFolderPath"]);
        }

        /// <summary>
        /// Shift_JIS のCSVを startRow 行目(1から)から読みます。列名は "1"～"n"、列数は最も長い行に合わせ、
        /// 短い行の残りは空です。"…" で囲まれた項目の中のカンマは区切りにしません。
        /// </summary>
        public DataSet LoadCsvData(UserContextData userContext, string filePath, int startRow)
        {
            using (TextFieldParser parser = new TextFieldParser(filePath, ShiftJis))
            {
                return ReadCsv(parser, startRow);
            }
        }

        /// <summary>LoadCsvData の本体です(読み元を問いません)。</summary>
        public static DataSet ReadCsv(TextFieldParser parser, int startRow)
        {
            DataSet ds = new DataSet();
            DataTable table = ds.Tables.Add();
            parser.SetDelimiters(",");
            parser.HasFieldsEnclosedInQuotes = true;
            // Leading and trailing spaces stay in every field, so the byte positions used when
            // slicing text columns count them.
            parser.TrimWhiteSpace = false;
            int line = 0;
            while (!parser.EndOfData)
            {
                string[] fields = parser.ReadFields();
                // line counts records returned by ReadFields, not physical lines. A quoted field
                // containing a line break is still one record, so startRow 2 skips exactly one
                // record, such as a header.
                line++;
                if (line < startRow) continue;
                // Columns grow to the longest row seen so far. Rows read earlier get DBNull in the
                // added columns, and a shorter row leaves its last columns DBNull.
                while (table.Columns.Count < fields.Length)
                {
                    table.Columns.Add((table.Columns.Count + 1).ToString());
                }
                table.Rows.Add(fields);
            }
            return ds;
        }

        #endregion

        #region 変換

        /// <summary>
        /// csvData を仕訳伝票列設定 shiwakeList で変換し、表 EPAPShiwakeData を返します。
        /// 誤りは validator に行・列の位置とともに入ります。
        /// </summary>
        public DataSet RunBatch(UserContextData userContext, DataTable csvData, PckaikeiShiwakeDefCollection shiwakeList,
            PckaikeiShiwakeHenkanValidator validator, PckaikeiProgressData progressData)
        {
            PckaikeiShiwakeDataDictionary dictionary = PckaikeiBLUtil.CreateShiwakeDataDictionary(userContext, PckaikeiShiwakeDataProperty.ShiwakeKbn.EPAPShiwake);
            DataTable henkanDtl = new PckaikeiShiwakeHenkanDac().GetHenkanDtl(userContext, shiwakeList.PackageID).Tables[0];
            // Registers the package's date formats before Convert runs, because ConvertDate looks
            // formats up in PckaikeiDateFormatDictionary by code.
            PckaikeiDateFormatDictionary.AddDateFormat(new PckaikeiPackageQueryLogic().GetDateFormat(userContext, shiwakeList.PackageID));

            DataSet ds = new DataSet();
            ds.Tables.Add(Convert(csvData, shiwakeList, dictionary, henkanDtl, validator, progressData));
            return ds;
        }

        /// <summary>
        /// 変換の本体です。henkanDtl は変換明細(列 HenkanCode, HenkanMotoCode, EPAPCode)です。
        /// </summary>
        public static DataTable Convert(DataTable csvData, PckaikeiShiwakeDefCollection shiwakeList, PckaikeiShiwakeDataDictionary dictionary,
            DataTable henkanDtl, PckaikeiShiwakeHenkanValidator validator, PckaikeiProgressData progressData)
        {
            // Column numbers come sorted, so result column c always matches numbers[c]. Every
            // column is a string column named by its definition, whatever the definition's type.
            int[] numbers = ColumnNumbers(dictionary);
            DataTable result = new DataTable(PckaikeiConst.DtEPAPShiwakeData);
            foreach (int number in numbers)
            {
                result.Columns.Add(dictionary.GetProperty(number).Name, typeof(string));
            }
            Hashtable rules = new Hashtable();
            foreach (PckaikeiShiwakeDefBase def in shiwakeList)
            {
                // A later setting with the same column number replaces an earlier one. Columns
                // without any setting stay unset in each row but still pass through ValidateRow.
                rules[def.EPAPShiwakeColumnNumber] = def;
            }
            if (progressData != null) progressData.Initialize(csvData.Rows.Count, 10);

            for (int i = 0; i < csvData.Rows.Count; i++)
            {
                DataRow outRow = result.NewRow();
                // failed marks cells whose conversion already reported an error. ValidateRow skips
                // them, so each cell gets at most one message.
                bool[] failed = new bool[numbers.Length];
                for (int c = 0; c < numbers.Length; c++)
                {
                    PckaikeiShiwakeDefBase def = (PckaikeiShiwakeDefBase)rules[numbers[c]];
                    if (def == null) continue;
                    PckaikeiShiwakeDataProperty property = dictionary.GetProperty(numbers[c]);
                    string error = null;
                    outRow[c] = ConvertValue(def, csvData.Rows[i], property, henkanDtl, out error);
                    if (error != null)
                    {
                        AddError(validator, error, c, i);
                        failed[c] = true;
                    }
                }
                result.Rows.Add(outRow);
                // Rows are checked without trimming here; text is shortened only through
                // ValidateSaveData.
                ValidateRow(outRow, i, numbers, dictionary, validator, false, failed);
                if (progressData != null && progressData.AcceptProgress(i)) progressData.AddProgress(10);
            }
            return result;
        }

        /// <summary>1列分の値を作ります。変換できないときは error に誤りの文を入れ、元の値を返します。</summary>
        private static string ConvertValue(PckaikeiShiwakeDefBase def, DataRow source, PckaikeiShiwakeDataProperty property,
            DataTable henkanDtl, out string error)
        {
            error = null;
            if (def is PckaikeiShiwakeDefNumber) return ConvertNumber(def, source, property, out error);
            if (def is PckaikeiShiwakeDefDate) return ConvertDate(def, source, property, out error);

            // テキスト: 各部品を順につなぎ、桁指定(バイト位置)で切り出し、変換マスタで置き換えます。
            StringBuilder sb = new StringBuilder();
            foreach (PckaikeiShiwakeDtl dtl in def.DtlList)
            {
                // Fixed text, today's date as yyyy/MM/dd, or the file column's value are joined in
                // part order. For example, fixed "A" followed by column 3 holding "12" gives
                // "A12".
                if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnAri) sb.Append(dtl.KoteiText);
                else if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnSystemDate) sb.Append(DateTime.Today.ToString(DateOutputFormat, CultureInfo.InvariantCulture));
                else sb.Append(Cell(source, dtl.TorikomiFileColumnNumber));
            }
            string value = sb.ToString();
            if (def.UseTextKetaShitei)
            {
                // MidB2 takes To − From + 1 bytes starting at position From, so From 3 and To 6
                // take 4 bytes.
                value = Strings.MidB2(value, def.TextKetaShiteiFrom, def.TextKetaShiteiTo - def.TextKetaShiteiFrom + 1).Value;
            }
            if (def.IsHenkan && value.Trim().Length > 0)
            {
                string code = value.Trim();
                // The lookup uses the trimmed value and the definition's HenkanCode, and only the
                // first matching row is used.
                DataRow[] hit = henkanDtl.Select(string.Format("{0}={1} AND {2}='{3}'", PckaikeiConst.ColHenkanCode, def.HenkanCode,
                    PckaikeiConst.ColHenkanMotoCode, Strings.EscapeQ(code, false)));
                if (hit.Length == 0)
                {
                    error = PckaikeiMessage.Message("E023", property.Name, code);
                    // On a miss the untrimmed value stays in the cell, and failed keeps
                    // ValidateRow from reporting that cell again.
                    return value;
                }
                value = NullReplace.NStr(hit[0][PckaikeiConst.ColEPAPCode]);
                // 補助科目(変換コード2)の変換先は「科目コード-補助コード」なので補助コードだけを出します。
                if (def.HenkanCode == 2 && value.IndexOf('-') >= 0) value = value.Substring(value.IndexOf('-') + 1);
            }
            return value;
        }

        /// <summary>
        /// 数値: 最初の部品から順に符号区分(1 +, 2 -, 3 ×, 4 ÷)で計算し、端数処理区分
        /// (1 切捨, 2 切上, 3 四捨五入)で列の小数桁に丸めます。部品がすべて空なら空です。
        /// </summary>
        private static string ConvertNumber(PckaikeiShiwakeDefBase def, DataRow source, PckaikeiShiwakeDataProperty property, out string error)
        {
            error = null;
            decimal total = 0;
            bool any = false;
            bool first = true;
            foreach (PckaikeiShiwakeDtl dtl in def.DtlList)
            {
                decimal value = 0;
                if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnAri)
                {
                    value = (decimal)dtl.KoteiNumber;
                    any = true;
                }
                else if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnNashi)
                {
                    string text = Cell(source, dtl.TorikomiFileColumnNumber).Trim();
                    if (text.Length > 0)
                    {
                        // Parsing uses the invariant culture with NumberStyles.Any, so "1,234"
                        // reads as 1234 and "(500)" as −500. On failure the raw text is returned
                        // with E014.
                        if (!decimal.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, out value))
                        {
                            error = PckaikeiMessage.Message("E014", property.Name, text);
                            return text;
                        }
                        any = true;
                    }
                }
                // On the first part only a minus sign is kept and any other sign becomes FirstRow,
                // so that part's own × or ÷ marker is ignored. Later parts apply left to right
                // with no precedence: after a first part of 1000, a − 200 part and then a ÷ 4 part
                // give 200.
                string fugou = first ? (dtl.FugouKbn == PckaikeiConst.FugouKbnHiku ? PckaikeiConst.FugouKbnHiku : PckaikeiConst.FugouKbnFirstRow) : dtl.FugouKbn;
                first = false;
                switch (fugou)
                {
                    case PckaikeiConst.FugouKbnHiku: total -= value; break;
                    case PckaikeiConst.FugouKbnKakeru: total *= value; break;
                    case PckaikeiConst.FugouKbnWaru:
                        // Division by zero is reported as E014 with "÷0" and leaves the cell
                        // empty, rather than letting the decimal division throw.
                        if (value == 0)
                        {
                            error = PckaikeiMessage.Message("E014", property.Name, "÷0");
                            return string.Empty;
                        }
                        total /= value;
                        break;
                    default: total += value; break;
                }
            }
            // A fixed part counts as a value even when it is 0, but blank file cells do not.
            if (!any) return string.Empty;
            // LengthB 5.2 gives 2 decimals. With NumberMarumeKbn "0" or empty, the total prints
            // with up to 12 decimals and no trailing zeros. Otherwise it prints with exactly 2
            // decimals, so 12.5 becomes "12.50".
            int decimals = Decimals(property.LengthB);
            return Round(total, def.NumberMarumeKbn, decimals).ToString(
                def.NumberMarumeKbn == "0" || def.NumberMarumeKbn.Length == 0 ? "0.############" : PckaikeiBLUtil.CreateDecimalFormat(0, decimals),
                CultureInfo.InvariantCulture);
        }

        /// <summary>端数処理: 1 切捨(0方向), 2 切上(0から遠い方向), 3 四捨五入, それ以外はそのまま。</summary>
        public static decimal Round(decimal value, string marumeKbn, int decimals)
        {
            decimal scale = (decimal)Math.Pow(10, decimals);
            switch (marumeKbn)
            {
                // With 2 decimals, cutting gives 12.349 → 12.34 and −12.349 → −12.34. Rounding up
                // gives 12.341 → 12.35 and −12.341 → −12.35. Half away from zero gives 2.345 →
                // 2.35 and −2.345 → −2.35.
                case PckaikeiConst.MarumeKbnKirisute: return Math.Truncate(value * scale) / scale;
                case PckaikeiConst.MarumeKbnKiriage: return Math.Sign(value) * Math.Ceiling(Math.Abs(value) * scale) / scale;
                case PckaikeiConst.MarumeKbnShisyagonyu: return Math.Round(value, decimals, MidpointRounding.AwayFromZero);
                default: return value;
            }
        }

        /// <summary>
        /// 日付: 部品をつないだ文字列を列の入力形式(西暦/和暦)で読み、yyyy/MM/dd で出します。
        /// 固定値とシステム日付はその入力形式で書いてからつなぎます。
        /// </summary>
        private static string ConvertDate(PckaikeiShiwakeDefBase def, DataRow source, PckaikeiShiwakeDataProperty property, out string error)
        {
            error = null;
            // An empty DateFormat falls back to code "01". A code whose lookup throws
            // IndexOutOfRangeException becomes an E014 error naming that code, and the cell is
            // left empty.
            string formatKbn = def.DateFormat.Length == 0 ? "01" : def.DateFormat;
            PckaikeiDateFormat format;
            try
            {
                format = PckaikeiDateFormatDictionary.GetFormat(formatKbn);
            }
            catch (IndexOutOfRangeException)
            {
                error = PckaikeiMessage.Message("E014", property.Name, formatKbn);
                return string.Empty;
            }
            CultureInfo culture = DateCulture(format.Type);
            StringBuilder sb = new StringBuilder();
            foreach (PckaikeiShiwakeDtl dtl in def.DtlList)
            {
                // Fixed dates and today are written in the column's own format and culture, so the
                // joined text parses with that single pattern.
                if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnAri) sb.Append(dtl.KoteiDate.ToString(format.Format, culture));
                else if (dtl.KoteiKbn == PckaikeiConst.KoteitiKbnSystemDate) sb.Append(DateTime.Today.ToString(format.Format, culture));
                else sb.Append(Cell(source, dtl.TorikomiFileColumnNumber));
            }
            string text = sb.ToString().Trim();
            // An all-blank date is left empty, and ValidateRow then applies only the required
            // check to it.
            if (text.Length == 0) return string.Empty;
            DateTime date;
            if (!TryParseDate(text, format, out date))
            {
                error = PckaikeiMessage.Message("E014", property.Name, text);
                return text;
            }
            // Output is always Gregorian yyyy/MM/dd, the form ValidateRow checks dates against.
            return date.ToString(DateOutputFormat, CultureInfo.InvariantCulture);
        }

        /// <summary>和暦の頭の英字の元号(M/T/S/H/R)は元号名に直してから読みます(例: H.31/04/30)。</summary>
        public static bool TryParseDate(string text, PckaikeiDateFormat format, out DateTime date)
        {
            // This applies only to Wareki formats and text longer than one character. A leading M,
            // T, S, H or R in either case is replaced by the era name at the same position in
            // eras, so "h31/04/30" becomes "平成31/04/30" before TryParseExact.
            if (format.Type == FormatType.Wareki && text.Length > 1 && "MTSHR".IndexOf(char.ToUpperInvariant(text[0])) >= 0)
            {
                string[] eras = { "明治", "大正", "昭和", "平成", "令和" };
                text = eras["MTSHR".IndexOf(char.ToUpperInvariant(text[0]))] + text.Substring(1);
            }
            return DateTime.TryParseExact(text, format.Format, DateCulture(format.Type), DateTimeStyles.AllowWhiteSpaces, out date);
        }

        private static CultureInfo DateCulture(FormatType type)
        {
            if (type != FormatType.Wareki) return CultureInfo.InvariantCulture;
            // A newly created ja-JP culture is writable, so its calendar can be set to
            // JapaneseCalendar, and years in the format are then read as years within an era.
            CultureInfo culture = new CultureInfo("ja-JP");
            culture.DateTimeFormat.Calendar = new JapaneseCalendar();
            return culture;
        }

        #endregion

        #region チェック・保存

        /// <summary>
        /// 変換後の表をチェックします。trimText が true ならバイト数を超えたテキストは切り詰めます。
        /// 列は仕訳伝票列定義の列番号順です。
        /// </summary>
        public void ValidateSaveData(UserContextData userContext, DataTable shiwakeCsvDT, PckaikeiShiwakeHenkanValidator validator, bool trimText)
        {
            Validate(shiwakeCsvDT, PckaikeiBLUtil.CreateShiwakeDataDictionary(userContext, PckaikeiShiwakeDataProperty.ShiwakeKbn.EPAPShiwake), validator, trimText);
        }

        /// <summary>ValidateSaveData の本体です。</summary>
        public static void Validate(DataTable table, PckaikeiShiwakeDataDictionary dictionary, PckaikeiShiwakeHenkanValidator validator, bool trimText)
        {
            int[] numbers = ColumnNumbers(dictionary);
            for (int i = 0; i < table.Rows.Count; i++)
            {
                // Deleted rows are skipped but keep their position in i, so row numbers in
                // messages match the table's row order.
                if (table.Rows[i].RowState == DataRowState.Deleted) continue;
                ValidateRow(table.Rows[i], i, numbers, dictionary, validator, trimText, new bool[numbers.Length]);
            }
        }

        /// <summary>必須(入力区分1)、数値・日付の形、バイト数・桁数をチェックします。</summary>
        private static void ValidateRow(DataRow row, int rowIndex, int[] numbers, PckaikeiShiwakeDataDictionary dictionary,
            PckaikeiShiwakeHenkanValidator validator, bool trimText, bool[] skip)
        {
            // A table with fewer columns than there are definitions is checked only up to its last
            // column.
            int count = Math.Min(numbers.Length, row.Table.Columns.Count);
            for (int c = 0; c < count; c++)
            {
                if (skip[c]) continue;
                PckaikeiShiwakeDataProperty property = dictionary.GetProperty(numbers[c]);
                string value = NullReplace.NStr(row[c]);
                if (value.Trim().Length == 0)
                {
                    // A blank cell is never type-checked; it is an error only when the column is
                    // required.
                    if (property.InputType == PckaikeiConst.ShiwakeDataInputTypeRequired)
                    {
                        AddError(validator, PckaikeiMessage.Message("E004", property.Name), c, rowIndex);
                    }
                    continue;
                }
                object checkedValue = value;
                double number;
                if (property.Type == PckaikeiConst.ShiwakeDataColTypeNumber)
                {
                    if (!validator.ValidateNumberWithConvertDouble(value, out number))
                    {
                        AddError(validator, PckaikeiMessage.Message("E014", property.Name, value), c, rowIndex);
                    }
                    else if (property.LengthB > 0 && !validator.ValidateNumberLengthWithTrimData(property.LengthB, ref checkedValue))
                    {
                        AddError(validator, PckaikeiMessage.Message("E015", property.Name, property.LengthB), c, rowIndex);
                    }
                }
                else if (property.Type == PckaikeiConst.ShiwakeDataColTypeDate)
                {
                    // Dates must be in the yyyy/MM/dd form that ConvertDate produces.
                    if (!validator.ValidateDate(value, DateOutputFormat, CultureInfo.InvariantCulture))
                    {
                        AddError(validator, PckaikeiMessage.Message("E014", property.Name, value), c, rowIndex);
                    }
                }
                else if (property.LengthB > 0 && !validator.ValidateTextWithTrimData(property.LengthB, ref checkedValue))
                {
                    // With trimText, the shortened value returned through checkedValue replaces
                    // the cell and no error is added. The number check never rewrites the cell.
                    if (trimText) row[c] = checkedValue;
                    else AddError(validator, PckaikeiMessage.Message("E015", property.Name, property.LengthB), c, rowIndex);
                }
            }
        }

        /// <summary>表を見出し行つきの Shift_JIS のCSVに保存します(項目は囲みません)。</summary>
        public DataSet SaveShiwakeCSV(UserContextData userContext, DataTable shiwakeCsvDT, string outputFilepath)
        {
            string[] header = new string[shiwakeCsvDT.Columns.Count];
            for (int c = 0; c < header.Length; c++) header[c] = shiwakeCsvDT.Columns[c].ColumnName;
            WriteCsv(outputFilepath, header, shiwakeCsvDT);

            DataSet ds = new DataSet();
            DataTable returnCode = ds.Tables.Add(PckaikeiConst.DtReturnCode);
            returnCode.Columns.Add(PckaikeiConst.DtColReturnCode, typeof(int));
            // The return code is always 0; write failures surface as exceptions from WriteCsv
            // instead.
            returnCode.Rows.Add(0);
            return ds;
        }

        /// <summary>勘定科目の変換表(変換元コード・名称、変換先コード・名称)を Shift_JIS のCSVに保存します。</summary>
        public void SaveKanjoKamoku(UserContextData userContext, DataTable kanjoKamokuMappingDT, string outputFilepath)
        {
            // ToTable over DefaultView keeps the view's current sort and filter, keeps duplicate
            // rows, and keeps only these four columns in this order. No header row is written.
            DataTable table = kanjoKamokuMappingDT.DefaultView.ToTable(false, PckaikeiConst.ColHenkanMotoCode,
                PckaikeiConst.ColHenkanMotoName, PckaikeiConst.ColEPAPCode, PckaikeiConst.ColEPAPName);
            WriteCsv(outputFilepath, null, table);
        }

        private static void WriteCsv(string path, string[] header, DataTable table)
        {
            string folder = Path.GetDirectoryName(path);
            // GetDirectoryName gives an empty string for a bare file name, so a folder is created
            // only when the path names one. An existing file is overwritten, not appended to.
            if (folder.Length > 0) Directory.CreateDirectory(folder);
            using (StreamWriter writer = new StreamWriter(path, false, ShiftJis))
            {
                if (header != null) writer.WriteLine(string.Join(",", header));
                foreach (DataRow row in table.Rows)
                {
                    // Deleted rows are skipped, because reading their values would throw.
                    if (row.RowState == DataRowState.Deleted) continue;
                    string[] fields = new string[table.Columns.Count];
                    for (int c = 0; c < fields.Length; c++) fields[c] = NullReplace.NStr(row[c]);
                    writer.WriteLine(string.Join(",", fields));
                }
            }
        }

        #endregion

        #region 内部処理

        private static int[] ColumnNumbers(PckaikeiShiwakeDataDictionary dictionary)
        {
            // Keys are copied and sorted ascending, so columns follow column numbers whatever
            // order the dictionary keeps them in.
            ICollection keys = dictionary.GetAllProperty().Keys;
            int[] numbers = new int[keys.Count];
            keys.CopyTo(numbers, 0);
            Array.Sort(numbers);
            return numbers;
        }

        /// <summary>取込ファイルの列番号(1から)の値。ない列は空です。</summary>
        private static string Cell(DataRow source, int columnNumber)
        {
            // Column numbers are 1-based. Zero, negative numbers or numbers past the last file
            // column give an empty string.
            if (columnNumber < 1 || columnNumber > source.Table.Columns.Count) return string.Empty;
            return NullReplace.NStr(source[columnNumber - 1]);
        }

        /// <summary>バイト数 5.2 の小数部 2 を小数桁数とします。</summary>
        private static int Decimals(double lengthB)
        {
            // 5.2 formats as "5.2", giving 2 decimals; a whole 5 has no fraction part, giving 0.
            string[] parts = lengthB.ToString(CultureInfo.InvariantCulture).Split('.');
            return parts.Length > 1 ? NullReplace.NInt(parts[1]) : 0;
        }

        private static void AddError(PckaikeiShiwakeHenkanValidator validator, string message, int column, int row)
        {
            PckaikeiShiwakeHenkanErrorData data = new PckaikeiShiwakeHenkanErrorData();
            // The message text uses a 1-based row while SetTarget keeps the 0-based column and
            // row, so row 0 reads "1行目".
            data.SetMessage(string.Format("{0}行目：{1}", row + 1, message));
            data.SetTarget(column, row);
            validator.AddError(data);
        }

        #endregion
    }
}
