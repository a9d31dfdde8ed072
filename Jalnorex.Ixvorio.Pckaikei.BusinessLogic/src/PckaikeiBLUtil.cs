/*
 * Builds the journal column definitions, keyed by column number, that screens and the conversion
 * batch share. It also builds number format strings from a column's decimal places.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// 画面と変換処理が共に使う、仕訳伝票列定義と数値書式の作成処理です。
    /// </summary>
    public class PckaikeiBLUtil
    {
        /// <summary>
        /// M_CmmPckaikeiEPAPShiwakeDataDef から、列番号ごとの列定義(名称・型・入力区分・バイト数)を作ります。
        /// </summary>
        public static PckaikeiShiwakeDataDictionary CreateShiwakeDataDictionary(UserContextData userContext, PckaikeiShiwakeDataProperty.ShiwakeKbn kbn)
        {
            PckaikeiShiwakeDataDictionary dictionary = new PckaikeiShiwakeDataDictionary();
            DataSet ds = new PckaikeiEPAPShiwakeDataDefDac().GetAllData(userContext, kbn);
            foreach (DataRow row in ds.Tables[0].Rows)
            {
                // LengthB is kept as a double such as 5.2, and the batch reads its fraction as the
                // number of decimals.
                dictionary.AddProperty(NullReplace.NInt(row["ColumnNumber"]), new PckaikeiShiwakeDataProperty(
                    NullReplace.NStr(row["ColumnName"]), NullReplace.NStr(row["Type"]),
                    NullReplace.NStr(row["InputType"]), PckaikeiDataUtil.NDouble(row["LengthB"])));
            }
            return dictionary;
        }

        /// <summary>
        /// 小数部 decimalDigits 桁の数値書式を返します(例: 5, 2 → "0.00")。整数部の桁数は書式では制限しません。
        /// </summary>
        public static string CreateDecimalFormat(int integerDigits, int decimalDigits)
        {
            // Zero or negative decimalDigits give "0", a whole-number format; integerDigits is not
            // read.
            return decimalDigits > 0 ? "0." + new string('0', decimalDigits) : "0";
        }
    }
}
