/*
 * Holds one journal-column setting of a package and tracks whether it is new, changed or
 * unchanged, so a later save knows what to write. An instance is built by the two-argument
 * constructor (marked Insert), from a DataRow (left at None) or by CreateInyoShiwakeDtl (row
 * values under a new identity, marked Insert). Each setter that changes a value calls
 * SetDataState(Update), and ResetDataState returns the item to None. PckaikeiShiwakeDtlCollection
 * numbers KetsugoJunjo on Add and marks removed items Delete through SetDataState.
 */
using System;
using System.Data;

using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 会計インポータツールEPAP仕訳に対応する出力文字列を操作するクラスです。
	/// </summary>
	/// <remarks>
	/// <seealso cref="PckaikeiShiwakeDtl"/>
	/// <seealso cref="PckaikeiShiwakeDtlCollection"/>
	/// </remarks>
	public class PckaikeiShiwakeDtl
	{
		#region メンバ

		/// <summary>
		/// パッケージ番号
		/// </summary>
		private int packageID;

		/// <summary>
		/// EPAP仕訳列番号
		/// </summary>
		private int epapShiwakeColumnNumber;

		/// <summary>
		/// 決算書登録順序
		/// </summary>
		/// <remarks>
		/// 決算書登録順序=1
		/// </remarks>
		private int ketsugoJunjo = 1;

		/// <summary>
		/// 固定設定区分
		/// </summary>
		private string koteiKbn = "1";

		/// <summary>
		/// 取込ファイル列番
		/// </summary>
		private int torikomiFileColumnNumber;

		/// <summary>
		/// 固定値（テキスト）
		/// </summary>
		private string koteiText = string.Empty;

		/// <summary>
		/// 固定値（数値）
		/// </summary>
		private double koteiNumber = 0;

		/// <summary>
		/// 固定値（日付）
		/// </summary>
		private System.DateTime koteiDate = DateTime.Now;

		/// <summary>
		/// 符号区分
		/// </summary>
		private string fugouKbn = "0";

		/// <summary>
		/// データ状態
		/// </summary>
		private PckaikeiDataStateEnum dataState;

		#endregion

		#region プロパティ

		/// <summary>
		/// パッケージ番号
		/// </summary>
		public int PackageID
		{
			get{return this.packageID;}
		}

		/// <summary>
		/// EPAP仕訳列番号
		/// </summary>
		public int EpapShiwakeColumnNumber
		{
			get{return this.epapShiwakeColumnNumber;}
		}

		/// <summary>
		/// 決算書登録順序
		/// </summary>
		public int KetsugoJunjo
		{
			get{return this.ketsugoJunjo;}
			set
			{
				// Assigning the value already held returns here, so a no-op assignment does not
				// move the state to Update; the other setters follow the same pattern.
				if(this.ketsugoJunjo==value)
				{
					return;
				}
				this.ketsugoJunjo=value;
				// Example: an item loaded from a row has state None and becomes Update here, while
				// an item built with the two-argument constructor stays Insert.
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 固定設定区分
		/// </summary>
		public string KoteiKbn
		{
			get{return this.koteiKbn;}
			set
			{
				if(this.koteiKbn==value)
				{
					return;
				}
				this.koteiKbn=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 取込ファイル列番
		/// </summary>
		public int TorikomiFileColumnNumber
		{
			get{return this.torikomiFileColumnNumber;}
			set
			{
				if(this.torikomiFileColumnNumber==value)
				{
					return;
				}
				this.torikomiFileColumnNumber=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 固定値（テキスト）
		/// </summary>
		public string KoteiText
		{
			get{return this.koteiText;}
			set
			{
				if(this.koteiText==value)
				{
					return;
				}
				this.koteiText=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 固定値（数値）
		/// </summary>
		public double KoteiNumber
		{
			get{return this.koteiNumber;}
			set
			{
				if(this.koteiNumber==value)
				{
					return;
				}
				this.koteiNumber=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 固定値（日付）
		/// </summary>
		public DateTime KoteiDate
		{
			get{return this.koteiDate;}
			set
			{
				if(this.koteiDate==value)
				{
					return;
				}
				this.koteiDate=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 符号区分
		/// </summary>
		public string FugouKbn
		{
			get{return this.fugouKbn;}
			set
			{
				if(this.fugouKbn==value)
				{
					return;
				}
				this.fugouKbn=value;
				this.SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// データ状態
		/// </summary>
		public PckaikeiDataStateEnum DataState
		{
			get{return this.dataState;}
		}

		#endregion

		#region コンストラクタ

		/// <summary>
		/// PckaikeiShiwakeDtlクラスの新しいインスタンスを初期化します。
		/// </summary>
		/// <param name="packageID">PackageID</param>
		/// <param name="epapShiwakeColumnNumber">EPAP仕訳の列番号</param>
		public PckaikeiShiwakeDtl(int packageID,int epapShiwakeColumnNumber)
		{
			this.packageID=packageID;
			this.epapShiwakeColumnNumber=epapShiwakeColumnNumber;
			// A new item starts as Insert, which SetDataState keeps until ResetDataState is
			// called.
			this.dataState=PckaikeiDataStateEnum.Insert;
		}

		/// <summary>
		/// PckaikeiShiwakeDtlクラスの新しいインスタンスを初期化します。
		/// </summary>
		/// <param name="row">DataRow行</param>
		public PckaikeiShiwakeDtl(DataRow row)
		{
			// This constructor never assigns dataState, so it stays at the enum default None and a
			// loaded row counts as unchanged until a setter runs.
			this.packageID=NullReplace.NInt(row["PackageID"]);
			this.epapShiwakeColumnNumber=NullReplace.NInt(row["EPAPShiwakeColumnNumber"]);
			this.ketsugoJunjo=NullReplace.NInt(row["KetugoJunjo"]);
			this.koteiKbn=NullReplace.NStr(row["KoteitiKbn"]);
			this.torikomiFileColumnNumber=NullReplace.NInt(row["TorikomiFileColumnNumber"]);

			this.koteiText=NullReplace.NStr(row["TextColumnKoteiti"]);
			this.koteiNumber=PckaikeiDataUtil.NDouble(row["NumberColumnKoteiti"]);
			string date=NullReplace.NStr(row["DateColumnKoteiti"]);
			// With an empty date string koteiDate keeps its initializer value, the time of
			// construction; otherwise DateTime.Parse reads the text with the current culture and
			// throws if it cannot.
			if(date.Length>0)
			{
				this.koteiDate=DateTime.Parse(date);
			}
			this.fugouKbn=NullReplace.NStr(row["NumberColumnFugouKbn"]);
		}

		/// <summary>
		/// 引用仕訳明細情報を作成します。
		/// </summary>
		/// <param name="packageID">PackageID</param>
		/// <param name="epapShiwakeColumnNumber">EPAP仕訳の列番号</param>
		/// <param name="row">DataRow行</param>
		/// <returns></returns>
		public static PckaikeiShiwakeDtl CreateInyoShiwakeDtl(int packageID,int epapShiwakeColumnNumber,DataRow row)
		{
			// All settings come from the row, then the identity is replaced and the state forced
			// to Insert, so the result is saved as a new record rather than as an update of the
			// row it was read from.
			PckaikeiShiwakeDtl dtl=new PckaikeiShiwakeDtl(row);
			dtl.packageID=packageID;
			dtl.epapShiwakeColumnNumber=epapShiwakeColumnNumber;
			dtl.dataState=PckaikeiDataStateEnum.Insert;
			return dtl;
		}

		#endregion

		#region 状態変更

		/// <summary>
		/// DataStateを変更せずに決算書登録順序を変更します
		/// </summary>
		/// <param name="value">値</param>
		/// <remarks>PckaikeiShiwakeDtlCollectionからアクセスされるので暫定的にinternal修飾子として使用しています</remarks>
		internal void SetKetsugoJunjoWithoutDataStateChange(int value)
		{
			// Unlike the KetsugoJunjo setter this leaves dataState alone; the collection's Add
			// calls it to number items by position, so the third item added gets 3.
			if(this.ketsugoJunjo==value)
			{
				return;
			}
			this.ketsugoJunjo=value;
		}

		#endregion

		#region メソッド

		/// <summary>
		/// データ状態を設定します
		/// </summary>
		/// <param name="state">状態</param>
		internal void SetDataState(PckaikeiDataStateEnum state)
		{
			// Insert is sticky: an unsaved item stays Insert whatever state is requested, so a
			// later change or a Delete from the collection does not turn it into an update or
			// delete of a stored record.
			if(this.dataState!=PckaikeiDataStateEnum.Insert)
			{
				this.dataState=state;
			}
		}

		/// <summary>
		/// インスタンスの複製を作成します。
		/// </summary>
		/// <returns></returns>
		public PckaikeiShiwakeDtl Copy()
		{
			// The constructor marks the copy Insert; the state is overwritten further down so the
			// copy keeps the original's state.
			PckaikeiShiwakeDtl copy=new PckaikeiShiwakeDtl(this.packageID,this.epapShiwakeColumnNumber);
			copy.ketsugoJunjo=this.ketsugoJunjo;
			copy.koteiKbn=this.koteiKbn;
			copy.torikomiFileColumnNumber=this.torikomiFileColumnNumber;

			copy.koteiText=this.koteiText;
			copy.koteiNumber=this.koteiNumber;
			copy.koteiDate=this.koteiDate;

			copy.fugouKbn=this.fugouKbn;

			copy.dataState=this.dataState;

			return copy;
		}

		/// <summary>
		/// データベースにアップデートされた場合のリセットメソッドです。
		/// </summary>
		public void ResetDataState()
		{
			// After None, the next value change through a setter moves the item to Update.
			this.dataState=PckaikeiDataStateEnum.None;
		}

		#endregion

		/// <summary>
		/// PackageIDを設定します
		/// </summary>
		/// <param name="packageID"></param>
		internal void SetPackageID(int packageID)
		{
			// Changes only the package number and leaves dataState as it is.
			this.packageID=packageID;
		}
	}

}
