/*
 * Holds the base settings for how one column, identified by epapShiwakeColumnNumber, is mapped
 * within a package, along with that column's detail rows in DtlList. The base exposes read-only
 * getters, while the Text, Number and Date subclasses add setters that raise the Update flag
 * through SetDataState. IsEditing reports unsaved work across this object and its details. Copy
 * and CreateInyoShiwakeDefBase build copies whose concrete class is chosen from the column number
 * by GetColumnType.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System.Data;
	using Jalnorex.Ixvorio.Framework.Library;
	
	public class PckaikeiShiwakeDefBase
	{
		protected int packageID;
		public int PackageID
		{
			get{return packageID;}
		}

		protected int epapShiwakeColumnNumber;
		public int EPAPShiwakeColumnNumber
		{
			get{return epapShiwakeColumnNumber;}
		}

		protected bool useTextKetaShitei;
		public bool UseTextKetaShitei
		{
			get{return useTextKetaShitei;}
		}

		protected int textKetaShiteiFrom;
		public int TextKetaShiteiFrom
		{
			get{return textKetaShiteiFrom;}
		}

		protected int textKetaShiteiTo;
		public int TextKetaShiteiTo
		{
			get{return textKetaShiteiTo;}
		}

		protected bool isHenkan;
		public bool IsHenkan
		{
			get{return isHenkan;}
		}

		protected int henkanCode;
		public int HenkanCode
		{
			get{return henkanCode;}
		}

		protected string numberMarumeKbn = "0";
		public string NumberMarumeKbn
		{
			get{return numberMarumeKbn;}
		}

		protected string dateFormat = string.Empty;
		public string DateFormat
		{
			get{return dateFormat;}
		}

		protected PckaikeiShiwakeDtlCollection dtlList;
		public PckaikeiShiwakeDtlCollection DtlList
		{
			get{return dtlList;}
			set{dtlList = value;}
		}

		protected PckaikeiDataStateEnum dataState;

		/// <summary>
		/// データ状態を取得します。
		/// </summary>
		public PckaikeiDataStateEnum DataState
		{
			get{return dataState;}
		}

		/// <summary>
		/// データの変更状況を取得します。
		/// </summary>
		public bool IsEditing
		{
			get
			{
				// The flags combine bitwise, so a state of Insert, Update or both counts as
				// editing without the details being checked.
				if((DataState & (PckaikeiDataStateEnum.Insert | PckaikeiDataStateEnum.Update)) > 0)
				{
					return true;
				}

				// Then the details are checked: any detail whose state is not None, or any pending
				// deletion in DtlList, also counts as editing. A clean state with clean details
				// and no deletions gives false.
				foreach(PckaikeiShiwakeDtl dtl in DtlList)
				{
					if(dtl.DataState != PckaikeiDataStateEnum.None)
					{
						return true;
					}
				}

				if(DtlList.HasDeleteList)
				{
					return true;
				}

				return false;
			}
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		public PckaikeiShiwakeDefBase()
		{
			// Every constructor chains here, so DtlList starts as an empty collection rather than
			// null.
			dtlList = new PckaikeiShiwakeDtlCollection();
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		/// <param name="row">仕訳処理定義</param>
		public PckaikeiShiwakeDefBase(DataRow row):this()
		{
			this.packageID = NullReplace.NInt(row["PackageID"]);
			this.epapShiwakeColumnNumber = NullReplace.NInt(row["EPAPShiwakeColumnNumber"]);

			// A definition loaded from a row starts as None, so it is not editing. Subclass row
			// constructors assign their own fields directly, which keeps it None.
			dataState = PckaikeiDataStateEnum.None;
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		/// <param name="packageID"></param>
		/// <param name="epapShiwakeColumnNumber"></param>
		public PckaikeiShiwakeDefBase(int packageID , int epapShiwakeColumnNumber):this()
		{
			this.packageID = packageID;
			this.epapShiwakeColumnNumber = epapShiwakeColumnNumber;
			// A definition built from plain numbers is new and starts as Insert.
			dataState = PckaikeiDataStateEnum.Insert;
		}

		public PckaikeiShiwakeDefBase Copy()
		{
			PckaikeiShiwakeDefBase ret = null;

			// The class of the copy follows the column number, not this object's runtime type.
			// Column 3 gives a date definition; 5, 15, 20, 30 or 35 give a number definition; any
			// other number gives a text definition, so ret is never left null. Every field is
			// copied, even ones the chosen class does not expose.
			switch(GetColumnType(epapShiwakeColumnNumber))
			{
				case PckaikeiColumnType.Text:
					ret = new PckaikeiShiwakeDefText();
					break;
				case PckaikeiColumnType.Number:
					ret = new PckaikeiShiwakeDefNumber();
					break;
				case PckaikeiColumnType.Date:
					ret = new PckaikeiShiwakeDefDate();
					break;
			}

			ret.packageID = packageID;
			ret.epapShiwakeColumnNumber = epapShiwakeColumnNumber;
			ret.useTextKetaShitei = useTextKetaShitei;
			ret.textKetaShiteiFrom = textKetaShiteiFrom;
			ret.textKetaShiteiTo = textKetaShiteiTo;
			ret.isHenkan = isHenkan;
			ret.henkanCode = henkanCode;
			ret.numberMarumeKbn = numberMarumeKbn;
			ret.dateFormat = dateFormat;
			ret.dataState = dataState;
			ret.dtlList = dtlList.Copy();

			return ret;
		}

		protected void SetDataState(PckaikeiDataStateEnum state)
		{
			// Adds the flag without clearing the others: starting from Insert,
			// SetDataState(Update) leaves Insert|Update, and repeating the call changes nothing.
			if((dataState & state) > 0)
			{
				return;
			}
			else
			{
				dataState = dataState | state;
			}
		}

		public void ResetDataState()
		{
			dataState = PckaikeiDataStateEnum.None;

			foreach(PckaikeiShiwakeDtl dtl in this.DtlList)
			{
				dtl.ResetDataState();
			}
		}

		internal PckaikeiShiwakeDefBase CreateInyoShiwakeDefBase(int packageID)
		{
			PckaikeiShiwakeDefBase ret = Copy();

			// The copy is marked Insert whatever this object's state was, and its package ID and
			// each detail's package ID are set to the target package.
			ret.dataState = PckaikeiDataStateEnum.Insert;

			//データ構造体をコピーしたので親パッケージIDを書き換える
			ret.packageID = packageID;
			foreach(PckaikeiShiwakeDtl dtl in ret.DtlList)
			{
				dtl.SetPackageID(packageID);
			}

			return ret;
		}

		/// <summary>
		/// 仕訳処理定義に準拠した仕訳会計基準列の列タイプを返します。
		/// </summary>
		/// <param name="type"></param>
		/// <returns></returns>
		public static PckaikeiColumnType GetColumnType(int type)
		{
			// Any number not listed, including 0 and negatives, defaults to Text.
			switch (type)
			{
				case 3:
					return PckaikeiColumnType.Date;

				case 5:
				case 15:
				case 20:
				case 30:
				case 35:
					return PckaikeiColumnType.Number;

				default:
					return PckaikeiColumnType.Text;
			}
		}
	}
}
