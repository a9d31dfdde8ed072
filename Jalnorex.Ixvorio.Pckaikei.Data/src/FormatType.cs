namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 出力状態区分列挙体
	/// </summary>
	public enum FormatType
	{
		/// <summary>
		/// 西暦
		/// </summary>
		Seireki=0,
		/// <summary>
		/// 和暦
		/// </summary>
		Wareki=1
	}
}
