/*
 * When the child form for 勘定科目 or 補助科目 closes, reloads the conversion definitions for the target
 * package and master kind, builds an editing copy and rebinds the mapping sheet to it. If no
 * definition comes back, one is built from the raw master table, and an error message is shown if
 * even that yields none. Both sheets are flagged while this runs and restored in finally, together
 * with recoloring and the base call, so these run on success, on exception and on the E010 return.
 */
using System;
using System.Data;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.ElTabelle.Forms;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
  /// <summary>Masterパラメータマッピング画面の実装クラスです。</summary>
  public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase
  {
    /// <summary>子フォーム終了時共通処理を実行します。</summary>
    /// <param name="ChildFormName">名称</param>
    public override void ChildFormClosed(string ChildFormName)
    {
      // Other child forms return here, before the try block, so for them the finally block does
      // not run and base.ChildFormClosed is not called.
      if ((ChildFormName != FORM_ID_KANJO_KAMOKU) && (ChildFormName != FORM_ID_HOJO_KAMOKU))
      {
        return;
      }

      try
      {
        // 更新中フラグを立てる
        PckaikeiUIUtil.SheetUpdating(shtInput, false);
        // Paired with the SheetUpdating(..., true) calls in finally.
        PckaikeiUIUtil.SheetUpdating(shtMasterMapping, false);

        //-- ●変換定義データ保持 -------------------- 
        Int32 targetPackageID = 0;

        if (this.Mode == FormMode.FocusMode) // フォーカスがあったとき
        {
          // In FocusMode the package comes from the definition already held; otherwise it is
          // looked up for the current user context.
          targetPackageID = this.DataHolder.KanjoKamokuHenkanDef.PackageID;
        }
        else  // フォーカスがなかったとき
        {
          targetPackageID = this.KomonsakiGW.SelectKomonsakiPckaikei(this.UserContext);
        }

        this.henkanDefList = this.HenkanGW.BuildHenkanDataCollection(this.UserContext, targetPackageID, new PckaikeiInyoMasterKbn[] { this.DataHolder.MasterKbn });

        if (this.henkanDefList.Count == 0)  // データがかからなかった場合、取り込み表示データのみ作る
        {
          PckaikeiHenkanDef tmpDef = null;

          // 補助科目
          if (this.DataHolder.ShowHojoKamoku)
          {
            DataTable tmpDt = this.JalnorexMasterGW.SelectEPAPHojoKamoku(this.UserContext);
            tmpDef = new PckaikeiHenkanDef(targetPackageID, (Int32)JalnorexJigyoType.HOJO_KAMOKU, tmpDt.TableName, PckaikeiInyoMasterKbn.HojoKamoku);
            // Clone copies only the schema, so rows are then added one by one from each ItemArray.
            // If both Show flags are set, only the 補助科目 branch runs.
            tmpDef.DataSource = tmpDt.Clone();

            foreach (DataRow tmpDr in tmpDt.Rows)
            {
              tmpDef.DataSource.Rows.Add(tmpDr.ItemArray);
            }
          }
          // 勘定科目
          else if (this.DataHolder.ShowKanjoKamoku)
          {
            DataTable tmpDt = this.JalnorexMasterGW.SelectEPAPKanjoKamoku(this.UserContext);
            tmpDef = new PckaikeiHenkanDef(targetPackageID, (Int32)JalnorexJigyoType.KANJO_KAMOKU, tmpDt.TableName, PckaikeiInyoMasterKbn.KanjoKamoku);
            tmpDef.DataSource = tmpDt.Clone();

            foreach (DataRow tmpDr in tmpDt.Rows)
            {
              tmpDef.DataSource.Rows.Add(tmpDr.ItemArray);
            }
          }

          // 作った定義を入れる
          if (tmpDef != null)
          {
            this.henkanDefList.Add(tmpDef);
          }

          // それでも中身が無い場合、エラーを表示
          if (this.henkanDefList.Count == 0)
          {
            PckaikeiUIUtil.ShowMessage("E010", MessageState.Error, "マスタ取込情報");
            // Returning from inside try still runs the finally block.
            return;
          }
        }

        // シートに入れる
        DataTable newDt = null;

        // 取り込み表示データ 
        if (this.DataHolder.ShowKanjoKamoku || this.DataHolder.ShowHojoKamoku)
        {
          // 取り込んだテーブル(勘定科目、補助科目)の内容をマージしたテーブルを作成します。
          newDt = this.henkanDefList[0].DataSource;
          // The merge result replaces the first definition's table, and column editing is turned
          // off.
          this.MargeEPAPMasterData(ref newDt);
          this.henkanDefList[0].DataSource = newDt;
          this.SetEPAPColumnEditing(false);
        }

        if (this.Mode == FormMode.FocusMode)
        {
          // 勘定科目以外を消します。
          newDt = this.henkanDefList[0].DataSource;
          // Filters the stored definition as well, so later copies start from the filtered table.
          this.KanjoKamokuFilter(ref newDt);
          this.henkanDefList[0].DataSource = newDt;
        }

        // The sheet is bound to this copy, not to henkanDefList[0]. In FocusMode the copy's table
        // is filtered again before binding.
        this.editingHenkanDef = this.henkanDefList[0].Copy();
        if (this.Mode == FormMode.FocusMode)
        {
          // 選択画面からの単一データ
          newDt = this.editingHenkanDef.DataSource;
          this.KanjoKamokuFilter(ref newDt);
          this.editingHenkanDef.DataSource = newDt;
        }

        // サンプルデータの表示を反映
        this.shtMasterMapping.DataSource = null;
        // Unbinding and zeroing MaxRows before rebinding clears rows from the previous load.
        this.shtMasterMapping.MaxRows = 0;
        this.shtMasterMapping.DataSource = this.editingHenkanDef.DataSource;
        if (this.DataHolder.ShowKanjoKamoku || this.DataHolder.ShowHojoKamoku)
        {
          // Imported master data is shown read-only.
          this.shtMasterMapping.EditType = EditType.None;
        }

        this.shtMasterMapping.Controller.InitCell();

        // The display-mode group is usable only when rows exist, and the mode is forced back to
        // SAMPLE after each reload.
        this.gpbShowMode.Enabled = this.editingHenkanDef.DataSource.Rows.Count > 0;
        if (this.opsShowMode.CheckedIndex != (Int32)PckaikeiDataMode.SAMPLE) 
        {
          this.opsShowMode.CheckedIndex = (Int32)PckaikeiDataMode.SAMPLE;
        }

        // 重複チェックのためのハッシュテーブルをクリアかける
        if (this.DataHolder.ShowKanjoKamoku)
        {
          // The duplicate-check table is emptied because the data was replaced, then duplicate
          // coloring is redrawn.
          this.repeatTable.Clear();
          this.SetRepeatedColorAll();
        }
      }
      catch (Exception Exp)
      {
        PckaikeiUIUtil.ShowErrorMessage(Exp);
      }
      finally
      {
        // Recoloring runs even after an error so the sheet matches its current data.
        this.SetColorAll();

        // 更新中フラグを戻す
        PckaikeiUIUtil.SheetUpdating(shtInput, true);
        PckaikeiUIUtil.SheetUpdating(shtMasterMapping, true);

        base.ChildFormClosed(ChildFormName);
      }
    }
  }
}
