/*
 * Edits the import definitions of accounting packages: a package name, an import start row number
 * and a grid of journal item rows, with edits saved to the database when the form closes. OnLoad
 * takes an exclusion lock, then either lists every package from packageDefList and loads the
 * first, or loads only the single package the client uses and rearranges the layout around the
 * detail grid. SetValues puts the chosen package into editingPackageDef and the editors, and the
 * editor and sheet handlers write user changes back into that object and the sheet's DataTable. On
 * closing, the form asks whether to save, runs Validate, numbers the live rows, calls
 * DatabaseAccess and releases the lock unless the close is cancelled.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.Data;
using GrapeCity.Win.ElTabelle;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// Derives from frmZaiFwFormBase, which supplies the uclBaseHeader, uclBaseFunction,
    /// btnBaseAffirmation, UserContext, HelpID, FormID, DataHolder and CloseMe members used here.
    /// InitializeComponent wires F3, F5 to F10, F12 and Shift+F12 to the handlers below.
    /// </summary>
    public class frmPckaikeiEditPackage : frmZaiFwFormBase
    {
        #region 定数

        /// <summary>フォームタイトル(TOPメニュー)</summary>
        private const string FORMTITLE_TOPMENU = "会計パッケージ仕訳情報原本作成";

        /// <summary>フォームタイトル(財務メニュー)</summary>
        private const string FORMTITLE_ZAIMUMENU = "会計パッケージ仕訳情報確認・訂正";

        /// <summary>F3キーのキーテキスト</summary>
        private const string F3KEY_TEXT = "新規作成";

        /// <summary>F5キーのキーテキスト</summary>
        private const string F5KEY_TEXT = "削除";

        /// <summary>F6キーのキーテキスト</summary>
        private const string F6KEY_TEXT = "行追加";

        /// <summary>F7キーのキーテキスト</summary>
        private const string F7KEY_TEXT = "行挿入";

        /// <summary>F8キーのキーテキスト</summary>
        private const string F8KEY_TEXT = "行削除";

        #endregion

        #region 構成要素の宣言
        
        /// <summary>会計パッケージ情報一覧グループボックス コンポーネント</summary>
        private JalnorexGroupBox gpbPackageList;
        /// <summary>会計パッケージ情報一覧スクロールペイン コンポーネント</summary>
        private GrapeCity.Win.ElTabelle.WorkBook dgdPackageList;
        /// <summary>会計パッケージ情報一覧シート コンポーネント</summary>
        private JalnorexSheetEx shtPackageList;
        /// <summary>会計パッケージ情報編集グループボックス コンポーネント</summary>
        private JalnorexGroupBox gpbPackageEdit;
        /// <summary>会計パッケージ仕訳情報編集スクロールペイン コンポーネント</summary>
        private GrapeCity.Win.ElTabelle.WorkBook dgdPackageDetail;
        /// <summary>会計パッケージ仕訳情報編集シート コンポーネント</summary>
        private JalnorexSheetEx shtPackageDetail;
        /// <summary>会計パッケージ名称エディタ コンポーネント</summary>
        private JalnorexTextEditor txtPackageName;
        /// <summary>会計パッケージ名称ラベル コンポーネント</summary>
        private JalnorexLabel lblPackageName;
        /// <summary>取込開始行番号エディタ コンポーネント</summary>
        private JalnorexNumericEditor txtStartRow;
        /// <summary>取込開始行番号ラベル コンポーネント</summary>
        private JalnorexLabel lblStartRow;
        /// <summary>必須構成要素コンテナ</summary>
        private System.ComponentModel.Container components = null;

        #endregion

        #region メンバ変数
        /// <summary>
        /// 編集中の取込会計パッケージ情報
        /// </summary>
        private PckaikeiPackageDef editingPackageDef;

        /// <summary>
        /// 取込会計パッケージ情報リスト
        /// </summary>
        private PckaikeiPackageDefCollection packageDefList;

        /// <summary>
        /// 取込会計パッケージ情報一覧シート表示用データソース
        /// </summary>
        private DataTable packageDataSource;

        /// <summary>
        /// 「仕訳項目」全クリアフラグ
        /// </summary>
        private bool deleteAll;

        /// <summary>
        /// 会計パッケージ情報の編集中かどうか
        /// </summary>
        private bool Editable
        {
            // When editingPackageDef is null the result is false, so before any package is loaded
            // the form behaves as read-only. SetEditor, the grid focus handlers, the Delete key
            // handler and the Closing handler all consult this property, so changing the ID rule
            // changes every one of them at once.
            get
            {
                // Only packages with an ID above 1000 count as editable; all others are shown
                // read-only.
                return editingPackageDef != null
                    && editingPackageDef.PackageID > 1000;
            }
        }

        /// <summary>
        /// トップ画面から起動されたかどうか
        /// </summary>
        private bool IsTopMenuCall
        {
            // The value is read again on every access. Only the top-menu path fills
            // shtPackageList, and the F3 and F5 keys are enabled only in that mode, so the
            // list-sheet code behind those keys is reached only from the top menu.
            get
            {
                // Any subsystem other than "Zai" is treated as a call from the top menu.
                return UserContext.SubSystemID != "Zai";
            }
        }
        /// <summary>
        /// 編集中かどうか
        /// </summary>
        private bool IsEditing
        {
            // The checks run in order and the first one that is true wins: the package object's
            // own IsEditing flag, then pending changes in the detail sheet's table, then a
            // row-count mismatch. Switching list rows, pressing F3 and closing the form all call
            // this property to decide whether to prompt or save.
            get
            {
                // With no package loaded there is nothing to save.
                if (editingPackageDef == null)
                {
                    return false;
                }

                if (editingPackageDef.IsEditing)
                {
                    return true;
                }

                // Uncommitted cell edits in the detail table count as unsaved changes.
                if (((DataTable)shtPackageDetail.DataSource).GetChanges() != null)
                {
                    return true;
                }

                // A row count that differs from the sheet's count means rows were added or removed
                // without a value change.
                if (editingPackageDef.DataSource.Rows.Count != shtPackageDetail.MaxRows)
                {
                    return true;
                }

                return false;
            }
        }

        /// <summary>会計パッケージ情報検索サービスロジックゲートウェイ</summary>
        private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();
        /// <summary>会計パッケージ仕訳情報検索サービスロジックゲートウェイ</summary>
        private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
        /// <summary>パッケージ・税コード変換検索サービスロジックゲートウェイ</summary>
        private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
        /// <summary>顧問先パッケージ選択サービスロジックゲートウェイ</summary>
        private readonly PckaikeiKomonsakiPackageSelectLogicGW KomonsakiGW = new PckaikeiKomonsakiPackageSelectLogicGW();
        /// <summary>文字列スタック</summary>
        private System.Collections.Stack beforeText = new System.Collections.Stack(1);
        /// <summary>プレビューにデータを渡すためのデータホルダ</summary>
        private PckaikeiPackagePreviewDataHolder previewData = new PckaikeiPackagePreviewDataHolder();

        /// <summary>排他制御</summary>
        private PckaikeiExclusionController exclusion = null;

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmPckaikeiEditPackage()
        {
            // InitializeComponent must run first because it creates the sheets, editors and group
            // boxes that OnLoad and every handler use. The list table built next has only the
            // single PackageName column.
            InitializeComponent();

            // データソースを設定
            packageDataSource = new DataTable("PackageList");
            packageDataSource.Columns.Add("PackageName");
            // Names are compared case-sensitively, matching the ordinal comparison used in the
            // duplicate checks.
            packageDataSource.CaseSensitive = true; // 大文字小文字を区別するように設定

        }
        #endregion

        #region Dispose
        /// <summary>
        /// 使用中のリソースを解放する
        /// </summary>
        /// <param name="disposing">マネージリソースを解放するかどうか</param>
        protected override void Dispose(bool disposing)
        {
            // base.Dispose runs in both cases, including when disposing is false and only
            // unmanaged cleanup is wanted.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region OnLoad
        /// <summary>
        /// フォームのロードイベント
        /// </summary>
        /// <param name="e"></param>
        protected override void OnLoad(EventArgs e)
        {
            // Any exception raised while loading releases the lock, is logged and shown as message
            // E018, and the form then closes. The form is never shown half-filled.
            try
            {
                // 排他
                exclusion = new PckaikeiExclusionController(this.UserContext);
                // When the edit lock cannot be taken the form closes before any data is loaded.
                if (!exclusion.DoExclusion())
                {
                    // No Closing handler is attached yet, so closing here skips the save path.
                    // base.OnLoad is not called either.
                    this.CloseMe();
                    return;
                }
                // 会計パッケージ情報一覧取得
                packageDefList = PackageGW.BuildPackageDefDataCollection(UserContext);

                // The top menu shows the full package list; the finance menu edits only the one
                // package the client uses.
                if (IsTopMenuCall)
                {
                    // トップ画面から起動された場合
                    // HelpID設定
                    HelpID = this.FormID + "_Cmm";

                    // フォームのタイトル設定
                    this.Text = FORMTITLE_TOPMENU;
                    uclBaseHeader.GyomuName = FORMTITLE_TOPMENU;
                    // This line is inside the top-menu branch, where IsTopMenuCall is true, so
                    // IsDisplayKomonInfo is set to false and the header omits that information.
                    uclBaseHeader.IsDisplayKomonInfo = !IsTopMenuCall;

                    // 一覧にデータをバインド
                    foreach (PckaikeiPackageDef def in packageDefList)
                    {
                        // Only the name is stored in the list table, so list row n is matched to
                        // packageDefList[n] by position alone.
                        packageDataSource.Rows.Add(def.PackageName); // PackageName項目のみ格納
                    }
                    // SheetUpdating(sheet, false) and SheetUpdating(sheet, true) bracket every
                    // bulk change to a sheet in this form, and rebinding always happens between
                    // the two calls.
                    PckaikeiUIUtil.SheetUpdating(shtPackageList, false);
                    shtPackageList.DataSource = packageDataSource;
                    shtPackageList.Controller.InitCell();
                    PckaikeiUIUtil.SheetUpdating(shtPackageList, true);

                    // 先頭行の情報を編集欄に表示させる
                    SetValues(packageDefList[0]);
                    
                    // F3 starts disabled in InitializeComponent and is turned on only here, so the
                    // finance layout never offers package creation.
                    uclBaseFunction.F3Enabled = true;
                    uclBaseFunction.F3KeyText = F3KEY_TEXT;
                }
                else
                {
                    // 財務 
                    this.Text = FORMTITLE_ZAIMUMENU;

                    // 顧問先が使用しているパッケージIDを取得
                    PckaikeiKomonsakiPackageSelectLogicGW KomonLogicGw = new PckaikeiKomonsakiPackageSelectLogicGW();
                    // A result of 0 counts as no package for this client. In that case the lock is
                    // released, message E001 is shown and the form closes before anything is
                    // displayed.
                    int maxPackageId = KomonLogicGw.SelectKomonsakiPckaikei(UserContext);
                    // 取込会計パッケージ情報取得処理
                    if (maxPackageId == 0)
                    {
                        // 排他解除
                        exclusion.ReleaseExclusion();
                        // アラートを出して強制終了
                        PckaikeiUIUtil.ShowMessage("E001", MessageState.Error, new string[0]);
                        this.CloseMe();
                        return;
                    }
                    // Only this one definition is shown. packageDefList still holds the full
                    // collection loaded above, and Validate's duplicate-name check uses it.
                    PckaikeiPackageDef packageDef = PackageGW.BuildPackageDefData(UserContext, maxPackageId);

                    // SetValues runs before the layout changes, so the editors already hold the
                    // package values when they are moved.
                    SetValues(packageDef);

                    // フォームの体裁を整える
                    SuspendLayout();
                    // In the finance layout the list is removed and the editors are moved onto the
                    // form itself, so the detail grid can take the freed height.
                    gpbPackageList.Dispose();
                    // The two labels and two editors are taken out of gpbPackageEdit and placed on
                    // the form at the form-relative positions set below. dgdPackageDetail stays
                    // inside the group box.
                    gpbPackageEdit.Controls.Remove(lblPackageName);
                    gpbPackageEdit.Controls.Remove(txtPackageName);
                    gpbPackageEdit.Controls.Remove(lblStartRow);
                    gpbPackageEdit.Controls.Remove(txtStartRow);

                    lblPackageName.Location = new System.Drawing.Point(50, 72);
                    txtPackageName.Location = new System.Drawing.Point(66, 96);
                    // On the form, tab order now goes from the name editor (1) to the start-row
                    // editor (2).
                    txtPackageName.TabIndex = 1;

                    lblStartRow.Location = new System.Drawing.Point(49, 124);
                    txtStartRow.Location = new System.Drawing.Point(194, 124);
                    // The designer also anchors the name editor to the right edge. With Right
                    // dropped, the editor keeps its size when the form is resized.
                    txtPackageName.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Left);
                    txtStartRow.TabIndex = 2;

                    this.Controls.Add(lblPackageName);
                    this.Controls.Add(txtPackageName);
                    this.Controls.Add(lblStartRow);
                    this.Controls.Add(txtStartRow);

                    // The grid moves up inside the group box and grows taller. Its bottom edge
                    // stays where it was: 109 + 395 = 504 in the designer layout and 24 + 479 =
                    // 503 here.
                    dgdPackageDetail.Location = new System.Drawing.Point(
                        dgdPackageDetail.Location.X, 24);
                    dgdPackageDetail.Size = new System.Drawing.Size(
                        dgdPackageDetail.Size.Width, 479);
                    ResumeLayout(false);
                }

                // Sheet and editor events are attached only after the first SetValues, so loading
                // the first package does not run the TextChanged or EnteringCell handlers.
                SetSheetEvent();
                SetEditorEvent();

                // フォームクローズ時のイベントを登録。
                this.Closing += new System.ComponentModel.CancelEventHandler(frmPckaikeiEditPackage_Closing);
                // The preview data holder is told when this form closes so that its open flag can
                // be cleared.
                this.Closed += new EventHandler(previewData.OnClose);

                // base.OnLoad runs last, so Load subscribers see a form that is already filled and
                // laid out.
                base.OnLoad(e);
            }
            catch (Exception ex)
            {
                // 排他解除
                exclusion.ReleaseExclusion();

                // The lock has already been released by the time the error is shown and the form
                // closed.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex, new string[0]);
                this.CloseMe();
            }
        }
        #endregion

        #region InitializeComponent
        /// <summary>
        /// Designer layout. It builds the package list sheet, the detail sheet, and the name and
        /// start-row editors, and binds the function keys. Limits set here: the start row accepts 0
        /// to 99, the name takes at most 50 characters, F3 and F5 to F8 start disabled, and both
        /// sheets route DataConfigColumn to Sheet_DataConfigColumn.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiEditPackage));
            Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection2 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance16 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            this.gpbPackageList = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.dgdPackageList = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtPackageList = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.gpbPackageEdit = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.lblStartRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.lblPackageName = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.txtStartRow = new Jalnorex.Ixvorio.Framework.UI.JalnorexNumericEditor();
            this.dgdPackageDetail = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtPackageDetail = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.txtPackageName = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackageList)).BeginInit();
            this.gpbPackageList.SuspendLayout();
            this.dgdPackageList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtPackageList)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackageEdit)).BeginInit();
            this.gpbPackageEdit.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtStartRow)).BeginInit();
            this.dgdPackageDetail.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtPackageDetail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).BeginInit();
            this.SuspendLayout();
            // 
            // uclBaseHeader
            // 
            this.uclBaseHeader.GyomuName = "取込情報確認・訂正";
            this.uclBaseHeader.IsDisplayBtnTodokede = true;
            // 
            // uclBaseFunction
            // 
            this.uclBaseFunction.F10KeyText = "確認へ";
            this.uclBaseFunction.F3Enabled = false;
            this.uclBaseFunction.F5Enabled = false;
            this.uclBaseFunction.F6Enabled = false;
            this.uclBaseFunction.F7Enabled = false;
            this.uclBaseFunction.F8Enabled = false;
            this.uclBaseFunction.F9KeyText = "ﾌﾟﾚﾋﾞｭｰ";
            this.uclBaseFunction.F3KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F3KeyDownEventHandler(this.uclBaseFunction_F3KeyDown);
            this.uclBaseFunction.F5KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F5KeyDownEventHandler(this.uclBaseFunction_F5KeyDown);
            this.uclBaseFunction.F6KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F6KeyDownEventHandler(this.uclBaseFunction_F6KeyDown);
            this.uclBaseFunction.F7KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F7KeyDownEventHandler(this.uclBaseFunction_F7KeyDown);
            this.uclBaseFunction.F8KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F8KeyDownEventHandler(this.uclBaseFunction_F8KeyDown);
            this.uclBaseFunction.F9KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F9KeyDownEventHandler(this.uclBaseFunction_F9KeyDown);
            this.uclBaseFunction.F10KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
            this.uclBaseFunction.F12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
            this.uclBaseFunction.SF12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.SF12KeyDownEventHandler(this.uclBaseFunction_SF12KeyDown);
            // 
            // btnBaseAffirmation
            // 
            this.btnBaseAffirmation.TabIndex = 9;
            this.btnBaseAffirmation.Click += new System.EventHandler(this.btnBaseAffirmation_Click);
            // 
            // uclBaseFixGuide
            // 
            this.uclBaseFixGuide.FixGuideString = ((string)(resources.GetObject("uclBaseFixGuide.FixGuideString")));
            // 
            // gpbPackageList
            // 
            this.gpbPackageList.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)));
            this.gpbPackageList.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Default;
            this.gpbPackageList.Controls.Add(this.dgdPackageList);
            this.gpbPackageList.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance13.ForeColor = System.Drawing.Color.Blue;
            this.gpbPackageList.HeaderAppearance = appearance13;
            this.gpbPackageList.Location = new System.Drawing.Point(16, 48);
            this.gpbPackageList.Name = "gpbPackageList";
            this.gpbPackageList.Size = new System.Drawing.Size(468, 520);
            this.gpbPackageList.TabIndex = 1;
            this.gpbPackageList.Text = "会計パッケージ情報";
            // 
            // dgdPackageList
            // 
            this.dgdPackageList.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)));
            this.dgdPackageList.Controls.Add(this.shtPackageList);
            this.dgdPackageList.Location = new System.Drawing.Point(24, 33);
            this.dgdPackageList.Name = "dgdPackageList";
            this.dgdPackageList.ShowTabs = false;
            this.dgdPackageList.Size = new System.Drawing.Size(430, 470);
            this.dgdPackageList.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdPackageList.TabIndex = 2;
            // 
            // shtPackageList
            // 
            this.shtPackageList.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtPackageList.CustomToolTipInfo = sheetToolTipDataCollection2;
            this.shtPackageList.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtPackageList.Data")));
            this.shtPackageList.FocusBackColor = System.Drawing.Color.Empty;
            this.shtPackageList.HoldBackColor = System.Drawing.Color.Empty;
            this.shtPackageList.HoldForeColor = System.Drawing.Color.Empty;
            this.shtPackageList.Location = new System.Drawing.Point(2, 2);
            this.shtPackageList.Name = "shtPackageList";
            this.shtPackageList.Size = new System.Drawing.Size(409, 449);
            this.shtPackageList.TabIndex = 3;
            this.shtPackageList.ToolTipDisplayPositionLowerRate = 0.0000M;
            this.shtPackageList.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            // 
            // gpbPackageEdit
            // 
            this.gpbPackageEdit.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbPackageEdit.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Default;
            this.gpbPackageEdit.Controls.Add(this.lblStartRow);
            this.gpbPackageEdit.Controls.Add(this.lblPackageName);
            this.gpbPackageEdit.Controls.Add(this.txtStartRow);
            this.gpbPackageEdit.Controls.Add(this.dgdPackageDetail);
            this.gpbPackageEdit.Controls.Add(this.txtPackageName);
            this.gpbPackageEdit.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance11.ForeColor = System.Drawing.Color.Blue;
            this.gpbPackageEdit.HeaderAppearance = appearance11;
            this.gpbPackageEdit.Location = new System.Drawing.Point(500, 48);
            this.gpbPackageEdit.Name = "gpbPackageEdit";
            this.gpbPackageEdit.Size = new System.Drawing.Size(500, 520);
            this.gpbPackageEdit.TabIndex = 4;
            this.gpbPackageEdit.Text = "会計パッケージ仕訳情報編集";
            // 
            // lblStartRow
            // 
            appearance16.FontData.SizeInPoints = 11F;
            appearance16.TextHAlignAsString = "Right";
            appearance16.TextVAlignAsString = "Middle";
            this.lblStartRow.Appearance = appearance16;
            this.lblStartRow.Location = new System.Drawing.Point(36, 76);
            this.lblStartRow.Name = "lblStartRow";
            this.lblStartRow.Size = new System.Drawing.Size(136, 24);
            this.lblStartRow.TabIndex = 0;
            this.lblStartRow.Text = "取込開始行番号 ：";
            // 
            // lblPackageName
            // 
            appearance12.FontData.SizeInPoints = 11F;
            appearance12.TextHAlignAsString = "Right";
            appearance12.TextVAlignAsString = "Middle";
            this.lblPackageName.Appearance = appearance12;
            this.lblPackageName.Location = new System.Drawing.Point(36, 24);
            this.lblPackageName.Name = "lblPackageName";
            this.lblPackageName.Size = new System.Drawing.Size(136, 24);
            this.lblPackageName.TabIndex = 0;
            this.lblPackageName.Text = "会計パッケージ名称 ：";
            // 
            // txtStartRow
            // 
            this.txtStartRow.CalculateValue = 0M;
            this.txtStartRow.ClearAction = GrapeCity.Win.Input.ClearAction.ClearText;
            this.txtStartRow.ControlEffect = GrapeCity.Win.Input.ControlEffect.Office2003;
            this.txtStartRow.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
            this.txtStartRow.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtStartRow.DisplayFormat = new GrapeCity.Win.Input.NumberDisplayFormat("##,###", "", "", "-", "", "0", "");
            this.txtStartRow.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtStartRow.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtStartRow.Format = new GrapeCity.Win.Input.NumberFormat("##", "", "", "-", "", "0", "0");
            this.txtStartRow.Location = new System.Drawing.Point(180, 76);
            this.txtStartRow.MaxValue = 99M;
            this.txtStartRow.MinValue = 0M;
            this.txtStartRow.Name = "txtStartRow";
            this.txtStartRow.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                "Ctrl+Add",
                "Ctrl+Subtract",
                "Ctrl+Multiply",
                "Ctrl+Divide",
                "Enter",
                "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                GrapeCity.Win.Input.KeyActions.Ignore,
                GrapeCity.Win.Input.KeyActions.Ignore,
                GrapeCity.Win.Input.KeyActions.Ignore,
                GrapeCity.Win.Input.KeyActions.Ignore,
                GrapeCity.Win.Input.KeyActions.NextControl,
                GrapeCity.Win.Input.KeyActions.PrevControl});
            this.txtStartRow.Size = new System.Drawing.Size(32, 20);
            this.txtStartRow.Spin = new GrapeCity.Win.Input.Spin(0, 1, true, true, GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtStartRow.TabIndex = 6;
            this.txtStartRow.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center;
            this.txtStartRow.Value = null;
            // 
            // dgdPackageDetail
            // 
            this.dgdPackageDetail.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdPackageDetail.Controls.Add(this.shtPackageDetail);
            this.dgdPackageDetail.Location = new System.Drawing.Point(52, 109);
            this.dgdPackageDetail.Name = "dgdPackageDetail";
            this.dgdPackageDetail.ShowTabs = false;
            this.dgdPackageDetail.Size = new System.Drawing.Size(396, 395);
            this.dgdPackageDetail.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdPackageDetail.TabIndex = 7;
            this.dgdPackageDetail.Enter += new System.EventHandler(this.dgdPackageDetail_Enter);
            this.dgdPackageDetail.Leave += new System.EventHandler(this.dgdPackageDetail_Leave);
            // 
            // shtPackageDetail
            // 
            this.shtPackageDetail.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtPackageDetail.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtPackageDetail.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtPackageDetail.Data")));
            this.shtPackageDetail.FocusBackColor = System.Drawing.Color.Empty;
            this.shtPackageDetail.HoldBackColor = System.Drawing.Color.Empty;
            this.shtPackageDetail.HoldForeColor = System.Drawing.Color.Empty;
            this.shtPackageDetail.Location = new System.Drawing.Point(2, 2);
            this.shtPackageDetail.Name = "shtPackageDetail";
            this.shtPackageDetail.Size = new System.Drawing.Size(375, 374);
            this.shtPackageDetail.TabIndex = 8;
            this.shtPackageDetail.ToolTipDisplayPositionLowerRate = 0.0000M;
            this.shtPackageDetail.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            // 
            // txtPackageName
            // 
            this.txtPackageName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPackageName.ControlEffect = GrapeCity.Win.Input.ControlEffect.Office2003;
            this.txtPackageName.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
            this.txtPackageName.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtPackageName.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtPackageName.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtPackageName.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtPackageName.Location = new System.Drawing.Point(52, 48);
            this.txtPackageName.MaxLength = 50;
            this.txtPackageName.Name = "txtPackageName";
            this.txtPackageName.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                "Enter",
                "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                GrapeCity.Win.Input.KeyActions.NextControl,
                GrapeCity.Win.Input.KeyActions.PrevControl});
            this.txtPackageName.Size = new System.Drawing.Size(411, 20);
            this.txtPackageName.TabIndex = 5;
            this.txtPackageName.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center;
            // 
            // frmPckaikeiEditPackage
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.gpbPackageEdit);
            this.Controls.Add(this.gpbPackageList);
            this.Name = "frmPckaikeiEditPackage";
            this.Text = "会計パッケージ仕訳情報原本作成";
            this.Controls.SetChildIndex(this.gpbPackageList, 0);
            this.Controls.SetChildIndex(this.gpbPackageEdit, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackageList)).EndInit();
            this.gpbPackageList.ResumeLayout(false);
            this.dgdPackageList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtPackageList)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackageEdit)).EndInit();
            this.gpbPackageEdit.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtStartRow)).EndInit();
            this.dgdPackageDetail.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtPackageDetail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        #region 各画面表示制御メソッド

        /// <summary>
        /// フォームの編集欄にデータを表示する
        /// </summary>
        /// <param name="packageDef">会計パッケージ仕訳情報</param>
        private void SetValues(PckaikeiPackageDef packageDef)
        {
            // 編集中パッケージの退避
            editingPackageDef = packageDef.Copy();
            // 「仕訳項目」全クリアフラグをOFFにする
            deleteAll = false;

            // エディタを状態に応じて制御
            SetEditor();

            // packageDef.Copy() above has already been called, so this check only guards the lines
            // that follow.
            if (packageDef == null)
            {
                return;
            }

            // 編集欄のデータをあらかじめ設定
            txtPackageName.Text = packageDef.PackageName;
            // Every caller detaches the editor TextChanged handlers before calling SetValues.
            // Filling the two editors here therefore writes nothing back into editingPackageDef or
            // the list cell.
            txtStartRow.Value = packageDef.TorikomiKaishiRowNumber;
            PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);
            // The data source is cleared and the row count set to zero before rebinding, so no
            // rows or change tracking carry over from the previous package.
            shtPackageDetail.DataSource = null;
            shtPackageDetail.MaxRows = 0;
            // The sheet is bound to the table of the packageDef argument. On closing, that sheet
            // table is copied into editingPackageDef.DataSource before saving.
            shtPackageDetail.DataSource = packageDef.DataSource;
            shtPackageDetail.Controller.InitCell();
            PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);
        }

        /// <summary>
        /// エディタの入力の可不可をセットする
        /// </summary>
        private void SetEditor()
        {
            // In the finance layout the package name and start row stay read-only even for an
            // editable package; only the detail grid becomes editable.
            if (Editable)
            {
                // 入力・更新・削除が可能の場合
                if (IsTopMenuCall)
                {
                    // F5 is labelled and enabled only for an editable package in the top-menu
                    // layout. In the finance layout it keeps the disabled state set by the
                    // designer.
                    uclBaseFunction.F5KeyText = F5KEY_TEXT;
                    uclBaseFunction.F5Enabled = true;
                    txtPackageName.Enabled = true;
                    txtStartRow.Enabled = true;
                }
                // NormalCell lets the user type in the grid. View, set below for read-only
                // packages, blocks editing.
                shtPackageDetail.EditType = EditType.NormalCell;
            }
            else
            {
                // 入力・更新・削除が不可の場合
                uclBaseFunction.F5KeyText = string.Empty;
                // F5 is turned off together with the editors, so a package that is not editable
                // can be neither renamed nor deleted.
                uclBaseFunction.F5Enabled = false;
                txtPackageName.Enabled = false;
                txtStartRow.Enabled = false;
                shtPackageDetail.EditType = EditType.View;
            }
        }

        /// <summary>
        /// エディター用イベントの登録
        /// </summary>
        private void SetEditorEvent()
        {
            // Set and Reset calls must be paired. Each Set adds one more subscription, so calling
            // it twice without a Reset would run each handler twice per change.
            this.txtPackageName.TextChanged += new EventHandler(txtPackageName_TextChanged);
            this.txtStartRow.TextChanged += new EventHandler(txtStartRow_TextChanged);
        }

        /// <summary>
        /// エディター用イベントの解放
        /// </summary>
        private void ResetEditorEvent()
        {
            // Delegate removal matches on target object and method, so a newly created delegate
            // removes the one SetEditorEvent added. Removing a handler that is not attached does
            // nothing.
            this.txtPackageName.TextChanged -= new EventHandler(txtPackageName_TextChanged);
            this.txtStartRow.TextChanged -= new EventHandler(txtStartRow_TextChanged);
        }
        
        /// <summary>
        /// ファンクションボタンの設定
        /// </summary>
        private void SetFanction()
        {
            // Enables and labels row add, insert and delete (F6, F7, F8). Only
            // dgdPackageDetail_Enter calls it, and only for an editable package.
            uclBaseFunction.F6KeyText = F6KEY_TEXT;
            uclBaseFunction.F6Enabled = true;
            uclBaseFunction.F7KeyText = F7KEY_TEXT;
            uclBaseFunction.F7Enabled = true;
            uclBaseFunction.F8KeyText = F8KEY_TEXT;
            uclBaseFunction.F8Enabled = true;
        }

        /// <summary>
        /// ファンクションボタンの解除
        /// </summary>
        private void ResetFanction()
        {
            // Blanks the labels and disables F6 to F8. It is called when the grid loses focus and
            // after a package is deleted.
            uclBaseFunction.F6KeyText = string.Empty;
            uclBaseFunction.F6Enabled = false;
            uclBaseFunction.F7KeyText = string.Empty;
            uclBaseFunction.F7Enabled = false;
            uclBaseFunction.F8KeyText = string.Empty;
            uclBaseFunction.F8Enabled = false;
        }

        /// <summary>
        /// シート用イベントの登録
        /// </summary>
        private void SetSheetEvent()
        {
            // ResetSheetEvent detaches these handlers around every programmatic change to either
            // sheet, so moving the cursor or rebinding in code does not rerun them.
            this.shtPackageList.EnteringCell += new EnteringCellEventHandler(shtPackageList_EnteringCell);
            this.shtPackageDetail.LeaveEdit += new LeaveEditEventHandler(shtPackageDetail_LeaveEdit);
            this.shtPackageDetail.KeyDown += new System.Windows.Forms.KeyEventHandler(shtPackageDetail_KeyDown);
            this.shtPackageDetail.CellClick += new ClickEventHandler(shtPackageDetail_CellClick);
            this.shtPackageDetail.EnterEdit += new EnterEditEventHandler(shtPackageDetail_EnterEdit);
        }

        /// <summary>
        /// シート用イベントの解放
        /// </summary>
        private void ResetSheetEvent()
        {
            // Mirrors SetSheetEvent. Any handler added there must also be removed here, or it
            // would keep running during code-driven sheet changes.
            this.shtPackageList.EnteringCell -= new EnteringCellEventHandler(shtPackageList_EnteringCell);
            this.shtPackageDetail.LeaveEdit -= new LeaveEditEventHandler(shtPackageDetail_LeaveEdit);
            this.shtPackageDetail.KeyDown -= new System.Windows.Forms.KeyEventHandler(shtPackageDetail_KeyDown);
            this.shtPackageDetail.CellClick -= new ClickEventHandler(shtPackageDetail_CellClick);
            this.shtPackageDetail.EnterEdit -= new EnterEditEventHandler(shtPackageDetail_EnterEdit);
        }

        #endregion

        #region イベントハンドラ

        #region シート用イベント

        /// <summary>
        /// セル移動時のイベントハンドラ
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtPackageList_EnteringCell(object sender, EnteringCellEventArgs e)
        {
            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;
            try
            {
                // 別アクティブセルへ移動した際に、
                // 新たな編集対象をエディタに反映させる。
                ResetSheetEvent();
                ResetEditorEvent();

                // Re-entering the current cell does nothing, and the finally block still
                // reattaches the events.
                if (sheet.ActivePosition == e.NewPosition)
                {
                    return;
                }
                // IsEditing is evaluated for the package shown before the move, so the prompt
                // concerns the edits about to be lost.
                if (IsEditing)
                {
                    DialogResult result = PckaikeiUIUtil.ShowMessage("C009", MessageState.Confirm, new string[] { "会計パッケージ情報" });
                    if (result != DialogResult.Yes)
                    {
                        // Refusing to discard changes keeps the cursor on the current row.
                        e.NewPosition = sheet.ActivePosition;
                        return;
                    }
                    // 一覧の名称を編集前の名称に戻す
                    sheet.ActiveCell.Text = packageDefList[sheet.ActivePosition.Row].PackageName;
                }

                // The new list row index maps directly to packageDefList because both were filled
                // in the same order.
                PckaikeiPackageDef packageDef = packageDefList[e.NewPosition.Row];
                // The list cell changes as the user types a name, so on Yes it is first set back
                // to the stored name from packageDefList. Only then is the package for the new row
                // shown.
                SetValues(packageDef);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // The events are reattached on every exit, including the early returns and after
                // an exception.
                SetEditorEvent();
                SetSheetEvent();
            }
        }

        #endregion

        #region フォーム遷移ファンクション用イベントハンドラ

        /// <summary>
        /// F12ボタン押下時イベント
        /// </summary>
        private void uclBaseFunction_F12KeyDown()
        {
            // この画面を閉じる
            Close();
        }

        /// <summary>
        /// SF12ボタン押下時イベント
        /// </summary>
        private void uclBaseFunction_SF12KeyDown()
        {
            // アプリケーションを終了する
            Jalnorex.Ixvorio.Framework.UI.FormController.Instance.AllClose();
        }
        #endregion

        #region 画面機能ボタン押下時のイベントハンドラ
        /// <summary>
        /// 新規作成ボタン押下時の処理
        /// </summary>
        private void uclBaseFunction_F3KeyDown()
        {
            // 新規パッケージ作成
            frmPckaikeiCreatePackage formEditForm = null;
            try
            {
                // The same discard prompt as switching rows, since the new package replaces the
                // one being edited.
                if (IsEditing)
                {
                    DialogResult result = PckaikeiUIUtil.ShowMessage("C009", MessageState.Confirm, new string[] { "会計パッケージ情報" });
                    if (result != DialogResult.Yes)
                    {
                        return;
                    }
                }

                // The creation dialog gets this form's gateways and the same packageDefList
                // object. Any change the dialog makes to that list is therefore seen by this form
                // afterwards.
                formEditForm = new frmPckaikeiCreatePackage();
                formEditForm.PackageGW = this.PackageGW;
                formEditForm.ShiwakeGW = this.ShiwakeGW;
                formEditForm.HenkanGW = this.HenkanGW;
                formEditForm.PackageDefList = this.packageDefList;

                // モーダル表示
                if (Jalnorex.Ixvorio.Framework.UI.FormController.Instance.ShowDialog(formEditForm, this, this.DataHolder) != DialogResult.OK)
                {
                    // Any result other than OK leaves this form unchanged, and the finally block
                    // still disposes the dialog.
                    return;
                }

                // Layout is suspended and events detached while the list and the editors are
                // refilled, so the cursor move below does not run the discard prompt.
                SuspendLayout();
                ResetSheetEvent();
                ResetEditorEvent();

                // 入力中だったら一覧の名称を元に戻す
                if (IsEditing)
                {
                    // The user already agreed before the dialog to discard unsaved edits. Here
                    // that takes effect on the list: the active cell drops the typed name and
                    // shows the stored one.
                    shtPackageList.ActiveCell.Text = packageDefList[shtPackageList.ActivePosition.Row].PackageName;
                }

                // 登録データをシートに追加
                PckaikeiUIUtil.SheetUpdating(shtPackageList, false);
                // The list is rebound from scratch and the cursor is placed on the last row, where
                // the new package was added.
                packageDataSource.Rows.Add(formEditForm.PackageDef.PackageName);   // 追加
                // For example, with 4 packages listed the new name becomes the fifth row (index
                // 4), and the cursor is placed there below.
                shtPackageList.DataSource = null;                           // PckaikeiPackageDef.DataRow変更検知情報クリア
                shtPackageList.MaxRows = 0;
                shtPackageList.DataSource = packageDataSource;
                shtPackageList.Controller.InitCell();
                // Position takes the column first and the row second, so this selects the last
                // row.
                shtPackageList.ActivePosition = new Position(0, shtPackageList.MaxRows - 1);
                PckaikeiUIUtil.SheetUpdating(shtPackageList, true);

                // 編集欄に表示
                SetValues(formEditForm.PackageDef);
                // Focus goes to the name editor once the new package is shown.
                txtPackageName.Focus();

                SetSheetEvent();
                SetEditorEvent();
                ResumeLayout(false);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // The dialog is disposed on every path that created it. The null check covers the
                // early return taken before the dialog exists.
                if (formEditForm != null)
                {
                    formEditForm.Dispose();
                    formEditForm = null;
                }
            }
        }

        /// <summary>
        /// 削除ボタン押下時の処理
        /// </summary>
        private void uclBaseFunction_F5KeyDown()
        {
            try
            {
                // Confirmation C010 shows the name of the package about to be deleted, and any
                // answer but Yes stops here.
                DialogResult result = PckaikeiUIUtil.ShowMessage("C010", MessageState.Confirm, new string[] { editingPackageDef.PackageName });
                if (result != DialogResult.Yes)
                {
                    return;
                }

                // 編集パッケージの削除処理
                PackageGW.DeletePackageAll(UserContext, editingPackageDef);
                // 仕訳情報の削除処理
                ShiwakeGW.DeleteShiwakeAll(UserContext, editingPackageDef.PackageID);
                // 変換情報の削除処理
                HenkanGW.DeletePackageHenkanAll(UserContext, editingPackageDef.PackageID);
                // CSVファイル構造表（顧問先）外部テーブル削除処理
                PackageGW.DeleteCsvStructureAllKomonsaki(UserContext, editingPackageDef.PackageID);
                // CSVファイル構造表（原本作成用）外部テーブル削除処理
                PackageGW.DeleteCsvStructureGenpon(UserContext,editingPackageDef.PackageID);
                // 顧問先パッケージ情報の削除処理
                if (KomonsakiGW.IsUsePackage(UserContext, editingPackageDef.PackageID))
                {
                    // The five deletes above run in a fixed order: DeletePackageAll,
                    // DeleteShiwakeAll, DeletePackageHenkanAll, DeleteCsvStructureAllKomonsaki,
                    // DeleteCsvStructureGenpon. This sixth delete runs only when IsUsePackage
                    // reports the package as in use.
                    KomonsakiGW.DeletePackageInfo(UserContext, editingPackageDef.PackageID);
                }

                // パッケージ情報リストから除外
                packageDefList.Remove(editingPackageDef);

                // If no list row carries the name, delRow stays null. Only packageDefList then
                // loses the entry, and the list is rebound unchanged.
                DataRow delRow = null;
                // The list row is found by name, which relies on package names being unique.
                foreach (DataRow rowData in packageDataSource.Rows)
                {
                    if (rowData["PackageName"].ToString() == editingPackageDef.PackageName)
                    {
                        delRow = rowData;
                        break;
                    }
                }
                // Events stay detached while the list is rebound so the move does not run the
                // discard prompt for a package that no longer exists.
                ResetSheetEvent();  // 基準セルから外れる時の処理を無視
                if (delRow != null)
                {
                    // 削除データのシートから除外
                    packageDataSource.Rows.Remove(delRow);
                }
                PckaikeiUIUtil.SheetUpdating(shtPackageList, false);
                shtPackageList.DataSource = null;
                shtPackageList.MaxRows = 0;
                shtPackageList.DataSource = packageDataSource;
                shtPackageList.Controller.InitCell();
                PckaikeiUIUtil.SheetUpdating(shtPackageList, true);

                // 先頭行を編集欄に表示させる
                SetSheetEvent();
                // F6 to F8 are disabled here. dgdPackageDetail_Enter turns them back on the next
                // time the grid gets focus on an editable package.
                ResetFanction();
                // Moving to row 0 with events attached runs shtPackageList_EnteringCell, which
                // loads the first package into the editor; this assumes at least one package
                // remains.
                shtPackageList.ActivePosition = new Position(0, 0);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
        #endregion
        #region エディター用イベントハンドラ

        /// <summary>
        /// 会計パッケージ名称変更時の処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtPackageName_TextChanged(object sender, EventArgs e)
        {
            // Each change writes the text into editingPackageDef and, in the top-menu layout, into
            // the active list cell. This is why the row-switch and F3 handlers set the list name
            // back when edits are discarded.
            JalnorexTextEditor editor = (JalnorexTextEditor)sender;
            try
            {
                editingPackageDef.PackageName = editor.Text;
                if (IsTopMenuCall)
                {
                    shtPackageList.ActiveCell.Text = editor.Text;
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// 取込開始行番号変更時の処理
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void txtStartRow_TextChanged(object sender, EventArgs e)
        {
            // Runs on every text change in the start-row editor. Validate later reads the editor
            // directly rather than this stored value.
            JalnorexNumericEditor editor = (JalnorexNumericEditor)sender;
            try
            {
                // An empty or non-numeric start row is stored as whatever NullReplace.NInt returns
                // for it.
                editingPackageDef.TorikomiKaishiRowNumber = NullReplace.NInt(editor.Text);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// 入力チェック
        /// </summary>
        /// <returns>チェック結果</returns>
        private bool Validate()
        {
            // Checks run in a fixed order and stop at the first failure, each showing a message
            // and moving focus to the field. The order is: name empty (E006), name only blanks
            // (E011), name used by another package (E008), start row empty (E006), start row not
            // positive (E011), then each detail row, and an empty grid (E006).
            String packageName = txtPackageName.Text;
            if (packageName.Length == 0)
            {
                PckaikeiUIUtil.ShowMessage("E006", MessageState.Error,
                    new string[] { "会計パッケージ名称" });
                txtPackageName.Focus();
                return false;
            }

            // スペースのみのチェック
            if (PckaikeiUIUtil.IsWhiteSpaceOnly(packageName))
            {
                PckaikeiUIUtil.ShowMessage("E011", MessageState.Error,
                    new string[] { "会計パッケージ名称" });
                txtPackageName.Focus();
                return false;
            }

            // The comparison uses editingPackageDef.PackageName, which txtPackageName_TextChanged
            // keeps equal to the editor text. For example, renaming package 1005 to the name of
            // package 1002 fails with E008, while keeping its own name passes because the IDs
            // match.
            foreach (PckaikeiPackageDef def in packageDefList)
            {
                // A name clash is reported only when the other package has a different ID, so the
                // package being edited does not clash with its own list entry.
                if (editingPackageDef.PackageName == def.PackageName
                    && editingPackageDef.PackageID != def.PackageID)
                {
                    PckaikeiUIUtil.ShowMessage("E008", MessageState.Error,
                        new string[] { "会計パッケージ名称" });
                    txtPackageName.Focus();
                    return false;
                }
            }
            // A cleared editor has a null Value. This test comes before the numeric test, so an
            // empty editor gets E006 rather than E011.
            if (txtStartRow.Value == null)
            {
                PckaikeiUIUtil.ShowMessage("E006", MessageState.Error,
                    new string[] { "取込開始行番号" });
                txtStartRow.Focus();
                return false;
            }
            // The start row must be 1 or more; the editor itself allows 0 to 99.
            if (NullReplace.NInt(txtStartRow.Text) <= 0)
            {
                PckaikeiUIUtil.ShowMessage("E011", MessageState.Error,
                    new string[] { "取込開始行番号" });
                txtStartRow.Focus();
                return false;
            }

            // 「仕訳項目」存在チェック
            if (shtPackageDetail.MaxRows > 0)
            {
                // Only column 0, the item name, is checked. Rows are checked in order, and the
                // first empty, blank-only or duplicate name stops the check.
                for (int index = 0; index < shtPackageDetail.MaxRows; ++index)
                {
                    if (shtPackageDetail[0, index].Text.Length == 0)
                    {
                        PckaikeiUIUtil.ShowMessage("E006", MessageState.Error,
                            new string[] { "仕訳項目" });
                        shtPackageDetail.Focus();

                        // 未入力データのセルへカーソルを移動する
                        PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);
                        shtPackageDetail.ActivePosition = new Position(0, index);
                        PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);

                        return false;
                    }

                    if (PckaikeiUIUtil.IsWhiteSpaceOnly(shtPackageDetail[0, index].Text))
                    {
                        PckaikeiUIUtil.ShowMessage("E011", MessageState.Error,
                            new string[] { "仕訳項目" });
                        shtPackageDetail.Focus();

                        // 入力不正データのセルへカーソルを移動する
                        PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);
                        shtPackageDetail.ActivePosition = new Position(0, index);
                        PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);

                        return false;
                    }
                    // 項目名を他の行と比較して、
                    // 重複していたらエラーを出す（エラーは重複が見つかった初めのみ）
                    for (int i = 0; i < shtPackageDetail.MaxRows; ++i)
                    {
                        // With a duplicate the cursor goes to the other matching row i, not the
                        // row being checked.
                        if (index != i && shtPackageDetail[0, index].Text == shtPackageDetail[0, i].Text)
                        {
                            // For example, with names A, B, A the pass for row 0 finds row 2 and
                            // moves the cursor to row 2. The comparison is plain string equality,
                            // so names that differ only in case count as different.
                            PckaikeiUIUtil.ShowMessage("E008", MessageState.Error,
                                                        new string[] { "項目名" });
                            PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);
                            shtPackageDetail.ActivePosition = new Position(0, i);
                            PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);
                            shtPackageDetail.Focus();

                            return false;
                        }
                    }
                }
            }
            else
            {
                // Focusing dgdPackageDetail raises its Enter event when focus moves into it. For
                // an editable package that event enables F6, so a first row can be added.
                PckaikeiUIUtil.ShowMessage("E006", MessageState.Error,
                           new string[] { "仕訳項目" });
                dgdPackageDetail.Focus();
                return false;
            }

            return true;
        }
        #endregion

        #region 画面制御イベントハンドラ

        /// <summary>
        /// 確認ボタン押下時の処理
        /// </summary>
        private void btnBaseAffirmation_Click(object sender, EventArgs e)
        {
            // 画面を終了する
            Close();
        }

        /// <summary>
        /// データベースアクセス実施メソッド
        /// </summary>
        private void DatabaseAccess()
        {
            // DatabaseAccess is called only from the Closing handler. That handler has just set
            // DataSource to a copy of the sheet's table with the file column number added, and has
            // updated TorikomiFileColumnCount.
            DataTable dt = editingPackageDef.DataSource;

            // A new package is inserted whole, so the per-row delete and insert path below is only
            // taken for a package that already exists.
            if (editingPackageDef.DataState == PckaikeiDataStateEnum.Insert)
            {
                // 新規作成または複写作成時は取込会計パッケージ情報を新規に登録する
                PackageGW.InsertPackageAll(UserContext, editingPackageDef);
            }
            else
            {
                // 編集時は取込会計パッケージ情報を部分更新する
                dt.BeginLoadData();
                // GetChanges returns a separate table holding only deleted and modified rows, so
                // detail rows are removed from the database first and every remaining row is then
                // inserted again below.
                DataTable changedDt = dt.GetChanges(DataRowState.Deleted | DataRowState.Modified);
                // GetChanges returns null when no row was deleted or modified. In that case the
                // delete loop is skipped and only the inserts below run.
                if (changedDt != null)
                {
                    foreach (DataRow item in changedDt.Rows)
                    {
                        bool isDeleted = (item.RowState == DataRowState.Deleted);
                        // A row in Deleted state throws when its current values are read, so it is
                        // rolled back long enough for DeletePackageDtl to read its key and then
                        // marked deleted again.
                        if (isDeleted)
                        {
                            // DataTable.GetChanges()で取得したDataRowオブジェクトはdeleted状態のため、この復元を行う
                            item.RejectChanges();   
                        }
                        // Every deleted or modified row is removed from the stored detail before
                        // the insert pass.
                        PackageGW.DeletePackageDtl(UserContext, editingPackageDef.PackageID, item);
                        if (isDeleted)
                        {
                            // deleted状態に戻す
                            item.Delete();
                        }
                    }
                }
                // After the deletes, every live row is inserted, including rows that were only
                // modified, which makes the stored detail match the sheet order.
                foreach (DataRow item in dt.Rows)
                {
                    // Rows in Added state reach the database only through this loop, because the
                    // GetChanges call above asked for Deleted and Modified rows alone.
                    if (item.RowState != DataRowState.Deleted)
                    {
                        PackageGW.InsertPackageDtl(UserContext, editingPackageDef.PackageID, item);
                    }
                }
                // 仕訳マッピング情報（明細削除分）を更新
                PackageGW.MargeShiwakeMapping(UserContext, editingPackageDef);
                // BeginLoadData and EndLoadData bracket the changes. Notifications, index
                // maintenance and constraint checks are suspended and then applied once at the
                // end.
                dt.EndLoadData();

                // 取込会計パッケージ情報を更新
                if (editingPackageDef.DataState == PckaikeiDataStateEnum.Update)
                {
                    // The package header is written only when its DataState is Update. A package
                    // whose only changes are in the detail rows leaves its header untouched.
                    PackageGW.UpdatePackageDef(UserContext, editingPackageDef);
                }
            }
        }
        #endregion

        #region シートのフォーカス制御処理

        /// <summary>
        /// 仕訳情報編集シートにフォーカスが入った場合の処理
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void dgdPackageDetail_Enter(object sender, EventArgs e)
        {
            // For a read-only package nothing happens: F6 to F8 stay off and beforeText is not
            // refreshed.
            if (Editable)
            {
                // 行追加・行挿入・行削除機能ボタンを押せる状態に設定する
                SetFanction();
                // A synthetic click records the current cell's text as soon as the grid receives
                // focus.
                ClickEventArgs arg =
                    new ClickEventArgs(
                    shtPackageDetail.ActivePosition.Column,
                    shtPackageDetail.ActivePosition.Row);
                // The handler is called directly with the grid's current position, as if that cell
                // had been clicked.
                shtPackageDetail_CellClick(shtPackageDetail, arg);
            }
        }

        /// <summary>
        /// 仕訳情報編集シートのフォーカスが外れた場合の処理
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void dgdPackageDetail_Leave(object sender, EventArgs e)
        {
            // Only an editable package turns the keys off. This matches the Enter handler, which
            // alone calls SetFanction.
            if (Editable)
            {
                // 行追加・行挿入・行削除機能ボタンを押せない状態に設定する
                ResetFanction();
            }
        }
        #endregion

        /// <summary>
        /// F6ボタン押下時のイベントハンドラ
        /// 新規行追加処理を実施する
        /// </summary>
        private void uclBaseFunction_F6KeyDown()
        {
            try
            {
                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);


                // 行が0件の場合はデータソースに行を追加する
                if (shtPackageDetail.MaxRows == 0)
                {
                    // AddLine is used only when the grid already has rows. An empty grid instead
                    // gets its first row directly in the DataTable and is rebound.
                    DataTable dt = (DataTable)shtPackageDetail.DataSource;
                    dt.Rows.Add(dt.NewRow());
                    shtPackageDetail.DataSource = null;         // PckaikeiPackageDef.DataRow変更検知情報クリア
                    shtPackageDetail.MaxRows = 0;
                    shtPackageDetail.DataSource = dt;
                    shtPackageDetail.Controller.InitCell();
                }
                else
                {
                    shtPackageDetail.Controller.AddLine();
                    // For example, with 7 rows AddLine makes 8 and the cursor moves to row 7, the
                    // new last row.
                    shtPackageDetail.ActivePosition = new Position(0, shtPackageDetail.MaxRows - 1);
                }

                // The sheet is limited to 1000 rows; when it is full, add and insert are turned
                // off until F8 removes a row.
                if (shtPackageDetail.MaxRows == 1000)
                {
                    uclBaseFunction.F6Enabled = false;
                    uclBaseFunction.F7Enabled = false;
                    uclBaseFunction.F6KeyText = string.Empty;
                    uclBaseFunction.F7KeyText = string.Empty;
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // Sheet updating always resumes here, even after an error in either path.
                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);
            }
        }

        /// <summary>
        /// F7ボタン押下時のイベントハンドラ
        /// 挿入行追加処理を実施する
        /// </summary>
        private void uclBaseFunction_F7KeyDown()
        {
            // 行が0件の場合は挿入行追加は行わない
            if (shtPackageDetail.MaxRows == 0)
            {
                // Insert needs an existing row to insert before. F6 handles the empty grid.
                return;
            }

            try
            {
                // 挿入処理はDataSourceへの操作で行うので
                // シートの行追加イベントメソッドを使用しない
                // 表示更新抑止
                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);

                // posTarget is kept so the cursor returns to the same visible row, which after the
                // insert holds the new blank row.
                Position posTarget = shtPackageDetail.ActivePosition;

                DataTable dt = (DataTable)shtPackageDetail.DataSource;

                // 挿入行の位置を求める
                int activeRow = 0;
                int targetRow = 0;
                // The visible row index skips deleted rows, so it is mapped to the table index.
                // For example, with rows A, B(deleted), C and C selected (visible row 1),
                // targetRow becomes 2.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    if (dt.Rows[i].RowState != DataRowState.Deleted)
                    {
                        activeRow++;
                    }
                    if ((activeRow - 1) == posTarget.Row)
                    {
                        targetRow = i;
                        break;
                    }
                }

                // If the loop finds no match, targetRow stays 0 and the new row goes at the top.
                dt.Rows.InsertAt(dt.NewRow(), targetRow);

                // 挿入後の行順で別のDataTableを作成する
                // DataViewを使用するとobjectが残ってしまうため
                // 行状態を保持したまま各行を取り込む
                DataTable newDt = dt.Clone();
                foreach (DataRow row in dt.Rows)
                {
                    // ImportRow keeps each row's state and original values. Deleted rows therefore
                    // stay deleted and the new row stays Added, which DatabaseAccess and the row
                    // numbering on close depend on.
                    newDt.ImportRow(row);
                }

                // The rebuilt table replaces the package's data source, and the sheet is rebound
                // to the same object so that IsEditing compares like with like.
                editingPackageDef.DataSource = newDt;

                shtPackageDetail.DataSource = null;     // PckaikeiPackageDef.DataRow変更検知情報クリア
                shtPackageDetail.MaxRows = 0;
                shtPackageDetail.DataSource = editingPackageDef.DataSource;
                shtPackageDetail.Controller.InitCell();

                // 挿入した行にアクティブセルを戻す
                shtPackageDetail.ActivePosition = posTarget;


                // Inserting counts toward the same 1000-row limit as F6, and reaching it disables
                // both keys.
                if (shtPackageDetail.MaxRows == 1000)
                {
                    uclBaseFunction.F6Enabled = false;
                    uclBaseFunction.F7Enabled = false;
                    uclBaseFunction.F6KeyText = string.Empty;
                    uclBaseFunction.F7KeyText = string.Empty;
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);
            }
        }

        /// <summary>
        /// F8ボタン押下時のイベントハンドラ
        /// 指定行削除処理を実施する
        /// </summary>
        private void uclBaseFunction_F8KeyDown()
        {
            // 行が0件の場合は行削除は行わない
            if (shtPackageDetail.MaxRows == 0)
            {
                return;
            }

            try
            {
                // Column 1 holds the item's ID; an item already used by journal data cannot be
                // deleted.
                int id = NullReplace.NInt(shtPackageDetail[1, shtPackageDetail.ActivePosition.Row].Value);

                // 会計パッケージ仕訳情報を使用しているか
                if (ShiwakeGW.UsePackageDtl(UserContext, editingPackageDef.PackageID, id))
                {
                    // An item that is in use is refused before the user is asked, so nothing is
                    // removed.
                    PckaikeiUIUtil.ShowMessage("E035", MessageState.Error, null);
                    return;
                }

                // 削除確認メッセージを表示
                DialogResult ret = PckaikeiUIUtil.ShowMessage("C004", MessageState.Confirm, new string[0]) ;
                if (ret != DialogResult.Yes)
                {
                    return;
                }

                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, false);

                // The row removed is the active row whose ID was checked above.
                shtPackageDetail.Controller.DeleteLine(shtPackageDetail.ActivePosition.Row);

                // 行追加が無効になっていたらボタンを有効化
                if (!uclBaseFunction.F6Enabled
                    && !uclBaseFunction.F7Enabled
                    && shtPackageDetail.MaxRows < 1000)
                {
                    // F6 and F7 come back only when both are off and the grid is under 1000 rows,
                    // the state F6 or F7 leave at the limit. For example, deleting one row at 1000
                    // gives 999 and restores both keys.
                    uclBaseFunction.F6Enabled = true;
                    uclBaseFunction.F7Enabled = true;
                    uclBaseFunction.F6KeyText = F6KEY_TEXT;
                    uclBaseFunction.F7KeyText = F7KEY_TEXT;
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtPackageDetail, true);
            }
        }

        /// <summary>
        /// シートのセルから移動時のイベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void shtPackageDetail_LeaveEdit(object sender, LeaveEditEventArgs e)
        {
            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;
            try
            {
                // シート編集中に内容が変更された場合に変更イベントを抑止する
                this.ResetSheetEvent();
                if (this.beforeText.Count != 0)
                {
                    this.beforeText.Peek().ToString();
                }
                // The text is taken before UpdateData writes it into the data source, and it
                // becomes the new "before" value.
                string lastText = sheet.ActiveCell.Text;
                sheet.UpdateData();
                // The Stack starts with a capacity of 1 but grows on Push, so several edits
                // without a click leave several values stacked. CellClick clears it again.
                this.beforeText.Push(lastText);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // The events are reattached even after an error, so the grid keeps reacting to
                // user edits.
                SetSheetEvent();
            }
        }

        /// <summary>
        /// シートのKeyDown処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtPackageDetail_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            try
            {
                if (Editable)
                {
                    // Delete on a name cell that is not being edited clears the value and runs the
                    // edit-end path by hand, because no LeaveEdit event fires in this case.
                    if (shtPackageDetail.ActivePosition.Column == 0
                        && !shtPackageDetail.EditState
                        && e.KeyCode == System.Windows.Forms.Keys.Delete
                        )
                    {
                        ResetSheetEvent();
                        // Handlers are detached while the value is cleared, so clearing it raises
                        // no sheet events. They are reattached before the edit-end path runs.
                        shtPackageDetail.ActiveCell.Value = null;
                        // シート編集中に内容が変更された場合に変更イベントを抑止する
                        SetSheetEvent();
                        LeaveEditEventArgs args = new LeaveEditEventArgs(shtPackageDetail.ActivePosition, MoveStatus.PositionChanged, false);
                        shtPackageDetail_LeaveEdit(shtPackageDetail, args);
                        // Handled stops the sheet from processing Delete itself, since the value
                        // has already been cleared.
                        e.Handled = true;
                        // そのままだとLeaveEditが呼ばれないので呼ぶ
                        shtPackageDetail.UpdateData();
                    }
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// Records the active cell's text in beforeText. It handles real clicks and is also called
        /// directly by dgdPackageDetail_Enter and shtPackageDetail_EnterEdit with the current
        /// position, so the sender must be a JalnorexSheetEx.
        /// </summary>
        private void shtPackageDetail_CellClick(object sender, ClickEventArgs e)
        {
            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;
            try
            {
                // The stack only ever holds the text of the current cell; an empty cell leaves it
                // empty.
                beforeText.Clear();
                if (sheet.ActiveCell != null && sheet.ActiveCell.Value != null)
                {
                    beforeText.Push(sheet.ActiveCell.Text);
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// Save path on close. It runs only for an editable package with unsaved changes and
        /// confirms with C012. It then validates, numbers the live rows, saves through
        /// DatabaseAccess and resets change tracking.
        /// </summary>
        private void frmPckaikeiEditPackage_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {

                // 編集不可のパッケージは処理を実施しない
                if (editingPackageDef == null || !Editable)
                {
                    return;
                }

                // 編集中でなければ処理を実施しない
                if (!IsEditing)
                {
                    return;
                }

                DialogResult result = PckaikeiUIUtil.ShowMessage("C012", MessageState.Confirm,
                    new string[] { "会計パッケージ情報" });
                if (result != DialogResult.Yes)
                {
                    // Any answer other than Yes lets the form close without saving.
                    return;
                }

                // A failed check cancels the close so the user can correct the field that now has
                // focus.
                if (! Validate())
                {
                    e.Cancel = true;
                    return;
                }

                // 取込ファイル列数算出
                DataTable dt = ((DataTable)shtPackageDetail.DataSource).Copy();
                // The copy gets an extra NewTorikomiFileColumnNumber column, which the loop below
                // fills for live rows only.
                dt.Columns.Add("NewTorikomiFileColumnNumber");
                // editingPackageDef now holds the copy, while the sheet stays bound to its own
                // table. AcceptChanges at the end therefore resets the sheet's table, not the
                // copy.
                editingPackageDef.DataSource = dt;

                // Live rows are numbered from 1 in display order and deleted rows are skipped. For
                // example, rows A, B(deleted), C get 1 and 2, and the file column count becomes 2.
                int countFileColumn = 0;
                foreach (DataRow row in editingPackageDef.DataSource.Rows)
                {
                    if (row.RowState != DataRowState.Deleted)
                    {
                        countFileColumn++;
                        row["NewTorikomiFileColumnNumber"] = countFileColumn;
                    }
                }
                // TorikomiFileColumnCount equals the number of live detail rows.
                editingPackageDef.TorikomiFileColumnCount = countFileColumn;

                // データベースへ登録
                DatabaseAccess();

                // The package state and the sheet's row states are both reset after saving, so
                // IsEditing reports no changes for what was just stored.
                editingPackageDef.ResetDataState(); // 現在の表示内容と同期させる目的でstateをリセットする
                ((DataTable)shtPackageDetail.DataSource).AcceptChanges(); // カレント行のみstateがリセットされるので、全行対象として変更を有効にする

            }
            catch (Exception ex)
            {
                // A save error is shown and the close goes ahead, because e.Cancel is left false.
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // The exclusion lock is released whenever the close goes ahead, including when
                // saving was declined or failed; it is kept only when validation cancels the
                // close.
                if (!e.Cancel)
                {
                    // 排他解除
                    exclusion.ReleaseExclusion();
                }
            }
        }

        /// <summary>
        /// F10ボタン押下時イベント
        /// </summary>
        private void uclBaseFunction_F10KeyDown()
        {
            // F10 only moves focus to the confirm button. Closing, and with it the save prompt,
            // happens when that button is clicked.
            btnBaseAffirmation.Focus();
        }

        /// <summary>
        /// シートの行の高さを設定する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sheet_DataConfigColumn(object sender, GrapeCity.Win.ElTabelle.DataConfigColumnEventArgs e)
        {
            // Both sheets share this handler, wired in InitializeComponent, so the list and the
            // detail grid set row height the same way.
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }

        /// <summary>
        /// シートのEnterEditイベントメソッド
        /// セルに入った後の処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtPackageDetail_EnterEdit(object sender, EnterEditEventArgs e)
        {
            // Starting an edit refreshes beforeText with the cell's text before typing changes it,
            // by reusing the click handler.
            JalnorexSheetEx sheet = (JalnorexSheetEx)sender;
            try
            {
                ClickEventArgs arg =
                    new ClickEventArgs(
                    sheet.ActivePosition.Column,
                    sheet.ActivePosition.Row);
                shtPackageDetail_CellClick(sheet, arg);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
        #endregion

        /// <summary>
        /// プレビューボタン押下時に発生するイベントハンドラ
        /// </summary>
        private void uclBaseFunction_F9KeyDown()
        {
            // プレビュー表示
            if (previewData.IsOpen)
            {
                // 既に開かれている場合は何も処理を行わない
                return;
            }
            // データホルダを用いてプレビューフォームを表示させる。
            // これによりフォームの引数に値が渡る

            previewData.IsOpen = true;
            // IsOpen is set before the preview opens, so further F9 presses return early for as
            // long as it stays true. The preview form receives previewData as its data holder.
            Jalnorex.Ixvorio.Framework.UI.FormController.Instance.OpenAppend("frmPckaikeiPackagePreview", this, previewData);
        }
    }
}
