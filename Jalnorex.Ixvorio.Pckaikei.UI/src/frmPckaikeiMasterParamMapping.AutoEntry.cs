/*
 * Handles the auto-entry button of the frmPckaikeiMasterParamMapping form. It first saves the
 * mapping being edited, if there is one, and then collects the coloured rows of the input sheet.
 * Depending on DataHolder.MasterKbn, it creates new sub-account (HojoKamoku) or department (Bumon)
 * master rows, taking each code from a pool of free codes. Every created row also adds a
 * conversion row to addMasterTable (source code and name mapped to the assigned code and name)
 * and, when isZaiVerR04Over is set, a history row. The masters go out through JalnorexMasterGW and
 * the conversion rows through HenkanGW.SetHenkanDtl, after which the conversion definitions are
 * reloaded and rebound to shtMasterMapping. Redrawing of both sheets is suspended for the whole
 * run; a finally block restores it and closes the progress dialog.
 */
#region using
using System;
using System.Data;
using System.Collections;
using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;
using GrapeCity.Win.Input;
using GrapeCity.Win.ElTabelle;

using Jalnorex.Pack05;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.Data;
#endregion
#region <<<<<<<<<<< 経理要素マスター登録[frmPckaikeiMasterParamMapping] 自動登録ボタンのイベント [btnAutoEntry_Click] >>>>>>>
#endregion
namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class frmPckaikeiMasterParamMapping
    {
        #region ==================== 自動登録 ====================

        /// <summary>
        /// 自動登録ボタンのイベント(コンボボックス表示モード用)
        /// </summary>
        /// <param name="sender">オブジェクト</param>
        /// <param name="e">イベント</param>
        private void btnAutoEntry_Click(object sender, System.EventArgs e)
        {
            // 戻るボタン起動はだめ
            if (this.IsTopMenuCall)
                return;

            // 自動登録の場合
            if (this.shtInput.DataSource == null || !(this.shtInput.DataSource is DataTable))
                return;

            // The try begins only after the two guards above, so those early returns leave the
            // sheets and the progress dialog untouched. Every return inside the try, including a
            // declined confirmation, still passes through the finally block.
            try
            {
                // Redrawing is suspended before any work so the many row edits below do not
                // repaint one at a time; the finally block turns it back on for both sheets.
                PckaikeiUIUtil.SheetUpdating(this.shtInput, false);
                // 要素科目リストのアップデートも止める
                PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);

                // 入力登録マッピング情報編集中の場合
                if (Mode != FormMode.ComboBoxMode ||
                    this.cboMaster.SelectedIndex >= 0)
                {
                    // マッピング情報編集中の場合
                    if (CheckEditing() == true)
                    {
                        DataRow focusedRow = null;
                        // If the edited mapping fails validation, the whole auto entry stops
                        // before anything is saved or created, and the finally block still
                        // restores redrawing.
                        if (!Validate(ref focusedRow))
                        {
                            return;
                        }
                        // 補助科目を表示する場合は、上位者P補助DATA更新用ファンクション呼び出し
                        if (DataHolder.ShowHojoKamoku &&
                            DataHolder.KanjoKamokuHenkanDef != null)
                        {
                            // Runs only when sub-accounts are shown and an account conversion
                            // definition exists, and always before the edited definition is saved
                            // by the next call.
                            this.ResetHojoMasterEPAPCode();
                        }
                        // EPAPシート（入力用）エンターのイベント
                        InsertUpdateHenkanDef(editingHenkanDef.Copy(), null, false);
                        // InsertUpdateHenkanDef receives a copy of editingHenkanDef; the original
                        // has its data state reset only after that call returns.
                        editingHenkanDef.ResetDataState();
                    }
                }

                // 入力登録シートのデータをデータテーブルに格納
                DataTable inputData = ((DataTable)shtInput.DataSource).Clone();
                int i;
                // Walks every sheet row up to MaxRows, not only the bound data rows; column 0
                // holds the source code and column 1 its name.
                for (i = 0; i < shtInput.MaxRows; i++)
                {
                    // Only rows whose first cell has a back colour are collected; a row with
                    // Color.Empty there is skipped, so the colouring of the input sheet decides
                    // which entries are auto-registered.
                    if(shtInput[0, i].BackColor != System.Drawing.Color.Empty)
                    {
                        // inputData was cloned from the sheet's DataTable, so it has the same
                        // columns and starts with no rows; only code and name are filled here.
                        DataRow row = inputData.NewRow();
                        row["code"] = shtInput[0, i].Text;
                        row["name"] = shtInput[1, i].Text;
                        inputData.Rows.Add(row);
                    }
                }

                // 追加されたマスタ登録データを格納するデータテーブルを作成
                DataTable addMasterTable = new DataTable();
                // addMasterTable gets one conversion row per created master: source code and name,
                // assigned code and name, and YosoKbn. It is passed to HenkanGW.SetHenkanDtl after
                // the switch.
                addMasterTable.Columns.Add("HenkanMotoCode", typeof(string));
                addMasterTable.Columns.Add("HenkanMotoName", typeof(string));
                addMasterTable.Columns.Add("EPAPCode", typeof(string));
                addMasterTable.Columns.Add("EPAPName", typeof(string));
                addMasterTable.Columns.Add("YosoKbn", typeof(string));
                // Makes string comparisons in any Select or Compute on this table case-sensitive.
                addMasterTable.CaseSensitive = true;

                int targetHenkanID = 0;
                // FocusMode takes the package ID from the account conversion definition in
                // DataHolder, and other modes ask KomonsakiGW for it. The same ID is used to load
                // details, save conversions and reload definitions.
                if (Mode == FormMode.FocusMode)
                {
                    // 勘定科目・品目・税品目・補助科目ＥＰＡＰコード変換パッケージ取得
                    targetHenkanID = DataHolder.KanjoKamokuHenkanDef.PackageID;
                }
                else
                {
                    //部門ＥＰＡＰコード変換パッケージＩＤを取得する。
                    targetHenkanID = KomonsakiGW.SelectKomonsakiPckaikei(this.UserContext);
                }

                DataSet dsHenkanDetail;
                // henkanMasterKbn stays -1 unless a case sets it, and it is passed to SetHenkanDtl
                // after the switch.
                int henkanMasterKbn = -1;
                // count, setPercent and calcTotal pace the progress bar; each case resets them
                // before its loop.
                int count = 0;
                int setPercent = 0;
                int calcTotal = 0;

                switch (DataHolder.MasterKbn)
                {
                    case PckaikeiInyoMasterKbn.HojoKamoku:
                        // Sub-account entries are saved with conversion master kind 2.
                        henkanMasterKbn = 2;

                        // 確認メッセージ表示
                        if (PckaikeiUIUtil.ShowMessage("C014", MessageState.Confirm, TEXT_F7KEY_HOJO_KAMOKU) !=
                            DialogResult.Yes)
                        {
                            // Declining the confirmation ends the run before any data is read or
                            // changed.
                            return;
                        }

                        // 強制再描画
                        FormRedraw();

                        // The progress dialog is shown only after the user confirms; the finally
                        // block closes it.
                        progressController.ShowProgress(PckaikeiMessage.Message("I005"), this);

                        // 変換詳細読み込み
                        dsHenkanDetail = null;
                        // Conversion details for the target package. Each row maps a source
                        // HenkanMotoCode to a YosoKbn, which the loop below matches against
                        // account rows.
                        dsHenkanDetail = HenkanGW.SelectHenkanDtl_NoDuplex(this.UserContext, targetHenkanID, 1);
                        dsHenkanDetail.EnforceConstraints = false;
                        // Constraints.Add with false as its last argument adds a unique constraint
                        // on HenkanMotoCode, not a primary key.
                        dsHenkanDetail.Tables[0].Constraints.Add("HenkanDtlKey1", 
                            new DataColumn[1] { dsHenkanDetail.Tables[0].Columns["HenkanMotoCode"] }, false);

                        // 勘定科目取得
                        ZaiKanjoKamokuData kanjoData = null;
                        kanjoData = zaiFwKanjoKamokuLogicGW.GetKanjoKamoku(this.UserContext);
                        // The same kind of unique constraint, here on the account table's YosoKbn,
                        // which the per-row lookup below uses to pick one account.
                        kanjoData.M_ZaiKanjoKamoku.Constraints.Add("KanjoKamokuKey1",
                            new DataColumn[1] { kanjoData.M_ZaiKanjoKamoku.Columns["YosoKbn"] }, false);

                        // 補助科目取得
                        ZaiHojoKamokuData hojoData = null;
                        hojoData = zaiFwHojoKamokuLogicGW.GetHojoKamoku(this.UserContext);
                        // Unique on the pair KamokuNaibuID and HojoNaibuID. New sub-account rows
                        // below take the account's highest HojoNaibuID plus one, which keeps the
                        // pair distinct.
                        hojoData.M_ZaiHojoKamoku.Constraints.Add("HojoKamokuKey1",
                            new DataColumn[2]
                            {
                                hojoData.M_ZaiHojoKamoku.Columns["KamokuNaibuID"],
                                hojoData.M_ZaiHojoKamoku.Columns["HojoNaibuID"]
                            }, false);

                        //基本勘定科目指定時には、指定したなら継承されている
                        //補助科目へ科目コードを振る。
                        if (DataHolder.BaseKanjoKamokuYosoKbn != null)
                        {
                            // With a base account set, only conversion details carrying its
                            // YosoKbn serve as prefixes. If there are none, the run ends without
                            // creating anything.
                            DataRow[] baseRows = dsHenkanDetail.Tables[0].Select(
                                string.Format("{0}='{1}'", "YosoKbn", 
                                Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(DataHolder.BaseKanjoKamokuYosoKbn,false)));
                            if (baseRows.Length == 0)
                            {
                                return;
                            }

                            DataTable dtblDetail = inputData.Clone();

                            // Pattern for a source code that starts with a detail's HenkanMotoCode
                            // followed by a hyphen.
                            string codeHeading = @"^{0}\-";

                            foreach (DataRow baseRow in baseRows)
                            {
                                foreach (DataRow detailRow in inputData.Rows)
                                {
                                    // Example: for a HenkanMotoCode of 100, the codes 100-01 and
                                    // 100-AB match (case is ignored), while 1000-01 and 200-01 do
                                    // not.
                                    if (System.Text.RegularExpressions.Regex.IsMatch(
                                        (string)detailRow["code"],
                                        string.Format(codeHeading, (string)baseRow["HenkanMotoCode"]),
                                        System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                                    {
                                        // ImportRow copies the row into dtblDetail and leaves
                                        // inputData unchanged while the loops are still iterating
                                        // over it.
                                        dtblDetail.ImportRow((DataRow)detailRow);
                                    }
                                }
                            }

                            // From here on, only the matching rows take part in sub-account
                            // creation.
                            inputData = dtblDetail;
                        }

                        // Pool of candidate codes from CreateCodeList(true). It is copied and
                        // trimmed once per account heading below, and its smallest remaining code
                        // is handed out next.
                        DataTable addBaseMasterTable = CreateCodeList(true);

                        //補助科目を基本勘定科目に振り分けるから要設定。
                        DataTable addBaseMasterTableForSort = null;
                        // preHeading records which heading the current pool copy was built for;
                        // masterCode collects headings whose pool ran out, so their remaining rows
                        // are skipped.
                        string preHeading = string.Empty;
                        ArrayList masterCode = new ArrayList();

                        // 進捗状況更新割合の計算処理
                        count = 0;
                        setPercent = 5;
                        // With fewer than 16 rows, one step of 80 is sent when count reaches the
                        // row count; otherwise a step of 5 is sent every calcTotal = rows / 16
                        // rows. Example: 35 rows give calcTotal 2 and 17 steps of 5. With no rows
                        // the loop never runs, so the modulo by zero is never reached.
                        calcTotal = inputData.Rows.Count;

                        if (calcTotal < 16)
                        {
                            setPercent = 80;
                        }
                        else
                        {
                            calcTotal = calcTotal / 16;
                        }

                        DataSet historyData = null;
                        if (isZaiVerR04Over)
                        {
                            // Rows are added to historyData only under this same flag; without the
                            // flag it stays null and null is what InsertHojoKamokuData receives.
                            historyData = MakeHistoryMasterData();
                        }

                        //RJの移入に変更。
                        DataView dview = inputData.DefaultView;
                        // Sorting by code keeps all rows of one heading together, so the pool copy
                        // built when preHeading changes serves every row of that heading in
                        // ascending code order.
                        dview.Sort = "code" + " " + "ASC";

                        foreach (DataRowView dataRow in dview)
                        {
                            count++;
                            // 進捗状況更新
                            if (count % calcTotal == 0)
                            {
                                progressController.ProgressChange(setPercent);
                                // 強制再描画
                                FormRedraw();
                            }

                            string heading = string.Empty;
                            string code = dataRow["code"].ToString();
                            // Only codes with exactly one hyphen are processed: 100-01 gives
                            // heading 100, while 100 or 100-01-02 are skipped without a message.
                            String[] splitCode = code.Split('-');
                            if (splitCode.Length == 2)
                            {
                                heading = splitCode[0];
                                // A heading already in masterCode had no free code left, so its
                                // later rows are skipped.
                                if (masterCode.IndexOf(heading) == -1)
                                {
                                    string yosoKbn = string.Empty;

                                    //大分類の勘定科目を取得
                                    DataRow[] henkanMaster =
                                        dsHenkanDetail.Tables[0].Select(string.Format("{0}='{1}'",
                                        "HenkanMotoCode",
                                        Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(heading,false)));
                                    // The heading must exist as a HenkanMotoCode in the conversion
                                    // details, and its YosoKbn then selects the account. A heading
                                    // or YosoKbn with no match is skipped silently.
                                    if (henkanMaster.Length > 0)
                                    {
                                        yosoKbn = (string)henkanMaster[0]["YosoKbn"];
                                        string kanjoKamokuName = string.Empty;
                                        int kanjoKamokuID = 0;
                                        DataRow[] selKanjoRows =
                                            kanjoData.M_ZaiKanjoKamoku.Select(string.Format("{0}='{1}'", "YosoKbn",
                                            Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(yosoKbn,false)));
                                        if (selKanjoRows.Length > 0)
                                        {
                                            ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow kanjoRow =
                                                (ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow)selKanjoRows[0];
                                            // The first account with this YosoKbn supplies the
                                            // internal ID and the name prefix, which ends in a
                                            // hyphen.
                                            kanjoKamokuID = kanjoRow.KamokuNaibuID;
                                            //勘定科目名
                                            kanjoKamokuName = kanjoRow.KamokuName + "-";

                                            //消務情報に一致する勘定科目を排除する。
                                            if (shokuchiKamokuNaibuID != kanjoKamokuID)
                                            {
                                                // 補助名称
                                                // 科目名と管理コードが同じ物は作成しない
                                                // 管理コードの重複を指定させないため、
                                                //                             補助科目追加前にチェック（勘定Noに依存する）
                                                string hojoName = (String)dataRow["name"];
                                                // The name is cut with MidB2 to 30 before the
                                                // duplicate check, so it is compared in the same
                                                // form in which it is stored as HojoName.
                                                hojoName = Jalnorex.Ixvorio.Framework.Library.Strings.MidB2(hojoName, 1, 30).Value;

                                                object eqNo = null;
                                                // Counts the account's sub-accounts with the same
                                                // name, including those added earlier in this loop.
                                                // Any match means this row creates nothing.
                                                eqNo =
                                                    hojoData.M_ZaiHojoKamoku.Compute(
                                                    string.Format("Count({0})", "JimushoID"),
                                                    string.Format("{0}={1} AND {2}='{3}'",
                                                    "KamokuNaibuID", kanjoKamokuID.ToString(), "HojoName", Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(hojoName,false)));

                                                //勘定項目のない補助科目に対する特例処理のため、
                                                //項目数のないオール0件のチェックを設けない。
                                                if (eqNo == System.DBNull.Value || (int)eqNo <= 0)
                                                {
                                                    // Default code for an account that has no
                                                    // sub-accounts yet. The pool is not consulted in
                                                    // that case, but any 001 in the pool copy is still
                                                    // removed below.
                                                    string hojoCode = "001";
                                                    int hojoID = 0;

                                                    //大分類キーワードの変更でデータ取得しなおし
                                                    DataRow[] hojoArray =
                                                        hojoData.M_ZaiHojoKamoku.Select(string.Format("{0}={1}",
                                                        "KamokuNaibuID", kanjoKamokuID.ToString()));

                                                    //作成中のリストに存在する科目コードは取り除く
                                                    DataRow[] rowArray = null;
                                                    // The pool copy is rebuilt only when the heading
                                                    // changes: a fresh copy of addBaseMasterTable loses
                                                    // every code already used by the account's
                                                    // sub-accounts. Later rows of the same heading keep
                                                    // using and shrinking this copy.
                                                    if (preHeading != heading)
                                                    {
                                                        preHeading = heading;

                                                        //作業用の科目リストを複製する
                                                        addBaseMasterTableForSort = addBaseMasterTable.Copy();

                                                        foreach (DataRow rowHojo in hojoArray)
                                                        {
                                                            //登録済みの補助コードを除外する
                                                            rowArray =
                                                                addBaseMasterTableForSort.Select(
                                                                string.Format("{0}='{1}'", "code",
                                                                Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ((String)rowHojo["HojoCode"],false)));
                                                            foreach (DataRow rowRealHojo in rowArray)
                                                            {
                                                                addBaseMasterTableForSort.Rows.Remove(rowRealHojo);
                                                            }
                                                        }
                                                    }

                                                    // Once the account has any sub-account, including
                                                    // one created for an earlier row, the next code is
                                                    // the smallest left in the pool. Example: rows
                                                    // 100-01 and 100-02 for an account with none get 001
                                                    // and then 002. Min on strings compares lexically,
                                                    // so 010 sorts before 2.
                                                    if (hojoArray.Length != 0)
                                                    {
                                                        object nextCode = null;
                                                        // 補助科目から次の連番を取得
                                                        nextCode =
                                                            addBaseMasterTableForSort.Compute("Min(code)", "");

                                                        if (nextCode != System.DBNull.Value)
                                                        {
                                                            hojoCode = (string)nextCode;
                                                        }
                                                        else
                                                        {
                                                            //紐付けた科目に管理コードが指定されている場合は
                                                            //警告メッセージを表示し、処理対象外とする
                                                            masterCode.Add(heading);
                                                            // With an empty pool, the heading is blocked for the
                                                            // rest of the run and E027 names the account;
                                                            // continue moves on to the next input row.
                                                            PckaikeiUIUtil.ShowMessage("E027", MessageState.Error,
                                                                ((ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow)selKanjoRows[0]).KamokuName);

                                                            // 強制再描画
                                                            FormRedraw();
                                                            continue;
                                                        }
                                                    }

                                                    // Removes the chosen code from the pool so it is not
                                                    // handed out again for this heading.
                                                    rowArray =
                                                        addBaseMasterTableForSort.Select(string.Format("{0}='{1}'",
                                                        "code", Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(hojoCode,false)));
                                                    //作成中のリストから作る補助に使用した科目コードを削除しておく。
                                                    foreach (DataRow rowRealHojo in rowArray)
                                                    {
                                                        addBaseMasterTableForSort.Rows.Remove(rowRealHojo);
                                                    }

                                                    //特徴テーブルへの登録
                                                    //主キー情報を取得する
                                                    object mxHojoID =
                                                        hojoData.M_ZaiHojoKamoku.Compute(
                                                        string.Format("Max({0})", "HojoNaibuID"),
                                                        string.Format("{0}={1}",
                                                        "KamokuNaibuID", kanjoKamokuID.ToString()));

                                                    // The new HojoNaibuID is the account's highest one
                                                    // plus one, counting rows added in this run; for
                                                    // example, existing 0, 1 and 4 give 5. An account
                                                    // with no sub-accounts gets 1.
                                                    if (mxHojoID != System.DBNull.Value)
                                                    {
                                                        hojoID = (int)mxHojoID + 1;
                                                    }
                                                    else
                                                    {
                                                        hojoID = 1;
                                                    }

                                                    //空行を新規行に代入
                                                    ZaiHojoKamokuData.M_ZaiHojoKamokuRow hojoRow =
                                                        hojoData.M_ZaiHojoKamoku.NewM_ZaiHojoKamokuRow();
                                                    hojoRow.NJimushoID = this.UserContext.JimushoID;
                                                    hojoRow.NNaibuID = this.UserContext.Komonsaki.NaibuID;
                                                    hojoRow.NKamokuNaibuID = kanjoKamokuID;
                                                    hojoRow.NHojoNaibuID = hojoID;
                                                    hojoRow.NHojoCode = hojoCode;
                                                    // The stored name is cut to 30 and the display name
                                                    // to 16, both with MidB2.
                                                    hojoRow.NHojoName = Jalnorex.Ixvorio.Framework.Library.Strings.MidB2(hojoName, 1, 30).Value;
                                                    hojoRow.NHyojiName = Jalnorex.Ixvorio.Framework.Library.Strings.MidB2(hojoName, 1, 16).Value;
                                                    hojoRow.NFurigana = "";

                                                    // 項目追加
                                                    hojoRow.NKazeiKbn = System.DBNull.Value;
                                                    hojoRow.NZeirituKbn = "0";
                                                    hojoRow.NZeiritsuHenkoKbn = "0";
                                                    hojoRow.NInputKbn = "0";
                                                    hojoRow.NSeikyuKbn = "2";

                                                    // Adding the row to hojoData makes it visible to the
                                                    // Compute and Select calls for later input rows and
                                                    // leaves it in Added state for GetChanges below.
                                                    hojoData.M_ZaiHojoKamoku.AddM_ZaiHojoKamokuRow(hojoRow);

                                                    //補助科目のデータを変換テーブルに登録
                                                    DataRow henkanRow = addMasterTable.NewRow();
                                                    // EPAPName joins the account name, its hyphen and
                                                    // the stored sub-account name. YosoKbn joins the
                                                    // account's YosoKbn and the new HojoNaibuID; for
                                                    // example, A and 5 give A-5.
                                                    henkanRow["HenkanMotoCode"] = dataRow["code"].ToString();
                                                    henkanRow["HenkanMotoName"] = dataRow["name"].ToString();
                                                    henkanRow["EPAPCode"] = hojoCode;
                                                    henkanRow["EPAPName"] = kanjoKamokuName
                                                        + hojoRow.HojoName;
                                                    henkanRow["YosoKbn"] = yosoKbn + "-" + hojoID;
                                                    addMasterTable.Rows.Add(henkanRow);

                                                    //履歴処理用の情報を作成
                                                    if (isZaiVerR04Over)
                                                    {
                                                        // History row for the new sub-account, with
                                                        // MasterKbn 1 and no department ID.
                                                        DataRow hisRow = historyData.Tables[0].NewRow();
                                                        hisRow["JimushoID"] = hojoRow.NJimushoID;
                                                        hisRow["NaibuID"] = hojoRow.NNaibuID;
                                                        hisRow["MasterKbn"] = "1";
                                                        hisRow["ActionKbn"] = "00";
                                                        hisRow["UserID"] = this.UserContext.User.UserID;
                                                        hisRow["KamokuNaibuID"] = hojoRow.KamokuNaibuID;
                                                        hisRow["HojoNaibuID"] = hojoRow.HojoNaibuID;
                                                        hisRow["BumonNaibuID"] = System.DBNull.Value;
                                                        hisRow["Code"] = hojoRow.HojoCode;
                                                        hisRow["Name"] = hojoRow.HyojiName;
                                                        hisRow["LastUpdateTime"] = System.DateTime.Now;
                                                        hisRow["LastUpdateUserID"] = this.UserContext.User.UserID;
                                                        historyData.Tables[0].Rows.Add(hisRow);
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }

                        //勘定科目データにDefault行をいれた場合は、
                        //入力要請マスターの該当行を再更新。
                        ArrayList changedKamokuList = new ArrayList();
                        // 会計コードを取得しておく
                        foreach (DataRow rowH in hojoData.M_ZaiHojoKamoku.Rows)
                        {
                            // Collects each distinct KamokuNaibuID in the sub-account table,
                            // loaded rows included, with DBNull mapped to -1.
                            int kNaibu = rowH["KamokuNaibuID"] != System.DBNull.Value ?
                                Jalnorex.Ixvorio.Framework.Library.NullReplace.NInt(rowH["KamokuNaibuID"]) : -1;
                            if (changedKamokuList.IndexOf(kNaibu) == -1)
                            {
                                changedKamokuList.Add(kNaibu);
                            }
                        }

                        // リストを回す
                        foreach (int kamokuID in changedKamokuList)
                        {
                            // An account whose sub-accounts lack a HojoNaibuID 0 row gets one,
                            // with an empty code and a fixed no-sub-code name; accounts that
                            // already have such a row are left alone.
                            DataRow[] addRows = hojoData.M_ZaiHojoKamoku.Select(string.Format("{0}={1} AND {2}=0",
                                "KamokuNaibuID", kamokuID.ToString(), "HojoNaibuID"));

                            if (addRows.Length == 0)
                            {
                                //空行を新規行に代入
                                ZaiHojoKamokuData.M_ZaiHojoKamokuRow hojoRow =
                                    hojoData.M_ZaiHojoKamoku.NewM_ZaiHojoKamokuRow();
                                hojoRow.NJimushoID = this.UserContext.JimushoID;
                                hojoRow.NNaibuID = this.UserContext.Komonsaki.NaibuID;
                                hojoRow.NKamokuNaibuID = kamokuID;
                                hojoRow.NHojoNaibuID = 0;
                                hojoRow.NHojoCode = "";
                                hojoRow.NHojoName = "補助ｺｰﾄﾞ指定なし";
                                hojoRow.NHyojiName = "補助ｺｰﾄﾞ指定なし";
                                hojoRow.NFurigana = "ﾎｼﾞｮｺｰﾄﾞｼﾃ";

                                // 項目追加
                                hojoRow.NKazeiKbn = System.DBNull.Value;
                                hojoRow.NZeirituKbn = "0";
                                hojoRow.NZeiritsuHenkoKbn = "0";
                                hojoRow.NInputKbn = "0";
                                hojoRow.NSeikyuKbn = "2";

                                hojoData.M_ZaiHojoKamoku.AddM_ZaiHojoKamokuRow(hojoRow);

                                
                                // These placeholder rows are recorded in the history as well,
                                // under the same flag.
                                if (isZaiVerR04Over)
                                {
                                    DataRow hisRow = historyData.Tables[0].NewRow();
                                    hisRow["JimushoID"] = hojoRow.NJimushoID;
                                    hisRow["NaibuID"] = hojoRow.NNaibuID;
                                    hisRow["MasterKbn"] = "1";
                                    hisRow["ActionKbn"] = "00";
                                    hisRow["UserID"] = this.UserContext.User.UserID;
                                    hisRow["KamokuNaibuID"] = hojoRow.KamokuNaibuID;
                                    hisRow["HojoNaibuID"] = hojoRow.HojoNaibuID;
                                    hisRow["BumonNaibuID"] = System.DBNull.Value;
                                    hisRow["Code"] = hojoRow.HojoCode;
                                    hisRow["Name"] = hojoRow.HyojiName;
                                    hisRow["LastUpdateTime"] = System.DateTime.Now;
                                    hisRow["LastUpdateUserID"] = this.UserContext.User.UserID;
                                    historyData.Tables[0].Rows.Add(hisRow);

                                }
                            }
                        }

                        DataSet addSet = new DataSet();
                        //勘定科目と補助科目の更新
                        DataTable hojoChanges = hojoData.M_ZaiHojoKamoku.GetChanges(DataRowState.Added | DataRowState.Modified);
                        // GetChanges returns null when nothing was added or modified. In that case
                        // no account or sub-account data is sent, but the conversion rows are
                        // still saved after the switch.
                        if (hojoChanges != null)
                        {
                            DataView hojoView = hojoChanges.DefaultView;
                            // Sorting by KamokuNaibuID lets preKanjoNum detect each account once,
                            // so each account is flagged and logged once no matter how many
                            // sub-account rows it gained.
                            hojoView.Sort = "KamokuNaibuID";
                            
                            DataSet addHistHojoSet = null;
                            if (isZaiVerR04Over)
                            {
                                addHistHojoSet = MakeHistoryMasterData();
                            }

                            int preKanjoNum = -1;
                            int kanjoKamokuID = -1;
                            foreach (DataRowView changeData in hojoView)
                            {
                                // 登録可能な勘定科目かを確認し、処理を行う。
                                kanjoKamokuID = Jalnorex.Ixvorio.Framework.Library.NullReplace.NInt(changeData["KamokuNaibuID"]);
                                // Accounts in disregardKamokuList are not flagged here, but their
                                // sub-account rows stay in hojoChanges.
                                if (this.disregardKamokuList.IndexOf(kanjoKamokuID) != -1)
                                    continue;

                                if (preKanjoNum != kanjoKamokuID)
                                {
                                    preKanjoNum = kanjoKamokuID;
                                    DataRow[] emptyRow = kanjoData.M_ZaiKanjoKamoku.Select(string.Format("{0}={1}",
                                        "KamokuNaibuID", kanjoKamokuID));

                                    if (emptyRow.Length > 0)
                                    {
                                        // Sets the flag on the loaded account row;
                                        // kanjoData.GetChanges(Modified) then supplies the changed
                                        // account rows to the update below.
                                        emptyRow[0]["HojoShiyoKbn"] = 1;

                                        if (isZaiVerR04Over)
                                        {
                                            DataRow hisRow = addHistHojoSet.Tables[0].NewRow();
                                            hisRow["JimushoID"] = this.UserContext.JimushoID;
                                            hisRow["NaibuID"] = this.UserContext.Komonsaki.NaibuID;
                                            hisRow["MasterKbn"] = "0";
                                            hisRow["ActionKbn"] = "20";
                                            hisRow["UserID"] = this.UserContext.User.UserID;
                                            hisRow["KamokuNaibuID"] = emptyRow[0]["KamokuNaibuID"];
                                            hisRow["HojoNaibuID"] = System.DBNull.Value;
                                            hisRow["BumonNaibuID"] = System.DBNull.Value;
                                            hisRow["Code"] = emptyRow[0]["KamokuCode"];
                                            hisRow["Name"] = emptyRow[0]["HyojiName"];
                                            hisRow["LastUpdateTime"] = System.DateTime.Now;
                                            hisRow["LastUpdateUserID"] = this.UserContext.User.UserID;
                                            addHistHojoSet.Tables[0].Rows.Add(hisRow);
                                        }
                                    }
                                }
                            }
                            
                            // Accounts are updated before sub-accounts are inserted.
                            // addHistHojoSet is null unless isZaiVerR04Over is set.
                            JalnorexMasterGW.UpdateKanjoKamokuInfoData(this.UserContext,
                                                                         kanjoData.GetChanges(DataRowState.Modified),
                                                                         addHistHojoSet);
                            // The change table is copied into a new DataSet and made
                            // case-sensitive before InsertHojoKamokuData receives it along with
                            // historyData.
                            addSet.Tables.Add(hojoChanges.Copy());
                            DataSetUtil.SetCaseSensitive(addSet, true);
                            JalnorexMasterGW.InsertHojoKamokuData(this.UserContext, addSet,historyData);
                        }

                        break;
                    case PckaikeiInyoMasterKbn.Bumon:
                        // Department entry requires the selected combo item to be the department
                        // master. Otherwise break, not return, leaves the switch with
                        // henkanMasterKbn -1 and an empty addMasterTable, and the code after the
                        // switch still runs.
                        if (this.cboMaster.SelectedItem == null ||
                            this.cboMaster.SelectedItem.Value == null ||
                            ((PckaikeiHenkanDef)this.cboMaster.SelectedItem.Value).HenkanName !=
                            "部門マスタ")
                            break;

                        // For departments, the conversion master kind is the selected definition's
                        // HenkanCode.
                        henkanMasterKbn = ((PckaikeiHenkanDef)this.cboMaster.SelectedItem.Value).HenkanCode;

                        // 確認メッセージ表示
                        if (PckaikeiUIUtil.ShowMessage("C014", MessageState.Confirm, "部門") !=
                            DialogResult.Yes)
                        {
                            return;
                        }

                        // 強制再描画
                        FormRedraw();

                        progressController.ShowProgress(PckaikeiMessage.Message("I005"), this);

                        /*□正規の値を割り当てる*/
                        // 部門情報取得
                        CmmZaiKomonsakiBumonInfoData bumonData = null;
                        bumonData = zaiFwBumonLogicGW.GetKomonsakiBumonInfo(this.UserContext);

                        /*△正規の値を割り当てる*/

                        object objMaxBumonNaibu = null;
                        int bumonNaibuID = 0;
                        // The next BumonNaibuID is the table maximum plus one, or 1 for an empty
                        // table; it then grows by one for each created department.
                        objMaxBumonNaibu =
                            bumonData.M_CmmZaiKomonsakiBumonInfo.Compute(
                            string.Format("Max({0})", "BumonNaibuID"), "");
                        if (objMaxBumonNaibu != System.DBNull.Value)
                        {
                            bumonNaibuID = (int)objMaxBumonNaibu + 1;
                        }
                        else
                        {
                            bumonNaibuID = 1;
                        }

                        // 部門テーブルから作業用のコードリストを作成
                        DataTable addMasterTable4Sort = CreateCodeList(false);

                        // 登録済みの部門コードは除外する
                        foreach (DataRow row in bumonData.M_CmmZaiKomonsakiBumonInfo.Rows)
                        {
                            // Removes every code already used by a loaded department from the
                            // pool, so only free codes remain.
                            DataRow[] rowArray =
                                addMasterTable4Sort.Select(
                                string.Format("{0}='{1}'", "code",
                                Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ((string)row["BumonCode"],false)));
                            foreach (DataRow rowE in rowArray)
                            {
                                addMasterTable4Sort.Rows.Remove(rowE);
                            }
                        }

                        // 直接登録部門情報を削除
                        DataRow[] chkArray = bumonData.M_CmmZaiKomonsakiBumonInfo.Select("KyotsuhiBumon='2'");
                        // Rows with KyotsuhiBumon 2 are removed from the table outright rather
                        // than marked deleted. They therefore drop out of the name check below and
                        // out of the set passed to InsertBumonInfoData.
                        foreach (DataRow rowE in chkArray)
                        {
                            bumonData.M_CmmZaiKomonsakiBumonInfo.Rows.Remove(rowE);
                        }

                        ArrayList addBaseMasters = new ArrayList();
                        // 登録済みの部門名は無視する
                        foreach (DataRow item in inputData.Rows)
                        {
                            // An input row is queued only if no remaining department has its name
                            // cut to 20 by MidB2. Each queued entry is a two-element array holding
                            // the code and the full name.
                            string itemName = (string)item["name"];
                            DataRow[] rowArray =
                                bumonData.M_CmmZaiKomonsakiBumonInfo.Select(
                                string.Format("{0}='{1}'", "BumonName",
                                Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(
                                Jalnorex.Ixvorio.Framework.Library.Strings.MidB2(itemName, 1, 20).Value, 
                                false)));
                            if (rowArray.Length == 0)
                            {
                                addBaseMasters.Add(new string[] { (string)item["code"], itemName });
                            }
                        }

                        // Every existing department with KyotsuhiBumon 0 has its SortNumber raised
                        // by the number of queued entries, which frees 1 to n for the new ones.
                        // Example: with 3 queued, existing 1 and 2 become 4 and 5, and the new
                        // rows get 1, 2 and 3.
                        int baseCount = addBaseMasters.Count;

                        // ｺﾝﾎﾞﾎﾞｯｸｽの表示順の繰下げ操作　大分類のみの表示順を繰下げ
                        DataView bumonView = bumonData.M_CmmZaiKomonsakiBumonInfo.DefaultView;
                        bumonView.RowFilter = "KyotsuhiBumon='0'";
                        bumonView.Sort = "SortNumber";
                        foreach (DataRowView dtlRow in bumonView)
                        {
                            dtlRow["SortNumber"] = Jalnorex.Ixvorio.Framework.Library.NullReplace.NInt(dtlRow["SortNumber"]) + baseCount;
                        }

                        DataSet addPowerSet = null;
                        if (isZaiVerR04Over)
                        {
                            // Department history is collected under the same flag as for
                            // sub-accounts.
                            addPowerSet = MakeHistoryMasterData();
                        }

                        // 進捗状況更新割合の計算処理
                        count = 0;
                        setPercent = 5;
                        // Same pacing as the sub-account loop, counted over the queued
                        // departments.
                        calcTotal = addBaseMasters.Count;

                        if (calcTotal < 16)
                        {
                            setPercent = 80;
                        }
                        else
                        {
                            calcTotal = calcTotal / 16;
                        }

                        int number = 1;
                        string nextBumonCode = string.Empty;
                        foreach (string[] itemSet in addBaseMasters)
                        {
                            count++;
                            // 進捗状況更新
                            if (count % calcTotal == 0)
                            {
                                progressController.ProgressChange(setPercent);
                                // 強制再描画
                                FormRedraw();
                            }

                            string code = itemSet[0];
                            string name = itemSet[1];

                            object nextCode = null;
                            // 部門リストから次の連番を取得
                            nextCode =
                                addMasterTable4Sort.Compute("Min(code)", "");

                            // The smallest free code is taken and removed from the pool before the
                            // row is built.
                            if (nextCode != System.DBNull.Value)
                            {
                                nextBumonCode = (string)nextCode;
                                DataRow[] rowArray =
                                    addMasterTable4Sort.Select(
                                    string.Format("{0}='{1}'", "code",
                                    Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(nextBumonCode, false)));
                                foreach (DataRow rowRealBumon in rowArray)
                                {
                                    addMasterTable4Sort.Rows.Remove(rowRealBumon);
                                }
                            }
                            else
                            {
                                // 空きコードがない場合はエラーメッセージを表示し、処理を中断する
                                PckaikeiUIUtil.ShowMessage("E026", MessageState.Error);

                                // 未処理割合処理(処理されてない割合分を進捗値に送る)
                                if ((count / calcTotal) == 0)
                                {
                                    // When the pool runs out, E026 is shown and the progress not
                                    // yet sent is made up. If no step has been sent yet, the full
                                    // 80 goes at once.
                                    progressController.ProgressChange(80);
                                }
                                else
                                {
                                    // Example: calcTotal 2, setPercent 5 and a failure at count 9
                                    // mean 9 / 2 = 4 steps already sent, so 80 - 20 = 60 is sent
                                    // now.
                                    progressController.ProgressChange(80 - (setPercent * (count / calcTotal)));
                                }

                                // 強制再描画
                                FormRedraw();
                                // break ends only the foreach; departments created before this
                                // point stay in bumonData and are still saved.
                                break;
                            }

                            // 空行を新規行に代入
                            CmmZaiKomonsakiBumonInfoData.M_CmmZaiKomonsakiBumonInfoRow bumonRow =
                                bumonData.M_CmmZaiKomonsakiBumonInfo.NewM_CmmZaiKomonsakiBumonInfoRow();
                            bumonRow.NJimushoID = this.UserContext.JimushoID;
                            bumonRow.NNaibuID = this.UserContext.Komonsaki.NaibuID;
                            // Each new department is a top-level entry: its sort number comes from
                            // number (1, 2, ...), its ID is the next BumonNaibuID, its code comes
                            // from the pool and its name is cut to 20.
                            bumonRow.NBumonNaibuID = bumonNaibuID;
                            bumonRow.NSortNumber = number;
                            bumonRow.NBumonCode = nextBumonCode;
                            bumonRow.NBumonName = Jalnorex.Ixvorio.Framework.Library.Strings.MidB2(name, 1, 20).Value;
                            bumonRow.NFurigana = "";
                            bumonRow.NParentBumonNaibuID = System.DBNull.Value;
                            bumonRow.NBumonLevel = "0";
                            bumonRow.NKyotsuhiBumon = "0";
                            bumonRow.NHaifuGakuKbn = "0";
                            bumonRow.NJigyoKbn = "0";
                            bumonData.M_CmmZaiKomonsakiBumonInfo.AddM_CmmZaiKomonsakiBumonInfoRow(bumonRow);

                            //部門情報を変換テーブルに登録
                            DataRow henkanRow = addMasterTable.NewRow();
                            henkanRow["HenkanMotoCode"] = code;
                            henkanRow["HenkanMotoName"] = name;
                            henkanRow["EPAPCode"] = nextBumonCode;
                            henkanRow["EPAPName"] = bumonRow.BumonName;
                            // Department conversion rows carry no YosoKbn.
                            henkanRow["YosoKbn"] = System.DBNull.Value;
                            addMasterTable.Rows.Add(henkanRow);

                            // History row with MasterKbn 2, holding the department ID and no
                            // account IDs.
                            if (isZaiVerR04Over)
                            {
                                DataRow hisRow = addPowerSet.Tables[0].NewRow();
                                hisRow["JimushoID"] = bumonRow.NJimushoID;
                                hisRow["NaibuID"] = bumonRow.NNaibuID;
                                hisRow["MasterKbn"] = "2";
                                hisRow["ActionKbn"] = "00";
                                hisRow["UserID"] = this.UserContext.User.UserID;
                                hisRow["KamokuNaibuID"] = System.DBNull.Value;
                                hisRow["HojoNaibuID"] = System.DBNull.Value;
                                hisRow["BumonNaibuID"] = bumonRow.BumonNaibuID;
                                hisRow["Code"] = bumonRow.BumonCode;
                                hisRow["Name"] = bumonRow.BumonName;
                                hisRow["LastUpdateTime"] = System.DateTime.Now;
                                hisRow["LastUpdateUserID"] = this.UserContext.User.UserID;
                                addPowerSet.Tables[0].Rows.Add(hisRow);
                            }

                            number++;
                            bumonNaibuID++;
                        }

                        //これで、マスタ登録は行えます。
                        bumonData.M_CmmZaiKomonsakiBumonInfo.AcceptChanges();
                        // AcceptChanges on the line above sets every row to Unchanged, the new
                        // ones and those with shifted sort numbers included. RowState therefore no
                        // longer tells them apart in the full bumonData passed here with
                        // addPowerSet.
                        JalnorexMasterGW.InsertBumonInfoData(this.UserContext, bumonData,addPowerSet);

                        break;
                    default:
                        // Any other master kind ends the run without saving conversions; the
                        // finally block still runs.
                        return;
                }

                // 追加管理マスタへ変換情報を登録
                this.HenkanGW.SetHenkanDtl(this.UserContext, targetHenkanID, henkanMasterKbn, addMasterTable);

                // 進捗状況更新
                progressController.ProgressChange(5);

                // 入力情報読み込み
                henkanDefList = this.HenkanGW.BuildHenkanDataCollection(this.UserContext, targetHenkanID,
                    DataHolder.MasterKbn);

                // 入力情報が取得できない場合
                if (henkanDefList.Count == 0)
                {
                    // 添付可能対象ヘンカンタイプが０件の場合
                    if (DataHolder.ShowHojoKamoku)
                    {
                        // 基本科目マスタの取得
                        DataTable dtb = JalnorexMasterGW.SelectEPAPHojoKamoku(this.UserContext);
                        // When no definitions come back and sub-accounts are shown, one definition
                        // of kind 2 is built from the EPAP sub-account table.
                        PckaikeiHenkanDef henkanDef = new PckaikeiHenkanDef(targetHenkanID,
                            2, dtb.TableName, PckaikeiInyoMasterKbn.HojoKamoku);
                        henkanDef.DataSource = dtb.Clone();
                        // ADO.Netの仕様変更に対応
                        foreach (DataRow item in dtb.Rows)
                        {
                            // Rows are re-added through ItemArray because a DataRow that belongs
                            // to dtb cannot be added to another table.
                            henkanDef.DataSource.Rows.Add(item.ItemArray);
                        }

                        henkanDefList.Add(henkanDef);
                    }

                    if (henkanDefList.Count == 0)
                    {
                        // If the list is still empty, E010 is shown and nothing is rebound.
                        PckaikeiUIUtil.ShowMessage("E010", MessageState.Error, "マスタ取込情報");
                        return;
                    }
                }

                // In ComboBoxMode only a selected department master is refreshed; any other
                // selection goes straight to SetColorAll.
                if (this.Mode == FormMode.ComboBoxMode)
                {
                    // 一部のマスタ登録は対象外
                    if (this.cboMaster.SelectedItem != null &&
                        this.cboMaster.SelectedItem.Value != null &&
                        ((PckaikeiHenkanDef)this.cboMaster.SelectedItem.Value).HenkanName ==
                        "部門マスタ")
                    {
                        // The merged data replaces each department definition's source, and every
                        // combo item with the same text is pointed at that definition.
                        foreach (PckaikeiHenkanDef henkanDef in this.HenkanDefList)
                        {
                            if (henkanDef.HenkanName != "部門マスタ")
                                continue;

                            DataTable dataSource = henkanDef.DataSource;
                            MargeEPAPMasterDataOther(ref dataSource, henkanDef);
                            henkanDef.DataSource = dataSource;

                            //部門だけ取りだす
                            foreach (ComboItem item in this.cboMaster.Items)
                            {
                                if (item.Content != null &&
                                    (string)item.Content == henkanDef.HenkanName)
                                {
                                    item.Value = henkanDef;
                                }
                            }
                        }
                        // 進捗状況更新
                        progressController.ProgressChange(5);

                        // The selected item's value holds the refreshed definition when its text
                        // matched, and editingHenkanDef takes a copy of it.
                        PckaikeiHenkanDef henkanDefComboBox = (PckaikeiHenkanDef)this.cboMaster.SelectedItem.Value;

                        // 編集中の税区分設定情報（参照渡し）の保持
                        editingHenkanDef = henkanDefComboBox.Copy();

                        // 入力情報が０件の場合は表示モード設定ラジオのフォーカス表示を行わない
                        this.gpbShowMode.Enabled = (editingHenkanDef.DataSource.Rows.Count > 0);

                        if (this.opsShowMode.CheckedIndex != 0)
                        {
                            // 表示モード設定情報を表示モードに設定
                            this.opsShowMode.CheckedIndex = 0;
                        }

                        // ■要素科目情報の再セット■
                        // データソースのクリア
                        this.shtMasterMapping.DataSource = null;
                        // The sheet is emptied first and then bound to the copy's data, not to the
                        // definition held by the combo item.
                        this.shtMasterMapping.MaxRows = 0;
                        this.shtMasterMapping.DataSource = editingHenkanDef.DataSource;
                        // ヘッダＩＤ保持
                        DataHolder.MasterKbn = henkanDefComboBox.InyoKamokuKbn;

                        // 入力登録では更新できないように設定
                        this.shtMasterMapping.EditType = EditType.ReadOnly;

                        //▽ 塗り再描画追加 
                        shtMasterMapping.Controller.InitCell();
                        //▲ 塗り再描画追加 

                        // 進捗状況更新
                        progressController.ProgressChange(5);

                        // EPAP column editing is switched on only when neither accounts nor
                        // sub-accounts are shown.
                        if (!(DataHolder.ShowKanjoKamoku || DataHolder.ShowHojoKamoku))
                        {
                            SetEPAPColumnEditing(true);
                        }
                        else
                        {
                            SetEPAPColumnEditing(false);
                        }
                    }

                }
                else
                {
                    // Outside ComboBoxMode the first definition in henkanDefList is used; with
                    // sub-accounts shown, it is merged before being copied.
                    if (DataHolder.ShowHojoKamoku)
                    {
                        DataTable dataSource = henkanDefList[0].DataSource;
                        MargeEPAPMasterData(ref dataSource);
                        henkanDefList[0].DataSource = dataSource;
                        SetEPAPColumnEditing(false);
                    }

                    // 進捗状況更新
                    progressController.ProgressChange(5);

                    // 勘定科目登録時は、内部で使用する科目から除く
                    if (Mode == FormMode.FocusMode)
                    {
                        // In FocusMode the account filter is applied to the first definition
                        // before it is copied.
                        DataTable chkKanj = henkanDefList[0].DataSource;
                        KanjoKamokuFilter(ref chkKanj);
                        henkanDefList[0].DataSource = chkKanj;
                    }
                    // The copy is taken after merging and filtering, so it reflects both.
                    editingHenkanDef = henkanDefList[0].Copy();
                    // 進捗状況更新
                    progressController.ProgressChange(5);

                    if (DataHolder.ShowHojoKamoku)
                    {
                        // ▼ 補助マスタＥＰＡＰコード事前設定 ▼
                        SetHojoMasterEPAPCodeAll();
                        // ▲ 補助マスタＥＰＡＰコード事前設定 ▲

                        this.shtMasterMapping.DataSource = editingHenkanDef.DataSource;
                        // 通常の編集モードに設定
                        this.shtMasterMapping.EditType = EditType.Default;
                        //▽ 塗り再描画追加 
                        shtMasterMapping.Controller.InitCell();
                        //▲ 塗り再描画追加
                    }

                    // This branch only enables the mode group; unlike the ComboBoxMode branch, it
                    // never disables it.
                    if (editingHenkanDef.DataSource.Rows.Count > 0)
                    {
                        this.gpbShowMode.Enabled = true;
                    }
                }

                // Colours are recomputed after the data has been rebound.
                SetColorAll();
            }
            finally
            {
                // ProgressChange(100) and CloseProgress run on every exit from the try, including
                // returns before ShowProgress was called.
                progressController.ProgressChange(100);
                progressController.CloseProgress();

                // Redrawing is turned back on for both sheets, in the same order in which it was
                // stopped.
                PckaikeiUIUtil.SheetUpdating(this.shtInput, true);
                PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
            }
        }
        #endregion
    }
}
