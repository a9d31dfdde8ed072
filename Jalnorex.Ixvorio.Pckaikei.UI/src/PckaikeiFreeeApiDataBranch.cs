namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// API応答データの共通項目
    /// </summary>
    public interface PckaikeiFreeeApiDataBranch
    {
        /// <summary>
        /// ステータス
        /// </summary>
        bool status { get; set; }

        /// <summary>
        /// メッセージ
        /// </summary>
        string message { get; set; }
    }
}
