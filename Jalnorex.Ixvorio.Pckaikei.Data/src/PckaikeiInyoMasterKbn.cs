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
		/// 部門
		/// </summary>
		Bumon=3,
		/// <summary>
		/// 製造原価情報
		/// </summary>
		SeizoGenkaJoho=4,
		/// <summary>
		/// 全マスタ(会計パッケージ選択で選んだパッケージのすべての定義)
		/// </summary>
		All=8,
		/// <summary>
		/// 未選択
		/// </summary>
		None=-1,
		/// <summary>
		/// その他
		/// </summary>
		Other=9
	}
}
