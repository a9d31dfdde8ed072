/*
 * Immutable holder for one date format: the pattern used for formatting, the text shown for it,
 * and its FormatType, all fixed at construction.
 */
using System;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiDateFormat {
		private string format;
		private string displayName;
		private FormatType type;

		public string Format { get { return format; } }
		public string DisplayName { get { return displayName; } }
		public FormatType Type { get { return type; } }

		public PckaikeiDateFormat(string format, string displayName, FormatType type) {
			this.format = format;
			this.displayName = displayName;
			this.type = type;
		}
	}
}
