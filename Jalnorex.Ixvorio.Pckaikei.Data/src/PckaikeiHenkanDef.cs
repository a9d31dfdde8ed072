/*
 * Holds one conversion definition of a package: its package ID, code, name, master kind, a detail
 * DataTable and an edit state. One built from values starts as Insert and one read from a DataRow
 * as None. ResetDataState returns it to None once changes are stored, and Copy or
 * CreateInyoHenkanDef clone it together with its table.
 */
using System;
using System.Data;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiHenkanDef {
		private int packageID;
		private int henkanCode;
		private string henkanName;
		private PckaikeiInyoMasterKbn inyoMasterKbn = PckaikeiInyoMasterKbn.Other;
		private DataTable dataSource;
		private PckaikeiDataStateEnum dataState;

		public int PackageID { get { return packageID; } }
		public int HenkanCode { get { return henkanCode; } }
		public string HenkanName { get { return henkanName; } }
		public PckaikeiInyoMasterKbn InyoKamokuKbn {
			get { return inyoMasterKbn; }
			set {
				inyoMasterKbn = value;
			}
		}
		public DataTable DataSource {
			get { return dataSource; }
			set {
				dataSource = value;
				// A kind stored in the table's extended properties overrides the current one;
				// Enum.Parse accepts a member name or number and throws on other text.
				if (value.ExtendedProperties.ContainsKey(PckaikeiConst.ColInyoMasterKbn)) {
					inyoMasterKbn 
						= (PckaikeiInyoMasterKbn)Enum.Parse(typeof(PckaikeiInyoMasterKbn), NullReplace.NStr(value.ExtendedProperties[PckaikeiConst.ColInyoMasterKbn]));
				}
			}
		}
		public PckaikeiDataStateEnum DataState { get { return dataState; } }
		public bool IsEditing {
			get {
				// Pending row changes count as editing even when the definition's own state is
				// None.
				if (dataSource != null && dataSource.GetChanges() != null) return true;
				return (dataState == PckaikeiDataStateEnum.None ? false : true);
			}
		}

		public override string ToString() {
			return HenkanName;
		}

		private PckaikeiHenkanDef() {
		}
		public PckaikeiHenkanDef(int packageID, int henkanCode, string henkanName, PckaikeiInyoMasterKbn kbn) {
			this.packageID = packageID;
			this.henkanCode = henkanCode;
			this.henkanName = henkanName;
			this.inyoMasterKbn = kbn;
			this.dataState = PckaikeiDataStateEnum.Insert;
		}

		public PckaikeiHenkanDef(DataRow row) {
			packageID = NullReplace.NInt(row[PckaikeiConst.ColPackageID]);
			henkanCode = NullReplace.NInt(row[PckaikeiConst.ColHenkanCode]);
			henkanName = NullReplace.NStr(row[PckaikeiConst.ColHenkanName]);
			inyoMasterKbn = (PckaikeiInyoMasterKbn)Enum.Parse(typeof(PckaikeiInyoMasterKbn), NullReplace.NStr(row[PckaikeiConst.ColInyoMasterKbn]));
			dataState = PckaikeiDataStateEnum.None;
		}

		public PckaikeiHenkanDef Copy() {
			PckaikeiHenkanDef item = new PckaikeiHenkanDef();
			// DataSource must be set before Copy because its table is duplicated, not shared; the
			// edit state carries over unchanged.
			item.dataSource = dataSource.Copy();
			item.dataState = this.dataState;
			item.henkanCode = this.henkanCode;
			item.henkanName = this.henkanName;
			item.inyoMasterKbn = this.inyoMasterKbn;
			item.packageID = this.packageID;
			return item;
		} 

		internal PckaikeiHenkanDef CreateInyoHenkanDef(int packageID) {
			PckaikeiHenkanDef ret = this.Copy() ;
			// Only the package ID differs from a plain Copy, so an Insert or None state is kept as
			// it is.
			ret.packageID = packageID;
			return ret;
		}


		public void ResetDataState() {
			dataState = PckaikeiDataStateEnum.None;
			if (dataSource != null) {
				// AcceptChanges marks every detail row Unchanged, so IsEditing turns false.
				dataSource.AcceptChanges();
			}
		}

	}
}
