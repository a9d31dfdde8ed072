using System.Data;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// The rows of table M_CmmKomonsakiInfo in CmmKomonsakiInfoDataDs, by index, with the columns
    /// CmmZaimuCheckLogic reads (the rest of the class is in CmmKomonsakiInfoData.cs).
    /// </summary>
    public partial class CmmKomonsakiInfoData
    {
        public KomonsakiInfoRow[] M_CmmKomonsakiInfo
        {
            get
            {
                DataTable table = m_CmmKomonsakiInfoDataDS == null ? null : m_CmmKomonsakiInfoDataDS.Tables["M_CmmKomonsakiInfo"];
                if (table == null) return new KomonsakiInfoRow[0];
                KomonsakiInfoRow[] rows = new KomonsakiInfoRow[table.Rows.Count];
                for (int i = 0; i < rows.Length; i++) rows[i] = new KomonsakiInfoRow(table.Rows[i]);
                return rows;
            }
        }

        /// <summary>One row of M_CmmKomonsakiInfo.</summary>
        public class KomonsakiInfoRow
        {
            private readonly DataRow m_Row;

            public KomonsakiInfoRow(DataRow row) { m_Row = row; }

            public object KazeiKbn { get { return m_Row["KazeiKbn"]; } }
            public object JigyobunruiKbn { get { return m_Row["JigyobunruiKbn"]; } }
            public object ShohizeiShoriHoho { get { return m_Row["ShohizeiShoriHoho"]; } }
        }
    }
}
