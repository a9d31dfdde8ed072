namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 出力条件の置換条件として使用される、置き換え対象マスタを
	/// 示す区分
	/// </summary>
	public enum PckaikeiInyoMasterKbn
	{
		/// <summary>
		/// 勘定科目
		/// </summary>
		KanjoKamoku=0,
		/// <summary>
		/// 補助科目
		/// </summary>
		HojoKamoku=1,
		/// <summary>
		/// 課税区分
		/// </summary>
		KazeiKbn=2,
		/// <summary>
		/// その他
		/// </summary>
		Other=9
	}
}
