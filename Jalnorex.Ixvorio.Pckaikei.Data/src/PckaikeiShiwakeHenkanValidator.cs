/*
 * Provides checks used while converting imported data: text byte length, numeric parsing and digit
 * count, and exact date formats. The trimming variants take the value by ref, replace it with a
 * shortened string when it is too long and return whether the original fitted. Callers record
 * problems as PckaikeiShiwakeHenkanErrorData through AddError or AddTrimNumberList; both lists are
 * created on first use, so until then they are null and IsErrorExist and IsTrimNumberExist report
 * false.
 */
using System;
using System.Data;
using System.Collections;
using System.Text;
using System.Globalization;

using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// BOXデータ変換用チェッククラスです
	/// </summary>
	[ClassVersionAttribute("1.3.0")]
	public class PckaikeiShiwakeHenkanValidator
	{
        #region 構造体

        /// <summary>
        /// エラーの対象のセルを指す情報です
        /// </summary>
        public struct ErrorTarget
        {
            /// <summary>
            /// Emptyを使います
            /// </summary>
            /// <remarks>
            /// Empty==new ErrorTarget(-1,-1);
            /// </remarks>
            public static ErrorTarget Empty = new ErrorTarget(-1, -1);

            private int column;
            private int row;

            /// <summary>
            /// エラー対象セルの列番号
            /// </summary>
            public int Column
            {
                get { return this.column; }
            }

            /// <summary>
            /// エラー対象セルの行番号
            /// </summary>
            public int Row
            {
                get { return this.row; }
            }

            /// <summary>
            /// 空かどうか
            /// </summary>
            public bool IsEmpty
            {
                // Equals on a struct compares the column and row fields, so any target holding
                // (-1,-1) counts as empty, while the default (0,0) does not.
                get { return Equals(Empty); }
            }

            /// <summary>
            /// クラス外からのインスタンス生成は禁止
            /// </summary>
            /// <param name="column"></param>
            /// <param name="row"></param>
            internal ErrorTarget(int column, int row)
            {
                this.column = column;
                this.row = row;
            }
        }

        #endregion

        #region プロパティ

        /// <summary>
        /// エラー情報リストを取得します
        /// </summary>
        public DataTable ErrorList
        {
            get { return errorList; }
        }
        private DataTable errorList;

        /// <summary>
        /// 桁数が超過している列リスト
        /// </summary>
        public ArrayList TrimNumberList
        {
            get { return this.trimNumberList; }
        }
        private ArrayList trimNumberList;

        /// <summary>
        /// 桁数超過した列が存在しているかどうか
        /// </summary>
        public bool IsTrimNumberExist
        {
            get { return this.trimNumberList != null && this.trimNumberList.Count > 0; }
        }

        /// <summary>
        /// エラーが存在しているかどうか
        /// </summary>
        public bool IsErrorExist
        {
            get { return this.errorList != null && this.errorList.Rows.Count > 0; }
        }

        #endregion

        #region チェック

        /// <summary>
        /// テキスト長をチェックします。
        /// </summary>
        /// <param name="val">対象の文字列</param>
        /// <param name="length">対象の長さ</param>
        /// <returns>対象の文字列が長さ以内ならtrue、超えていればfalse</returns>
        public bool ValidateTextLength(string val, double length)
        {
            // Counts bytes under Encoding.Default rather than characters, so a double-byte
            // character weighs more than one toward the limit.
            return !(System.Text.Encoding.Default.GetByteCount(val) > length);
        }

        /// <summary>
        /// 指定したバイト分切り出した文字列を返します。trimした文字列もチェックのなかで返します。
        /// </summary>
        /// <param name="length">対象の長さ</param>
        /// <param name="val">チェック文字列（超過時はtrim後の文字列）</param>
        /// <returns></returns>
        public bool ValidateTextWithTrimData(double length, ref object val)
        {
            // Surrogate characters are dropped before encoding, so characters outside the basic
            // plane are neither counted nor kept.
            byte[] bytes = Encoding.GetEncoding("shift_jis").GetBytes(SurrogateFilter(val));

            bool s = bytes.Length <= length;

			if (!s)
			{
				// The cut is by bytes: with length 4, "あいう" encodes to 6 bytes and becomes "あい".
				// The cast drops any fractional part of length, and when the text fits val stays
				// the original object.
				val = Encoding.GetEncoding("shift_jis").GetString(bytes, 0, (int)length);
			}
            return s;
        }

        private string SurrogateFilter(object val)
        {
            StringBuilder sb = new StringBuilder();
            char tmpChar;
            string str = val.ToString();
            for (int i = 0; i < str.Length; i++)
            {
                tmpChar = str[i];
                // Both high and low halves are skipped, so a pair vanishes entirely instead of
                // becoming a replacement character.
                if (!char.IsSurrogate(tmpChar))
                {
                    sb.Append(tmpChar.ToString());
                }
            }
            return sb.ToString();
        }

        /// <summary>
        /// 数字型チェックメソッドであり、且つdouble型へ変換させます。
        /// </summary>
        /// <param name="val">チェック文字列</param>
        /// <param name="o">double型へ変換したオブジェクト</param>
        /// <returns>数字型ならばtrue、数字型でない場合はfalse</returns>
        public bool ValidateNumberWithConvertDouble(object val, out double o)
        {
            // NumberStyles.Any with invariant culture accepts signs, thousands commas, a decimal
            // point, exponents and parentheses; on failure o is 0.
            return double.TryParse(val.ToString(), NumberStyles.Any, NumberFormatInfo.InvariantInfo, out o);
        }

        /// <summary>
        /// 数値型で指定された文字の長さをチェックし、超過した文字があればカットします
        /// </summary>
        /// <param name="lengthB"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public bool ValidateNumberLengthWithTrimData(double lengthB, ref object value)
        {
            string lengthS = lengthB.ToString();
            // Takes the text before the first '.', so a limit of 5.2 gives 5 when the current
            // culture writes '.' as the decimal separator.
            int length = NullReplace.NInt(lengthS.Split('.')[0]);
            // Digits are counted with '.', ',' and '-' removed, and the result is decided before
            // any trimming.
            bool flg = length >= value.ToString().Replace(".", "").Replace(",", "").Replace("-", "").Length;
            // Leading characters are removed one at a time until the digits fit; with limit 4,
            // "-123,456" has 6 digits, so '-', '1' and '2' go and the value becomes "3,456".
            while (length < value.ToString().Replace(".", "").Replace(",", "").Replace("-", "").Length)
            {
                value = value.ToString().Remove(0, 1);
            }
            return flg;
        }

        /// <summary>
        /// 日付型チェックメソッド
        /// </summary>
        /// <param name="strDate">日付文字列</param>
        /// <param name="cultureInfo"></param>
        /// <returns>日付型に変換出来る場合はtrue、出来ない場合はfalse</returns>
        public bool ValidateDate(string strDate, string format, CultureInfo cultureInfo)
        {
            try
            {
                // The parsed date is discarded; only whether ParseExact succeeds with the given
                // format and culture matters, with extra white space allowed.
                DateTime.ParseExact
                    (strDate, format, cultureInfo, System.Globalization.DateTimeStyles.AllowWhiteSpaces);
            }
            catch
            {
                // Any exception, including one from a null or empty format, is reported as false
                // rather than thrown.
                return false;
            }

            return true;
        }

        #endregion

        #region エラー追加メソッド

        /// <summary>
        /// 会計ソフトデータ取込のエラー情報を追加します。
        /// </summary>
        /// <param name="errData">エラー情報</param>
        public void AddError(PckaikeiShiwakeHenkanErrorData errData)
        {
            if (this.errorList == null)
            {
                // The table is created on the first error with one unnamed column holding the
                // error objects, one row per error.
                this.errorList = new DataTable();
                this.errorList.Columns.Add(new DataColumn(string.Empty, typeof(PckaikeiShiwakeHenkanErrorData)));
                this.ErrorList.CaseSensitive = true;
            }

            this.errorList.Rows.Add(new object[] { errData });
        }

        /// <summary>
        /// 桁数超過した列情報を追加します。
        /// </summary>
        /// <param name="errData">エラー情報</param>
        public void AddTrimNumberList(PckaikeiShiwakeHenkanErrorData errData)
        {
            if (this.trimNumberList == null)
            {
                // Created on first use like the error table, so IsTrimNumberExist stays false
                // until an entry is added.
                this.trimNumberList = new ArrayList();
            }

            this.trimNumberList.Add(errData);
        }

        #endregion
    }
}
