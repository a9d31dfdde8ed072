using System;
using System.Collections;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 仕訳明細情報コレクションクラスです。
	/// </summary>
	/// <remarks>
	/// <seealso cref="PckaikeiShiwakeDtl"/>
	/// <seealso cref="PckaikeiShiwakeDtlCollection"/>
	/// </remarks>
	public class PckaikeiShiwakeDtlCollection:CollectionBase
	{
		/// <summary>
		/// 削除リスト
		/// </summary>
		private PckaikeiShiwakeDtlCollection deleteList;

		/// <summary>
		/// インデックスを指定して要素を取得します
		/// </summary>
		public PckaikeiShiwakeDtl this[int index]
		{
			get
			{
				if(index<0 || index>=this.Count)
				{
					throw new ArgumentOutOfRangeException("index",index,PckaikeiMessage.Message("E016","インデックス"));
				}
				return (PckaikeiShiwakeDtl)(this.InnerList[index]);
			}
		}

		/// <summary>
		/// 削除リスト
		/// </summary>
		public PckaikeiShiwakeDtlCollection DeleteList
		{
			get{return this.deleteList;}
		}

		/// <summary>
		/// 削除リストを保持しているか
		/// </summary>
		public bool HasDeleteList
		{
			get{return this.deleteList!=null && this.deleteList.Count>0;}
		}



		/// <summary>
		/// PckaikeiShiwakeDtlCollectionクラスの新しいインスタンスを初期化します
		/// </summary>
		public PckaikeiShiwakeDtlCollection()
		{
		}

		/// <summary>
		/// PckaikeiShiwakeDtlを削除した場合の処理
		/// </summary>
		protected override void OnRemoveComplete(int index, object value)
		{
			try
			{
				((PckaikeiShiwakeDtl)value).SetDataState(PckaikeiDataStateEnum.Delete);
				// A row still Insert after SetDataState was never saved, so it is dropped without
				// going onto the delete list.
				if(((PckaikeiShiwakeDtl)value).DataState==PckaikeiDataStateEnum.Insert)
				{
					return;
				}

				if(this.deleteList==null)
				{
					this.deleteList=new PckaikeiShiwakeDtlCollection();
				}
				// Removed rows that were already saved are kept here so the save step can issue
				// their deletes.
				this.deleteList.Add((PckaikeiShiwakeDtl)value);
			}
			finally
			{
				// Runs even if the cast or state change throws, so CollectionBase still completes
				// its removal handling.
				base.OnRemoveComplete (index, value);
			}
		}

		/// <summary>
		/// PckaikeiShiwakeDtlを追加します.
		/// </summary>
		/// <returns></returns>
		public int Add(PckaikeiShiwakeDtl value)
		{
			// Order is 1-based and equals the position at add time; for example, adding to a
			// 3-item collection gives 4.
			int junjo=this.Count+1;
			// Items marked Delete keep their order, so adding to the delete list leaves the stored
			// value as it was.
			if(value.DataState!=PckaikeiDataStateEnum.Delete)
			{
				value.SetKetsugoJunjoWithoutDataStateChange(junjo);
			}
			return this.InnerList.Add(value);
		}

		/// <summary>
		/// PckaikeiShiwakeDtlを削除します.
		/// </summary>
		/// <returns></returns>
		public void Remove(PckaikeiShiwakeDtl value)
		{
			// Goes through List, as RemoveAt does, so OnRemoveComplete marks the item deleted and
			// puts a saved one on the delete list.
			this.List.Remove(value);
		}

		/// <summary>
		/// インスタンスの複製を作成します。
		/// </summary>
		/// <returns></returns>
		public PckaikeiShiwakeDtlCollection Copy()
		{
			PckaikeiShiwakeDtlCollection collection=new PckaikeiShiwakeDtlCollection();
			foreach(PckaikeiShiwakeDtl dtl in this)
			{
				// Each copy is renumbered by Add, so order values come out as 1..n in enumeration
				// order.
				collection.Add(dtl.Copy());
			}
			return collection;
		}
	}
}
