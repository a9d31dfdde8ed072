/*
 * Loads the mapping definitions that link imported master records to EPAP codes, merges each
 * definition's table with the current master rows from JalnorexMasterGW, and binds a working copy
 * to the mapping sheet. OnLoad controls the flow: it takes the exclusion lock, then runs
 * InitializeTopMenu or InitializeZaimuMenu, and then sets up either a combo box listing every
 * definition or one fixed definition. Those two init methods fill henkanDefList and replace
 * base.DataHolder, and the Mode property and the merge methods read both afterwards. Sub-account
 * EPAP codes are shown joined to their parent account's code as "parent-child" by
 * SetHojoMasterEPAPCode, and ResetHojoMasterEPAPCode splits them back. IsEditing reports whether
 * the working copy differs from what is loaded.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using Jalnorex.Ixvorio.Framework.Data ;
using Jalnorex.Ixvorio.Framework.Library ;
using Jalnorex.Ixvorio.Framework.UI ;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway ;
using Jalnorex.Ixvorio.Pckaikei.Data ;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.Data ;
using Jalnorex.Ixvorio.Zai.Fw.UI ;
using Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway ;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.Input ;

namespace Jalnorex.Ixvorio.Pckaikei.UI {
    /// <summary>
    /// マスタ取込情報設定画面
    /// </summary>
    public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase {

        #region 定数

        /// <summary>
        /// 画面タイトル
        /// </summary>
        private const string FORMTITLE_TOPMENU = "マスタ取込情報原本作成";
        /// <summary>
        /// Finance-menu titles; InitializeZaimuMenu checks in this order: account, then
        /// sub-account, then tax category, and uses the "other" title for anything else.
        /// FORMTITLE_TOPMENU is used only by InitializeTopMenu.
        /// </summary>
        private const string FORMTITLE_ZAIMU_KANJO = "勘定科目取込情報設定";
        private const string FORMTITLE_ZAIMU_HOJO = "補助科目取込情報設定";
        private const string FORMTITLE_ZAIMU_KAZEI = "課税区分取込情報設定";
        private const string FORMTITLE_ZAIMU_OTHER = "その他区分取込情報設定";
        /// <summary>
        /// 行追加ボタン
        /// </summary>
        private const string TEXT_SF6KEY = "行追加";
        /// <summary>
        /// 行挿入ボタン
        /// </summary>
        private const string TEXT_SF7KEY = "行挿入";
        /// <summary>
        /// 行削除ボタン
        /// </summary>
        private const string TEXT_SF8KEY_OTHER = "行削除";
        /// <summary>
        /// 行複写ボタン
        /// </summary>
        private const string TEXT_SF8KEY_KANJOKAMOKU = "行複写";
        /// <summary>
        /// マッピングボタン
        /// </summary>
        private const string TEXT_F5KEY = "補助科目ﾏｯﾋﾟﾝｸﾞ";
        /// <summary>
        /// 勘定ボタン
        /// </summary>
        private const string TEXT_F7KEY_KANJO_KAMOKU = "勘定科目";
        /// <summary>
        /// 補助ボタン
        /// </summary>
        private const string TEXT_F7KEY_HOJO_KAMOKU = "補助科目";
        /// <summary>
        /// 登録ボタン
        /// </summary>
        private const string TEXT_F7KEY = "{0}登録";
        /// <summary>
        /// 新規作成ボタン
        /// </summary>
        private const string TEXT_F6KEY = "新規作成";
        /// <summary>
        /// 削除ボタン
        /// </summary>
        private const string TEXT_F8KEY = "削除";
        /// <summary>
        /// マッピング済み
        /// </summary>
        private const string LABEL_TEXT_MAPPINNG = "マッピング済みのみ表示";
        /// <summary>
        /// 未マッピング
        /// </summary>
        private const string LABEL_TEXT_UNMAPPINNG = "未マッピングのみ表示";
        /// <summary>
        /// 勘定科目画面ID
        /// </summary>
        private const string FORM_ID_KANJO_KAMOKU = "frmZaiMsKanjoKamokuInput";
        /// <summary>
        /// 補助科目画面ID
        /// </summary>
        private const string FORM_ID_HOJO_KAMOKU = "frmZaiMsHojoKamokuInput";
        // 財務コード埋込不要の勘定科目識別ＩＤ
        #region 財務コード埋込不要の勘定科目識別ＩＤ
        // 食値勘定
        private const string YS_ID_SHOKUCHIKANJO = "ShokuchiKanjo";
        // 未施工支出金
        private const string YS_ID_MISEIKOJISHISYUTSUKIN = "MiseiKojiShisyutsukin";
        // 割合性造減価
        private const string YS_ID_RANGESEIZOGENKA = "RangeSeizogenka";
        #endregion

        #endregion

        #region コントロール

        /// <summary>
        /// Controls built by InitializeComponent. OnLoad disposes gpbFixedArea in ComboBoxMode and
        /// gpbSelectArea in every other mode, so only one of the two areas stays on screen.
        /// shtMasterMapping is bound to editingHenkanDef.DataSource.
        /// </summary>
        private JalnorexGroupBox gpbPackage;
        private JalnorexButton btnReadData;
        private WorkBook dgdInput;
        private JalnorexSheetEx shtInput;
        private JalnorexGroupBox gpbSetting;
        private JalnorexButton btnMapping;
        private JalnorexButton btnClear;
        private JalnorexButton btnAutoMapping;
        private JalnorexGroupBox gpbMasterParameter;
        private JalnorexLabel lblSelectMaster;
        private JalnorexComboEditor cboMaster;
        private JalnorexLabel lblSearch;
        private JalnorexTextEditor txtSearch;
        private JalnorexButton btnSearch;
        private WorkBook dgdMasterMapping;
        private JalnorexSheetEx shtMasterMapping;
        private JalnorexGroupBox gpbSelectArea;
        private JalnorexGroupBox gpbFixedArea;
        private JalnorexLabel lblFixedMaster;
        private JalnorexTextEditor txtFixedMaster;
        private JalnorexGroupBox gpbShowMode;
        private JalnorexOptionSet opsShowMode;
        private JalnorexGroupBox gpbUnmapping;
        private JalnorexButton btnAutoEntry;
        private JalnorexButton btnReadFreeeData;
        private Form frmFreee;
        private WebBrowser wbFreee;
        private Container components;

        #endregion

        #region プロパティ

        /// <summary>
        /// 変換定義リスト
        /// </summary>
        private PckaikeiHenkanDefCollection henkanDefList;
        /// <summary>
        /// HenkanDefListのプロパティ
        /// </summary>
        public PckaikeiHenkanDefCollection HenkanDefList {
            // Returns the collection that InitializeTopMenu or InitializeZaimuMenu assigned to the
            // backing field. OnLoad either walks every entry or uses only the entry at index 0.
            get {
                return this.henkanDefList;
            }
            set {
                this.henkanDefList = value;
            }
        }


        /// <summary>
        /// 引数データホルダのプロパティ
        /// </summary>
        public PckaikeiMasterParamMappingDataHolder DataHolder {
            // The cast is meant for use after InitializeTopMenu or InitializeZaimuMenu has stored
            // a PckaikeiMasterParamMappingDataHolder in base.DataHolder. OnLoad therefore uses
            // IsTopMenuCall, not this property, before those methods run.
            get { return (PckaikeiMasterParamMappingDataHolder)base.DataHolder; }
        }

        /// <summary>
        /// トップメニューから起動しているかのプロパティ
        /// </summary>
        public bool IsTopMenuCall {
            get {
                // Any subsystem ID other than "Zai" counts as a top-menu launch, including an
                // empty one, so that launch takes the package-template path.
                return (base.UserContext.SubSystemID != "Zai");
            }
        }

        /// <summary>
        /// フォームのモード
        /// </summary>
        public FormMode Mode {
            get {
                // The checks run in a fixed order. ComboBoxMode wins for a top-menu launch or the
                // manufacturing-cost master. FocusMode needs both ShowHojoKamoku and a non-null
                // base account YosoKbn. Example: a finance launch showing sub-accounts with
                // BaseKanjoKamokuYosoKbn "100" gives FocusMode; the same launch with null gives
                // NomalMode.
                if (this.IsTopMenuCall || this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.SeizoGenkaJoho) {
                    return FormMode.ComboBoxMode;
                }
                if (this.DataHolder.ShowHojoKamoku && this.DataHolder.BaseKanjoKamokuYosoKbn != null) {
                    return FormMode.FocusMode;
                }
                return FormMode.NomalMode;
            }
        }


        /// <summary>
        /// 進捗状況コントローラ
        /// </summary>
        private PckaikeiProgressController progressController;
        /// <summary>
        /// 排他制御用のコントローラ
        /// </summary>
        private PckaikeiExclusionController exclusion;
        /// <summary>
        /// 編集中のデータスロット
        /// </summary>
        private PckaikeiHenkanDef editingHenkanDef;
        /// <summary>
        /// 顧問先パッケージ選択ロジックゲートウェイ
        /// </summary>
        private readonly PckaikeiKomonsakiPackageSelectLogicGW KomonsakiGW = new PckaikeiKomonsakiPackageSelectLogicGW();
        /// <summary>
        /// 変換定義クエリロジックゲートウェイ
        /// </summary>
        private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
        /// <summary>
        /// 仕訳クエリロジックゲートウェイ
        /// </summary>
        private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
        /// <summary>
        /// JalnorexMaster取込ビジネスロジックゲートウェイ
        /// </summary>
        private readonly PckaikeiLoadJalnorexMasterBusinessLogicGW JalnorexMasterGW = new PckaikeiLoadJalnorexMasterBusinessLogicGW();
        /// <summary>
        /// 直前まで入力していたコード
        /// </summary>
        private Stack beforeText = new Stack(1);
        /// <summary>
        /// 食値勘定内部ID
        /// </summary>
        private int shokuchiKamokuNaibuID = -1;
        /// <summary>
        /// 編集中の削除仕分パッケージID
        /// </summary>
        private int deleteShiwakePackageID = 0;
        /// <summary>
        /// 財務勘定科目コントローラー
        /// </summary>
        private readonly ZaiFwKanjoKamokuLogicGW zaiFwKanjoKamokuLogicGW = new ZaiFwKanjoKamokuLogicGW();
        /// <summary>
        /// 財務補助科目コントローラー
        /// </summary>
        private readonly ZaiFwHojoKamokuLogicGW zaiFwHojoKamokuLogicGW = new ZaiFwHojoKamokuLogicGW();
        /// <summary>
        /// 財務部門コントローラー
        /// </summary>
        private readonly ZaiFwBumonLogicGW zaiFwBumonLogicGW = new ZaiFwBumonLogicGW();
        /// <summary>
        /// 仕分重複チェック用のハッシュテーブル
        /// </summary>
        private Hashtable repeatTable;

        /// <summary>
        /// 未工事支出金、割合性の造減価償却費の勘定科目リスト
        /// </summary>
        private ArrayList disregardKamokuList;
        /// <summary>
        /// 財務のバージョンを判定
        /// true:R04以降、false:R03以前
        /// </summary>
        private bool isZaiVerR04Over = true;
        /// <summary>
        /// freeeAPIのオブジェクト
        /// </summary>
        private PckaikeiFreeeApi api;
        /// <summary>
        /// freee連携ボタンがクリックされたかを判別するフラグ
        /// </summary>
        private bool isFreeeLoginClick = false;
        /// <summary>
        /// 進捗状況表示ツール
        /// </summary>
        private JalnorexProgressDialog prgFrm = null;
        /// <summary>
        /// freee連携ロジックゲートウェイ
        /// </summary>
        private FwkFreeeLogicGW freeeGW;
        /// <summary>
        /// freeeログイン情報
        /// </summary>
        private FreeeLoginData freeeLoginData;
        #endregion
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmPckaikeiMasterParamMapping() {
            // The controls must exist before the progress controller and the rest of the form
            // state are set up.
            InitializeComponent();
            this.progressController = new PckaikeiProgressController();
        }
        /// <summary>
        /// フォームで使用しているリソースを解放
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合は true。破棄されない場合は false。</param>
        protected override void Dispose(bool disposing) {
            // Disposes the designer container only on an explicit Dispose call, not during
            // finalization.
            if (disposing && (this.components != null)) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// 画面描画前の処理
        /// </summary>
        /// <param name="e">イベントデータを格納している EventArgs</param>
        protected override void OnLoad(EventArgs e) {
            try {
                // The exclusion lock is created and taken only when the form is opened with no
                // holder or with a GeneralDataHolder. If the lock can't be taken, the form closes
                // before any data is loaded. The FocusMode checks further down skip releasing the
                // lock.
                if (base.DataHolder == null || base.DataHolder is GeneralDataHolder) {
                    this.exclusion = new PckaikeiExclusionController(base.UserContext);
                    if (!this.exclusion.DoExclusion()) {
                        base.CloseMe();
                        return;
                    }
                }
                // Client (komon) details appear in the header only for finance-menu launches.
                this.uclBaseHeader.IsDisplayKomonInfo = !this.IsTopMenuCall;

                if (this.IsTopMenuCall) {
                    // A failed top-menu setup, such as the package dialog not returning a mapping
                    // holder, releases the lock before the form closes.
                    if (!this.InitializeTopMenu()) {
                        this.exclusion.ReleaseExclusion();
                        base.CloseMe();
                        return;
                    }
                } else {
                    if (!this.InitializeZaimuMenu()) {
                        // Mode is read only after InitializeZaimuMenu has replaced the holder, so
                        // FocusMode is judged on the converted data.
                        if (this.Mode != FormMode.FocusMode) {
                            this.exclusion.ReleaseExclusion();
                        }
                        base.CloseMe();
                        return;
                    }
                }

                // In combo mode each definition is refreshed against the master data before it is
                // listed. Account-kind tables go through MargeEPAPMasterData, and the one named
                // "部門マスタ" goes through MargeEPAPMasterDataOther. The definition object itself
                // becomes the combo item's Value.
                if (this.Mode == FormMode.ComboBoxMode) {
                    this.gpbFixedArea.Dispose();
                    foreach (PckaikeiHenkanDef henkanDef in this.HenkanDefList) {
                        if (henkanDef.InyoKamokuKbn == PckaikeiInyoMasterKbn.KanjoKamoku) {
                            DataTable table = henkanDef.DataSource;
                            // The merge methods take the table by ref because they may hand back a
                            // different DataTable instance, so the result must be written back to
                            // DataSource.
                            this.MargeEPAPMasterData(ref table);
                            henkanDef.DataSource = table;
                        }
                        if (henkanDef.HenkanName == "部門マスタ") {
                            DataTable table = henkanDef.DataSource;
                            this.MargeEPAPMasterDataOther(ref table, henkanDef);
                            henkanDef.DataSource = table;
                        }
                        ComboItem item = new ComboItem();
                        item.Content = henkanDef.HenkanName;
                        item.Value = henkanDef;
                        this.cboMaster.Items.Add(item);
                    }
                    // The show-mode filter stays disabled in combo mode; only the fixed-definition
                    // branch can enable it.
                    this.gpbShowMode.Enabled = false;
                } else {
                    // At this point henkanDefList holds at least one entry, because
                    // InitializeZaimuMenu returns false when it is still empty, so index 0 is
                    // safe.
                    this.gpbSelectArea.Dispose();
                    if (this.DataHolder.ShowKanjoKamoku || this.DataHolder.ShowHojoKamoku) {
                        DataTable table = this.henkanDefList[0].DataSource;
                        this.MargeEPAPMasterData(ref table);
                        this.henkanDefList[0].DataSource = table;
                        this.SetF7Key(this.DataHolder.MasterKbn);
                        this.SetEPAPColumnEditing(false);
                    }
                    // The filter runs after the merge, so rows the merge added are also narrowed
                    // to the base account's YosoKbn.
                    if (this.Mode == FormMode.FocusMode) {
                        DataTable table = this.henkanDefList[0].DataSource;
                        this.KanjoKamokuFilter(ref table);
                        this.henkanDefList[0].DataSource = table;
                    }

                    // The sheet is bound to the DataSource of this Copy() result, not to
                    // henkanDefList[0] directly. IsEditing inspects the same copy.
                    this.editingHenkanDef = this.henkanDefList[0].Copy();
                    if (this.DataHolder.ShowHojoKamoku) {
                        // The parent account codes are joined onto the copy after it is taken, so
                        // the sheet shows "parent-child" codes.
                        this.SetHojoMasterEPAPCodeAll();
                    }
                    this.txtFixedMaster.Text = this.editingHenkanDef.HenkanName;
                    PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, false);
                    this.shtMasterMapping.DataSource = this.editingHenkanDef.DataSource;
                    if (this.DataHolder.ShowKanjoKamoku || this.DataHolder.ShowHojoKamoku) {
                        // Account and sub-account mappings are shown read-only in the grid.
                        this.shtMasterMapping.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly;
                    }
                    this.shtMasterMapping.Controller.InitCell();
                    PckaikeiUIUtil.SheetUpdating(this.shtMasterMapping, true);
                    // The show-mode option is enabled only when the bound table has at least one
                    // row; an empty table leaves it disabled.
                    if (this.editingHenkanDef.DataSource.Rows.Count > 0) {
                        this.gpbShowMode.Enabled = true;
                    }
                }

                this.AutoEntryVisibleSetting();
                this.SetRadioEvent();
                if (this.DataHolder.ShowKanjoKamoku) {
                    // Duplicate highlighting is applied only to the account mapping.
                    this.SetRepeatedColorAll();
                }

                // 財務のバージョンを判定
                FwkVersionControlLogicGW versionControlLogicGW = new FwkVersionControlLogicGW();

                // Only the first history entry's Revision is compared. A revision below "34.0.0"
                // clears isZaiVerR04Over, which otherwise keeps its default of true.
                VersionControlDataCollection versionControl = versionControlLogicGW.GetSubSystemVersionHistory(base.UserContext, "Zai");
                if (Strings.CompareRevision(versionControl[0].Revision, "34.0.0") < 0) {

                    this.isZaiVerR04Over = false;
                }

                // The Closing handler is attached only after every setup step has succeeded, so a
                // form closed early from OnLoad never runs it.
                this.Closing += frmPckaikeiMasterParamMapping_Closing;
                base.OnLoad(e);
            } catch (Exception ex) {
                // Any exception during load releases the lock (unless in FocusMode), logs message
                // E018 and closes the form.
                if (this.Mode != FormMode.FocusMode) {
                    this.exclusion.ReleaseExclusion();
                }
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                base.CloseMe();
            }
        }

        /// <summary>
        /// トップメニュー起動
        /// </summary>
        /// <returns>成功した場合は true</returns>
        private bool InitializeTopMenu() {
            #region Topメニュー
            // Top-menu launches use the "_Cmm" help topic for this form ID.
            base.HelpID = base.FormID + "_Cmm";
            this.Text = frmPckaikeiMasterParamMapping.FORMTITLE_TOPMENU;

            // The package-selection dialog must leave a PckaikeiMasterParamMappingDataHolder
            // behind. If it leaves any other type, this method returns false and OnLoad closes the
            // form.
            frmPckaikeiSelectMasterPackage form = new frmPckaikeiSelectMasterPackage();
            // The holder is taken from the dialog before the using block disposes the dialog.
            using (form) {
                FormController.Instance.ShowDialog(form, this, base.DataHolder);
                if (!(form.DataHolder is PckaikeiMasterParamMappingDataHolder)) {
                    return false;
                }
                base.DataHolder = form.DataHolder;
            }
            // Top-menu mode loads template definitions for every master of the chosen package, not
            // just one kind.
            this.henkanDefList = this.HenkanGW.BuildTemplateHenkanDataCollectionAll(
                base.UserContext, this.DataHolder.SelectPackageID);

            // New-create (F6) and delete (F8) are turned on only for the top-menu launch.
            this.uclBaseFunction.F6Enabled = true;
            this.uclBaseFunction.F6KeyText = frmPckaikeiMasterParamMapping.TEXT_F6KEY;
            this.uclBaseFunction.F8Enabled = true;
            this.uclBaseFunction.F8KeyText = frmPckaikeiMasterParamMapping.TEXT_F8KEY;

            this.SetfreeeButton(this.DataHolder.ShowKanjoKamoku, this.DataHolder.SelectPackageID);

            return true;

            #endregion
        }

        /// <summary>
        /// 財務メニュー起動
        /// </summary>
        /// <returns>成功した場合は true</returns>
        private bool InitializeZaimuMenu() {
            #region 財務メニュー
            // A generic holder is converted by parsing GeneralData[0] as an enum member name. For
            // example, "KazeiKbn" becomes PckaikeiInyoMasterKbn.KazeiKbn. An unknown name makes
            // Enum.Parse throw, which OnLoad's catch handles.
            if (base.DataHolder is GeneralDataHolder) {
                GeneralDataHolder generalDataHolder = (GeneralDataHolder)base.DataHolder;
                PckaikeiMasterParamMappingDataHolder dataHolder = new PckaikeiMasterParamMappingDataHolder();
                dataHolder.MasterKbn = (PckaikeiInyoMasterKbn)Enum.Parse(typeof(PckaikeiInyoMasterKbn), generalDataHolder.GeneralData[0].ToString());
                base.DataHolder = dataHolder;
            }
            if (this.DataHolder.ShowKanjoKamoku) {
                base.Text = frmPckaikeiMasterParamMapping.FORMTITLE_ZAIMU_KANJO;
            } else if (this.DataHolder.ShowHojoKamoku) {
                base.Text = frmPckaikeiMasterParamMapping.FORMTITLE_ZAIMU_HOJO;
            } else if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KazeiKbn) {
                base.Text = frmPckaikeiMasterParamMapping.FORMTITLE_ZAIMU_KAZEI;
            } else {
                base.Text = frmPckaikeiMasterParamMapping.FORMTITLE_ZAIMU_OTHER;
            }

            int packageID = 0;
            // In FocusMode the package comes from the caller's account definition; otherwise it
            // comes from the client's selected package. A result of 0 means no package, so E001 is
            // shown and setup stops.
            if (this.Mode == FormMode.FocusMode) {
                packageID = this.DataHolder.KanjoKamokuHenkanDef.PackageID;
            } else {
                packageID = this.KomonsakiGW.SelectKomonsakiPckaikei(base.UserContext);
            }
            if (packageID == 0) {
                _ = PckaikeiUIUtil.ShowMessage("E001", MessageState.Error);
                return false;
            }
            // Only the one master kind named by DataHolder.MasterKbn is requested here.
            this.henkanDefList = this.HenkanGW.BuildHenkanDataCollection(base.UserContext, packageID, new PckaikeiInyoMasterKbn[] { this.DataHolder.MasterKbn });

            // When no stored definition exists, one is built from the current EPAP master, with
            // HenkanCode 2 for sub-accounts, 1 for accounts and 3 for tax categories. Each table
            // is cloned for its schema, and its rows are copied in through ItemArray, so every
            // copied row starts in the Added state.
            if (this.henkanDefList.Count == 0) {
                PckaikeiHenkanDef henkanDef = null;
                if (this.DataHolder.ShowHojoKamoku) {
                    DataTable hojoKamokuTable = this.JalnorexMasterGW.SelectEPAPHojoKamoku(base.UserContext);
                    henkanDef = new PckaikeiHenkanDef(packageID, 2, hojoKamokuTable.TableName, PckaikeiInyoMasterKbn.HojoKamoku);
                    henkanDef.DataSource = hojoKamokuTable.Clone();
                    foreach (DataRow dr in hojoKamokuTable.Rows) {
                        henkanDef.DataSource.Rows.Add(dr.ItemArray);
                    }
                    this.henkanDefList.Add(henkanDef);
                } else if (this.DataHolder.ShowKanjoKamoku) {
                    DataTable kanjoKamokuTable = this.JalnorexMasterGW.SelectEPAPKanjoKamoku(base.UserContext);
                    henkanDef = new PckaikeiHenkanDef(packageID, 1, kanjoKamokuTable.TableName, PckaikeiInyoMasterKbn.KanjoKamoku);
                    henkanDef.DataSource = kanjoKamokuTable.Clone();
                    foreach (DataRow dr in kanjoKamokuTable.Rows) {
                        henkanDef.DataSource.Rows.Add(dr.ItemArray);
                    }
                } else if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KazeiKbn) {
                    DataTable kazeiKbnTable = this.JalnorexMasterGW.SelectEPAPKazeiKbn(base.UserContext);
                    henkanDef = new PckaikeiHenkanDef(packageID, 3, kazeiKbnTable.TableName, PckaikeiInyoMasterKbn.KazeiKbn);
                    henkanDef.DataSource = kazeiKbnTable.Clone();
                    foreach (DataRow dr in kazeiKbnTable.Rows) {
                        henkanDef.DataSource.Rows.Add(dr.ItemArray);
                    }
                }
                if (henkanDef != null) {
                    this.henkanDefList.Add(henkanDef);
                }
                // Other master kinds have no fallback source here, so they reach this check with
                // an empty list and get message E010.
                if (this.henkanDefList.Count == 0) {
                    _ = PckaikeiUIUtil.ShowMessage("E010", MessageState.Error, new string[] { "マスタ取込情報" });
                    return false;
                }
            }

            // 財務13 add ここから
            if (this.DataHolder.ShowHojoKamoku) {
                // For sub-accounts, the same package's account definition is stored on the holder.
                // SetHojoMasterEPAPCode and ResetHojoMasterEPAPCode look up parent codes in it and
                // do nothing when it is null.
                PckaikeiHenkanDefCollection kanjoKamokuHenkanDefList = this.HenkanGW.BuildHenkanDataCollection(base.UserContext, packageID, new PckaikeiInyoMasterKbn[] { PckaikeiInyoMasterKbn.KanjoKamoku });
                if (kanjoKamokuHenkanDefList.Count > 0) {
                    this.DataHolder.KanjoKamokuHenkanDef = kanjoKamokuHenkanDefList[0];
                }
                // Holds the KamokuNaibuIDs of the unfinished-construction account and the
                // project-flagged range depreciation accounts. It is filled only when project
                // management is on, and only on the sub-account path.
                this.disregardKamokuList = new ArrayList();

                // 食値勘定科目取得
                ZaiKanjoKamokuData zaiKanjoKamokuData = null;
                // shokuchiKamokuNaibuID keeps its initial -1 when no account carries this element
                // ID.
                zaiKanjoKamokuData = this.zaiFwKanjoKamokuLogicGW.GetKamokuDataByYosoShikibetsuID(base.UserContext, YS_ID_SHOKUCHIKANJO);
                if (zaiKanjoKamokuData != null && 0 < zaiKanjoKamokuData.M_ZaiKanjoKamoku.Count) {
                    // 該当レコードがあった場合
                    this.shokuchiKamokuNaibuID = zaiKanjoKamokuData.M_ZaiKanjoKamoku[0].KamokuNaibuID;
                }

                //財務基本情報の取得
                ZaiFwBasicInfoLogicGW zaiFwBasicInfoLogicGW = new ZaiFwBasicInfoLogicGW();
                // The first basic-info row decides whether project-managed accounts are collected.
                ZaiBasicInfoData zaiBasicInfoData = zaiFwBasicInfoLogicGW.GetBasicInfoData(base.UserContext);
                //プロジェクト管理使用の場合
                if (zaiBasicInfoData.M_ZaiBasicInfo[0].ProjectKanriShiyoKbn) {
                    //未工事支出金の取得
                    zaiKanjoKamokuData = this.zaiFwKanjoKamokuLogicGW.GetKamokuDataByYosoShikibetsuID(base.UserContext, YS_ID_MISEIKOJISHISYUTSUKIN);
                    //勘定科目のレコードがあった場合
                    if (zaiKanjoKamokuData != null && 0 < zaiKanjoKamokuData.M_ZaiKanjoKamoku.Count) {
                        //無視する科目リストに未工事支出金の勘定科目を追加
                        this.disregardKamokuList.Add(zaiKanjoKamokuData.M_ZaiKanjoKamoku[0].KamokuNaibuID);
                    }

                    //割合性の造減価償却の勘定科目取得
                    zaiKanjoKamokuData = this.zaiFwKanjoKamokuLogicGW.GetKamokuDataByYosoShikibetsuID(base.UserContext, YS_ID_RANGESEIZOGENKA);
                    //勘定科目のレコードがあった場合
                    if (zaiKanjoKamokuData != null && 0 < zaiKanjoKamokuData.M_ZaiKanjoKamoku.Count) {
                        // Of the range depreciation accounts found, only rows with ProjectShiyoKbn
                        // set are added to the list.
                        foreach (ZaiKanjoKamokuData.M_ZaiKanjoKamokuRow zaiKanjoKamokuMaster in zaiKanjoKamokuData.M_ZaiKanjoKamoku) {
                            //プロジェクト使用区分がTrueの場合
                            if (zaiKanjoKamokuMaster.ProjectShiyoKbn) {
                                //無視する科目リストに割合性の造減価償却の勘定科目を追加
                                this.disregardKamokuList.Add(zaiKanjoKamokuMaster.KamokuNaibuID);
                            }
                        }
                    }
                }


                if (zaiKanjoKamokuData != null) {
                    zaiKanjoKamokuData.Dispose();
                }

            }
            // 財務13 add ここまで

            this.SetfreeeButton(this.DataHolder.ShowKanjoKamoku, packageID);

            // Both launch paths set up the freee button with the account flag and the package they
            // resolved.
            return true;

            #endregion
        }

        /// <summary>
        /// 補助科目EPAPコード再設定（freee-バージョンアップ対応）
        /// </summary>
        private void SetHojoMasterEPAPCodeAll() {
            // Every row of the working copy is joined, and the per-row method skips any row that
            // is already joined.
            if (this.DataHolder.KanjoKamokuHenkanDef == null) {
                return;
            }
            foreach (DataRow dr in this.editingHenkanDef.DataSource.Rows) {
                this.SetHojoMasterEPAPCode(dr);
            }
        }
        /// <summary>
        /// 補助科目EPAPコード再設定（freee-バージョンアップ対応）
        /// </summary>
        private void SetHojoMasterEPAPCode(DataRow row) {
            // Deleted rows are skipped because reading their current values throws
            // DeletedRowInaccessibleException.
            if (this.DataHolder.KanjoKamokuHenkanDef == null || row.RowState == DataRowState.Deleted) {
                return;
            }
            // A code that already contains '-' is left as is, so repeated calls don't stack
            // prefixes. Example: row EPAPCode "01" with YosoKbn "100-2" finds the account row with
            // YosoKbn "100" and EPAPCode "500", giving "500-01".
            if (row["EPAPCode"].ToString().Split('-').Length > 1) {
                // 結合済みの場合は処理しない
                return;
            }
            string yosoKbn = row["YosoKbn"].ToString().Split('-')[0];
            // EscapeQ keeps a quote inside the YosoKbn from breaking the Select filter string.
            // Only the first matching account row supplies the prefix.
            DataRow[] rows = this.DataHolder.KanjoKamokuHenkanDef.DataSource.Select("YosoKbn='" + Strings.EscapeQ(yosoKbn, false) + "'");
            if (rows.Length == 0) {
                return;
            }
            row["EPAPCode"] = rows[0]["EPAPCode"].ToString() + "-" + row["EPAPCode"].ToString();
        }
        /// <summary>
        /// 補助科目EPAPコード再設定（freee-バージョンアップ対応）
        /// </summary>
        private void ResetHojoMasterEPAPCode() {
            // Removes the "parent-" prefix before the data is used as stored codes. For Modified
            // rows, the user-editable values are saved, RejectChanges restores the originals, and
            // only values that differ are written back. A row whose only change was the join
            // therefore returns to Unchanged. Example: original "01", shown "500-01", no edits:
            // after RejectChanges the code is "01", which equals epapCodes[1], so nothing is
            // assigned.
            if (this.DataHolder.KanjoKamokuHenkanDef == null) {
                return;
            }
            foreach (DataRow dr in this.editingHenkanDef.DataSource.Rows) {
                if (dr.RowState == DataRowState.Deleted) {
                    continue;
                }
                if (dr.RowState == DataRowState.Modified) {
                    // Only these three columns plus the code suffix survive RejectChanges; edits
                    // to any other column of a Modified row are undone.
                    object[] values = new object[] { dr["HenkanMotoCode"], dr["HenkanMotoName"], dr["EPAPName"] };
                    string[] epapCodes = dr["EPAPCode"].ToString().Split('-');
                    dr.RejectChanges();
                    if (dr["HenkanMotoCode"].ToString() != values[0].ToString()) {
                        dr["HenkanMotoCode"] = values[0];
                    }
                    if (dr["HenkanMotoName"].ToString() != values[1].ToString()) {
                        dr["HenkanMotoName"] = values[1];
                    }
                    // A code that does not split into exactly two parts keeps its original value
                    // after RejectChanges.
                    if (epapCodes.Length == 2 && dr["EPAPCode"].ToString() != epapCodes[1]) {
                        dr["EPAPCode"] = epapCodes[1];
                    }
                    if (dr["EPAPName"].ToString() != values[2].ToString()) {
                        dr["EPAPName"] = values[2];
                    }
                } else if (dr.RowState == DataRowState.Added) {
                    // An added row without the prefix is skipped, and the rows after it are
                    // still processed.
                    bool isAdded = dr["EPAPCode"].ToString().Split('-').Length == 2;
                    if (!isAdded) {
                        continue;
                    }
                    // An added row keeps only the part after the '-', for example "500-01" becomes
                    // "01".
                    dr["EPAPCode"] = dr["EPAPCode"].ToString().Split('-')[1];
                }
            }
        }


        /// <summary>
        /// 勘定科目で絞り込み
        /// </summary>
        /// <param name="table">EPAP勘定科目が引数から入ってきたテーブル</param>
        private void KanjoKamokuFilter(ref DataTable table) {
            // Matching rows are copied with ImportRow into a clone, which keeps their row state. A
            // YosoKbn such as "100-2" is compared as "100".
            DataTable dummyTable = table.Clone();

            foreach (DataRow dr in table.Rows) {
                string YosoKbn = dr["YosoKbn"].ToString().Split('-')[0];
                // [勘定科目コード-勘定科目明細コード]にハイフンが発生した場合、[-]で分割
                if (YosoKbn == this.DataHolder.BaseKanjoKamokuYosoKbn) {
                    dummyTable.ImportRow(dr);
                }
            }
            table = dummyTable;
        }

        /// <summary>
        /// マージ生成
        /// </summary>
        /// <param name="table">EPAPが引数から入ってきたテーブル</param>
        private void MargeEPAPMasterData(ref DataTable table) {
            // The master source depends on the launch. The top menu uses the package's
            // account-system original (SelectKamokuTaikeiNaibuID). The finance menu uses the
            // current account or sub-account master, chosen by MasterKbn.
            DataTable JalnorexKanjoKamoku = null;
            if (this.IsTopMenuCall) {
                JalnorexKanjoKamoku = this.JalnorexMasterGW.SelectEPAPKanjoKamokuGenpon(base.UserContext, this.DataHolder.SelectKamokuTaikeiNaibuID);
            } else if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.KanjoKamoku) {
                JalnorexKanjoKamoku = this.JalnorexMasterGW.SelectEPAPKanjoKamoku(base.UserContext);
            } else if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.HojoKamoku) {
                JalnorexKanjoKamoku = this.JalnorexMasterGW.SelectEPAPHojoKamoku(base.UserContext);
            }

            // tableがnullの場合、JalnorexKanjoKamokuと同じ構造のDataTableを作る
            if (table == null) {
                // A definition with no table yet gets the master's schema, so every master row is
                // then added as new.
                table = JalnorexKanjoKamoku.Clone();

            }

            // JalnorexKanjoKamokuとtableの値を比較してマージを生成
            for (int i = 0; i < JalnorexKanjoKamoku.Rows.Count; i++) {
                // First pass, over each master row: table rows with the same YosoKbn get their
                // EPAPCode and EPAPName refreshed when they differ. A YosoKbn missing from the
                // table is appended as a new row built from the master row.
                DataRow[] rows = table.Select("YosoKbn='" + Strings.EscapeQ((string)JalnorexKanjoKamoku.Rows[i]["YosoKbn"], false) + "'");
                if (rows.Length > 0) {
                    // YosoKbnの行を見つけたら
                    foreach (DataRow k in rows) {
                        if (this.DataHolder.MasterKbn == PckaikeiInyoMasterKbn.HojoKamoku) {
                            // 補助科目の場合、勘定科目EPAPコードを結合
                            this.SetHojoMasterEPAPCode(k);
                            // The join is accepted immediately, so it does not count as a pending
                            // user change.
                            k.AcceptChanges();
                        }
                        if (k["EPAPCode"].ToString() != JalnorexKanjoKamoku.Rows[i]["EPAPCode"].ToString()) {
                            // 既存のEPAPCodeがincomingのEPAPCodeと異なっていたら
                            k["EPAPCode"] = JalnorexKanjoKamoku.Rows[i]["EPAPCode"];
                        }
                        if (k["EPAPName"].ToString() != JalnorexKanjoKamoku.Rows[i]["EPAPName"].ToString()) {
                            // 既存のEPAPNameがincomingのEPAPNameと異なっていたら
                            k["EPAPName"] = JalnorexKanjoKamoku.Rows[i]["EPAPName"];
                        }
                        // Top-menu refreshes are accepted at once. On the finance menu the
                        // refreshed values stay pending as Modified.
                        if (this.IsTopMenuCall) {
                            k.AcceptChanges();
                        }
                    }
                } else {
                    DataRow extraRow = table.NewRow();
                    extraRow.ItemArray = JalnorexKanjoKamoku.Rows[i].ItemArray;
                    if (this.DataHolder.ShowHojoKamoku) {
                        this.SetHojoMasterEPAPCode(extraRow);
                    }
                    table.Rows.Add(extraRow);
                }
            }
            // compare EPAP rows and table's EPAP ID
            for (int i = table.Rows.Count - 1; i >= 0; i--) {
                DataRow extraRow = table.Rows[i];
                if (extraRow.RowState == DataRowState.Deleted || extraRow.RowState == DataRowState.Detached) {
                    extraRow.AcceptChanges();
                    continue;
                }
                DataRow[] get = JalnorexKanjoKamoku.Select("YosoKbn='" + Strings.EscapeQ((string)extraRow["YosoKbn"], false) + "'");
                if (get.Length == 0) {
                    table.Rows.Remove(extraRow);
                }
            }
            // The result is ordered by EPAPCode, then by HenkanMotoCode.
            PckaikeiUIUtil.SortTable(table, "EPAPCode", "HenkanMotoCode");
            return;
        }

        /// <summary>
        /// マージ生成（部門）
        /// </summary>
        /// <param name="table">引数の変換対象のテーブル</param>
        /// <param name="henkanDef">変換定義</param>
        private void MargeEPAPMasterDataOther(ref DataTable table, PckaikeiHenkanDef henkanDef) {
            // Only the first master table whose trimmed name equals the definition name is used.
            // If no table matches, the caller's table is left as it was.
            foreach (DataTable JalnorexMasterOther in this.JalnorexMasterGW.SelectOtherJalnorexMaster(base.UserContext).Tables) {
                if (JalnorexMasterOther.TableName.Trim() == henkanDef.HenkanName.Trim()) {
                    // The new table follows the master's row order and is matched on EPAPCode
                    // rather than YosoKbn. Matching rows are imported with their row state, and in
                    // the top menu they are accepted first. Master codes missing from the table
                    // are added only on the finance menu.
                    DataTable newTable = table.Clone();
                    for (int j = 0; j < JalnorexMasterOther.Rows.Count; j++) {
                        DataRow[] rows = table.Select("EPAPCode='" + Strings.EscapeQ((string)JalnorexMasterOther.Rows[j]["EPAPCode"], false) + "'");
                        if (rows.Length > 0) {
                            foreach (DataRow k in rows) {
                                if (k["EPAPName"].ToString() != JalnorexMasterOther.Rows[j]["EPAPName"].ToString()) {
                                    k["EPAPName"] = JalnorexMasterOther.Rows[j]["EPAPName"];
                                }
                                if (this.IsTopMenuCall) {
                                    k.AcceptChanges();
                                }
                                newTable.ImportRow(k);
                            }
                        } else {
                            if (!this.IsTopMenuCall) {
                                // 未設定のマスタを追加
                                DataRow extraRow = newTable.NewRow();
                                extraRow.ItemArray = JalnorexMasterOther.Rows[j].ItemArray;
                                newTable.Rows.Add(extraRow);
                            }
                        }
                    }
                    // Existing rows whose EPAPCode is gone from the master have their stored
                    // detail deleted through DeleteHenkanDtl. They are then deleted and accepted
                    // locally, and none of them reach the returned table.
                    for (int j = table.Rows.Count - 1; j >= 0; j--) {
                        DataRow extraRow = table.Rows[j];
                        DataRow[] get = JalnorexMasterOther.Select("EPAPCode='" + Strings.EscapeQ((string)extraRow["EPAPCode"], false) + "'");
                        if (get.Length == 0) {
                            PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
                            HenkanGW.DeleteHenkanDtl(base.UserContext, henkanDef.PackageID, henkanDef.HenkanCode, extraRow);
                            extraRow.Delete();
                            extraRow.AcceptChanges();
                        }
                    }
                    table = newTable;
                    break;
                }
            }
        }



        /// <summary>
        /// 編集中かどうかを判断します。
        /// </summary>
        private bool IsEditing {
            // Returns true when the definition reports edits, or when the table's row count
            // differs from the sheet's MaxRows. Example: a table of 10 rows shown in an 11-row
            // sheet counts as editing. Rows.Count includes rows marked Deleted but not yet
            // accepted.
            get {
                if (this.editingHenkanDef == null) {
                    return false;
                }
                if (this.editingHenkanDef.IsEditing) {
                    return true;
                }
                if (this.editingHenkanDef.DataSource.Rows.Count != this.shtMasterMapping.MaxRows) {
                    return true;
                }
                return false;
            }
        }

    }
}
