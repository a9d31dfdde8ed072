/*
 * Describes one journal column: its name, a data type code, an input type code and a byte length.
 * All are fixed at construction, since there are no setters. The constructor accepts only "1", "2"
 * or "3" for both codes and throws otherwise. TypeText and InputTypeText turn the codes into
 * display labels.
 */
namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	using System;

	public class PckaikeiShiwakeDataProperty
	{
		/// <summary>
		/// 列名を取得します
		/// </summary>
		private string name;
		public string Name
		{
			get{return this.name;}
		}

		/// <summary>
		/// 値のデータタイプを取得します
		/// </summary>
		private string type;
		public string Type
		{
			get{return this.type;}
		}

		/// <summary>
		/// 値のデータタイプの表示を取得します
		/// </summary>
		public  string TypeText
		{
			get
			{
				// "1" gives the text label and "2" the number label. Anything else gives the date
				// label, and since the constructor admits only "3" besides these, that fallback
				// stands for "3".
				if(this.type == "1")
				{
					return "テキスト";
				}
				else if(this.type == "2")
				{
					return "数値";
				}
				else
				{
					return "日付";
				}
			}
		}

		/// <summary>
		/// 列の入力タイプを取得します
		/// </summary>
		private string inputType;
		public string InputType
		{
			get{return this.inputType;}
		}

		/// <summary>
		/// 列の入力タイプの表示を取得します
		/// </summary>
		public  string InputTypeText
		{
			get
			{
				// Only "1" shows the required label; "2" and "3" both show an empty string.
				if(this.inputType == "1")
				{
					return "必須";
				}
				else
				{
					return string.Empty;
				}
			}
		}

		private double lengthB;
		public double LengthB
		{
			get{return this.lengthB;}
		}

		/// <summary>
		/// プロパティを生成します。
		/// </summary>
		/// <param name="name">フィールド名</param>
		/// <param name="type">フィールドのデータタイプ</param>
		/// <param name="inputType">フィールドの入力タイプ</param>
		/// <param name="lengthB">フィールドのバイト数</param>
		public PckaikeiShiwakeDataProperty(string name, string type, string inputType, double lengthB)
		{
			// A null or unlisted code falls to default and throws ArgumentOutOfRangeException
			// carrying the bad value and message E011. The type check runs first, so when both
			// codes are bad the error names type.
			switch(type)
			{
				case "1":
				case "2":
				case "3":
				//Do nothing.
					break;

				default:
					throw new System.ArgumentOutOfRangeException(
						"type", type,
						PckaikeiMessage.Message("E011", new object[]{ "列タイプ" }));
			}

			switch(inputType)
			{
				case "1":
				case "2":
				case "3":
				//Do nothing.
					break;

				default:
					throw new System.ArgumentOutOfRangeException(
						"inputType", inputType,
						PckaikeiMessage.Message("E011", new object[]{ "入力タイプ" }));
			}

			this.name = name;
			this.type = type;
			this.inputType = inputType;
			this.lengthB = lengthB;
		}

		public enum ShiwakeKbn : int
		{
			FirstShiwake = 0,
			EPAPShiwake = 1,
		}
	}
}
