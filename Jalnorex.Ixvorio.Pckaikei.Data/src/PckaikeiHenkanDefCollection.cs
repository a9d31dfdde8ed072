/*
 * Typed list of the conversion definitions of one package ID, with lookup by code and cloning of
 * the whole set under another package.
 */
using System;
using System.Collections;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiHenkanDefCollection : System.Collections.CollectionBase {
		private int packageID;

		public int PackageID { get { return packageID; } }
		public PckaikeiHenkanDef this[int index] {
			get {
				// Out-of-range indexes throw with the E016 message instead of the list's own
				// exception.
				if (index < 0 || index >= this.Count) {
					throw new ArgumentOutOfRangeException("index", index,PckaikeiMessage.Message("E016",new object[]{"インデックス"}) );
				}
				return (PckaikeiHenkanDef)InnerList[index];
			}
		}

		public PckaikeiHenkanDefCollection(){}
		public PckaikeiHenkanDefCollection(int packageID) { this.packageID = packageID; }

		public int Add(PckaikeiHenkanDef value) { return InnerList.Add(value); }
		public void Remove(PckaikeiHenkanDef value) { InnerList.Remove(value); }

		public PckaikeiHenkanDef Find(int henkanCode) {
			foreach (PckaikeiHenkanDef item in this) {
				// Returns the first definition with this code, or null when none matches.
				if (item.HenkanCode == henkanCode) return item;
			}
			return null;
		}

		public PckaikeiHenkanDefCollection CreateInyoHenkanDefCollection(int packageID) {
			PckaikeiHenkanDefCollection ret = new PckaikeiHenkanDefCollection(packageID) ;
			
			foreach (PckaikeiHenkanDef item in this) {
				// Each definition is cloned with its table; the originals stay in this collection.
				ret.Add(item.CreateInyoHenkanDef(packageID));
			}
			return ret ;
		}
		
	}
}
