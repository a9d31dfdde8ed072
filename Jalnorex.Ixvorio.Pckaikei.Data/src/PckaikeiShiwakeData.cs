/*
 * Holds one journal-slip row as 37 string fields plus one bool flag. Every string starts as
 * string.Empty, so a column that was never set reads back as empty rather than null. The named
 * properties and the integer indexer use the same backing fields, so a value written one way is
 * seen the other way. The indexer numbers the columns 1 to 37 and throws for any other number.
 * Only the two amount properties format their value on read, turning numeric text into grouped
 * digits; the indexer returns amounts exactly as stored.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System;
	using Jalnorex.Ixvorio.Framework.Library.Attribute;

	/// <summary>
	/// Plain data holder with no validation: any string, including null, can be stored in any
	/// column, and nothing checks that a code matches its name.
	/// </summary>
	[ClassVersionAttribute("1.1.0")]
	public class PckaikeiShiwakeData
	{
		/// <summary>
		/// Lies outside the numbered columns, so it is reachable only through IsFukugo and never
		/// through the indexer; it defaults to false.
		/// </summary>
		private bool isFukugo;

		/// <summary>
		/// Column 1 in the indexer. Each property's column number is fixed by the switches below,
		/// so reordering the cases changes what positional readers and writers see.
		/// </summary>
		public string DeleteFlag
		{
			get{return this.deleteFlag;}
			set{this.deleteFlag = value;}
		}

		public string KomonsakiNumber
		{
			get{return this.komonsakiNumber;}
			set{this.komonsakiNumber = value;}
		}

		public string Ymd
		{
			get{return this.ymd;}
			set{this.ymd = value;}
		}

		public string Kessan
		{
			get{return this.kessan;}
			set{this.kessan = value;}
		}

		public string DenpyoNumber
		{
			get{return this.denpyoNumber;}
			set{this.denpyoNumber = value;}
		}

		public string KariKanjoKamokuCode
		{
			get{return this.kariKanjoKamokuCode;}
			set{this.kariKanjoKamokuCode = value;}
		}

		public string KariKanjoKamokuName
		{
			get{return this.kariKanjoKamokuName;}
			set{this.kariKanjoKamokuName = value;}
		}

		public string KariHojoCode
		{
			get{return this.kariHojoCode;}
			set{this.kariHojoCode = value;}
		}

		public string KarihojoName
		{
			get{return this.kariHojoName;}
			set{this.kariHojoName = value;}
		}

		public string KariBumonCode
		{
			get{return this.kariBumonCode;}
			set{this.kariBumonCode = value;}
		}

		public string KariBumonName
		{
			get{return this.kariBumonName;}
			set{this.kariBumonName = value;}
		}

		public string KariNyuryokuKbn
		{
			get{return this.kariNyuryokuKbn;}
			set{this.kariNyuryokuKbn = value;}
		}

		public string KariNyuryokuKbnName
		{
			get{return this.kariNyuryokuKbnName;}
			set{this.kariNyuryokuKbnName = value;}
		}

		public string KariZeiritsuKbn
		{
			get{return this.kariZeiritsuKbn;}
			set{this.kariZeiritsuKbn = value;}
		}

		public string KariZeiritsuKbnName
		{
			get{return this.kariZeiritsuKbnName;}
			set{this.kariZeiritsuKbnName = value;}
		}

		public string Karikazeikbn
		{
			get{return this.kariKazeiKbn;}
			set{this.kariKazeiKbn = value;}
		}

		public string KariKazeiKbnName
		{
			get{return this.kariKazeiKbnName;}
			set{this.kariKazeiKbnName = value;}
		}

		public string KariSeikyuKbn
		{
			get{return this.kariSeikyuKbn;}
			set{this.kariSeikyuKbn = value;}
		}

		public string KariSeikyuKbnName
		{
			get{return this.kariSeikyuKbnName;}
			set{this.kariSeikyuKbnName = value;}
		}

		/// <summary>
		/// Column 20. Reads go through ConvertMonetaryFormat, so a stored "1234567" comes back as
		/// "1,234,567" while this[20] still returns "1234567". The setter stores text unchanged, so
		/// writing back a value read here stores the grouped form.
		/// </summary>
		public string KariAmt
		{
			get{return this.ConvertMonetaryFormat(this.kariAmt);}
			set{this.kariAmt = value;}
		}

		public string KashiKanjoKamokuCode
		{
			get{return this.kashiKanjoKamokuCode;}
			set{this.kashiKanjoKamokuCode = value;}
		}

		public string KashiKanjoKamokuName
		{
			get{return this.kashiKanjoKamokuName;}
			set{this.kashiKanjoKamokuName = value;}
		}

		public string KashiHojoCode
		{
			get{return this.kashiHojoCode;}
			set{this.kashiHojoCode = value;}
		}

		public string KashiHojoName
		{
			get{return this.kashiHojoName;}
			set{this.kashiHojoName = value;}
		}

		public string KashiBumonCode
		{
			get{return this.kashiBumonCode;}
			set{this.kashiBumonCode = value;}
		}

		public string KashiBumonName
		{
			get{return this.kashiBumonName;}
			set{this.kashiBumonName = value;}
		}

		public string KashiNyuryokuKbn
		{
			get{return this.kashiNyuryokuKbn;}
			set{this.kashiNyuryokuKbn = value;}
		}

		public string KashiNyuryokuKbnName
		{
			get{return this.kashiNyuryokuKbnName;}
			set{this.kashiNyuryokuKbnName = value;}
		}

		public string KashiZeiritsuKbn
		{
			get{return this.kashiZeiritsuKbn;}
			set{this.kashiZeiritsuKbn = value;}
		}

		public string KashiZeiritsuKbnName
		{
			get{return this.kashiZeiritsuKbnName;}
			set{this.kashiZeiritsuKbnName = value;}
		}

		public string KashiKazeiKbn
		{
			get{return this.kashiKazeiKbn;}
			set{this.kashiKazeiKbn = value;}
		}

		public string KashiKazeiKbnName
		{
			get{return this.kashiKazeiKbnName;}
			set{this.kashiKazeiKbnName = value;}
		}

		public string KashiSeikyuKbn
		{
			get{return this.kashiSeikyuKbn;}
			set{this.kashiSeikyuKbn = value;}
		}

		public string Kashiseikyukbnname
		{
			get{return this.kashiSeikyuKbnName;}
			set{this.kashiSeikyuKbnName = value;}
		}

		/// <summary>
		/// Column 35, formatted on read in the same way as KariAmt. A value that does not parse as
		/// a number, such as an empty string, is returned as it is.
		/// </summary>
		public string KashiAmt
		{
			get{return this.ConvertMonetaryFormat(this.kashiAmt);}
			set{this.kashiAmt = value;}
		}

		public string Tekiyo
		{
			get{return this.tekiyo;}
			set{this.tekiyo = value;}
		}

		public string Kakuninmark
		{
			get{return this.kakuninMark;}
			set{this.kakuninMark = value;}
		}
		public bool IsFukugo
		{
			get{return this.isFukugo;}
			set{this.isFukugo = value;}
		}

		/// <summary>
		/// Positional access to the same fields. Columns 1 to 5 come before the kari block, 6 to 20
		/// are the kari side and 21 to 35 the kashi side in the same order, and 36 and 37 come
		/// last. Each kashi column is its kari counterpart plus 15: code 6 pairs with 21, amount 20
		/// with 35.
		/// </summary>
		public string this[int colNumber]
		{
			get
			{
				// Returns raw backing values with no formatting, unlike KariAmt and KashiAmt.
				switch(colNumber)
				{
					case 1:
						return this.deleteFlag;
	
					case 2:
						return this.komonsakiNumber;
	
					case 3:
						return this.ymd;
	
					case 4:
						return this.kessan;
	
					case 5:
						return this.denpyoNumber;
	
					case 6:
						return this.kariKanjoKamokuCode;
	
					case 7:
						return this.kariKanjoKamokuName;
	
					case 8:
						return this.kariHojoCode;
	
					case 9:
						return this.kariHojoName;
	
					case 10:
						return this.kariBumonCode;
	
					case 11:
						return this.kariBumonName;
	
					case 12:
						return this.kariNyuryokuKbn;
	
					case 13:
						return this.kariNyuryokuKbnName;
	
					case 14:
						return this.kariZeiritsuKbn;
	
					case 15:
						return this.kariZeiritsuKbnName;
	
					case 16:
						return this.kariKazeiKbn;
	
					case 17:
						return this.kariKazeiKbnName;
	
					case 18:
						return this.kariSeikyuKbn;
	
					case 19:
						return this.kariSeikyuKbnName;
	
					// Unformatted amount: a stored "1234567" is returned here as is, but as
					// "1,234,567" from KariAmt.
					case 20:
						return this.kariAmt;
	
					case 21:
						return this.kashiKanjoKamokuCode;
	
					case 22:
						return this.kashiKanjoKamokuName;
	
					case 23:
						return this.kashiHojoCode;
	
					case 24:
						return this.kashiHojoName;
	
					case 25:
						return this.kashiBumonCode;
	
					case 26:
						return this.kashiBumonName;
	
					case 27:
						return this.kashiNyuryokuKbn;
	
					case 28:
						return this.kashiNyuryokuKbnName;
	
					case 29:
						return this.kashiZeiritsuKbn;
	
					case 30:
						return this.kashiZeiritsuKbnName;
	
					case 31:
						return this.kashiKazeiKbn;
	
					case 32:
						return this.kashiKazeiKbnName;
	
					case 33:
						return this.kashiSeikyuKbn;
	
					case 34:
						return this.kashiSeikyuKbnName;
	
					case 35:
						return this.kashiAmt;
	
					case 36:
						return this.tekiyo;
	
					case 37:
						return this.kakuninMark;
	
					// Any number outside 1 to 37, including 0 and negatives, throws
					// IndexOutOfRangeException. Its message comes from PckaikeiMessage for code
					// E017, with the column number as the argument.
					default:
						throw new IndexOutOfRangeException(
							PckaikeiMessage.Message("E017", new object[] { colNumber }));
				}
			}
			// Mirrors the getter's numbering case for case. A new column needs a case in both
			// switches and a backing field, or reads and writes will disagree.
			set
			{
				switch(colNumber)
				{
					case 1:
						this.deleteFlag = value;
						break;
	
					case 2:
						this.komonsakiNumber = value;
						break;
	
					case 3:
						this.ymd = value;
						break;
	
					case 4:
						this.kessan = value;
						break;
	
					case 5:
						this.denpyoNumber = value;
						break;
	
					case 6:
						this.kariKanjoKamokuCode = value;
						break;
	
					case 7:
						this.kariKanjoKamokuName = value;
						break;
	
					case 8:
						this.kariHojoCode = value;
						break;
	
					case 9:
						this.kariHojoName = value;
						break;
	
					case 10:
						this.kariBumonCode = value;
						break;
	
					case 11:
						this.kariBumonName = value;
						break;
	
					case 12:
						this.kariNyuryokuKbn = value;
						break;
	
					case 13:
						this.kariNyuryokuKbnName = value;
						break;
	
					case 14:
						this.kariZeiritsuKbn = value;
						break;
	
					case 15:
						this.kariZeiritsuKbnName = value;
						break;
	
					case 16:
						this.kariKazeiKbn = value;
						break;
	
					case 17:
						this.kariKazeiKbnName = value;
						break;
	
					case 18:
						this.kariSeikyuKbn = value;
						break;
	
					case 19:
						this.kariSeikyuKbnName = value;
						break;
	
					case 20:
						this.kariAmt = value;
						break;
	
					case 21:
						this.kashiKanjoKamokuCode = value;
						break;
	
					case 22:
						this.kashiKanjoKamokuName = value;
						break;
	
					case 23:
						this.kashiHojoCode = value;
						break;
	
					case 24:
						this.kashiHojoName = value;
						break;
	
					case 25:
						this.kashiBumonCode = value;
						break;
	
					case 26:
						this.kashiBumonName = value;
						break;
	
					case 27:
						this.kashiNyuryokuKbn = value;
						break;
	
					case 28:
						this.kashiNyuryokuKbnName = value;
						break;
	
					case 29:
						this.kashiZeiritsuKbn = value;
						break;
	
					case 30:
						this.kashiZeiritsuKbnName = value;
						break;
	
					case 31:
						this.kashiKazeiKbn = value;
						break;
	
					case 32:
						this.kashiKazeiKbnName = value;
						break;
	
					case 33:
						this.kashiSeikyuKbn = value;
						break;
	
					case 34:
						this.kashiSeikyuKbnName = value;
						break;

					case 35:
						this.kashiAmt = value;
						break;

					case 36:
						this.tekiyo = value;
						break;

					case 37:
						this.kakuninMark = value;
						break;

					// Throws the same E017 exception as the getter, so a bad column number fails
					// before any field changes.
					default:
						throw new IndexOutOfRangeException(
							PckaikeiMessage.Message("E017", new object[] { colNumber }));
				}

			}
		}
		/// <summary>
		/// These follow the indexer order, 1 to 37. Starting them at string.Empty keeps unset
		/// columns from surfacing as null.
		/// </summary>
		private string deleteFlag = string.Empty;
		private string komonsakiNumber = string.Empty;
		private string ymd = string.Empty;
		private string kessan = string.Empty;
		private string denpyoNumber = string.Empty;
		private string kariKanjoKamokuCode = string.Empty;
		private string kariKanjoKamokuName = string.Empty;
		private string kariHojoCode = string.Empty;
		private string kariHojoName = string.Empty;
		private string kariBumonCode = string.Empty;
		private string kariBumonName = string.Empty;
		private string kariNyuryokuKbn = string.Empty;
		private string kariNyuryokuKbnName = string.Empty;
		private string kariZeiritsuKbn = string.Empty;
		private string kariZeiritsuKbnName = string.Empty;
		private string kariKazeiKbn = string.Empty;
		private string kariKazeiKbnName = string.Empty;
		private string kariSeikyuKbn = string.Empty;
		private string kariSeikyuKbnName = string.Empty;
		private string kariAmt = string.Empty;
		private string kashiKanjoKamokuCode = string.Empty;
		private string kashiKanjoKamokuName = string.Empty;
		private string kashiHojoCode = string.Empty;
		private string kashiHojoName = string.Empty;
		private string kashiBumonCode = string.Empty;
		private string kashiBumonName = string.Empty;
		private string kashiNyuryokuKbn = string.Empty;
		private string kashiNyuryokuKbnName = string.Empty;
		private string kashiZeiritsuKbn = string.Empty;
		private string kashiZeiritsuKbnName = string.Empty;
		private string kashiKazeiKbn = string.Empty;
		private string kashiKazeiKbnName = string.Empty;
		private string kashiSeikyuKbn = string.Empty;
		private string kashiSeikyuKbnName = string.Empty;
		private string kashiAmt = string.Empty;
		private string tekiyo = string.Empty;
		private string kakuninMark = string.Empty;
		/// <summary>
		/// 仕訳伝票データを生成します
		/// </summary>
		public PckaikeiShiwakeData()
		{
		}

		/// <summary>
		/// 金額フィールドの表示フォーマット変換
		/// </summary>
		/// <param name="text">金額</param>
		/// <returns>書式設定済金額</returns>
		private string ConvertMonetaryFormat(string text)
		{
			//数値形式ではない場合はそのまま返す
			double d = 0;

			// NumberStyles.Any with the invariant format accepts signs, thousands separators and a
			// decimal point, so already grouped text such as "1,234" still counts as numeric.
			// Empty or null text fails to parse and takes the early return.
			if(!double.TryParse(text, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, out d))
			{
				// Non-numeric text, including an empty string, is passed back untouched instead of
				// raising an error.
				return text;
			}

			// The parse above only decides whether to format; the printed value comes from
			// PckaikeiDataUtil.NDouble. The pattern has no decimal point, so any fraction is
			// rounded off. The final 0 makes zero print as "0" rather than empty, and groups use
			// the current culture's separator.
			return PckaikeiDataUtil.NDouble(text).ToString("##,###,###,##0");
		}
	}
}
