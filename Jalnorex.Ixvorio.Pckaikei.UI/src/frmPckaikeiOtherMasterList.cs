/*
 * Shows the "Other" conversion definitions of the user's package in a grid, and lets the user add
 * them through a dialog or delete the selected one. OnLoad first takes an exclusive lock through
 * PckaikeiExclusionController, then looks up the package ID, loads henkanList and binds it to the
 * sheet. henkanList is shared with the create dialog, and its order matches the sheet rows one for
 * one. Deleting a definition that is in use can record a package ID in deleteShiwakePackageID. The
 * Closing handler then runs DeleteShiwakeAll for that package before it releases the lock.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// [機  能] その他区分マスタ一覧フォーム クラスです
    /// [説　明] 
    /// [備　考]  
    /// </summary>
    [ClassVersion("11.2.0")]
    public class frmPckaikeiOtherMasterList : frmZaiFwFormBase
    {
        #region PrivateSelfVariable
        private WorkBook dgdOtherMaster;
        private JalnorexSheetEx shtOtherMaster;
        private JalnorexButton btnCreate;
        private JalnorexButton btnDelete;
        private Container components = null;
        /// <summary>
        /// Row i of shtOtherMaster shows henkanList[i]. Delete keeps the two aligned by removing
        /// the same index from both, and RefreshSheet rebuilds the sheet from this list.
        /// </summary>
        private PckaikeiHenkanDefCollection henkanList;
        /// <summary>
        /// Zero means nothing is pending. ConfirmArrowEdit sets it to a package ID at most once,
        /// and the Closing handler acts on it when it is greater than zero.
        /// </summary>
        private int deleteShiwakePackageID = 0;
        private PckaikeiExclusionController exclusion;
        private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
        private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
        #endregion

        #region ExternalVariables
        #endregion

        #region PublicVariables
        #endregion

        #region "コンストラクタ"
        public frmPckaikeiOtherMasterList()
        {
            // この呼び出しはデザイナーで必要です。
            InitializeComponent();
        }
        #endregion

        #region "デストラクタ"
        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true を指定します。</param>
        /// <remarks>
        /// </remarks>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (this.components != null)
                {
                    this.components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion

        #region "Windows フォーム デザイナで生成されたコード"
        private void InitializeComponent()
        {
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiOtherMasterList));
            this.dgdOtherMaster = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtOtherMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.btnCreate = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnDelete = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.dgdOtherMaster.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtOtherMaster)).BeginInit();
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
            // dgdOtherMaster
            // 
            this.dgdOtherMaster.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdOtherMaster.Controls.Add(this.shtOtherMaster);
            this.dgdOtherMaster.Location = new System.Drawing.Point(200, 110);
            this.dgdOtherMaster.Name = "dgdOtherMaster";
            this.dgdOtherMaster.ShowTabs = false;
            this.dgdOtherMaster.Size = new System.Drawing.Size(605, 339);
            this.dgdOtherMaster.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdOtherMaster.TabIndex = 1;
            // 
            // shtOtherMaster
            // 
            this.shtOtherMaster.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtOtherMaster.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtOtherMaster.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtOtherMaster.Data")));
            this.shtOtherMaster.HoldBackColor = System.Drawing.Color.Empty;
            this.shtOtherMaster.HoldForeColor = System.Drawing.Color.Empty;
            this.shtOtherMaster.Location = new System.Drawing.Point(2, 2);
            this.shtOtherMaster.Name = "shtOtherMaster";
            this.shtOtherMaster.Size = new System.Drawing.Size(584, 318);
            this.shtOtherMaster.TabIndex = 2;
            this.shtOtherMaster.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtOtherMaster.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.shtOtherMaster_DataConfigColumn);
            // 
            // btnCreate
            // 
            this.btnCreate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCreate.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCreate.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnCreate.Location = new System.Drawing.Point(624, 464);
            this.btnCreate.Name = "btnCreate";
            this.btnCreate.Size = new System.Drawing.Size(88, 32);
            this.btnCreate.TabIndex = 3;
            this.btnCreate.Text = "登録";
            this.btnCreate.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnCreate.Click += new System.EventHandler(this.btnCreate_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDelete.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnDelete.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnDelete.Location = new System.Drawing.Point(720, 464);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(88, 32);
            this.btnDelete.TabIndex = 4;
            this.btnDelete.Text = "削除";
            this.btnDelete.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // frmPckaikeiOtherMasterList
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCreate);
            this.Controls.Add(this.dgdOtherMaster);
            this.Name = "frmPckaikeiOtherMasterList";
            this.Text = "その他区分登録";
            this.Controls.SetChildIndex(this.dgdOtherMaster, 0);
            this.Controls.SetChildIndex(this.btnCreate, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            this.Controls.SetChildIndex(this.btnDelete, 0);
            this.dgdOtherMaster.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtOtherMaster)).EndInit();
            this.ResumeLayout(false);
        }
        #endregion

        #region "イベント"
        /// <summary>
        /// フォームロード時の処理の記述を行ってください。
        /// </summary>
        /// <param name="e"></param>
        /// <remarks>
        /// 初期化処理や明細情報作成処理等を記述してください。
        /// </remarks>
        protected override void OnLoad(EventArgs e)
        {
            try
            {
                exclusion = new PckaikeiExclusionController(this.UserContext);
                // The lock is taken before anything is loaded. On failure nothing is held, so the
                // form just closes.
                if (!exclusion.DoExclusion())
                {
                    //対象仕訳の排他に失敗しました。
                    this.CloseMe();
                    return;
                }

                PckaikeiKomonsakiPackageSelectLogicGW packageGW = new PckaikeiKomonsakiPackageSelectLogicGW();
                int packageID = packageGW.SelectKomonsakiPckaikei(UserContext);
                // Zero means no package was found. The Closing handler is not attached yet, so the
                // lock has to be released here before closing.
                if (packageID == 0)
                {
                    exclusion.ReleaseExclusion();
                    PckaikeiUIUtil.ShowMessage("E001", MessageState.Error);
                    this.CloseMe();
                    return;
                }

                this.henkanList = HenkanGW.BuildHenkanDataCollection(
                    this.UserContext, packageID, PckaikeiInyoMasterKbn.Other);
                this.RefreshSheet();

                // The handler is attached only after loading succeeds. For every earlier exit, the
                // lock is released explicitly instead.
                this.Closing += new CancelEventHandler(this.frmPckaikeiOtherMasterList_Closing);

                base.OnLoad(e);
            }
            catch (Exception ex)
            {
                // Any failure during loading, including one in RefreshSheet, releases the lock and
                // closes the form.
                exclusion.ReleaseExclusion();
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                this.CloseMe();
            }
        }

        /// <summary>
        /// スプレッド情報更新処理
        /// </summary>
        private void RefreshSheet()
        {
            try
            {
                // Sheet repainting is suspended while it is rebound. The finally block resumes it
                // even if binding throws.
                PckaikeiUIUtil.SheetUpdating(shtOtherMaster, false);

                // The old source and rows are cleared first, so a rebuild after the create dialog
                // starts from an empty sheet.
                shtOtherMaster.DataSource = null;
                shtOtherMaster.MaxRows = 0;

                System.Data.DataTable dataTable = 
                    new System.Data.DataTable();
                // The single column holds each PckaikeiHenkanDef object itself rather than its
                // fields. An empty henkanList gives a sheet with zero rows.
                dataTable.Columns.Add(new System.Data.DataColumn(
                    "HenkanName", typeof(PckaikeiHenkanDef)));
                dataTable.CaseSensitive = true;

                foreach (PckaikeiHenkanDef henkanDef in henkanList)
                {
                    dataTable.Rows.Add(new Object[] { henkanDef });
                }

                shtOtherMaster.DataSource = dataTable;
                shtOtherMaster.Controller.InitCell();
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtOtherMaster, true);
            }
        }

        /// <summary>
        /// 登録ボタンClick
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCreate_Click(object sender, EventArgs e)
        {
            frmPckaikeiCreateMaster fMaster = null;
            try
            {
                fMaster = new frmPckaikeiCreateMaster();
                // The dialog gets the same list instance and gateway. After OK, RefreshSheet shows
                // whatever the dialog left in henkanList.
                fMaster.HenkanDefList = this.henkanList;
                fMaster.HenkanGW = this.HenkanGW;
                if (FormController.Instance.ShowDialog(fMaster, this, this.DataHolder)
                    != DialogResult.OK)
                {
                    return;
                }

                this.RefreshSheet();

            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                // The dialog is disposed on every path: OK, cancel, or exception.
                if (fMaster != null)
                {
                    fMaster.Dispose();
                    fMaster = null;
                }
            }
        }

        /// <summary>
        /// 削除ボタンClick
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            // With zero rows there is no row to delete, so the handler returns before
            // ActivePosition is used.
            if (this.shtOtherMaster.MaxRows == 0)
            {
                return;
            }

            try
            {
                int rowIndex = this.shtOtherMaster.ActivePosition.Row;
                // The active row index is used directly as the list index, which relies on the
                // alignment kept by RefreshSheet and RemoveAt.
                PckaikeiHenkanDef henkanDef = henkanList[rowIndex];

                DialogResult dr = PckaikeiUIUtil.ShowMessage("C002", MessageState.Confirm, new string[] { henkanDef.HenkanName });
                if (dr != DialogResult.Yes) 
                {
                    return;
                }

                // The value is saved so a failed delete can undo the marking by ConfirmArrowEdit.
                // For example, if it was 0 and ConfirmArrowEdit set it to 5, a throw from
                // DeleteHenkanAll puts it back to 0, and closing will not delete package 5's
                // shiwake data.
                int previousPackageID = deleteShiwakePackageID;
                if (!ConfirmArrowEdit(henkanDef))
                {
                    return;
                }

                try
                {
                    HenkanGW.DeleteHenkanAll(this.UserContext, henkanDef);
                }
                catch
                {
                    deleteShiwakePackageID = previousPackageID;
                    throw;
                }

                // The list entry and the sheet line are removed at the same index, which keeps
                // them aligned without a full refresh.
                this.henkanList.RemoveAt(rowIndex);

                // Repainting is suspended only for the line removal. The finally block resumes it
                // on every path, including the early returns above.
                PckaikeiUIUtil.SheetUpdating(shtOtherMaster, false);
                //今選択を行に絞る
                this.shtOtherMaster.Controller.DeleteLine(rowIndex);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(shtOtherMaster, true);
            }
        }

        /// <summary>
        /// 矢印チェックして強制編集モードになるかを返す
        /// </summary>
        /// <param name="henkanDef"></param>
        /// <returns></returns>
        private bool ConfirmArrowEdit(PckaikeiHenkanDef henkanDef)
        {
            // Because of the short-circuit, UseHenkanDef is called only while no package is marked
            // yet. Once one is marked, later deletes skip both the usage check and the extra
            // confirmation.
            if (deleteShiwakePackageID == 0 && HenkanGW.UseHenkanDef(this.UserContext, henkanDef))
            {
                // Declining this second confirmation stops the delete, and the caller returns
                // without deleting anything.
                DialogResult dr = PckaikeiUIUtil.ShowMessage("C011", MessageState.Confirm, new string[] { "マスタ取込情報", "削除", "削除", "仕訳情報" });
                if (dr != DialogResult.Yes)
                {
                    return false;
                }

                // The shiwake deletion is only recorded here. DeleteShiwakeAll runs later, when
                // the form closes.
                deleteShiwakePackageID = henkanDef.PackageID;
            }

            return true;
        }

        /// <summary>
        /// 戻るボタンClick
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnBaseAffirmation_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// FunctionのF12Click
        /// </summary>
        private void uclBaseFunction_F12KeyDown()
        {
            this.Close();
        }

        /// <summary>
        /// FunctionのF10Click
        /// </summary>
        private void uclBaseFunction_F10KeyDown()
        {
            // F10 moves focus to the back button, which closes the form when it is clicked.
            this.btnBaseAffirmation.Focus();
        }

        /// <summary>
        /// FunctionのSF12Click
        /// </summary>
        private void uclBaseFunction_SF12KeyDown()
        {
            // Shift+F12 asks FormController to close all forms. This one still goes through its
            // Closing handler.
            FormController.Instance.AllClose();
        }
        #endregion

        #region "スレッド終了処理"
        /// <summary>
        /// スレッド終了処理の記述を行ってください。
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmPckaikeiOtherMasterList_Closing(object sender, CancelEventArgs e)
        {
            try
            {
                // The pending deletion runs before the lock is released. If it throws,
                // ReleaseExclusion is skipped, the error is shown, and the close goes ahead
                // because e.Cancel is never set.
                if (deleteShiwakePackageID > 0)
                {
                    ShiwakeGW.DeleteShiwakeAll(this.UserContext, deleteShiwakePackageID);
                }

                exclusion.ReleaseExclusion();
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        #endregion

        private void shtOtherMaster_DataConfigColumn(object sender, DataConfigColumnEventArgs e)
        {
            // Row height setup is delegated to PckaikeiUIUtil for each column configured on the
            // sheet.
            PckaikeiUIUtil.SetSheetRowHeight(sender, e);
        }
    }
}
