/*
 * Static helpers shared by the screens. They cover message display that looks up text by message
 * ID and writes the error log, CSV loading into a DataTable, in-place table sorting, sheet redraw
 * suppression and row height, combo value lookup and tolerant number parsing. Errors during CSV
 * loading are shown and logged through ShowErrorMessage and become a null result instead of being
 * thrown. The two colours are the highlight values for unmapped and repeatedly mapped entries in
 * conversion-definition grids.
 */
using System;
using System.Text;
using System.Windows.Forms;
using Jalnorex.Ixvorio.Framework.UI;
using System.IO;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Pckaikei.Data;
using GrapeCity.Win.ElTabelle;
using System.Data;
using GrapeCity.Win.Input;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Globalization;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// メッセージの種類
    /// </summary>
    public enum MessageState
    {
        /// <summary>エラー</summary>
        Error = 0,
        /// <summary>警告</summary>
        Warning = 1,
        /// <summary>情報</summary>
        Information = 2,
        /// <summary>確認</summary>
        Confirm = 3
    }

    /// <summary>
    /// UI用共通メソッド
    /// </summary>
    [ClassVersion("1.3.0")]
    public partial class PckaikeiUIUtil
    {
        #region 変換定義のマッピング用の色の定義
        /// <summary>
        /// 未定義の色(#FFD2D2)
        /// </summary>
        public static readonly Color UnMappingColor = Color.FromArgb(255, 210, 210);

        /// <summary>
        /// 重複マッピングの色(#D8E4F8)
        /// </summary>
        public static readonly Color RepeatedMappingColor = Color.FromArgb(216, 228, 248);
        #endregion

        /// <summary>
        /// 区分コンボボックスに対しTextChangedイベントを実装する場合、存在値か否かを判定する。
        /// </summary>
        /// <param name="combo">区分コンボボックス</param>
        /// <param name="result">チェック対象値</param>
        public static bool ComboEditorTextChangeIsSelected(JalnorexComboEditor combo, string result)
        {
            // The match is exact text equality on each item's content; an empty item list, or a
            // value that differs only in case, gives false.
            foreach (ComboItem item in combo.Items)
            {
                if (item.Content.ToString() == result)
                {
                    return true;
                }
            }
            return false;
        }
        
        /// <summary>
        /// 指定列のセル範囲の行の高さを20に変更する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public static void SetSheetRowHeight(object sender, DataConfigColumnEventArgs e)
        {
            JalnorexSheetEx bookTable = (JalnorexSheetEx)sender;
            // Only the event for column 0 acts, and it sets every row of the sheet, not a range,
            // to height 20.
            if (e.ColumnIndex == 0)
            {
                bookTable.Rows.SetAllRowsHeight(20);
            }
        }

        /// <summary>
        /// テーブルの列に指定した順番で並び替えを行う。
        /// </summary>
        /// <param name="table"></param>
        /// <param name="columnList"></param>
        public static void SortTable(DataTable table, params string[] columnList)
        {
            // Sorting works on a copy because the table is cleared next; the copy's view keeps the
            // rows that are imported back.
            DataView view = table.Copy().DefaultView;

            table.Clear();

            // Column names join into a DataView sort expression, e.g. ("Code", "Name DESC") gives
            // "Code,Name DESC"; no names gives an empty sort and keeps the original order.
            view.Sort = string.Join(",", columnList);
            foreach (DataRowView row in view)
            {
                // ImportRow copies each row back in sorted order, keeping its values and row
                // state.
                table.ImportRow(row.Row);
            }
        }

        /// <summary>
        /// 与えられた文字列が空白のみであるかを判定する
        /// </summary>
        /// <param name="text">判定対象の文字列</param>
        /// <returns>空白のみならTrue,そうでない場合はfalse</returns>
        public static bool IsWhiteSpaceOnly(string text)
        {
            // An empty string yields true, since the loop never finds a non-whitespace character.
            foreach (char c in text.ToCharArray())
            {
                if (!char.IsWhiteSpace(c))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// 指定されたシートおよびブックの更新を抑止する
        /// </summary>
        /// <param name="sheet">シート</param>
        /// <param name="doUpdate">再描画を行うか</param>
        public static void SheetUpdating(Sheet sheet, bool doUpdate)
        {
            // Pass false before bulk edits and true afterwards; a null sheet is ignored.
            if (sheet == null)
            {
                return;
            }
            //ブックの再描画
            WorkBook book = (WorkBook)sheet.Parent;
            // A sheet without a parent book has only its own redraw switched.
            if (book != null)
            {
                book.Redraw = doUpdate;
            }
            //シートの再描画
            sheet.Redraw = doUpdate;
        }
        /// <summary>
        /// CSVファイルを読み込んでデータを取得する。
        /// </summary>
        /// <param name="filePath">読み込むCSVファイル</param>
        /// <returns></returns>
        public static DataTable LoadCsvFile(string filePath)
        {
            DataTable dt = new DataTable();
            // Makes later string comparisons on the table, such as Select or sorting,
            // case-sensitive.
            dt.CaseSensitive = true;

            //CSVファイルのような行ごとに列数が一定でないファイルは
            //事前にテーブルの1行目データをセットしておかないといけない
            try
            {
                string[] CSVRow;
                dt.BeginLoadData();

                // FileShare.ReadWrite lets a file that another program still holds open for
                // writing be read; text is decoded as Shift_JIS.
                using (FileStream stream = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (StreamReader reader = new StreamReader(stream, System.Text.Encoding.GetEncoding("shift-jis")))
                {
                    string strLine = "";

                    while ((strLine = reader.ReadLine()) != null)
                    {
                        // Each line is split on commas that lie outside double-quoted fields.
                        CSVRow = Regex.Split(strLine, ",(?=(?:[^\"]*\"[^\"]*\")*[^\"]*$)");

                        //ダブルクォーテーションで囲まれている値からダブルクォーテーションを除去する
                        for (int i = 0; i < CSVRow.Length; i++)
                        {
                            // Only fields that start and end with a quote change, and every quote
                            // inside them is removed, e.g. "a,b" becomes a,b.
                            if (CSVRow[i].StartsWith("\"") && CSVRow[i].EndsWith("\""))
                            {
                                CSVRow[i] = CSVRow[i].Replace("\"", string.Empty);
                            }
                        }

                        // 最大列を確認する
                        if (CSVRow.Length > dt.Columns.Count)
                        {
                            // Columns are named "1", "2", ... by position and are added whenever a
                            // line is wider than any before it; a line with 5 fields after lines
                            // of 3 adds columns "4" and "5".
                            for (int col = dt.Columns.Count; col < CSVRow.Length; col++)
                                dt.Columns.Add((col + 1).ToString());
                        }
                        // For a line with fewer fields than the table has columns, the remaining
                        // columns are left at their default value.
                        dt.Rows.Add(CSVRow);
                    }
                }
            }
            catch (Exception err)
            {
                // Any failure, such as a missing file, is shown and logged, and null is returned,
                // so callers must check for null.
                PckaikeiUIUtil.ShowErrorMessage(err);
                return null;
            }

            dt.EndLoadData();

            return dt;
        }

        /// <summary>
        /// エラーメッセージを返す
        /// </summary>
        /// <param name="ex">例外オブジェクト</param>
        public static void ShowErrorMessage(Exception ex)
        {
            // One level of TargetInvocationException is unwrapped, so both the dialog and the log
            // use the exception raised inside the reflectively invoked method.
            if (ex is System.Reflection.TargetInvocationException)
            {
                ex = ex.InnerException;
            }
            UIUtil.ShowErrorMessage(ex.Message, ex, MessageBoxButtons.OK,
                MessageBoxIcon.Hand, false);
            PckaikeiLog.Instance.WriteErrLog(ex);
        }

        /// <summary>
        /// エラーメッセージを返す
        /// </summary>
        /// <param name="messageID">メッセージID</param>
        /// <param name="ex">例外オブジェクト</param>
        /// <param name="substitute">置換文字列</param>
        public static void ShowMessageWithWriteLog(string messageID, Exception ex, params string[] substitute)
        {
            // Text comes from the message ID with the substitute strings filled in; the same text
            // is shown and then logged together with ex.
            string msg = PckaikeiMessage.Message(messageID, substitute);

            UIUtil.ShowErrorMessage(msg, MessageBoxButtons.OK,
                MessageBoxIcon.Hand, false);
            PckaikeiLog.Instance.WriteErrLog(ex, msg);
        }

        /// <summary>
        /// メッセージを返す
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="state">メッセージの種類</param>
        /// <param name="substitute">置換文字</param>
        public static DialogResult ShowMessage(string id, MessageState state, params string[] substitute)
        {
            string result = PckaikeiMessage.Message(id, substitute);

            // A null lookup result raises ArgumentException before any dialog appears.
            if (result == null)
            {
                throw new ArgumentException();
            }

            // A state outside the four cases shows nothing and returns None.
            DialogResult dialog = DialogResult.None;
            switch (state)
            {
                case MessageState.Error:
                    dialog = UIUtil.ShowErrorMessage(result, MessageBoxButtons.OK,
                        MessageBoxIcon.Hand, false);

                    break;
                case MessageState.Warning:
                    dialog = UIUtil.ShowWarningMessage(result, MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation, false);

                    break;
                case MessageState.Information:
                    dialog = UIUtil.ShowInfomationMessage(result, MessageBoxButtons.OK,
                        MessageBoxIcon.Asterisk, false);

                    break;

                case MessageState.Confirm:
                    // Only Confirm offers Yes and No, so its result is the one that varies; the
                    // other states show OK only.
                    dialog = UIUtil.ShowConfirmMessage(result,
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, false);
                      
                    break;
            }

            return dialog;
        }

        /// <summary>
        /// 値がnullの場合は、0.0で返す
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static double NDouble(object value)
        {
            double returnValue = 0.0;
            try
            {
                // 数字かどうか判定する
                if (!Regex.IsMatch(value.ToString(), @"^[-.,0-9]+$"))
                {
                    return returnValue;
                }
                // Invariant culture reads the comma as a group separator, e.g. "1,234.5" gives
                // 1234.5; a string such as "-." passes the pattern but fails to parse, leaving
                // 0.0.
                double.TryParse(
                    value.ToString(),
                    NumberStyles.Any,
                    NumberFormatInfo.InvariantInfo,
                    out returnValue);
                return returnValue;
            }
            catch
            {
                // A null value throws on ToString and lands here, giving 0.0.
                return returnValue;
            }
        }
    }
}
