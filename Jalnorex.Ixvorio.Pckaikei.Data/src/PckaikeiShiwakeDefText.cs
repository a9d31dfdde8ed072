/*
 * Definition for a text column. It holds a position range, TextKetaShiteiFrom to TextKetaShiteiTo,
 * switched on by UseTextKetaShitei, plus a subject conversion switch and its code. Each setter
 * compares first and raises Update only on a real change, so setting all five to their current
 * values leaves a loaded definition in state None. Stored rows fill the fields directly from the
 * TextColumn columns, and CreateInyoShiwakeDef marks its result Insert.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System.Data;
	using Jalnorex.Ixvorio.Framework.Library;
	
	public class PckaikeiShiwakeDefText : PckaikeiShiwakeDefBase
	{
		#region プロパティ
		/// <summary>
		/// 会計基準テキスト列の設定桁数の使用可否を取得します。
		/// </summary>
		public bool UseTextKetaShitei
		{
			get
			{
				return useTextKetaShitei;
			}
			set
			{
				if(useTextKetaShitei == value)
				{
					return;
				}

				useTextKetaShitei = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 会計基準テキスト列の設定開始桁位置を取得します。
		/// </summary>
		public int TextKetaShiteiFrom
		{
			get
			{
				return textKetaShiteiFrom;
			}
			set
			{
				// Nothing ties From to To, so a From greater than To is stored as given.
				if(textKetaShiteiFrom == value)
				{
					return;
				}

				textKetaShiteiFrom = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 会計基準テキスト列の設定終了桁位置を取得します。
		/// </summary>
		public int TextKetaShiteiTo
		{
			get
			{
				return textKetaShiteiTo;
			}
			set
			{
				if(textKetaShiteiTo == value)
				{
					return;
				}

				textKetaShiteiTo = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 会計基準テキスト列の科目変換の使用可否を取得します。
		/// </summary>
		public bool IsHenkan
		{
			get
			{
				return isHenkan;
			}
			set
			{
				if(isHenkan == value)
				{
					return;
				}

				// Shares the isHenkan field that the date definition exposes as IsJudgeKessan.
				isHenkan = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}

		/// <summary>
		/// 会計基準テキスト列の科目変換コードを取得します。
		/// </summary>
		public int HenkanCode
		{
			get
			{
				return henkanCode;
			}
			set
			{
				if(henkanCode == value)
				{
					return;
				}

				henkanCode = value;

				SetDataState(PckaikeiDataStateEnum.Update);
			}
		}
		#endregion

		#region コンストラクタ

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		public PckaikeiShiwakeDefText()
		{
		}

		/// <summary>
		/// 会計基準仕訳定義クラスを生成します。
		/// </summary>
		/// <param name="row">テキスト列情報</param>
		public PckaikeiShiwakeDefText(DataRow row):base(row)
		{
			// Assigning the fields directly keeps the None state set by the base row constructor.
			this.useTextKetaShitei = NullReplace.NBool(row["TextColumnKetaShiteiFlg"]);
			this.textKetaShiteiFrom = NullReplace.NInt(row["TextColumnKetaShiteiBegin"]);
			this.textKetaShiteiTo = NullReplace.NInt(row["TextColumnKetaShiteiEnd"]);
			this.isHenkan = NullReplace.NBool(row["TextColumnHenkanFlg"]);
			this.henkanCode = NullReplace.NInt(row["TextColumnHenkanCode"]);
		}

		/// <summary>
		/// 会計基準テキスト列クラスを生成します。
		/// </summary>
		/// <param name="packageID"></param>
		/// <param name="epapShiwakeColumnNumber"></param>
		public PckaikeiShiwakeDefText(int packageID , int epapShiwakeColumnNumber) : base(packageID, epapShiwakeColumnNumber)
		{
		}

		#endregion

		#region メソッド

		/// <summary>
		/// 引用元の仕訳処理定義から会計基準テキスト列クラスを生成します。
		/// </summary>
		public static PckaikeiShiwakeDefText CreateInyoShiwakeDef(DataRow row)
		{
			PckaikeiShiwakeDefText ret = new PckaikeiShiwakeDefText(row);

			ret.dataState = PckaikeiDataStateEnum.Insert;

			return ret;
		}

		public new PckaikeiShiwakeDefText Copy()
		{
			// The cast holds only when GetColumnType gives Text, which is any column number other
			// than 3, 5, 15, 20, 30 and 35.
			return (PckaikeiShiwakeDefText)base.Copy();
		}

		#endregion
	}
}
