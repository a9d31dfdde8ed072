namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// マスタ変換画面の表示切替(opsShowMode の項目の位置)。0 はすべての行を表示します。
    /// </summary>
    public enum PckaikeiDataMode
    {
        SAMPLE = 0
    }

    /// <summary>
    /// 財務マスタの種類。値は変換定義コード(1 勘定科目、2 補助科目)です。
    /// </summary>
    public enum JalnorexJigyoType
    {
        KANJO_KAMOKU = 1,
        HOJO_KAMOKU = 2
    }
}
