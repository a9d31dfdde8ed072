/*
 * Shows conversion errors in a read-only sheet bound to the error DataTable on the shared batch
 * data holder, and lets the user double-click a row to jump to that error's target cell. On load
 * it subscribes to the holder's close and activate notifications and centres itself over its
 * owner. It then wires its own jump, enable and (in save mode) save events to the holder's
 * handlers. In save mode the OK button saves and Cancel closes; in other modes a single OK button
 * just closes. On close it re-enables the caller's buttons, marks the holder as not open, and
 * disposes and detaches the error table.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

using Jalnorex.Ixvorio.Pckaikei.Data;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計一括変換のエラー一覧画面の制御を行います。
    /// </summary>
    [ClassVersion("10.0.0")]
    public class frmPckaikeiShiwakeHenkanErrorList : Jalnorex.Ixvorio.Framework.UI.FormBase
    {
        #region コントロール定義

        private GrapeCity.Win.ElTabelle.WorkBook dgdErrorList;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtErrorList;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnOK;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnCancel;
        private System.ComponentModel.Container components = null;

        #endregion

        #region イベント定義

        /// <summary>
        /// These events are attached only in OnLoad, to handlers on the data holder; JumpEvent and
        /// SetEnableEvent are later raised without a null check.
        /// </summary>
        private event PckaikeiJumpCellEventHandler JumpEvent;
        private event PckaikeiShiwakeSaveEventHandler SaveEvent;
        private event PckaikeiShiwakeSetEnableEventHandler SetEnableEvent;

        #endregion

        #region プロパティ
        /// <summary>
        /// 画面データを取得します。
        /// </summary>
        public PckaikeiShiwakeHenkanBatchDataHolder DataHolder
        {
            // The base holder is cast to the batch holder type, so any other holder type throws
            // InvalidCastException here.
            get { return (PckaikeiShiwakeHenkanBatchDataHolder)base.DataHolder; }
        }
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public frmPckaikeiShiwakeHenkanErrorList()
        {
            // この呼び出しは Windows フォーム デザイナで必要です。
            InitializeComponent();
        }
        #endregion

        #region メモリリソースの破棄
        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region OnLoad

        protected override void OnLoad(EventArgs e)
        {
            try
            {
                base.OnLoad(e);

                //画面イベントの登録
                this.DataHolder.OnClose += new EventHandler(this.CloseEvent);
                this.DataHolder.OnActivate += new EventHandler(this.ActivateEvent);

                //フォームの初期化
                this.Location = new Point(this.Owner.Left + (this.Owner.Width - this.Width) / 2,
                                          this.Owner.Top + (this.Owner.Height - this.Height) / 2);

                // In save mode both buttons stay: OK raises SaveEvent through btnSave_Click, and
                // Cancel closes the form.
                if (this.DataHolder.Call == PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Save)
                {
                    this.btnOK.Click += new EventHandler(this.btnSave_Click);
                    this.btnCancel.Click += new EventHandler(this.CloseEvent);
                    this.SaveEvent += new PckaikeiShiwakeSaveEventHandler(this.DataHolder.SaveEvent);
                }
                else
                {
                    // In any other mode OK moves into Cancel's position, is relabelled and closes
                    // the form, and Cancel is disposed, leaving one button at the bottom right.
                    this.btnOK.Location = this.btnCancel.Location;
                    this.btnOK.Text = "OK";
                    this.btnOK.Click += new EventHandler(this.CloseEvent);
                    this.btnCancel.Dispose();
                }
                // The jump and enable handlers are attached in every mode, unlike SaveEvent.
                this.JumpEvent += new PckaikeiJumpCellEventHandler(this.DataHolder.JumpEvent);
                this.SetEnableEvent += new PckaikeiShiwakeSetEnableEventHandler(this.DataHolder.SetEnableEvent);

                //更新不可
                PckaikeiUIUtil.SheetUpdating(this.shtErrorList, false);
                //DataSource設定
                this.shtErrorList.DataSource = this.DataHolder.ErrorList;
                //セルの初期化
                this.shtErrorList.Controller.InitCell();
                // Sheet updating was switched off while the data source was set and cells were
                // initialised, and is switched back on here.
                PckaikeiUIUtil.SheetUpdating(this.shtErrorList, true);
            }
            catch (Exception ex)
            {
                // Any failure during setup is logged with message code E018, and the form closes
                // itself.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                this.CloseMe();
            }
        }
        #endregion

        #region OnClosed
        protected override void OnClosed(EventArgs e)
        {
            // RunButch re-enables the extract button, and Save or Torikomi re-enable the save and
            // import buttons; both raise SetEnableEvent(true), and any other mode raises nothing.
            if (this.DataHolder.Call == PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.RunButch)
            {
                //抽出実行ボタン使用可に
                this.SetEnableEvent(true);
            }
            else if (this.DataHolder.Call == PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Save
                  || this.DataHolder.Call == PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Torikomi)
            {
                //保存・取込ボタン使用可に
                this.SetEnableEvent(true);
            }
            // Clearing IsOpen tells the holder this list is no longer shown.
            this.DataHolder.IsOpen = false;
            // The error table's rows are cleared, then the table is disposed and set to null on
            // the holder, so the list data does not outlive the form.
            if (this.DataHolder.ErrorList != null)
            {
                //エラーリストのDataTableをDisposeする
                this.DataHolder.ErrorList.Rows.Clear();
                this.DataHolder.ErrorList.Dispose();
                this.DataHolder.ErrorList = null;
            }
            if (this.shtErrorList != null)
            {
                this.shtErrorList.DataSource = null;
            }
            // A full garbage collection is forced before base closing completes.
            GC.Collect();
            base.OnClosed(e);
        }
        #endregion

        #region コンポーネント デザイナで生成されたコード
        /// <summary> 
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiShiwakeHenkanErrorList));
            this.dgdErrorList = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtErrorList = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.btnOK = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.dgdErrorList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtErrorList)).BeginInit();
            this.SuspendLayout();
            // 
            // dgdErrorList
            // 
            this.dgdErrorList.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdErrorList.Controls.Add(this.shtErrorList);
            this.dgdErrorList.Location = new System.Drawing.Point(17, 24);
            this.dgdErrorList.Name = "dgdErrorList";
            this.dgdErrorList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.dgdErrorList.ShowTabs = false;
            this.dgdErrorList.Size = new System.Drawing.Size(696, 362);
            this.dgdErrorList.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdErrorList.TabIndex = 1;
            // 
            // shtErrorList
            // 
            this.shtErrorList.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtErrorList.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtErrorList.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtErrorList.Data")));
            this.shtErrorList.HoldBackColor = System.Drawing.Color.Empty;
            this.shtErrorList.HoldForeColor = System.Drawing.Color.Empty;
            this.shtErrorList.Location = new System.Drawing.Point(2, 2);
            this.shtErrorList.Name = "shtErrorList";
            this.shtErrorList.Size = new System.Drawing.Size(675, 358);
            this.shtErrorList.TabIndex = 2;
            this.shtErrorList.ToolTipDisplayPositionLowerRate = 0M;
            this.shtErrorList.CellDoubleClick += new GrapeCity.Win.ElTabelle.ClickEventHandler(this.shtErrorList_CellDoubleClick);
            this.shtErrorList.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.shtErrorList_DataConfigColumn);
            // 
            // btnOK
            // 
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOK.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnOK.ExecuteEnterClick = false;
            this.btnOK.Location = new System.Drawing.Point(531, 400);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(88, 32);
            this.btnOK.TabIndex = 3;
            this.btnOK.Text = "保存";
            this.btnOK.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCancel.ExecuteEnterClick = false;
            this.btnCancel.Location = new System.Drawing.Point(627, 400);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 32);
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            // 
            // frmPckaikeiShiwakeHenkanErrorList
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
            this.ClientSize = new System.Drawing.Size(731, 446);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.dgdErrorList);
            this.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Name = "frmPckaikeiShiwakeHenkanErrorList";
            this.Text = "仕訳データ変換エラーリスト";
            this.dgdErrorList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtErrorList)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        #region 画面制御処理

        /// <summary>
        /// 閉じる
        /// </summary>
        private void CloseEvent(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// 画面の保存ボタン押下
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            // SaveEvent is subscribed only in save mode, hence the null check.
            if (this.SaveEvent != null)
            {
                this.SaveEvent(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Save);
            }
        }

        /// <summary>
        /// ダブルクリック時に該当の借方or貸方へ移動
        /// </summary>
        private void shtErrorList_CellDoubleClick(object sender, GrapeCity.Win.ElTabelle.ClickEventArgs e)
        {
            try
            {
                JalnorexSheetEx sheet = (JalnorexSheetEx) sender;
                // Column 0 of each bound row holds the error object, and it is looked up by the
                // clicked sheet row, so sheet rows must map one to one onto table rows.
                PckaikeiShiwakeHenkanErrorData data = 
                    (PckaikeiShiwakeHenkanErrorData)((DataTable)sheet.DataSource).Rows[e.Row][0];
                // An error with an empty target has no cell to jump to, so the click is ignored.
                if (data.Target.IsEmpty) { return; }
                this.JumpEvent(data.Target.Column, data.Target.Row);
            }
            catch (Exception ex)
            {
                // Errors here are shown to the user directly, not logged with a message code as in
                // OnLoad.
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        /// <summary>
        /// 行の高さを可変に
        /// </summary>
        private void shtErrorList_DataConfigColumn(object sender, GrapeCity.Win.ElTabelle.DataConfigColumnEventArgs e)
        {
            // Row height is set by the shared utility so that rows can grow to fit their content.
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }

        /// <summary>
        /// 画面のアクティベート
        /// </summary>
        private void ActivateEvent(object sender, EventArgs e)
        {
            // Called through the holder's OnActivate, this brings the list form to the front.
            this.Activate();
        }

        #endregion

    }
}
