/*
 * Keeps a process-wide table of date formats keyed by code strings such as "01". Each static
 * member builds the table on first use through the private constructor, which loads eleven
 * built-in codes. AddDateFormat and Reload rebuild it from those built-ins, so codes loaded from a
 * DataTable last only until the next of those calls.
 */
using System;
using System.Data;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiDateFormatDictionary {
		private static System.Collections.Hashtable dateFormat = new System.Collections.Hashtable();
		private static PckaikeiDateFormatDictionary instance;
		/// <summary>
		/// Number of built-in codes (11); entries added by AddDateFormat never raise it, since
		/// Reload sets it before they are added.
		/// </summary>
		private static int defaultMaxFormatKbn;

		public static int DefaultMaxFormatKbn {
			get {
				if (instance == null) instance = new PckaikeiDateFormatDictionary();
				return defaultMaxFormatKbn;
			}
		}

		private PckaikeiDateFormatDictionary() {
			dateFormat["01"] = new PckaikeiDateFormat("yyyy/MM/dd", "yyyy/mm/dd", FormatType.Seireki);
			dateFormat["02"] = new PckaikeiDateFormat("yyyyMMdd", "yyyymmdd", FormatType.Seireki);
			dateFormat["03"] = new PckaikeiDateFormat("yyyy年MM月dd日", "yyyy年mm月dd日", FormatType.Seireki);
			dateFormat["04"] = new PckaikeiDateFormat("yy/MM/dd", "yy/mm/dd", FormatType.Seireki);
			dateFormat["05"] = new PckaikeiDateFormat("yyyy/M/d", "yyyy/m/d", FormatType.Seireki);
			dateFormat["06"] = new PckaikeiDateFormat("yy/M/d", "yy/m/d", FormatType.Seireki);
			dateFormat["07"] = new PckaikeiDateFormat("ggyy/MM/dd", "平成yy/mm/dd", FormatType.Wareki);
			dateFormat["08"] = new PckaikeiDateFormat("ggyy年MM月dd日", "平成yy年mm月dd日", FormatType.Wareki);
			dateFormat["09"] = new PckaikeiDateFormat("g.yy/MM/dd", "弥生会計元号形式(g.yy/mm/dd)", FormatType.Wareki);
			dateFormat["10"] = new PckaikeiDateFormat("yyyy/MM/dd", "会計王西暦形式(yyyy/mm/dd)", FormatType.Seireki);
			dateFormat["11"] = new PckaikeiDateFormat("g.yy/MM/dd", "会計王和暦元号形式(g.yy/mm/dd)", FormatType.Wareki);
			defaultMaxFormatKbn = dateFormat.Count;
		}

		public static PckaikeiDateFormat GetFormat(string formatKbn) {
			if (instance == null) instance = new PckaikeiDateFormatDictionary();

			// An unknown code throws rather than returning null.
			if (dateFormat[formatKbn] == null) {
				throw new IndexOutOfRangeException(PckaikeiMessage.Message("E016",new object[]{"区分"}));
			}
			return (PckaikeiDateFormat)dateFormat[formatKbn];
		}

		public static System.Collections.Hashtable GetAllFormat() {
			if (instance == null) instance = new PckaikeiDateFormatDictionary();
			// Returns the shared table itself, so a caller's changes are seen by every later
			// GetFormat.
			return dateFormat;
		}

		public static void AddDateFormat(DataTable table) {
			// Starts again from only the built-ins, so a row whose code matches a built-in
			// replaces it and rows from an earlier call are dropped.
			Reload();
			string formatKbn;
			FormatType type;
			string formatValue;

			foreach (DataRow row in table.Rows) {
				formatKbn = NullReplace.NStr(row[0]);
				// A value of 0 in column 1 means Seireki; any other number means Wareki.
				type = (NullReplace.NInt(row[1]) == 0 ? FormatType.Seireki : FormatType.Wareki);
				formatValue = NullReplace.NStr(row[2]);
				// The row text is kept as the display name, and each lowercase m becomes M in the
				// pattern, e.g. "yyyy/mm/dd" becomes "yyyy/MM/dd".
				dateFormat[formatKbn] = new PckaikeiDateFormat(formatValue.Replace('m', 'M'), formatValue, type);
			}
		}

		public static void Reload() {
			dateFormat.Clear();
			instance = null;
			instance = new PckaikeiDateFormatDictionary();
		}
	}
}
