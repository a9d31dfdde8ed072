/*
 * Lets the user pick the accounting package for the current context from a one-column sheet, and
 * saves that choice when the form closes. OnLoad takes an exclusion lock, reads the stored package
 * ID and fills the sheet. It then puts the cursor on the stored package, or scrolls to the last
 * row whose ID is at most 1000. Cell entry, cell click, grid entry and double-click each copy the
 * chosen row into txtPackage and currentPackageID. The Closing handler checks the input, inserts
 * or updates the stored ID, may rebuild the package's data from templates through InyoGenponData,
 * and releases the lock unless closing was cancelled.
 */
using System;
using System.Data;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計パッケージ選択画面
    /// </summary>
    public class frmPckaikeiSetting : frmZaiFwFormBase
    {
        #region フィールド

        private JalnorexLabel lblPackageSelect;
        private JalnorexTextEditor txtPackage;
        private WorkBook dgdPackage;
        private JalnorexSheetEx shtPackage;
        /// <summary>
        /// The gateways are created once with the form and shared by the load, selection and
        /// closing code.
        /// </summary>
        private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();
        private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
        private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
        private readonly PckaikeiKomonsakiPackageSelectLogicGW KomonsakiGW = new PckaikeiKomonsakiPackageSelectLogicGW();

        /// <summary>コンテナー</summary>
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// The re-fetch checkbox is hidden and disabled at load when no package is stored.
        /// Selection handlers enable it again, but they never make it visible.
        /// </summary>
        private JalnorexCheckEditor chkGetGenpon;
        /// <summary>
        /// Holds the definitions loaded in OnLoad; each one becomes one row of the sheet.
        /// </summary>
        private PckaikeiPackageDefCollection packageDefList;
        /// <summary>
        /// Holds the package chosen last: first the stored value from OnLoad, then whatever the
        /// selection handlers set. The Closing handler writes this value back. 0 is what OnLoad
        /// treats as "no stored package".
        /// </summary>
        private int currentPackageID = 0;
        /// <summary>
        /// Created in OnLoad. Released by the Closing handler when closing is not cancelled, and by
        /// OnLoad's catch when loading fails.
        /// </summary>
        private PckaikeiExclusionController exclusion = null;

        #endregion

        #region 初期化/破棄

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmPckaikeiSetting()
        {
            InitializeComponent();
        }

        /// <summary>
        /// リソースの後始末
        /// </summary>
        ///
        /// <param name="disposing">マネージ リソースを破棄する場合は true、
        /// 破棄しない場合は false</param>
        protected override void Dispose(bool disposing)
        {
            // Components are released only on an explicit dispose, never from a finalizer.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #endregion

        #region 画面起動処理

        /// <summary>
        /// 画面ロード処理
        /// </summary>
        ///
        /// <param name="e">イベントデータを格納している EventArgs</param>
        protected override void OnLoad(EventArgs e)
        {
            try
            {
                // The lock is taken before anything is read, so a second open of this screen stops
                // here.
                exclusion = new PckaikeiExclusionController(UserContext);

                // コントローラで排他チェック
                if (!exclusion.DoExclusion())
                {
                    // When the lock is refused the form closes before any data is loaded. The
                    // return keeps the code below from running on a closing form.
                    this.CloseMe();
                    return;
                }

                // Returns 0 when no package is stored for this context, and that 0 hides the
                // checkbox below.
                currentPackageID = KomonsakiGW.SelectKomonsakiPckaikei(UserContext);

                // パッケージが取得出来なかった場合
                if (currentPackageID == 0)
                {
                    chkGetGenpon.Enabled = false;
                    chkGetGenpon.Visible = false;
                }

                // パッケージ定義リストを作成する
                packageDefList = PackageGW.BuildPackageDefDataCollection(UserContext);

                // シートに会計パッケージ定義リスト表示する
                DataTable packageDataTable = new DataTable();
                // The one column holds the definition objects themselves. Handlers can then cast a
                // cell straight back to PckaikeiPackageDef instead of looking the row up again.
                packageDataTable.Columns.Add(new DataColumn("PackageName", typeof(PckaikeiPackageDef)));
                packageDataTable.CaseSensitive = true;
                // Both indices stay -1 when no row matches. With currentPackageID 0 and no
                // definition whose ID is 0, only the scroll branch below can run.
                int currentRow = -1;
                int downRow = -1;

                for (int i = 0; i < packageDefList.Count; i++)
                {
                    PckaikeiPackageDef packageDef = packageDefList[i];
                    packageDataTable.Rows.Add(new object[] { packageDef });

                    // If several rows share the ID, the last match wins, because the loop keeps
                    // overwriting currentRow.
                    if (packageDef.PackageID == currentPackageID)
                    {
                        // 現在選択中の会計パッケージの行
                        currentRow = i;
                    }
                    // downRow ends as the index of the last row with ID ≤ 1000. For IDs 5, 900,
                    // 1001, 1000 it becomes 3.
                    if (packageDef.PackageID <= 1000)
                    {
                        // パッケージIDが1000以下の最後の行
                        downRow = i;
                    }
                }

                // Paired with the SheetUpdating(..., true) call in finally, so that call runs on
                // every path, including errors and early returns.
                PckaikeiUIUtil.SheetUpdating(shtPackage, false);

                shtPackage.DataSource = packageDataTable;
                shtPackage.Controller.InitCell();

                // Subscribed before base.OnLoad. Any close from here on runs validation, saving
                // and lock release.
                this.Closing += new CancelEventHandler(frmPckaikeiSetting_Closing);

                base.OnLoad(e);

                if (currentRow >= 0)
                {
                    // 現在選択中の会計パッケージを反転表示する
                    PckaikeiPackageDef currentPackage = (PckaikeiPackageDef)packageDataTable.Rows[currentRow][0];
                    txtPackage.Text = currentPackage.PackageName;
                    // Moving the active position to the stored row makes the sheet show it as the
                    // current selection on open.
                    shtPackage.ActivePosition = new Position(0, currentRow);
                    // Keeps the selection highlighted even while the grid does not have focus.
                    dgdPackage.KeepHighlighted = true;
                }
                else if (downRow >= 0)
                {
                    // パッケージIDが1000以下の最後の行が
                    // 最下部に来るようにスクロールする
                    int scrollRow = downRow - shtPackage.BottomRight.Row;
                    // Scrolls so that downRow sits at the bottom row. With downRow 30 and
                    // BottomRight.Row 19, TopLeft becomes row 11. A negative result, such as
                    // downRow 5, is clamped to 0.
                    shtPackage.TopLeft = new Position(0, scrollRow < 0 ? 0 : scrollRow);
                }

            }
            catch (Exception exception)
            {
                // A failed load must give back the lock taken above, since the Closing handler may
                // never run.
                exclusion.ReleaseExclusion();
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", exception);

                this.CloseMe();
                return;
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtPackage, true);
            }
        }

        #endregion

        #region 関数

        /// <summary>
        /// シートセル進入のイベントハンドラ
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void shtPackage_EnteredCell(object sender, EventArgs e)
        {

            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;

            try
            {
                DataTable packageDataTable = (DataTable)sheet.DataSource;
                // Reads the definition object stored in the active cell. This only works because
                // the sheet's source is the one-column table built in OnLoad.
                PckaikeiPackageDef packageDef = (PckaikeiPackageDef)packageDataTable.Rows[sheet.ActivePosition.Row][sheet.ActivePosition.Column];

                txtPackage.Text = packageDef.PackageName;

                // 再取得チェックの制御
                currentPackageID = packageDef.PackageID;
                if (!chkGetGenpon.Enabled)
                {
                    chkGetGenpon.Enabled = true;
                }

                // 設定されたパッケージIDで変換区分情報・データ変換情報のいずれかを取得できない場合は
                // 強制的にチェックを付け、操作できない様な形にする
                chkGetGenpon.Checked = false;
                // Both the shiwake mapping and the henkan data must exist for the box to stay
                // free. If either is missing, the Closing handler re-imports the originals whether
                // or not the box is ticked, and the box shows that.
                if (!(ShiwakeGW.HasShiwakeMapping(UserContext, currentPackageID)
                    && HenkanGW.HasHenkan(UserContext, currentPackageID)))
                {
                    chkGetGenpon.Checked = true;
                    chkGetGenpon.Enabled = false;
                }


            }
            catch (Exception exception)
            {
                PckaikeiUIUtil.ShowErrorMessage(exception);
            }
        }

        /// <summary>
        /// シートセルクリック
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void shtPackage_CellClick(object sender, ClickEventArgs e)
        {
            // セル進入イベントを応用する
            this.shtPackage_EnteredCell(sender, new EventArgs());
        }

        /// <summary>
        /// 入力チェック
        /// </summary>
        ///
        /// <returns>入力チェック結果</returns>
        ///        0:正常
        ///        1:入力エラー
        ///        2:入力ｷｬﾝｾﾙ
        private int Validate()
        {
            // Only an empty package name is checked, and it can be empty only when no row has been
            // selected since load.
            if (txtPackage.Text.Length == 0)
            {
                DialogResult result = PckaikeiUIUtil.ShowMessage("E006",
                                                                 MessageState.Confirm,
                                                                 "会計パッケージ");
                // Yes means "go back and choose" (1, closing cancelled). No means "close without
                // saving" (2). Any other dialog result falls through and returns 0.
                if (result == DialogResult.Yes)
                {
                    txtPackage.Focus();
                    return 1;
                }
                else if (result == DialogResult.No)
                {
                    return 2;
                }
            }

            return 0;
        }

        #endregion

        #region イベント

        #region 一括ボタン

        /// <summary>
        /// 登録ボタン押下のイベントハンドラ
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void btnBaseAffirmation_Click(object sender, EventArgs e)
        {
            // Closing goes through the Closing handler, which does the validation and saving.
            this.Close();
        }

        /// <summary>
        /// F12_終了ボタン押下のイベントハンドラ
        /// </summary>
        private void uclBaseFunction_F12KeyDown()
        {
            // Like the confirm button, F12 saves through the Closing handler.
            this.Close();
        }

        /// <summary>
        /// SF12_すべて終了ボタン押下のイベントハンドラ
        /// </summary>
        private void uclBaseFunction_SF12KeyDown()
        {
            //全てのウィンドウを閉じる
            FormController.Instance.AllClose();
        }

        #endregion

        #region 終了処理

        /// <summary>
        /// 画面終了時の処理
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void frmPckaikeiSetting_Closing(object sender, CancelEventArgs e)
        {
            try
            {
                // 0 goes on to save. 1 cancels the close and keeps the lock. 2 lets the form close
                // with nothing saved, and the finally block still releases the lock.
                switch (Validate())
                {
                    case 0:
                        break;
                    case 1:
                        e.Cancel = true;
                        return;
                    case 2:
                        e.Cancel = false;
                        return;
                }

                // True means a record for this context already exists and is updated. Otherwise a
                // new record is inserted.
                if (KomonsakiGW.CheckKomonsakiPckaikeiPackageID(UserContext))
                {
                    KomonsakiGW.UpdateKomonsakiPckaikeiPackageID(UserContext, currentPackageID);

                    // 設定されたパッケージIDで変換区分情報・データ変換情報のいずれかを取得できない場合は
                    // 原本を取り込む
                    if (!(ShiwakeGW.HasShiwakeMapping(UserContext, currentPackageID)
                        && HenkanGW.HasHenkan(UserContext, currentPackageID)))
                    {
                        this.InyoGenponData();
                    }
                    else if (chkGetGenpon.Checked)
                    {
                        this.InyoGenponData();
                    }
                }
                else
                {
                    // A new record always gets the originals imported, whatever the checkbox
                    // shows.
                    KomonsakiGW.InsertKomonsakiPckaikeiPackageID(UserContext, currentPackageID);
                    this.InyoGenponData();
                }

            }
            catch (Exception exception)
            {
                // A failure here is only shown. e.Cancel is left as it was, so the form still
                // closes and the lock is still released.
                PckaikeiUIUtil.ShowErrorMessage(exception);
            }
            finally
            {
                // The lock is kept only while the form stays open after a cancelled close.
                if (!e.Cancel)
                {
                    //排他を解除する
                    exclusion.ReleaseExclusion();
                }
            }

        }

        /// <summary>
        /// 原本再取得が必要と判定されたときに
        /// 指定されたパッケージの原本情報を引き入れるメソッド。
        /// </summary>
        private void InyoGenponData()
        {
            //入力されたパッケージの変換区分情報を削除する
            if (ShiwakeGW.HasShiwakeMapping(UserContext, currentPackageID))
            {
                // The package's existing mapping, henkan data and CSV structure are all cleared
                // before the template copies are inserted.
                ShiwakeGW.DeleteShiwakeAll(UserContext, currentPackageID);
            }
            //入力されたパッケージのデータ変換情報を削除する
            if (HenkanGW.HasHenkan(UserContext, currentPackageID))
            {
                HenkanGW.DeletePackageHenkanAll(UserContext, currentPackageID);
            }
            //入力されたパッケージのCSV構成情報を削除する
            PackageGW.DeleteCsvStructure(UserContext, currentPackageID);

            //パッケージの変換区分情報一式を登録する
            ShiwakeGW.InyoTemplateShiwakeDataCollection(UserContext, currentPackageID);
            //パッケージのデータ変換情報一式を登録する
            HenkanGW.InyoTemplateHenkanDataCollection(UserContext, currentPackageID);

            // The names in this list decide which master tables count as already covered by the
            // template.
            PckaikeiHenkanDefCollection templeteHenkanDefAllList =
                HenkanGW.BuildTemplateHenkanDataCollectionAll(UserContext, currentPackageID);

            //EPAPマスタを引き入れる
            PckaikeiLoadJalnorexMasterBusinessLogicGW masterGW = new PckaikeiLoadJalnorexMasterBusinessLogicGW();
            DataSet jalnorexDataSet = masterGW.SelectOtherJalnorexMaster(UserContext);
            // The sub-account master is added as one more table, so the loop below handles it
            // together with the other masters.
            jalnorexDataSet.Tables.Add(masterGW.SelectEPAPHojoKamoku(UserContext));
            foreach (DataTable dt in jalnorexDataSet.Tables)
            {
                // The flag becomes true at the first henkan definition whose name equals the table
                // name, and the loop then stops. With an empty list it stays false, so the table
                // is inserted. Example: with template names A and B, table C is inserted and table
                // A is skipped.
                bool foundFlag2 = false;
                foreach (PckaikeiHenkanDef def in templeteHenkanDefAllList)
                {
                    foundFlag2 = def.HenkanName == dt.TableName;
                    if (foundFlag2)
                    {
                        break;
                    }
                }
                if (!foundFlag2)
                {
                    // 引き入れ対象テーブルのマスタ区分情報を取得する
                    PckaikeiInyoMasterKbn inyoMasterKbn
                        = (PckaikeiInyoMasterKbn)dt.ExtendedProperties["InyoMasterKbn"];

                    // 引き入れ対象テーブルの変換コードを決める
                    int newHenkanCode;
                    // The sub-account master gets the fixed code 2 and its rows are cleared, so
                    // only the empty definition is inserted. Every other table gets a code from
                    // GetNewHenkanCode and keeps its rows.
                    if (dt.TableName == "補助科目マスタ")
                    {
                        newHenkanCode = 2;
                        // 補助科目マスタの場合はデータを取り込まない
                        dt.Rows.Clear();
                    }
                    else
                    {
                        newHenkanCode = HenkanGW.GetNewHenkanCode(UserContext, currentPackageID);
                    }

                    PckaikeiHenkanDef inyoHenkanDef = new PckaikeiHenkanDef(currentPackageID, newHenkanCode, dt.TableName, inyoMasterKbn);
                    // The table is attached as the definition's data, and InsertHenkanAll stores
                    // the two together.
                    inyoHenkanDef.DataSource = dt;

                    HenkanGW.InsertHenkanAll(UserContext, inyoHenkanDef);
                }
            }
        }
        #endregion

        /// <summary>
        /// シートセルダブルクリック処理
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void shtPackage_CellDoubleClick(object sender, ClickEventArgs e)
        {
            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;

            try
            {
                DataTable packageDataTable = (DataTable)sheet.DataSource;
                PckaikeiPackageDef packageDef = (PckaikeiPackageDef)packageDataTable.Rows[sheet.ActivePosition.Row][sheet.ActivePosition.Column];

                txtPackage.Text = packageDef.PackageName;
                // Setting the ID before Close matters, because the Closing handler saves
                // currentPackageID.
                currentPackageID = packageDef.PackageID;

                // Double-click selects and confirms in one step by going through the usual closing
                // path.
                this.Close();
            }
            catch (Exception exception)
            {
                PckaikeiUIUtil.ShowErrorMessage(exception);
            }
        }

        /// <summary>
        /// F10キー押下時に確認ボタンにフォーカスを移動する
        /// </summary>
        private void uclBaseFunction_F10KeyDown()
        {
            //確認ボタンにフォーカス移動
            btnBaseAffirmation.Focus();
        }

        /// <summary>
        /// シートのデータコンフィグ列を設定する場合発生する
        /// </summary>
        ///
        /// <param name="sender">シートオブジェクト</param>
        /// <param name="e">イベントデータ</param>
        private void shtPackage_DataConfigColumn(object sender, DataConfigColumnEventArgs e)
        {
            //行の高さを調整する
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }

        /// <summary>
        /// 会計パッケージグリッド入力フォーカス対応
        /// </summary>
        ///
        /// <param name="sender">イベントの発生元</param>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        private void dgdPackage_Enter(object sender, EventArgs e)
        {
            WorkBook wk = (WorkBook)sender;
            try
            {
                // Turns highlighting on, for the case where OnLoad did not do so because no stored
                // row matched.
                if (!wk.KeepHighlighted)
                {
                    //選択状態を強調表示したままにする
                    wk.KeepHighlighted = true;
                }
                // Entering the grid treats the active cell as the choice. Tabbing in therefore
                // selects its package even without a click.
                shtPackage_EnteredCell(this.shtPackage, new EventArgs());
            }
            catch (Exception exception)
            {
                PckaikeiUIUtil.ShowErrorMessage(exception);
            }
        }

        #endregion
        #region フォームデザイナで自動生成されるコード

        /// <summary>
        /// デザイナサポートに必要なコードです。
        /// このメソッドの内容をコード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            SheetToolTipDataCollection sheetToolTipDataCollection1 = new SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiSetting));
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            this.lblPackageSelect = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.dgdPackage = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtPackage = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.txtPackage = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
            this.chkGetGenpon = new Jalnorex.Ixvorio.Framework.UI.JalnorexCheckEditor();
            this.dgdPackage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtPackage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGetGenpon)).BeginInit();
            this.SuspendLayout();
            // 
            // uclBaseHeader
            // 
            this.uclBaseHeader.IsDisplayBtnTodokede = true;
            // 
            // uclBaseFunction
            // 
            this.uclBaseFunction.F10KeyText = "確認へ";
            this.uclBaseFunction.F10KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
            this.uclBaseFunction.F12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
            this.uclBaseFunction.SF12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.SF12KeyDownEventHandler(this.uclBaseFunction_SF12KeyDown);
            // 
            // btnBaseAffirmation
            // 
            this.btnBaseAffirmation.TabIndex = 1;
            this.btnBaseAffirmation.Click += new System.EventHandler(this.btnBaseAffirmation_Click);
            // 
            // uclBaseFixGuide
            // 
            this.uclBaseFixGuide.FixGuideString = "";
            this.uclBaseFixGuide.Location = new System.Drawing.Point(0, 561);
            this.uclBaseFixGuide.Name = "uclBaseFixGuide";
            this.uclBaseFixGuide.Padding = new System.Windows.Forms.Padding(1);
            this.uclBaseFixGuide.Size = new System.Drawing.Size(1016, 75);
            this.uclBaseFixGuide.TabIndex = 4;
            this.uclBaseFixGuide.TabStop = false;
            // 
            // lblPackageSelect
            // 
            appearance1.TextVAlignAsString = "Middle";
            this.lblPackageSelect.Appearance = appearance1;
            this.lblPackageSelect.BackColorInternal = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            this.lblPackageSelect.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblPackageSelect.Location = new System.Drawing.Point(198, 72);
            this.lblPackageSelect.Name = "lblPackageSelect";
            this.lblPackageSelect.Size = new System.Drawing.Size(138, 23);
            this.lblPackageSelect.TabIndex = 0;
            this.lblPackageSelect.Text = "選択会計パッケージ ：";
            // 
            // dgdPackage
            // 
            this.dgdPackage.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdPackage.AutoCalculate = false;
            this.dgdPackage.Controls.Add(this.shtPackage);
            this.dgdPackage.KeepHighlighted = false;
            this.dgdPackage.Location = new System.Drawing.Point(198, 136);
            this.dgdPackage.Name = "dgdPackage";
            this.dgdPackage.ShowTabs = false;
            this.dgdPackage.Size = new System.Drawing.Size(621, 399);
            this.dgdPackage.TabFont = new System.Drawing.Font("MS UI Gothic", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdPackage.TabIndex = 2;
            this.dgdPackage.Enter += new System.EventHandler(this.dgdPackage_Enter);
            // 
            // shtPackage
            // 
            this.shtPackage.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtPackage.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtPackage.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtPackage.Data")));
            this.shtPackage.HoldBackColor = System.Drawing.Color.Empty;
            this.shtPackage.HoldForeColor = System.Drawing.Color.Empty;
            this.shtPackage.Location = new System.Drawing.Point(2, 2);
            this.shtPackage.Name = "shtPackage";
            this.shtPackage.Size = new System.Drawing.Size(600, 378);
            this.shtPackage.TabIndex = 3;
            this.shtPackage.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtPackage.CellClick += new GrapeCity.Win.ElTabelle.ClickEventHandler(this.shtPackage_CellClick);
            this.shtPackage.CellDoubleClick += new GrapeCity.Win.ElTabelle.ClickEventHandler(this.shtPackage_CellDoubleClick);
            this.shtPackage.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.shtPackage_DataConfigColumn);
            this.shtPackage.EnteredCell += new System.EventHandler(this.shtPackage_EnteredCell);
            // 
            // txtPackage
            // 
            this.txtPackage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPackage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtPackage.ControlEffect = GrapeCity.Win.Input.ControlEffect.FlatThin;
            this.txtPackage.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
            this.txtPackage.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtPackage.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.Always, System.Windows.Forms.FlatStyle.System);
            this.txtPackage.Enabled = false;
            this.txtPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtPackage.Location = new System.Drawing.Point(336, 72);
            this.txtPackage.Name = "txtPackage";
            this.txtPackage.ReadOnly = true;
            this.txtPackage.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
        "Enter",
        "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
        GrapeCity.Win.Input.KeyActions.NextEditor,
        GrapeCity.Win.Input.KeyActions.PreviousEditor});
            this.txtPackage.Size = new System.Drawing.Size(482, 20);
            this.txtPackage.TabIndex = 0;
            this.txtPackage.TabStop = false;
            this.txtPackage.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center;
            // 
            // chkGetGenpon
            // 
            this.chkGetGenpon.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            appearance2.FontData.SizeInPoints = 11F;
            this.chkGetGenpon.Appearance = appearance2;
            this.chkGetGenpon.Location = new System.Drawing.Point(680, 104);
            this.chkGetGenpon.Name = "chkGetGenpon";
            this.chkGetGenpon.Size = new System.Drawing.Size(136, 20);
            this.chkGetGenpon.TabIndex = 4;
            this.chkGetGenpon.Text = "原本を再取得する";
            // 
            // frmPckaikeiSetting
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.chkGetGenpon);
            this.Controls.Add(this.lblPackageSelect);
            this.Controls.Add(this.dgdPackage);
            this.Controls.Add(this.txtPackage);
            this.Name = "frmPckaikeiSetting";
            this.Text = "会計パッケージ選択";
            this.Controls.SetChildIndex(this.txtPackage, 0);
            this.Controls.SetChildIndex(this.dgdPackage, 0);
            this.Controls.SetChildIndex(this.lblPackageSelect, 0);
            this.Controls.SetChildIndex(this.chkGetGenpon, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            this.dgdPackage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtPackage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGetGenpon)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}
