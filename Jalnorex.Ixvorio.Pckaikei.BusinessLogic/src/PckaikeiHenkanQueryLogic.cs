/*
 * Reads and writes conversion definitions and their detail rows through a new
 * PckaikeiHenkanQueryDac per call. The internal ID comes from ReadNaibuID for reads and from the
 * Dac's WriteNaibuID for writes. Build turns a definition table and a detail table into a
 * PckaikeiHenkanDefCollection in which each definition carries its details as a DataTable with
 * accepted changes. The RowState of such tables later decides which rows the write methods skip.
 * DtlValues reduces a detail row to five values in a fixed order, source code first, and the
 * insert and update paths all use it.
 */
using System;
using System.Data;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// 変換定義(マスタ変換)のビジネスロジックです。読込は顧問先(内部ID 0 なら原本)、
    /// 書込は財務からなら顧問先、それ以外は原本を対象にします。
    /// </summary>
    public class PckaikeiHenkanQueryLogic : BusinessLogicBase
    {
        /// <summary>
        /// With no Komonsaki in the context the internal ID is 0, the same value the template
        /// methods below pass explicitly.
        /// </summary>
        private static int ReadNaibuID(UserContextData userContext)
        {
            return userContext.Komonsaki == null ? 0 : userContext.Komonsaki.NaibuID;
        }

        public DataSet SelectHenkanDef(UserContextData userContext, int packageID)
        {
            return new PckaikeiHenkanQueryDac().SelectHenkanDef(userContext, ReadNaibuID(userContext), packageID);
        }

        public DataSet SelectTemplateHenkanDefAll(UserContextData userContext)
        {
            // The template All methods pass internal ID 0 and −1 for package and code.
            return new PckaikeiHenkanQueryDac().SelectHenkanDef(userContext, 0, -1);
        }

        public DataSet SelectTemplateHenkanDtlAll(UserContextData userContext)
        {
            return new PckaikeiHenkanQueryDac().SelectHenkanDtl(userContext, 0, -1, -1);
        }

        public DataSet SelectHenkanDtl(UserContextData userContext, int packageID, int henkanCode)
        {
            return new PckaikeiHenkanQueryDac().SelectHenkanDtl(userContext, ReadNaibuID(userContext), packageID, henkanCode);
        }

        /// <summary>変換元コードは明細の主キーなので、重複のない明細そのものです。</summary>
        public DataSet SelectHenkanDtl_NoDuplex(UserContextData userContext, int packageID, int henkanCode)
        {
            return SelectHenkanDtl(userContext, packageID, henkanCode);
        }

        public void InsertHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            new PckaikeiHenkanQueryDac().InsertHenkanDef(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), henkanDef);
        }

        public void DeleteHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            new PckaikeiHenkanQueryDac().DeleteHenkanDef(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), henkanDef.PackageID, henkanDef.HenkanCode);
        }

        public void InsertHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row)
        {
            // The row's current values are reduced to the five detail values in Dac order, so any
            // extra grid columns are ignored.
            new PckaikeiHenkanQueryDac().InsertHenkanDtl(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), packageID, henkanCode, DtlValues(row, row.ItemArray));
        }

        /// <summary>row は変更前の値(キー)、newValues は変更後の行の値です。</summary>
        public void UpdateHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row, object[] newValues)
        {
            // The key is the source code read from row, while the stored values come from
            // newValues. newValues must follow row.Table's column order, because DtlValues indexes
            // it by that table's columns.
            new PckaikeiHenkanQueryDac().UpdateHenkanDtl(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), packageID, henkanCode,
                NullReplace.NStr(row[PckaikeiConst.ColHenkanMotoCode]), DtlValues(row, newValues));
        }

        public void DeleteHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataRow row)
        {
            new PckaikeiHenkanQueryDac().DeleteHenkanDtl(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), packageID, henkanCode,
                NullReplace.NStr(row[PckaikeiConst.ColHenkanMotoCode]));
        }

        /// <summary>targetData の各行を変換元コードごとに置き換えます。</summary>
        public void SetHenkanDtl(UserContextData userContext, int packageID, int henkanCode, DataTable targetData)
        {
            PckaikeiHenkanQueryDac dac = new PckaikeiHenkanQueryDac();
            int naibuID = PckaikeiHenkanQueryDac.WriteNaibuID(userContext);
            foreach (DataRow row in targetData.Rows)
            {
                // Deleted rows are skipped, because their values can no longer be read through
                // ItemArray.
                if (row.RowState == DataRowState.Deleted) continue;
                object[] values = DtlValues(row, row.ItemArray);
                // Deleting by the source code (values[0] in DtlValues order) before inserting
                // makes each row replace a stored row with the same code rather than collide with
                // it.
                dac.DeleteHenkanDtl(userContext, naibuID, packageID, henkanCode, NullReplace.NStr(values[0]));
                dac.InsertHenkanDtl(userContext, naibuID, packageID, henkanCode, values);
            }
        }

        /// <summary>kbnList が空なら全定義、そうでなければその引用マスタ区分の定義を返します。</summary>
        public PckaikeiHenkanDefCollection BuildHenkanDataCollection(UserContextData userContext, int packageID, params PckaikeiInyoMasterKbn[] kbnList)
        {
            PckaikeiHenkanQueryDac dac = new PckaikeiHenkanQueryDac();
            int naibuID = ReadNaibuID(userContext);
            DataSet defDs = dac.SelectHenkanDef(userContext, naibuID, packageID);
            // Passes −1 as the code; Build then picks each definition's details by its own
            // HenkanCode.
            DataSet dtlDs = dac.SelectHenkanDtl(userContext, naibuID, packageID, -1);
            PckaikeiHenkanDefCollection all = Build(packageID, defDs, dtlDs);
            if (kbnList == null || kbnList.Length == 0) return all;

            PckaikeiHenkanDefCollection ret = new PckaikeiHenkanDefCollection(packageID);
            foreach (PckaikeiHenkanDef def in all)
            {
                // Array.IndexOf compares each definition's InyoKamokuKbn with the requested
                // values, and definitions keep the order Build gave them.
                if (Array.IndexOf(kbnList, def.InyoKamokuKbn) >= 0) ret.Add(def);
            }
            return ret;
        }

        public PckaikeiHenkanDefCollection BuildTemplateHenkanDataCollectionAll(UserContextData userContext, int packageID)
        {
            PckaikeiHenkanQueryDac dac = new PckaikeiHenkanQueryDac();
            return Build(packageID, dac.SelectHenkanDef(userContext, 0, packageID), dac.SelectHenkanDtl(userContext, 0, packageID, -1));
        }

        public PckaikeiHenkanDefCollection BuildTemplateHenkanDataCollectionAllDBLess(UserContextData userContext, int packageID, DataSet henkanDs, DataSet henkanDtlDs)
        {
            return Build(packageID, henkanDs, henkanDtlDs);
        }

        public void InsertHenkanAll(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            PckaikeiHenkanQueryDac dac = new PckaikeiHenkanQueryDac();
            int naibuID = PckaikeiHenkanQueryDac.WriteNaibuID(userContext);
            dac.InsertHenkanDef(userContext, naibuID, henkanDef);
            // A definition without a DataSource is stored without any detail rows.
            if (henkanDef.DataSource == null) return;
            foreach (DataRow row in henkanDef.DataSource.Rows)
            {
                if (row.RowState == DataRowState.Deleted) continue;
                object[] values = DtlValues(row, row.ItemArray);
                // Rows with a blank source code are not stored.
                if (NullReplace.NStr(values[0]).Length == 0) continue;
                dac.InsertHenkanDtl(userContext, naibuID, henkanDef.PackageID, henkanDef.HenkanCode, values);
            }
        }

        public void DeleteHenkanAll(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            DeleteHenkanDef(userContext, henkanDef);
        }

        public void DeletePackageHenkanAll(UserContextData userContext, int packageID)
        {
            new PckaikeiHenkanQueryDac().DeleteHenkanDef(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), packageID, -1);
        }

        /// <summary>1～3 は勘定科目・補助科目・課税区分の固定コードなので、新しいコードは 4 以上です。</summary>
        public int GetNewHenkanCode(UserContextData userContext, int packageID)
        {
            int max = new PckaikeiHenkanQueryDac().GetMaxHenkanCode(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), packageID);
            // A stored maximum of 0 or 2 gives 4, and a maximum of 7 gives 8.
            return Math.Max(max, 3) + 1;
        }

        public bool UseHenkanDef(UserContextData userContext, PckaikeiHenkanDef henkanDef)
        {
            return new PckaikeiHenkanQueryDac().UseHenkanDef(userContext, PckaikeiHenkanQueryDac.WriteNaibuID(userContext), henkanDef.PackageID, henkanDef.HenkanCode);
        }

        public bool HasHenkan(UserContextData userContext, int packageID)
        {
            return new PckaikeiHenkanQueryDac().HasHenkan(userContext, packageID);
        }

        public void InyoTemplateHenkanDataCollection(UserContextData userContext, int packageID)
        {
            new PckaikeiHenkanQueryDac().InyoTemplateHenkan(userContext, packageID);
        }

        #region 内部処理

        /// <summary>定義表と明細表から、定義ごとに明細を DataSource に持つ一覧を作ります。</summary>
        private static PckaikeiHenkanDefCollection Build(int packageID, DataSet defDs, DataSet dtlDs)
        {
            PckaikeiHenkanDefCollection ret = new PckaikeiHenkanDefCollection(packageID);
            DataTable dtl = dtlDs.Tables[0];
            // Only definitions of packageID are kept, even when defDs holds other packages, as
            // tables passed to BuildTemplateHenkanDataCollectionAllDBLess may.
            foreach (DataRow defRow in defDs.Tables[0].Select(string.Format("{0}={1}", PckaikeiConst.ColPackageID, packageID)))
            {
                PckaikeiHenkanDef def = new PckaikeiHenkanDef(defRow);
                // Each definition gets an empty copy of the detail schema, named after the
                // definition. CaseSensitive makes codes that differ only in letter case distinct
                // in later Select and key checks.
                DataTable source = PckaikeiDacUtil.CreateHenkanDataSet().Tables[0].Clone();
                source.TableName = def.HenkanName;
                source.CaseSensitive = true;
                foreach (DataRow row in dtl.Select(string.Format("{0}={1} AND {2}={3}",
                    PckaikeiConst.ColPackageID, packageID, PckaikeiConst.ColHenkanCode, def.HenkanCode)))
                {
                    // Values are added by position in this order, so the cloned schema's columns
                    // must come in the same order.
                    source.Rows.Add(row[PckaikeiConst.ColHenkanMotoCode], row[PckaikeiConst.ColHenkanMotoName],
                        row[PckaikeiConst.ColEPAPCode], row[PckaikeiConst.ColEPAPName], row[PckaikeiConst.ColYosoKbn]);
                }
                // Accepting changes marks every detail Unchanged. Later grid edits then show up as
                // Added, Modified or Deleted, and the write methods can skip Deleted rows.
                source.AcceptChanges();
                def.DataSource = source;
                ret.Add(def);
            }
            return ret;
        }

        /// <summary>行の値から明細の5列(変換元コード・名称、EPAPコード・名称、要素区分)を取り出します。</summary>
        private static object[] DtlValues(DataRow row, object[] values)
        {
            string[] names = { PckaikeiConst.ColHenkanMotoCode, PckaikeiConst.ColHenkanMotoName,
                PckaikeiConst.ColEPAPCode, PckaikeiConst.ColEPAPName, PckaikeiConst.ColYosoKbn };
            // For each of the five names, the column's position in row.Table picks the value from
            // values. A name missing from the table, or a position past the end of the array,
            // yields null. For example, if EPAPCode is the table's fourth column, ret[2] is
            // values[3].
            object[] ret = new object[names.Length];
            for (int i = 0; i < names.Length; i++)
            {
                int index = row.Table.Columns.IndexOf(names[i]);
                ret[i] = index >= 0 && index < values.Length ? values[index] : null;
            }
            return ret;
        }

        #endregion
    }
}
