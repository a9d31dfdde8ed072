/*
 * Represents one accounting package definition: its ID, name, import-file column count, first
 * import row, and a detail table pairing column numbers with column names. Property setters mark
 * it Update unless it is still Insert, IsEditing also checks the detail rows, and ResetDataState
 * clears both once changes are stored. Copy and CreateInyoPackageDef clone it with its detail
 * table.
 */
using System;
using System.Data;
using System.Text;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data {
	public class PckaikeiPackageDef {
		private int packageID;
		private string packageName;
		private int torikomiFileColumnCount;
		/// <summary>
		/// Stays 1 for definitions built from an ID; the DataRow constructor overwrites it with the
		/// stored value.
		/// </summary>
		private int torikomiKaishiRowNumber = 1;
		private DataTable datasource;
		private PckaikeiDataStateEnum dataState;

		public int PackageID {
			get {
				return packageID;
			}
		}
		public string PackageName {
			get { return packageName; }
			set {
				// Assigning an equal value changes nothing, so only a real change marks the
				// definition Update.
				if (packageName == value) return;
				packageName = value;
				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		public int TorikomiFileColumnCount {
			get {
				return torikomiFileColumnCount;
			}
			set {
				if (torikomiFileColumnCount == value) return;
				torikomiFileColumnCount = value;
				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		public int TorikomiKaishiRowNumber {
			get {
				return torikomiKaishiRowNumber;
			}
			set {
				if (torikomiKaishiRowNumber == value) return;
				torikomiKaishiRowNumber = value;
				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		public DataTable DataSource {
			get {
				return datasource;
			}
			set {
				datasource = value;
			}
		}
		public PckaikeiDataStateEnum DataState {
			get { return dataState; }
		}
		public bool IsEditing {
			get {
				// Checks its own state first, then any detail row that is added, modified or
				// deleted; DataSource must be set when the state is None.
				if (this.dataState != PckaikeiDataStateEnum.None) return true;
				foreach (DataRow row in datasource.Rows) {
					if (row.RowState != DataRowState.Unchanged) return true;
				}
				return false;
			}
		}

		public PckaikeiPackageDef(int packageID) {
			this.packageID = packageID;
			this.dataState = PckaikeiDataStateEnum.Insert;
		}
		/// <summary>
		/// The state is not assigned here, so it keeps the enum's default value.
		/// </summary>
		public PckaikeiPackageDef(DataRow row) {
			packageID = NullReplace.NInt(row[PckaikeiConst.ColPackageID]);
			packageName = NullReplace.NStr(row[PckaikeiConst.ColPackageName]);
			torikomiFileColumnCount = NullReplace.NInt(row[PckaikeiConst.ColTorikomiFileColumnCount]);
			torikomiKaishiRowNumber = NullReplace.NInt(row[PckaikeiConst.ColTorikomiKaishiRowNumber]);
		}

		public override string ToString() {
			return PackageName;
		}
		protected void SetDataState(PckaikeiDataStateEnum state) {
			// A definition not yet stored stays Insert, so editing a new one never turns it into
			// an Update.
			if (dataState != PckaikeiDataStateEnum.Insert) {
				dataState = state;
			}
		}
		public void ResetDataState() {
			dataState = PckaikeiDataStateEnum.None;
			if (datasource != null) {
				datasource.AcceptChanges();
			}
		}

		public PckaikeiPackageDef Copy() {
			PckaikeiPackageDef ret = new PckaikeiPackageDef(PackageID);
			ret.datasource = datasource.Copy();
			ret.dataState = dataState;
			ret.packageName = packageName;
			ret.torikomiFileColumnCount = torikomiFileColumnCount;
			ret.torikomiKaishiRowNumber = torikomiKaishiRowNumber;
			return ret;
		}

		public PckaikeiPackageDef CreateInyoPackageDef(int packageID) {
			// Unlike Copy, the clone gets the given ID and starts as Insert, so it is stored as a
			// new package.
			PckaikeiPackageDef ret = new PckaikeiPackageDef(packageID);
			ret.datasource = datasource.Copy();
			ret.packageName = packageName;
			ret.torikomiFileColumnCount = torikomiFileColumnCount;
			ret.torikomiKaishiRowNumber = torikomiKaishiRowNumber;
			return ret;
		}

		public string GetPackageDtlName(int torikomiFileColumnNumber) {
			// Returns the name from the first detail row with this column number; no match throws
			// IndexOutOfRangeException with message E017.
			DataRow[] rows = datasource.Select(MakeFilter(PckaikeiConst.ColTorikomiFileColumnNumber, torikomiFileColumnNumber));
			if (rows.Length == 0) {
				throw new IndexOutOfRangeException(PckaikeiMessage.Message("E017",new object[]{torikomiFileColumnNumber}));
			}
			return rows[0][PckaikeiConst.ColTorikomiFileColumnName].ToString();
		}

		public int GetPackageDtlNumber(string torikomiFileColumnName) {
			// Reverse lookup: the first row whose name matches exactly gives its number.
			DataRow[] rows = datasource.Select(MakeFilter(PckaikeiConst.ColTorikomiFileColumnName, torikomiFileColumnName));
			if (rows.Length == 0) {
				throw new IndexOutOfRangeException(PckaikeiMessage.Message("E017",new object[]{torikomiFileColumnName}));
			}
			return NullReplace.NInt(rows[0][PckaikeiConst.ColTorikomiFileColumnNumber]);
		}
		private string MakeFilter(string columnName, object value) {
			// Builds an equality filter for DataTable.Select with the value in quotes, e.g. column
			// number 3 gives TorikomiFileColumnNumber='3'.
			StringBuilder sb = new StringBuilder();
			sb.Append(columnName);
			sb.Append("='");
			sb.Append(value);
			sb.Append("'");
			return sb.ToString();
		}
	}
}
