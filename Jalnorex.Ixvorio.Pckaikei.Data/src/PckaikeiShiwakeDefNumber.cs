/*
 * Definition for a number column whose only editable setting is the rounding kind. For stored rows
 * it is read from NumberColumnMarumeKbn, and changing it marks Update.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System.Data;
	using Jalnorex.Ixvorio.Framework.Library;

	public class PckaikeiShiwakeDefNumber : PckaikeiShiwakeDefBase
	{
		#region プロパティ
		/// <summary>
		/// 会計基準数値列の端数処理区分を取得します。
		/// </summary>
		public string NumberMarumeKbn
		{
			get
			{
				return numberMarumeKbn;
			}
			set
			{
				// An equal value returns early, so setting the same kind again leaves the state
				// untouched.
				if(numberMarumeKbn == value)
				{
					return;
				}

				numberMarumeKbn = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		#endregion

		#region コンストラクタ

		/// <summary>
		/// この列クラスを生成します。
		/// </summary>
		public PckaikeiShiwakeDefNumber()
		{
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		/// <param name="row">数値列情報</param>
		public PckaikeiShiwakeDefNumber(DataRow row):base(row)
		{
			// Set directly, so a loaded definition stays in state None.
			this.numberMarumeKbn = NullReplace.NStr(row["NumberColumnMarumeKbn"]);
		}

		/// <summary>
		/// 会計基準数値列クラスを生成します。
		/// </summary>
		/// <param name="packageID"></param>
		/// <param name="epapShiwakeColumnNumber"></param>
		public PckaikeiShiwakeDefNumber(int packageID , int epapShiwakeColumnNumber) : base(packageID, epapShiwakeColumnNumber)
		{
		}

		#endregion

		#region メソッド

		/// <summary>
		/// 引用元の仕訳処理定義から会計基準数値列クラスを生成します。
		/// </summary>
		public static PckaikeiShiwakeDefNumber CreateInyoShiwakeDef(DataRow row)
		{
			PckaikeiShiwakeDefNumber ret = new PckaikeiShiwakeDefNumber(row);

			ret.dataState = PckaikeiDataStateEnum.Insert;

			return ret;
		}

		public new PckaikeiShiwakeDefNumber Copy()
		{
			// The cast holds only when GetColumnType gives Number, which means column 5, 15, 20,
			// 30 or 35.
			return (PckaikeiShiwakeDefNumber)base.Copy();
		}
		#endregion
	}
}
