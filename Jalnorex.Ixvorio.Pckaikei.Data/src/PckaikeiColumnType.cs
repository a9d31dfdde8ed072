namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 出力条件の置換条件として使用される型です。
	/// </summary>
	public enum PckaikeiColumnType
	{
		/// <summary>
		/// テキスト
		/// </summary>
		Text = 0,
		/// <summary>
		/// 日付
		/// </summary>
		Date = 1,
		/// <summary>
		/// 数値
		/// </summary>
		Number = 2
	}
}
