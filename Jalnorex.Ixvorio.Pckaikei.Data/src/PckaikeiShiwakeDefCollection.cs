/*
 * Ordered list of the column definitions for one package, with a read-only index, aggregate state
 * checks and two copy methods. IsEditing is true when any item is editing. IsDeleteAll is true
 * when no item is a pending insert and none has detail rows, which includes an empty collection.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System;
	using System.Collections;

	public class PckaikeiShiwakeDefCollection : System.Collections.CollectionBase
	{
		private int packageID;
		public int PackageID
		{
			get{return packageID;}
		}

		/// <summary>
		/// 指定した行の行データ構造体を取得します。
		/// </summary>
		public PckaikeiShiwakeDefBase this[int index]
		{
			get
			{
				// An index outside 0 to Count-1 throws ArgumentOutOfRangeException with message
				// E016.
				if(index < 0 || index >= Count)
				{
					throw new System.ArgumentOutOfRangeException(
						"index",
						index,
						PckaikeiMessage.Message("E016", new object[] { "インデックス" }));
				}

				return (PckaikeiShiwakeDefBase)InnerList[index];
			}
		}

		public bool IsEditing
		{
			get
			{
				foreach(PckaikeiShiwakeDefBase shiwake in this)
				{
					if(shiwake.IsEditing)
					{
						return true;
					}
				}
				return false;
			}
		}

		/// <summary>
		/// 仕訳列の仕訳情報がすべて削除状態かを返します。
		/// </summary>
		public bool IsDeleteAll
		{
			get
			{
				foreach(PckaikeiShiwakeDefBase shiwake in this)
				{
					// Either a pending insert or any remaining detail means not everything is
					// deleted.
					if((shiwake.DataState & PckaikeiDataStateEnum.Insert) == PckaikeiDataStateEnum.Insert ||
						shiwake.DtlList.Count > 0)
					{
						return false;
					}
				}
				return true;
			}
		}

		public PckaikeiShiwakeDefCollection()
		{
		}

		public PckaikeiShiwakeDefCollection(int packageID)
		{
			this.packageID = packageID;
		}

		public int Add(PckaikeiShiwakeDefBase value)
		{
			// Adds straight to InnerList, so CollectionBase's OnInsert and OnValidate hooks do not
			// run and duplicates are not checked.
			return InnerList.Add(value);
		}

		public void ResetDataState()
		{
			foreach(PckaikeiShiwakeDefBase shiwake in this)
			{
				shiwake.ResetDataState();
			}
		}

		public PckaikeiShiwakeDefCollection Copy()
		{
			// Keeps the same package ID and copies each item with that item's own Copy.
			PckaikeiShiwakeDefCollection ret = new PckaikeiShiwakeDefCollection(packageID);

			foreach(PckaikeiShiwakeDefBase shiwake in this)
			{
				ret.Add(shiwake.Copy());
			}

			return ret;
		}

		public PckaikeiShiwakeDefCollection CreateInyoShiwakeDefCollection(int packageID)
		{
			// Unlike Copy, this re-targets every item to packageID and marks each one Insert.
			PckaikeiShiwakeDefCollection ret = new PckaikeiShiwakeDefCollection(packageID);

			foreach (PckaikeiShiwakeDefBase baseData in this)
			{
				ret.Add(baseData.CreateInyoShiwakeDefBase(packageID));
			}

			return ret;
		}
	}
}
