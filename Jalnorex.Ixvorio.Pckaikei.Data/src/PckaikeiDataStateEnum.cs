using System;

namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 会計インポータツールデータの状態で使用される列挙型です
	/// </summary>
	[Flags]
	public enum PckaikeiDataStateEnum
	{
		/// <summary>
		/// 状態がない
		/// </summary>
		None=0,
		/// <summary>
		/// 新規データ
		/// </summary>
		Insert=0x01,
		/// <summary>
		/// 更新データ
		/// </summary>
		Update=0x02,
		/// <summary>
		/// 新規かつ更新データ
		/// </summary>
		/// <remarks>
		/// 新規にUpdateを作用させても新規データとして扱います。
		/// </remarks>
		InsertUpdate=0x03,
		/// <summary>
		/// 削除データ
		/// </summary>
		Delete=0x04
	}
}
