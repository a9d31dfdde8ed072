namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    partial class frmPckaikeiDateFormatEdit
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.Container components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。
        /// このメソッドの内容を
        /// コードエディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiDateFormatEdit));
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            this.gpbList = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.dgdFormat = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtFormat = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.btnDel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnAdd = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnSet = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnCancel = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.gpbDocument = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.lblDocument = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            ((System.ComponentModel.ISupportInitialize)(this.gpbList)).BeginInit();
            this.gpbList.SuspendLayout();
            this.dgdFormat.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtFormat)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbDocument)).BeginInit();
            this.gpbDocument.SuspendLayout();
            this.SuspendLayout();
            // 
            // gpbList
            // 
            this.gpbList.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.gpbList.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid;
            this.gpbList.Controls.Add(this.dgdFormat);
            this.gpbList.Controls.Add(this.btnDel);
            this.gpbList.Controls.Add(this.btnAdd);
            appearance1.ForeColor = System.Drawing.Color.Blue;
            this.gpbList.HeaderAppearance = appearance1;
            this.gpbList.Location = new System.Drawing.Point(8, 8);
            this.gpbList.Name = "gpbList";
            this.gpbList.Size = new System.Drawing.Size(520, 208);
            this.gpbList.TabIndex = 0;
            this.gpbList.Text = "ユーザ定義フォーマット一覧";
            // 
            // dgdFormat
            // 
            this.dgdFormat.Controls.Add(this.shtFormat);
            this.dgdFormat.Location = new System.Drawing.Point(86, 32);
            this.dgdFormat.Name = "dgdFormat";
            this.dgdFormat.ShowTabs = false;
            this.dgdFormat.Size = new System.Drawing.Size(325, 141);
            this.dgdFormat.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdFormat.TabIndex = 1;
            // 
            // shtFormat
            // 
            this.shtFormat.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtFormat.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtFormat.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtFormat.Data")));
            this.shtFormat.HoldBackColor = System.Drawing.Color.Empty;
            this.shtFormat.HoldForeColor = System.Drawing.Color.Empty;
            this.shtFormat.Location = new System.Drawing.Point(2, 2);
            this.shtFormat.Name = "shtFormat";
            this.shtFormat.Size = new System.Drawing.Size(304, 120);
            this.shtFormat.TabIndex = 2;
            this.shtFormat.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // btnDel
            // 
            this.btnDel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnDel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnDel.Location = new System.Drawing.Point(340, 176);
            this.btnDel.Name = "btnDel";
            this.btnDel.Size = new System.Drawing.Size(72, 26);
            this.btnDel.TabIndex = 4;
            this.btnDel.Text = "削除";
            this.btnDel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnDel.Click += new System.EventHandler(this.btnDel_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnAdd.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnAdd.Location = new System.Drawing.Point(260, 176);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(72, 26);
            this.btnAdd.TabIndex = 3;
            this.btnAdd.Text = "追加";
            this.btnAdd.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnSet
            // 
            this.btnSet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSet.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnSet.ExecuteEnterClick = false;
            this.btnSet.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnSet.Location = new System.Drawing.Point(328, 328);
            this.btnSet.Name = "btnSet";
            this.btnSet.Size = new System.Drawing.Size(88, 32);
            this.btnSet.TabIndex = 5;
            this.btnSet.Text = "設定";
            this.btnSet.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnSet.Click += new System.EventHandler(this.btnSet_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnCancel.Location = new System.Drawing.Point(432, 328);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 32);
            this.btnCancel.TabIndex = 6;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // gpbDocument
            // 
            this.gpbDocument.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.gpbDocument.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid;
            this.gpbDocument.Controls.Add(this.lblDocument);
            appearance2.ForeColor = System.Drawing.Color.Blue;
            this.gpbDocument.HeaderAppearance = appearance2;
            this.gpbDocument.Location = new System.Drawing.Point(8, 224);
            this.gpbDocument.Name = "gpbDocument";
            this.gpbDocument.Size = new System.Drawing.Size(520, 104);
            this.gpbDocument.TabIndex = 0;
            this.gpbDocument.Text = "フォーマットの設定方法";
            // 
            // lblDocument
            // 
            this.lblDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lblDocument.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDocument.Location = new System.Drawing.Point(8, 33);
            this.lblDocument.Name = "lblDocument";
            this.lblDocument.Size = new System.Drawing.Size(504, 61);
            this.lblDocument.TabIndex = 0;
            this.lblDocument.Text = " 「g」＝元号を表す文字。(省略可能)\r\n 「y」＝年を表す数字。\r\n 「m」＝月を表す数字。" +
                "1桁の月にゼロが付く場合、「mm」を設定します。\r\n 「d」＝日付を表す数字。1桁の日付にゼロが付く場合、" +
                "「dd」を設定します。";
            // 
            // frmPckaikeiDateFormatEdit
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(7, 15);
            this.ClientSize = new System.Drawing.Size(536, 374);
            this.Controls.Add(this.gpbDocument);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnSet);
            this.Controls.Add(this.gpbList);
            this.Font = new System.Drawing.Font("MS UI Gothic", 11F);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmPckaikeiDateFormatEdit";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.Text = "日付フォーマット編集";
            ((System.ComponentModel.ISupportInitialize)(this.gpbList)).EndInit();
            this.gpbList.ResumeLayout(false);
            this.dgdFormat.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtFormat)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbDocument)).EndInit();
            this.gpbDocument.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbList;
        private GrapeCity.Win.ElTabelle.WorkBook dgdFormat;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtFormat;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnAdd;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnDel;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnSet;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnCancel;
        private GrapeCity.Win.ElTabelle.Editors.ComboBoxEditor combo;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbDocument;
        private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblDocument;

    }
}
