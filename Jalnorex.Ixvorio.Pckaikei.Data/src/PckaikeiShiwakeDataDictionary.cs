/*
 * Maps journal column numbers to their PckaikeiShiwakeDataProperty descriptions in a Hashtable,
 * which AddProperty fills and GetProperty reads.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System;
	using System.Collections;

	public class PckaikeiShiwakeDataDictionary
	{
		private Hashtable properties;

		/// <summary>
		/// このクラスのインスタンスを生成します。
		/// </summary>
		public PckaikeiShiwakeDataDictionary()
		{
			this.properties = new Hashtable();
		}

		/// <summary>
		/// 指定した仕訳伝票列番号とこれに関連するプロパティをディクショナリに登録します。
		/// </summary>
		/// <param name="columnNumber">仕訳伝票列番号</param>
		/// <param name="property">仕訳伝票列に関連するプロパティ</param>
		public void AddProperty(int columnNumber, PckaikeiShiwakeDataProperty property)
		{
			// Assigning by key replaces any earlier entry for the same number, where Hashtable.Add
			// would throw instead.
			this.properties[columnNumber] = property;
		}

		/// <summary>
		/// 指定した仕訳伝票列番号に関連するプロパティの情報を取得します。
		/// </summary>
		/// <param name="columnNumber">仕訳伝票列番号</param>
		/// <returns>仕訳伝票列番号に関連するプロパティ</returns>
		public PckaikeiShiwakeDataProperty GetProperty(int columnNumber)
		{
			// A missing key reads as null, so asking for an unregistered number throws
			// IndexOutOfRangeException with message E016.
			if (this.properties[columnNumber] == null)
			{
				throw new IndexOutOfRangeException(
					PckaikeiMessage.Message("E016", new object[] { "仕訳伝票列番号" }));
			}

			return (PckaikeiShiwakeDataProperty)this.properties[columnNumber];
		}

		public Hashtable GetAllProperty()
		{
			// Returns the live table rather than a copy, so changes made through it affect this
			// dictionary.
			return properties;
		}
	}
}
