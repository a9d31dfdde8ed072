/*
 * Definition for a date column. It adds an editable input format and a flag for whether the column
 * is used to judge the closing date, and each setter raises Update only when the value actually
 * changes.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System.Data;
	using Jalnorex.Ixvorio.Framework.Library;
	
	public class PckaikeiShiwakeDefDate : PckaikeiShiwakeDefBase
	{
		#region プロパティ
		/// <summary>
		/// 簡易入力形式を取得します。
		/// </summary>
		public string DateFormat
		{
			get
			{
				return dateFormat;
			}
			set
			{
				if(dateFormat == value)
				{
					return;
				}

				dateFormat = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 会計基準に切り替えた列をポスティング仕訳時に決算日付の判定列とするかを取得します。
		/// </summary>
		public bool IsJudgeKessan
		{
			get
			{
				// Kept in the shared isHenkan field, which the text definition uses as its
				// conversion flag. The row constructor reads it from TextColumnHenkanFlg.
				return isHenkan;
			}
			set
			{
				if(isHenkan == value)
				{
					return;
				}

				isHenkan = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		#endregion

		#region コンストラクタ

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		public PckaikeiShiwakeDefDate()
		{
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		/// <param name="row">仕訳処理定義</param>
		public PckaikeiShiwakeDefDate(DataRow row):base(row)
		{
			// Assigned straight to the fields, so the None state set by the base row constructor
			// is kept.
			this.dateFormat = NullReplace.NStr(row["DateColumnInputFormat"]);
			this.isHenkan = NullReplace.NBool(row["TextColumnHenkanFlg"]);
		}
	
		/// <summary>
		/// 会計基準仕訳日付列クラスを生成します。
		/// </summary>
		/// <param name="packageID"></param>
		/// <param name="epapShiwakeColumnNumber"></param>
		public PckaikeiShiwakeDefDate(int packageID , int epapShiwakeColumnNumber) : base(packageID, epapShiwakeColumnNumber)
		{
		}

		#endregion

		#region メソッド

		/// <summary>
		/// 引用元の仕訳処理定義から会計基準仕訳日付列クラスを生成します。
		/// </summary>
		public static PckaikeiShiwakeDefDate CreateInyoShiwakeDef(DataRow row)
		{
			PckaikeiShiwakeDefDate ret = new PckaikeiShiwakeDefDate(row);

			// A definition created from a source row is treated as a new record.
			ret.dataState = PckaikeiDataStateEnum.Insert;

			return ret;
		}

		public new PckaikeiShiwakeDefDate Copy()
		{
			// base.Copy picks the class from the column number, so this cast holds only for column
			// 3. Any other number produces a different class and the cast throws
			// InvalidCastException.
			return (PckaikeiShiwakeDefDate)base.Copy();
		}

		#endregion
	}
}
