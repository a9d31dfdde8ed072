/*
 * Converts any value to a double and falls back to 0 instead of throwing.
 */
using System.Text.RegularExpressions;
using System.Globalization;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiDataUtil {
		/// <summary>
		/// 数値型単純変換
		/// </summary>
		public static double NDouble(object value) {
			double ret = 0;
			try {
				
				// Only digits, minus, dot and comma pass, so "1,234.5" parses to 1234.5, while
				// null or "12a" gives 0.
				if (value == null || !Regex.IsMatch(value.ToString(), "^[-.,0-9]+$")) return ret;
				double.TryParse(value.ToString(), NumberStyles.Any, NumberFormatInfo.InvariantInfo, out ret);
				
				return ret;
			} catch {
				return ret;
			}
		}
	}
}
