/*
 * Looks up message texts by ID from the resources named after this class and fills placeholders
 * with string.Format.
 */
using System.Resources;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiMessage {

		private const string errorMessage = "[メッセージ取得失敗:{0}]";

		private static ResourceManager resource;
		private static PckaikeiMessage instance;

		private PckaikeiMessage() {
			resource = new ResourceManager(this.GetType());
		}

		public static string Message(string id, params object[] substitute) {
			try {
				if (instance == null) instance = new PckaikeiMessage();
				string message = resource.GetString(id);

				if (substitute == null || substitute.Length == 0) return message;
				return string.Format(message, substitute);
			} catch {
				// A failure while loading or formatting, such as a pattern needing more arguments,
				// returns a bracketed text holding the ID instead of throwing.
				return string.Format(errorMessage, id);
			}
		}
	}
}
