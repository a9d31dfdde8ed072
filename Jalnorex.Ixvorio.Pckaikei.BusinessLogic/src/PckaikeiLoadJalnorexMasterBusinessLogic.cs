/*
 * Supplies this system's masters as conversion targets and writes masters registered from the
 * package. Each read passes the Dac's table through Name, which labels it in place, and
 * SelectOtherJalnorexMaster collects several labelled tables into one new DataSet. The three write
 * methods hand the first table of the given DataSet to PckaikeiJalnorexMasterWriteDac.WriteRows,
 * together with the target table, its key columns, a flag, the history DataSet and a label, and
 * return its result.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// 自システム(EPAP)のマスタを変換先として読み込み、マスタ自動登録の行を書き込むビジネスロジックです。
    /// 表名は変換定義名に、拡張プロパティ "InyoMasterKbn" は引用マスタ区分になります。
    /// </summary>
    public class PckaikeiLoadJalnorexMasterBusinessLogic : BusinessLogicBase
    {
        /// <summary>
        /// 引用できるマスタの一覧です。科目体系内部IDを渡すとその原本(勘定科目・課税区分)、
        /// 渡さないと顧問先のマスタ(勘定科目・部門・課税区分・確認マーク・税率)です。補助科目マスタは
        /// 呼出元(frmPckaikeiSetting)が SelectEPAPHojoKamoku で加えるので含めません。
        /// </summary>
        public DataSet SelectOtherJalnorexMaster(UserContextData userContext, params int[] kamokuTaikeiNaibuID)
        {
            PckaikeiLoadJalnorexMasterDac dac = new PckaikeiLoadJalnorexMasterDac();
            DataSet ds = new DataSet();
            // Only the first element of kamokuTaikeiNaibuID is used. A call with no argument gives
            // an empty array rather than null, so it takes the Komonsaki branch.
            if (kamokuTaikeiNaibuID != null && kamokuTaikeiNaibuID.Length > 0)
            {
                AddMaster(ds, dac.SelectEPAPKanjoKamokuGenpon(userContext, kamokuTaikeiNaibuID[0]), "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
                AddMaster(ds, dac.SelectEPAPKazeiKbnGenpon(userContext), "課税区分マスタ", PckaikeiInyoMasterKbn.KazeiKbn);
                return ds;
            }
            AddMaster(ds, dac.SelectKanjoKamokuInfo(userContext), "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
            AddMaster(ds, dac.SelectBumonInfo(userContext), "部門マスタ", PckaikeiInyoMasterKbn.Bumon);
            AddMaster(ds, dac.SelectKazeiKbn(userContext), "課税区分マスタ", PckaikeiInyoMasterKbn.KazeiKbn);
            // The check-mark and tax-rate masters share the Other class, so only their table names
            // tell them apart.
            AddMaster(ds, dac.SelectKakuninMarkInfo(userContext), "確認マークマスタ", PckaikeiInyoMasterKbn.Other);
            AddMaster(ds, dac.SelectZeiritsuKbn(userContext), "税率マスタ", PckaikeiInyoMasterKbn.Other);
            return ds;
        }

        public DataTable SelectEPAPKanjoKamoku(UserContextData userContext)
        {
            return Name(new PckaikeiLoadJalnorexMasterDac().SelectKanjoKamokuInfo(userContext), "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
        }

        public DataTable SelectEPAPKanjoKamokuGenpon(UserContextData userContext, int kamokuTaikeiNaibuID)
        {
            return Name(new PckaikeiLoadJalnorexMasterDac().SelectEPAPKanjoKamokuGenpon(userContext, kamokuTaikeiNaibuID), "勘定科目マスタ", PckaikeiInyoMasterKbn.KanjoKamoku);
        }

        public DataTable SelectEPAPHojoKamoku(UserContextData userContext)
        {
            return Name(new PckaikeiLoadJalnorexMasterDac().SelectHojoKamokuInfo(userContext), "補助科目マスタ", PckaikeiInyoMasterKbn.HojoKamoku);
        }

        public DataTable SelectEPAPKazeiKbn(UserContextData userContext)
        {
            return Name(new PckaikeiLoadJalnorexMasterDac().SelectKazeiKbn(userContext), "課税区分マスタ", PckaikeiInyoMasterKbn.KazeiKbn);
        }

        public int GetKamokuNaibuID(UserContextData userContext, object yosoKbn)
        {
            return new PckaikeiLoadJalnorexMasterDac().GetKamokuNaibuID(userContext, yosoKbn);
        }

        public DataTable SelectKamokuTaikei(UserContextData userContext)
        {
            return new PckaikeiLoadJalnorexMasterDac().SelectKamokuTaikei(userContext);
        }

        /// <summary>補助科目を追加します(同じキーの行は置き換え)。</summary>
        public int InsertHojoKamokuData(UserContextData userContext, DataSet hojoKamokuData, DataSet historyMasterData)
        {
            // Rows are matched on JimushoID, NaibuID, KamokuNaibuID and HojoNaibuID, with the same
            // false flag that InsertBumonInfoData passes.
            return new PckaikeiJalnorexMasterWriteDac().WriteRows(First(hojoKamokuData), "M_ZaiHojoKamoku",
                new string[] { "JimushoID", "NaibuID", "KamokuNaibuID", "HojoNaibuID" }, false, historyMasterData, "補助科目");
        }

        /// <summary>部門を登録します。並び順を変えた既存の部門も同じキーで置き換えます。</summary>
        public int InsertBumonInfoData(UserContextData userContext, DataSet bumonInfoData, DataSet historyMasterData)
        {
            return new PckaikeiJalnorexMasterWriteDac().WriteRows(First(bumonInfoData), "M_CmmZaiKomonsakiBumonInfo",
                new string[] { "JimushoID", "NaibuID", "BumonCode" }, false, historyMasterData, "部門");
        }

        /// <summary>変更された勘定科目(補助科目使用区分など)を更新します。</summary>
        public int UpdateKanjoKamokuInfoData(UserContextData userContext, DataSet kamokuInfoData, DataSet historyMasterData)
        {
            // Unlike the two insert methods, this passes true as the flag.
            return new PckaikeiJalnorexMasterWriteDac().WriteRows(First(kamokuInfoData), "M_ZaiKanjoKamoku",
                new string[] { "JimushoID", "NaibuID", "KamokuNaibuID" }, true, historyMasterData, "勘定科目");
        }

        private static DataTable First(DataSet ds)
        {
            // A null DataSet, or one without tables, gives null, which is handed on to WriteRows
            // unchanged.
            return ds == null || ds.Tables.Count == 0 ? null : ds.Tables[0];
        }

        private static DataTable Name(DataTable table, string name, PckaikeiInyoMasterKbn kbn)
        {
            // The table is changed in place and returned, so the Dac's own table carries the new
            // name and class.
            table.TableName = name;
            table.ExtendedProperties[PckaikeiConst.ColInyoMasterKbn] = kbn;
            return table;
        }

        private static void AddMaster(DataSet ds, DataTable table, string name, PckaikeiInyoMasterKbn kbn)
        {
            // DataSet.Tables.Add throws if the table already belongs to another DataSet or if ds
            // already holds a table with the same name.
            ds.Tables.Add(Name(table, name, kbn));
        }
    }
}
