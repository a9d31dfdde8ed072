namespace Jalnorex.Ixvorio.Pckaikei.Data
{
	/// <summary>
	/// 進捗度が変更になる度に発行される通知イベントのデリゲートです。
	/// </summary>
	public delegate void PckaikeiProgressChangeEventHandler(int value);
}
