/*
 * Typed list of package definitions that finds and removes entries by package ID and hands out new
 * IDs above PackageIDDefaultMax.
 */
using System;
using System.Collections;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiPackageDefCollection : System.Collections.CollectionBase {
		public PckaikeiPackageDef this[int index] {
			get {
				if (index < 0 || index >= this.Count) {
					throw new ArgumentOutOfRangeException("index", index,PckaikeiMessage.Message("E016",new object[]{"インデックス"}));
				}
				return (PckaikeiPackageDef)InnerList[index];
			}
		}

		public PckaikeiPackageDefCollection() {}

		public int Add(PckaikeiPackageDef value) { return InnerList.Add(value); }
		public void Remove(PckaikeiPackageDef value) {
			// Matches on PackageID rather than on the reference and removes only the last match;
			// no match throws with message E017.
			for (int i = Count - 1; i >= 0; --i) {
				PckaikeiPackageDef item = this[i];
				if (item.PackageID == value.PackageID) {
					InnerList.Remove(item);
					return;
				}
			}
			throw new ArgumentOutOfRangeException("value", value ,PckaikeiMessage.Message("E017",new object[]{"会計パッケージ定義"}));
		}

		public bool Contains(PckaikeiPackageDef value) { return InnerList.Contains(value); }

		public PckaikeiPackageDef Find(int packageID) {
			foreach (PckaikeiPackageDef item in this) {
				if (item.PackageID == packageID) return item;
			}
			return null;
		}
		
		public int GetNewPackageID() {
			// New IDs start above 1000: with packages 5 and 1003 present the result is 1004, and
			// with none above 1000 it is 1001.
			int maxID = PckaikeiConst.PackageIDDefaultMax;
			foreach (PckaikeiPackageDef item in this) {
				if (item.PackageID > maxID) maxID = item.PackageID;
			}
			return maxID + 1;
		}

		public PckaikeiPackageDef CreateNewPackage() {
			PckaikeiPackageDef ret = new PckaikeiPackageDef(GetNewPackageID());
			// The new definition is already in the list, in Insert state, when returned.
			Add(ret);
			return ret;
		}
	}
}
