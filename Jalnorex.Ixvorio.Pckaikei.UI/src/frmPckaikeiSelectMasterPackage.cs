/*
 * Shows two grids: one lists the accounting packages and the other lists the account schemes. The
 * selection made in each grid is handed back to the calling screen. OnLoad fills both grids, then
 * calls the two EnteredCell handlers once so the initially active rows seed the selection. After
 * that, entering or clicking a cell copies that row into a private field and into a disabled text
 * box. The confirm button or F3 checks that both text boxes are non-empty, stores the package ID,
 * the scheme internal ID and a fixed master kind in a DataHolder, and closes. F12 closes without
 * assigning DataHolder.
 */
#region Usings
using System;
using System.Data;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Zai.Fw.UI;
using GrapeCity.Win.Input;
using GrapeCity.Win.ElTabelle;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
#endregion Usings

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計パッケージ選択画面
    /// </summary>
    [ClassVersionAttribute("1.3.0")]
    public class frmPckaikeiSelectMasterPackage : frmZaiFwFormBase
    {
        #region GateWay定義部
        /// <summary>
        /// Created with each form instance and used only in OnLoad, to fetch the package
        /// definitions that fill the package grid.
        /// </summary>
        readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();
        /// <summary>
        /// Supplies the table bound directly to shtKamokuTaikei; shtKamokuTaikei_EnteredCell reads
        /// column 0 of that table as the name and column 1 as the internal ID.
        /// </summary>
        readonly PckaikeiLoadJalnorexMasterBusinessLogicGW JalnorexGW = new PckaikeiLoadJalnorexMasterBusinessLogicGW();
        #endregion GateWay定義部

        #region フィールド定義部
        /// <summary>
        /// 選択したパッケージ定義さん
        /// </summary>
        private PckaikeiPackageDef selectPackageDef;

        /// <summary>
        /// 選択した科目体系内部ID
        /// </summary>
        private int selectKamokuTaikeiNaibuID;
        #endregion フィールド定義部

        #region コントロール定義部
        /// <summary>
        /// Each label and text box pair shows the current choice; the text boxes are disabled and
        /// have TabStop off, so only the EnteredCell handlers write to them.
        /// </summary>
        private JalnorexLabel lblSelectPackage;
        private JalnorexTextEditor txtSelectPackage;
        /// <summary>
        /// Workbook container that holds shtPackage; tabs are hidden, so it only frames the one
        /// sheet.
        /// </summary>
        private WorkBook dgdPackage;
        /// <summary>
        /// Bound in OnLoad to a one-column DataTable whose cells are PckaikeiPackageDef objects.
        /// </summary>
        private JalnorexSheetEx shtPackage;
        private JalnorexTextEditor txtSelectKamokuTaikei;
        private JalnorexLabel lblSelectKamokuTaikei;
        /// <summary>
        /// Workbook container for shtKamokuTaikei, anchored to the bottom so it moves with the
        /// lower half of the form.
        /// </summary>
        private WorkBook dgdKamokuTaikei;
        /// <summary>
        /// Bound in OnLoad to the table from SelectKamokuTaikei, with odd rows tinted.
        /// </summary>
        private JalnorexSheetEx shtKamokuTaikei;

        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.Container components = null;
        #endregion コントロール定義部

        #region Constructor
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmPckaikeiSelectMasterPackage()
        {
            // Builds the controls and wires the F3, F10 and F12 keys, the confirm button and both
            // sheets' events, so the sheets exist before OnLoad binds them.
            this.InitializeComponent();
        }
        #endregion Consctructor

        #region 標準イベント定義部

        #region Dispose
        /// <summary>
        /// Dispose
        /// メモリー解放時に呼ばれるイベント
        /// </summary>
        /// <param name="disposing">Dispose中フラグ</param>
        protected override void Dispose(bool disposing)
        {
            // Only designer components are disposed here. The grids and editors are released
            // through Controls by the base class.
            if (disposing && (this.components != null))
            {
                // コンポーネントを破棄する。
                this.components.Dispose();
            }
            // Runs for both values of disposing, after the designer container has been handled.
            base.Dispose(disposing);
        }
        #endregion Dispose

        #region InitializeComponent
        /// <summary>
        /// デザイナ サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            SheetToolTipDataCollection sheetToolTipDataCollection1 = new SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiSelectMasterPackage));
            SheetToolTipDataCollection sheetToolTipDataCollection2 = new SheetToolTipDataCollection();
            this.lblSelectPackage = new JalnorexLabel();
            this.txtSelectPackage = new JalnorexTextEditor();
            this.txtSelectKamokuTaikei = new JalnorexTextEditor();
            this.lblSelectKamokuTaikei = new JalnorexLabel();
            this.dgdPackage = new WorkBook();
            this.shtPackage = new JalnorexSheetEx();
            this.dgdKamokuTaikei = new WorkBook();
            this.shtKamokuTaikei = new JalnorexSheetEx();
            ((System.ComponentModel.ISupportInitialize)(this.txtSelectPackage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSelectKamokuTaikei)).BeginInit();
            this.dgdPackage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtPackage)).BeginInit();
            this.dgdKamokuTaikei.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtKamokuTaikei)).BeginInit();
            this.SuspendLayout();
            // 
            // uclBaseHeader
            // 
            this.uclBaseHeader.GyomuName = "会計パッケージ選択";
            this.uclBaseHeader.IsDisplayBtnTodokede = true;
            this.uclBaseHeader.IsDisplayKomonInfo = false;
            // 
            // uclBaseFunction
            // 
            this.uclBaseFunction.F10KeyText = "確認へ";
            this.uclBaseFunction.F3KeyText = "次へ";
            this.uclBaseFunction.SF12KeyText = "";
            this.uclBaseFunction.F3KeyDown += new JalnorexFunctionControl.F3KeyDownEventHandler(this.uclBaseFunction_F3KeyDown);
            this.uclBaseFunction.F10KeyDown += new JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
            this.uclBaseFunction.F12KeyDown += new JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
            // 
            // btnBaseAffirmation
            // 
            this.btnBaseAffirmation.TabIndex = 5;
            this.btnBaseAffirmation.Click += new System.EventHandler(this.btnBaseAffirmation_Click);
            // 
            // uclBaseFixGuide
            // 
            this.uclBaseFixGuide.FixGuideString = "";
            this.uclBaseFixGuide.Location = new System.Drawing.Point(0, 561);
            this.uclBaseFixGuide.Name = "uclBaseFixGuide";
            this.uclBaseFixGuide.Padding = new System.Windows.Forms.Padding(1);
            this.uclBaseFixGuide.Size = new System.Drawing.Size(1016, 75);
            this.uclBaseFixGuide.TabIndex = 3;
            this.uclBaseFixGuide.TabStop = false;
            // 
            // lblSelectPackage
            // 
            appearance1.TextHAlignAsString = "Right";
            appearance1.TextVAlignAsString = "Middle";
            this.lblSelectPackage.Appearance = appearance1;
            this.lblSelectPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSelectPackage.Location = new System.Drawing.Point(200, 64);
            this.lblSelectPackage.Name = "lblSelectPackage";
            this.lblSelectPackage.Size = new System.Drawing.Size(168, 24);
            this.lblSelectPackage.TabIndex = 0;
            this.lblSelectPackage.Text = "選択会計パッケージ名称 ：";
            // 
            // txtSelectPackage
            // 
            this.txtSelectPackage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSelectPackage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectPackage.ControlEffect = ((GrapeCity.Win.Input.ControlEffect)(2));
            this.txtSelectPackage.DisabledBackColor = System.Drawing.Color.FromArgb(220, 210, 255);
            this.txtSelectPackage.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtSelectPackage.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtSelectPackage.Enabled = false;
            this.txtSelectPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtSelectPackage.Location = new System.Drawing.Point(376, 64);
            this.txtSelectPackage.Name = "txtSelectPackage";
            this.txtSelectPackage.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                "Enter",
                "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                GrapeCity.Win.Input.KeyActions.NextControl,
                GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.txtSelectPackage.Size = new System.Drawing.Size(424, 20);
            this.txtSelectPackage.TabIndex = 0;
            this.txtSelectPackage.TabStop = false;
            this.txtSelectPackage.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            // 
            // txtSelectKamokuTaikei
            // 
            this.txtSelectKamokuTaikei.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSelectKamokuTaikei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSelectKamokuTaikei.ControlEffect = ((GrapeCity.Win.Input.ControlEffect)(2));
            this.txtSelectKamokuTaikei.DisabledBackColor = System.Drawing.Color.FromArgb(220, 210, 255);
            this.txtSelectKamokuTaikei.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtSelectKamokuTaikei.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Right, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtSelectKamokuTaikei.Enabled = false;
            this.txtSelectKamokuTaikei.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtSelectKamokuTaikei.Location = new System.Drawing.Point(376, 320);
            this.txtSelectKamokuTaikei.Name = "txtSelectKamokuTaikei";
            this.txtSelectKamokuTaikei.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
                "Enter",
                "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
                GrapeCity.Win.Input.KeyActions.NextControl,
                GrapeCity.Win.Input.KeyActions.PreviousControl});
            this.txtSelectKamokuTaikei.Size = new System.Drawing.Size(424, 20);
            this.txtSelectKamokuTaikei.TabIndex = 0;
            this.txtSelectKamokuTaikei.TabStop = false;
            this.txtSelectKamokuTaikei.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            // 
            // lblSelectKamokuTaikei
            // 
            this.lblSelectKamokuTaikei.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            appearance2.TextHAlignAsString = "Right";
            appearance2.TextVAlignAsString = "Middle";
            this.lblSelectKamokuTaikei.Appearance = appearance2;
            this.lblSelectKamokuTaikei.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSelectKamokuTaikei.Location = new System.Drawing.Point(216, 320);
            this.lblSelectKamokuTaikei.Name = "lblSelectKamokuTaikei";
            this.lblSelectKamokuTaikei.Size = new System.Drawing.Size(152, 24);
            this.lblSelectKamokuTaikei.TabIndex = 0;
            this.lblSelectKamokuTaikei.Text = "選択科目体系名称 ：";
            // 
            // dgdPackage
            // 
            this.dgdPackage.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdPackage.Controls.Add(this.shtPackage);
            this.dgdPackage.Location = new System.Drawing.Point(242, 104);
            this.dgdPackage.Name = "dgdPackage";
            this.dgdPackage.ShowTabs = false;
            this.dgdPackage.Size = new System.Drawing.Size(555, 199);
            this.dgdPackage.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdPackage.TabIndex = 1;
            // 
            // shtPackage
            // 
            this.shtPackage.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtPackage.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtPackage.Data = ((SheetData)(resources.GetObject("shtPackage.Data")));
            this.shtPackage.HoldBackColor = System.Drawing.Color.Empty;
            this.shtPackage.HoldForeColor = System.Drawing.Color.Empty;
            this.shtPackage.Location = new System.Drawing.Point(2, 2);
            this.shtPackage.Name = "shtPackage";
            this.shtPackage.Size = new System.Drawing.Size(534, 178);
            this.shtPackage.TabIndex = 2;
            this.shtPackage.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtPackage.CellClick += new ClickEventHandler(this.shtPackage_CellClick);
            this.shtPackage.DataConfigColumn += new DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            this.shtPackage.EnteredCell += new System.EventHandler(this.shtPackage_EnteredCell);
            // 
            // dgdKamokuTaikei
            // 
            this.dgdKamokuTaikei.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdKamokuTaikei.Controls.Add(this.shtKamokuTaikei);
            this.dgdKamokuTaikei.Location = new System.Drawing.Point(242, 360);
            this.dgdKamokuTaikei.Name = "dgdKamokuTaikei";
            this.dgdKamokuTaikei.ShowTabs = false;
            this.dgdKamokuTaikei.Size = new System.Drawing.Size(552, 182);
            this.dgdKamokuTaikei.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdKamokuTaikei.TabIndex = 3;
            // 
            // shtKamokuTaikei
            // 
            this.shtKamokuTaikei.AlterLineColor = true;
            this.shtKamokuTaikei.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtKamokuTaikei.CustomToolTipInfo = sheetToolTipDataCollection2;
            this.shtKamokuTaikei.Data = ((SheetData)(resources.GetObject("shtKamokuTaikei.Data")));
            this.shtKamokuTaikei.HoldBackColor = System.Drawing.Color.Empty;
            this.shtKamokuTaikei.HoldForeColor = System.Drawing.Color.Empty;
            this.shtKamokuTaikei.Location = new System.Drawing.Point(2, 2);
            this.shtKamokuTaikei.Name = "shtKamokuTaikei";
            this.shtKamokuTaikei.Size = new System.Drawing.Size(531, 161);
            this.shtKamokuTaikei.TabIndex = 4;
            this.shtKamokuTaikei.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtKamokuTaikei.CellClick += new ClickEventHandler(this.shtKamokuTaikei_CellClick);
            this.shtKamokuTaikei.DataConfigColumn += new DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            this.shtKamokuTaikei.EnteredCell += new System.EventHandler(this.shtKamokuTaikei_EnteredCell);
            // 
            // frmPckaikeiSelectMasterPackage
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.dgdKamokuTaikei);
            this.Controls.Add(this.dgdPackage);
            this.Controls.Add(this.txtSelectKamokuTaikei);
            this.Controls.Add(this.lblSelectKamokuTaikei);
            this.Controls.Add(this.txtSelectPackage);
            this.Controls.Add(this.lblSelectPackage);
            this.Name = "frmPckaikeiSelectMasterPackage";
            this.Text = "会計パッケージ選択";
            this.Controls.SetChildIndex(this.lblSelectPackage, 0);
            this.Controls.SetChildIndex(this.txtSelectPackage, 0);
            this.Controls.SetChildIndex(this.lblSelectKamokuTaikei, 0);
            this.Controls.SetChildIndex(this.txtSelectKamokuTaikei, 0);
            this.Controls.SetChildIndex(this.dgdPackage, 0);
            this.Controls.SetChildIndex(this.dgdKamokuTaikei, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            ((System.ComponentModel.ISupportInitialize)(this.txtSelectPackage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSelectKamokuTaikei)).EndInit();
            this.dgdPackage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtPackage)).EndInit();
            this.dgdKamokuTaikei.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtKamokuTaikei)).EndInit();
            this.ResumeLayout(false);
        }
        #endregion InitializeComponent

        #region OnLoad
        /// <summary>
        /// OnLoad
        /// 最初に読み込まれた時に読み込まれるイベント
        /// </summary>
        /// <param name="e"></param>
        protected override void OnLoad(EventArgs e)
        {
            // Any failure while loading shows E018, writes a log and closes the screen, so the
            // form is never left open with half-filled lists.
            try
            {
                // 親のOnLoadを呼ぶ。
                base.OnLoad(e);
                // ヘルプのIDを設定する。
                base.HelpID = base.FormID + "_Cmm";

                /**** パッケージ名取得データ整形 ****/
                PckaikeiPackageDefCollection packages = PackageGW.BuildPackageDefDataCollection(base.UserContext);
                // 会計パッケージ名テーブルの作成
                // おまけにデータカラム作っておく
                DataTable packageTable = new DataTable();
                // The column is typed as the package definition itself, so each row holds the
                // whole object and the grid shows its display text. shtPackage_EnteredCell relies
                // on this: it casts column 0 straight back to PckaikeiPackageDef.
                packageTable.Columns.Add("PackageName", typeof(PckaikeiPackageDef));
                // 文字列比較で大文字と小文字を区別する
                packageTable.CaseSensitive = true;
                // パッケージ定義取得
                foreach (PckaikeiPackageDef packageDef in packages)
                {
                    // 整形してパッケージテーブルに入れ込む作業してるだけ
                    packageTable.Rows.Add(packageDef);
                }
                // シートのレイアウトを整形する
                PckaikeiUIUtil.SheetUpdating(this.shtPackage, false);
                ((Sheet)shtPackage).DataSource = packageTable;
                // Redraw stays suspended until the cells are initialised; the matching
                // SheetUpdating(true) must follow on every path that reaches here.
                shtPackage.Controller.InitCell();
                // The grid now has one row per package, in the order the collection returns them.
                // If the collection is empty there is no row at the active position, so the
                // handler called below reports the error in its own catch and the package text
                // stays empty, which Validate then rejects.
                PckaikeiUIUtil.SheetUpdating(this.shtPackage, true);

                /**** 科目体系取得データ整形 ****/
                PckaikeiUIUtil.SheetUpdating(this.shtKamokuTaikei, false);
                // 科目体系名テーブルの作成
                ((Sheet)shtKamokuTaikei).DataSource = JalnorexGW.SelectKamokuTaikei(base.UserContext);
                // Colours are set while updating is switched off, after the data source is bound,
                // because MaxRows only reflects the loaded rows once binding is done.
                for (int CntRow = 0; CntRow < shtKamokuTaikei.MaxRows; CntRow++)
                {
                    // Only odd row indexes are tinted. With five rows, rows 1 and 3 get the colour
                    // and rows 0, 2 and 4 keep the default, which gives the banded look.
                    if (CntRow % 2 > 0)
                        shtKamokuTaikei.Rows[CntRow].BackColor
                            = System.Drawing.Color.FromArgb(244, 226, 189);
                }
                // 描画実施
                shtKamokuTaikei.Controller.InitCell();
                // Closes the SheetUpdating pair opened for the scheme sheet; an exception anywhere
                // between the two calls jumps to the catch below, which closes the form.
                PckaikeiUIUtil.SheetUpdating(this.shtKamokuTaikei, true);

                /**** 初期選択されているセルの値を選択用フィールドに入れる　****/
                this.shtPackage_EnteredCell(this.shtPackage, new EventArgs());
                // Package first, then scheme; the two reads are independent. Each handler catches
                // and shows its own errors, so a failed read here leaves the form open instead of
                // reaching OnLoad's catch.
                this.shtKamokuTaikei_EnteredCell(this.shtKamokuTaikei, new EventArgs());
            }
            catch (Exception exp)
            {
                // メッセージ：E018
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", exp);

                // 画面を閉じるイベントを呼んだ。
                base.CloseMe();
            }
        }
        #endregion OnLoad
        #endregion 標準イベント定義部

        #region 独自イベント定義部

        #region shtPackage_EnteredCell
        /// <summary>
        /// shtPackage_EnteredCell
        /// セルに入った時に選択したパッケージを設定するイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtPackage_EnteredCell(object sender, EventArgs e)
        {
            // The local variable shadows the field on purpose, so the handler works on whichever
            // sheet raised the event.
            JalnorexSheetEx shtPackage = (JalnorexSheetEx)sender;
            // A DataSource that is not a DataTable, an active row outside the table, or a column-0
            // value that is not a PckaikeiPackageDef all end in the catch below.
            try
            {
                // 選択したパッケージ定義さん
                selectPackageDef
                    = (PckaikeiPackageDef)((DataTable)((Sheet)shtPackage).DataSource)
                        .Rows[((Sheet)shtPackage).ActivePosition.Row][0];
                // 選択した会計パッケージ名テキストを書き換える
                txtSelectPackage.Text = selectPackageDef.PackageName;
            }
            catch (Exception exp)
            {
                // On error the previous selectPackageDef and text are kept, so the text box and
                // the field stay in step.
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
        }

        /// <summary>
        /// The ClickEventArgs are not used; the handler reads the sheet's ActivePosition, not the
        /// clicked position carried in e.
        /// </summary>
        private void shtPackage_CellClick(object sender, ClickEventArgs e)
        {
            // A click on the active cell may not raise EnteredCell, so clicks reuse the same
            // handler to refresh the selection.
            shtPackage_EnteredCell(sender, new EventArgs());
        }
        #endregion shtPackage_EnteredCell

        #region shtKamokuTaikei_EnteredCell
        /// <summary>
        /// shtKamokuTaikei_EnteredCell
        /// 画面表示直後、セルフォーカスを当てた時に呼ばれるイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void shtKamokuTaikei_EnteredCell(object sender, EventArgs e)
        {
            // Shadows the field in the same way as the package handler, so the sender's sheet is
            // the one read.
            JalnorexSheetEx shtKamokuTaikei = (JalnorexSheetEx)sender;
            // A missing row, a row with fewer than two items, or an ID value that is not a boxed
            // int (for example DBNull) throws into the catch below.
            try
            {
                // データテーブルの行ごと、アイテム配列の取得
                object[] item = ((DataTable)((Sheet)shtKamokuTaikei).DataSource).Rows[((Sheet)shtKamokuTaikei).ActivePosition.Row].ItemArray;
                // Column 0 of the scheme table is the display name and column 1 is the internal
                // ID. The cast to int needs the ID column to hold boxed ints.
                this.txtSelectKamokuTaikei.Text = item[0].ToString();
                // 選択した科目体系内部ID
                this.selectKamokuTaikeiNaibuID = (int)item[1];
            }
            catch (Exception exp)
            {
                // Only a message is shown; the form stays open and the user can choose another
                // row.
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
        }
        /// <summary>
        /// Like the package click handler, this reads ActivePosition rather than the click position
        /// in e.
        /// </summary>
        private void shtKamokuTaikei_CellClick(object sender, ClickEventArgs e)
        {
            // Same reason as the package sheet: a click on the already active row still updates
            // the chosen scheme.
            shtKamokuTaikei_EnteredCell(sender, new EventArgs());
        }
        #endregion shtKamokuTaikei_EnteredCell

        #region uclBaseFunction_F12KeyDown
        /// <summary>
        /// F12キー押下時に前画面へ戻る
        /// </summary>
        private void uclBaseFunction_F12KeyDown()
        {
            //前画面へ戻る
            base.Close();
        }
        #endregion uclBaseFunction_F12KeyDown

        #region btnBaseAffirmation_Click
        /// <summary>
        /// 入力チェック
        /// 会計パッケージと科目体系が選択されているかを確認する。
        /// </summary>
        /// <returns>チェック結果</returns>
        private bool Validate()
        {
            // 会計パッケージ名称テキストがゼロだった場合
            if (this.txtSelectPackage.Text.Length == 0)
            {
                // [メッセージ][E007]メッセージ表示
                // 会計パッケージ名の指定確認を求めるメッセージの表示
                PckaikeiUIUtil.ShowMessage("E007", MessageState.Warning, "会計パッケージ");

                // フォーカスを会計パッケージ名称シートに合わせる
                this.shtPackage.Focus();
                // Focus has already moved to the sheet that needs a choice, so returning false
                // leaves the user there.
                return false;
            }

            // 科目体系名称テキストがゼロだった場合
            if (this.txtSelectKamokuTaikei.Text.Length == 0)
            {
                // [メッセージ][E007]メッセージ表示
                // 科目体系名の指定確認を求めるメッセージの表示
                PckaikeiUIUtil.ShowMessage("E007", MessageState.Warning, "科目体系");

                // フォーカスを科目体系名称シートに合わせる
                this.shtKamokuTaikei.Focus();
                // The package check runs first, so when both text boxes are empty only the package
                // message appears and focus goes to the package sheet.
                return false;
            }
            // Both text boxes are non-empty; since they are disabled, each value came from one of
            // the EnteredCell handlers.
            return true;
        }

        /// <summary>
        /// フッターの確認ボタンをクリックしたときに画面を閉じるイベント
        /// </summary>
        /// <param name="sender">イベントソース返却用</param>
        /// <param name="e">イベント引数</param>
        private void btnBaseAffirmation_Click(object sender, EventArgs e)
        {
            // An exception while building the holder shows a message, and the form stays open with
            // DataHolder not yet assigned.
            try
            {
                // Validate checks the text boxes rather than the fields. This holds because each
                // handler sets the text and its field together.
                if (Validate() == false)
                    return;
                // DataHolder のユーティリティインスタンス宣言と局所化
                PckaikeiMasterParamMappingDataHolder dataHolder = new PckaikeiMasterParamMappingDataHolder();
                // When the package text is non-empty, selectPackageDef was set in the same step,
                // so it is not null here.
                dataHolder.SelectPackageID = selectPackageDef.PackageID;
                // Taken from the field that shtKamokuTaikei_EnteredCell set from column 1 of the
                // last row entered or clicked.
                dataHolder.SelectKamokuTaikeiNaibuID = selectKamokuTaikeiNaibuID;
                // Always All; nothing on this screen changes the master kind.
                dataHolder.MasterKbn = PckaikeiInyoMasterKbn.All;
                // DataHolder must be assigned before Close, because the calling screen reads the
                // choices from it after this form closes.
                base.DataHolder = dataHolder;
                // 画面を閉じる
                base.Close();
            }
            catch (Exception exp)
            {
                // A general error display, unlike the coded E018 and E007 messages used by OnLoad
                // and Validate.
                PckaikeiUIUtil.ShowErrorMessage(exp);
            }
        }
        #endregion btnBaseAffirmation_Click

        #region uclBaseFunction_F3KeyDown
        /// <summary>
        /// F3キー押下時に確認ボタンクリック時の処理を
        /// 呼び出すイベント
        /// </summary>
        private void uclBaseFunction_F3KeyDown()
        {
            // F3 ("次へ") runs the same check and hand-back as the confirm button.
            this.btnBaseAffirmation_Click(this.btnBaseAffirmation, new EventArgs());
        }
        #endregion uclBaseFunction_F3KeyDown

        #region uclBaseFunction_F10KeyDown
        /// <summary>
        /// F10クリック時に確認ボタンにFocusを当てる
        /// </summary>
        private void uclBaseFunction_F10KeyDown()
        {
            // F10 only moves focus. The user still has to press the button to confirm.
            base.btnBaseAffirmation.Focus();
        }
        #endregion uclBaseFunction_F10KeyDown

        #region Sheet_DataConfigColumn
        /// <summary>
        /// Sheet_DataConfigColumn
        /// 両シートの行の高さを設定する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Sheet_DataConfigColumn(object sender, DataConfigColumnEventArgs e)
        {

            // Both sheets share this handler so their row heights stay the same.
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }
        #endregion Sheet_DataConfigColumn
        #endregion 独自イベント定義部
    }
}
