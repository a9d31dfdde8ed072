using Jalnorex.Ixvorio.Framework.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class frmPckaikeiMasterParamMapping : Jalnorex.Ixvorio.Zai.Fw.UI.frmZaiFwFormBase
    {
        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = 
                new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiMasterParamMapping));
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection2 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
            Infragistics.Win.Appearance ap_gpbSetting = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbMasterParameter = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_lblSearch = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbSelectArea = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_lblSelectMaster = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbFixedArea = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_lblFixedMaster = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbPackage = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbShowMode = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem vli_radioButton = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance ap_appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem vli_radioButton1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance ap_appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem vli_radioButton2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance ap_appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance ap_gpbUnmapping = new Infragistics.Win.Appearance();

            this.dgdInput = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtInput = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();    
            this.dgdMasterMapping = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtMasterMapping = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
            this.cboMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
            this.btnMapping = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnClear = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnReadData = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.btnAutoMapping = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.gpbSetting = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.gpbMasterParameter = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.lblSearch = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.btnSearch = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.txtSearch = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
            this.gpbSelectArea = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.lblSelectMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.gpbFixedArea = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.txtFixedMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
            this.lblFixedMaster = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
            this.gpbPackage = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.btnReadFreeeData = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.gpbShowMode = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.opsShowMode = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
            this.gpbUnmapping = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
            this.btnAutoEntry = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
            this.dgdInput.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtInput)).BeginInit();
            this.dgdMasterMapping.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtMasterMapping)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbSetting)).BeginInit();
            this.gpbSetting.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gpbMasterParameter)).BeginInit();
            this.gpbMasterParameter.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtSearch)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbSelectArea)).BeginInit();
            this.gpbSelectArea.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gpbFixedArea)).BeginInit();
            this.gpbFixedArea.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtFixedMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackage)).BeginInit();
            this.gpbPackage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).BeginInit();
            this.gpbShowMode.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbUnmapping)).BeginInit();
            this.gpbUnmapping.SuspendLayout();
            this.SuspendLayout();

            // uclBaseHeader
            this.uclBaseHeader.EnableBtnChangeKomon = false;
            this.uclBaseHeader.GyomuName = FORMTITLE_TOPMENU;
            this.uclBaseHeader.IsDisplayBtnTodokede = true;

            // staBaseStatusBar
            this.staBaseStatusBar.TabIndex = 8;

            // uclBaseFunction
            this.uclBaseFunction.F10KeyText = "確認へ";
            this.uclBaseFunction.F11KeyText = "検索";
            this.uclBaseFunction.F2Enabled = false;
            this.uclBaseFunction.F3KeyText = "自動";
            this.uclBaseFunction.F6Enabled = false;
            this.uclBaseFunction.F8Enabled = false;
            this.uclBaseFunction.F9KeyText = "会計ﾊﾟｯｹｰｼﾞ取込";
            this.uclBaseFunction.TabIndex = 8;
            this.uclBaseFunction.F3KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F3KeyDownEventHandler(this.uclBaseFunction_F3KeyDown);
            this.uclBaseFunction.F6KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F6KeyDownEventHandler(this.uclBaseFunction_F6KeyDown);
            this.uclBaseFunction.F8KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F8KeyDownEventHandler(this.uclBaseFunction_F8KeyDown);
            this.uclBaseFunction.F9KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F9KeyDownEventHandler(this.uclBaseFunction_F9KeyDown);
            this.uclBaseFunction.F10KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
            this.uclBaseFunction.F11KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F11KeyDownEventHandler(this.uclBaseFunction_F11KeyDown);
            this.uclBaseFunction.F12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
            this.uclBaseFunction.SF12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.SF12KeyDownEventHandler(this.uclBaseFunction_SF12KeyDown);

            // btnBaseAffirmation
            this.btnBaseAffirmation.Location = new System.Drawing.Point(912, 586);
            this.btnBaseAffirmation.TabIndex = 6;
            this.btnBaseAffirmation.Click += new System.EventHandler(this.btnBaseAffirmation_Click);

            // uclBaseFixGuide
            this.uclBaseFixGuide.FixGuideString = resources.GetString("uclBaseFixGuide.FixGuideString");
            this.uclBaseFixGuide.TabIndex = 7;

            // dgdInput
            this.dgdInput.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.dgdInput.Controls.Add(this.shtInput);
            this.dgdInput.Location = new System.Drawing.Point(16, 115);
            this.dgdInput.Name = "dgdInput";
            this.dgdInput.ShowTabs = false;
            this.dgdInput.Size = new System.Drawing.Size(361, 379);
            this.dgdInput.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdInput.TabIndex = 2;
            
            #region シート１

            // shtInput

            this.shtInput.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtInput.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtInput.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtInput.Data")));
            this.shtInput.HoldBackColor = System.Drawing.Color.Empty;
            this.shtInput.HoldForeColor = System.Drawing.Color.Empty;
            this.shtInput.Location = new System.Drawing.Point(2, 2);
            this.shtInput.Name = "shtInput";
            this.shtInput.Size = new System.Drawing.Size(340, 358);
            this.shtInput.TabIndex = 0;
            Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx jalnorexSheetEx1 = this.shtInput;
            int[] ToolTipDisplayPositionLowerRate = new int[] { 0, 0, 0, 0 };
            jalnorexSheetEx1.ToolTipDisplayPositionLowerRate = new decimal(ToolTipDisplayPositionLowerRate);
            this.shtInput.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);

            #endregion

            // dgdMasterMapping
            this.dgdMasterMapping.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgdMasterMapping.Controls.Add(this.shtMasterMapping);
            this.dgdMasterMapping.Location = new System.Drawing.Point(8, 96);
            this.dgdMasterMapping.Name = "dgdMasterMapping";
            this.dgdMasterMapping.ShowTabs = false;
            this.dgdMasterMapping.Size = new System.Drawing.Size(461, 397);
            this.dgdMasterMapping.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdMasterMapping.TabIndex = 4;
            this.dgdMasterMapping.Enter += new System.EventHandler(this.dgdMasterMapping_Enter);
            this.dgdMasterMapping.Leave += new System.EventHandler(this.dgdMasterMapping_Leave);

            #region シート２

            // shtMasterMapping

            this.shtMasterMapping.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtMasterMapping.CustomToolTipInfo = sheetToolTipDataCollection2;
            this.shtMasterMapping.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtMasterMapping.Data")));
            this.shtMasterMapping.HoldBackColor = System.Drawing.Color.Empty;
            this.shtMasterMapping.HoldForeColor = System.Drawing.Color.Empty;
            this.shtMasterMapping.Location = new System.Drawing.Point(2, 2);
            this.shtMasterMapping.Name = "shtMasterMapping";
            this.shtMasterMapping.Size = new System.Drawing.Size(440, 376);
            this.shtMasterMapping.TabIndex = 0;
            Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx jalnorexSheetEx2 = this.shtMasterMapping;
            int[] ToolTipDisplayPositionLowerRate1 = new int[] { 0, 0, 0, 0 };
            jalnorexSheetEx2.ToolTipDisplayPositionLowerRate = new decimal(ToolTipDisplayPositionLowerRate1);
            this.shtMasterMapping.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);

            #endregion            


            // cboMaster

            this.cboMaster.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cboMaster.ControlEffect = GrapeCity.Win.Input.ControlEffect.Pop;
            this.cboMaster.Cursor = System.Windows.Forms.Cursors.Default;
            this.cboMaster.DropDownWidth = 232;
            this.cboMaster.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboMaster.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.cboMaster.Location = new System.Drawing.Point(144, 9);
            this.cboMaster.MaxDropDownItems = 15;
            this.cboMaster.MenuCenterEnabled = true;
            this.cboMaster.MenuLeftEnabled = true;
            this.cboMaster.MenuRightEnabled = true;
            this.cboMaster.Name = "cboMaster";
            cboMaster.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(
                new string[] { "Enter", "Shift+Enter" }, 
                new GrapeCity.Win.Input.KeyActions[] 
                {
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToNextControl)),
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToPreviousControl))}
                );
            this.cboMaster.Size = new System.Drawing.Size(327, 20);
            this.cboMaster.TabIndex = 4;
            this.cboMaster.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            this.cboMaster.Value = "";
            this.cboMaster.TextChanging += new GrapeCity.Win.Input.TextChangingEventHandler(this.cboMaster_TextChanging);

            // btnMapping

            this.btnMapping.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnMapping.Location = new System.Drawing.Point(20, 64);
            this.btnMapping.Name = "btnMapping";
            this.btnMapping.Size = new System.Drawing.Size(80, 27);
            this.btnMapping.TabIndex = 1;
            this.btnMapping.Text = "設定→";
            this.btnMapping.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnMapping.Click += new System.EventHandler(this.btnMapping_Click);

            // btnClear

            this.btnClear.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnClear.Location = new System.Drawing.Point(20, 96);
            this.btnClear.Name = "btnClear";
            this.btnClear.Size = new System.Drawing.Size(80, 27);
            this.btnClear.TabIndex = 2;
            this.btnClear.Text = "クリア";
            this.btnClear.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnClear.Click += new System.EventHandler(this.btnClear_Click);

            // btnReadData

            this.btnReadData.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnReadData.Location = new System.Drawing.Point(230, 24);
            this.btnReadData.Name = "btnReadData";
            this.btnReadData.Size = new System.Drawing.Size(144, 32);
            this.btnReadData.TabIndex = 1;
            this.btnReadData.Text = "会計パッケージ取込";
            this.btnReadData.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnReadData.Click += new System.EventHandler(this.btnReadData_Click);

            // btnAutoMapping

            this.btnAutoMapping.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnAutoMapping.Location = new System.Drawing.Point(20, 32);
            this.btnAutoMapping.Name = "btnAutoMapping";
            this.btnAutoMapping.Size = new System.Drawing.Size(80, 27);
            this.btnAutoMapping.TabIndex = 0;
            this.btnAutoMapping.Text = "自動";
            this.btnAutoMapping.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnAutoMapping.Click += new System.EventHandler(this.btnAutoMapping_Click);

            // gpbSetting
            
            this.gpbSetting.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near;
            this.gpbSetting.Controls.Add(this.btnClear);
            this.gpbSetting.Controls.Add(this.btnAutoMapping);
            this.gpbSetting.Controls.Add(this.btnMapping);
            this.gpbSetting.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            ap_gpbSetting.ForeColor = System.Drawing.Color.Blue;
            this.gpbSetting.HeaderAppearance = ap_gpbSetting;
            this.gpbSetting.Location = new System.Drawing.Point(397, 240);
            this.gpbSetting.Name = "gpbSetting";
            this.gpbSetting.Size = new System.Drawing.Size(120, 144);
            this.gpbSetting.TabIndex = 4;
            this.gpbSetting.Text = "設定";

            // gpbMasterParameter

            this.gpbMasterParameter.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbMasterParameter.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularInset;
            this.gpbMasterParameter.Controls.Add(this.lblSearch);
            this.gpbMasterParameter.Controls.Add(this.btnSearch);
            this.gpbMasterParameter.Controls.Add(this.txtSearch);
            this.gpbMasterParameter.Controls.Add(this.dgdMasterMapping);
            this.gpbMasterParameter.Controls.Add(this.gpbSelectArea);
            this.gpbMasterParameter.Controls.Add(this.gpbFixedArea);
            this.gpbMasterParameter.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            ap_gpbMasterParameter.ForeColor = System.Drawing.Color.Blue;
            this.gpbMasterParameter.HeaderAppearance = ap_gpbMasterParameter;
            this.gpbMasterParameter.Location = new System.Drawing.Point(522, 48);
            this.gpbMasterParameter.Name = "gpbMasterParameter";
            this.gpbMasterParameter.Size = new System.Drawing.Size(478, 504);
            this.gpbMasterParameter.TabIndex = 1;
            this.gpbMasterParameter.Text = "マスタ取込情報";

            // lblSearch

            ap_lblSearch.TextHAlignAsString = "Right";
            ap_lblSearch.TextVAlignAsString = "Middle";
            this.lblSearch.Appearance = ap_lblSearch;
            this.lblSearch.Location = new System.Drawing.Point(8, 64);
            this.lblSearch.Name = "lblSearch";
            this.lblSearch.Size = new System.Drawing.Size(136, 23);
            this.lblSearch.TabIndex = 0;
            this.lblSearch.Text = "検索する文字列 ：";

            // btnSearch

            this.btnSearch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSearch.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnSearch.ExecuteEnterClick = false;
            this.btnSearch.Location = new System.Drawing.Point(398, 64);
            this.btnSearch.MoveShiftEnter = true;
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(72, 27);
            this.btnSearch.TabIndex = 6;
            this.btnSearch.Text = "検索";
            this.btnSearch.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnSearch.Click += new System.EventHandler(this.btnSearch_Click);

            // txtSearch

            this.txtSearch.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSearch.ControlEffect = GrapeCity.Win.Input.ControlEffect.Pop;
            this.txtSearch.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.txtSearch.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtSearch.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtSearch.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtSearch.Location = new System.Drawing.Point(144, 66);
            this.txtSearch.Name = "txtSearch";
            this.txtSearch.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(
                new string[] { "Enter", "Shift+Enter" }, 
                new GrapeCity.Win.Input.KeyActions[] 
                {
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToNextControl)),
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToPreviousControl))}
                );
            this.txtSearch.Size = new System.Drawing.Size(238, 20);
            this.txtSearch.TabIndex = 5;
            this.txtSearch.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
            this.txtSearch.TextChanged += new System.EventHandler(this.txtSearch_TextChanged);

            // gpbSelectArea
            this.gpbSelectArea.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbSelectArea.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid;
            this.gpbSelectArea.Controls.Add(this.cboMaster);
            this.gpbSelectArea.Controls.Add(this.lblSelectMaster);
            ap_gpbSelectArea.ForeColor = System.Drawing.Color.Blue;
            this.gpbSelectArea.HeaderAppearance = ap_gpbSelectArea;
            this.gpbSelectArea.Location = new System.Drawing.Point(0, 26);
            this.gpbSelectArea.Name = "gpbSelectArea";
            this.gpbSelectArea.Size = new System.Drawing.Size(478, 40);
            this.gpbSelectArea.TabIndex = 2;

            // lblSelectMaster
            ap_lblSelectMaster.TextHAlignAsString = "Right";
            ap_lblSelectMaster.TextVAlignAsString = "Middle";
            this.lblSelectMaster.Appearance = ap_lblSelectMaster;
            this.lblSelectMaster.Location = new System.Drawing.Point(0, 9);
            this.lblSelectMaster.Name = "lblSelectMaster";
            this.lblSelectMaster.Size = new System.Drawing.Size(144, 23);
            this.lblSelectMaster.TabIndex = 0;
            this.lblSelectMaster.Text = "マスタ取込情報選択 ：";

            // gpbFixedArea
            this.gpbFixedArea.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbFixedArea.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid;
            this.gpbFixedArea.Controls.Add(this.txtFixedMaster);
            this.gpbFixedArea.Controls.Add(this.lblFixedMaster);
            ap_gpbFixedArea.ForeColor = System.Drawing.Color.Blue;
            this.gpbFixedArea.HeaderAppearance = ap_gpbFixedArea;
            this.gpbFixedArea.Location = new System.Drawing.Point(0, 26);
            this.gpbFixedArea.Name = "gpbFixedArea";
            this.gpbFixedArea.Size = new System.Drawing.Size(478, 40);
            this.gpbFixedArea.TabIndex = 2;

            // txtFixedMaster
            
            this.txtFixedMaster.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFixedMaster.ControlEffect = GrapeCity.Win.Input.ControlEffect.Pop;
            this.txtFixedMaster.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
            this.txtFixedMaster.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtFixedMaster.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Inside, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
            this.txtFixedMaster.Enabled = false;
            this.txtFixedMaster.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtFixedMaster.Location = new System.Drawing.Point(144, 9);
            this.txtFixedMaster.Name = "txtFixedMaster";
            this.txtFixedMaster.ReadOnly = true;

            this.txtFixedMaster.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(
                new string[] { "Enter", "Shift+Enter" }, 
                new GrapeCity.Win.Input.KeyActions[] 
                {
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToNextControl)),
                    ((GrapeCity.Win.Input.KeyActions)(GrapeCity.Win.Input.KeyActions.MoveToPreviousControl))}
                );
            this.txtFixedMaster.Size = new System.Drawing.Size(327, 20);
            this.txtFixedMaster.TabIndex = 0;
            this.txtFixedMaster.TabStop = false;
            this.txtFixedMaster.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;

            // lblFixedMaster
            ap_lblFixedMaster.TextHAlignAsString = "Right";
            ap_lblFixedMaster.TextVAlignAsString = "Middle";
            this.lblFixedMaster.Appearance = ap_lblFixedMaster;
            this.lblFixedMaster.Location = new System.Drawing.Point(8, 9);
            this.lblFixedMaster.Name = "lblFixedMaster";
            this.lblFixedMaster.Size = new System.Drawing.Size(136, 23);
            this.lblFixedMaster.TabIndex = 0;
            this.lblFixedMaster.Text = "マスタ取込情報 ：";

            // gpbPackage

            this.gpbPackage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.gpbPackage.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularInset;
            this.gpbPackage.Controls.Add(this.btnReadFreeeData);
            this.gpbPackage.Controls.Add(this.dgdInput);
            this.gpbPackage.Controls.Add(this.btnReadData);
            this.gpbPackage.Controls.Add(this.gpbShowMode);
            this.gpbPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            ap_gpbPackage.ForeColor = System.Drawing.Color.Blue;
            this.gpbPackage.HeaderAppearance = ap_gpbPackage;
            this.gpbPackage.Location = new System.Drawing.Point(8, 48);
            this.gpbPackage.Name = "gpbPackage";
            this.gpbPackage.Size = new System.Drawing.Size(384, 512);
            this.gpbPackage.TabIndex = 2;
            this.gpbPackage.Text = "会計パッケージマスタ情報取込";

            // btnReadFreeeData

            this.btnReadFreeeData.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnReadFreeeData.Location = new System.Drawing.Point(54, 24);
            this.btnReadFreeeData.Name = "btnReadFreeeData";
            this.btnReadFreeeData.Size = new System.Drawing.Size(144, 32);
            this.btnReadFreeeData.TabIndex = 0;
            this.btnReadFreeeData.Text = "freeeデータ取込";
            this.btnReadFreeeData.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnReadFreeeData.Visible = false;
            this.btnReadFreeeData.Click += new System.EventHandler(this.btnReadFreeeData_Click);

            // gpbShowMode
            this.gpbShowMode.Controls.Add(this.opsShowMode);
            this.gpbShowMode.Enabled = false;
            ap_gpbShowMode.ForeColor = System.Drawing.Color.Blue;
            this.gpbShowMode.HeaderAppearance = ap_gpbShowMode;
            this.gpbShowMode.Location = new System.Drawing.Point(54, 56);
            this.gpbShowMode.Name = "gpbShowMode";
            this.gpbShowMode.Size = new System.Drawing.Size(320, 50);
            this.gpbShowMode.TabIndex = 3;
            this.gpbShowMode.Text = "表示切替";
            this.gpbShowMode.EnabledChanged += new System.EventHandler(this.gpbShowMode_EnabledChanged);

            // opsShowMode

            ap_appearance1.BackColorDisabled = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            ap_appearance1.BackColorDisabled2 = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            ap_appearance1.FontData.SizeInPoints = 11F;
            this.opsShowMode.Appearance = ap_appearance1;
            this.opsShowMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            ap_appearance2.FontData.SizeInPoints = 10F;
            this.opsShowMode.ItemAppearance = ap_appearance2;
            ap_appearance3.FontData.SizeInPoints = 11F;
            vli_radioButton.Appearance = ap_appearance3;
            vli_radioButton.DataValue = ((object)(0));
            vli_radioButton.DisplayText = "すべて";
            ap_appearance4.FontData.SizeInPoints = 11F;
            vli_radioButton1.Appearance = ap_appearance4;
            vli_radioButton1.DataValue = ((object)(1));
            vli_radioButton1.DisplayText = "マッピング済み";
            ap_appearance5.FontData.SizeInPoints = 11F;
            vli_radioButton2.Appearance = ap_appearance5;
            vli_radioButton2.DataValue = ((object)(2));
            vli_radioButton2.DisplayText = "未マッピング";
            this.opsShowMode.Items.AddRange(new Infragistics.Win.ValueListItem[] 
            { 
                vli_radioButton,
                vli_radioButton1,
                vli_radioButton2
            });
            this.opsShowMode.ItemSpacingHorizontal = 15;
            this.opsShowMode.Location = new System.Drawing.Point(20, 24);
            this.opsShowMode.Name = "opsShowMode";
            this.opsShowMode.Size = new System.Drawing.Size(284, 24);
            this.opsShowMode.TabIndex = 0;

            // gpbUnmapping 
            this.gpbUnmapping.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near;
            this.gpbUnmapping.Controls.Add(this.btnAutoEntry);
            this.gpbUnmapping.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            ap_gpbUnmapping.ForeColor = System.Drawing.Color.Blue;
            this.gpbUnmapping.HeaderAppearance = ap_gpbUnmapping;
            this.gpbUnmapping.Location = new System.Drawing.Point(397, 400);
            this.gpbUnmapping.Name = "gpbUnmapping";
            this.gpbUnmapping.Size = new System.Drawing.Size(120, 72);
            this.gpbUnmapping.TabIndex = 5;
            this.gpbUnmapping.Text = "未マッピング補助";
            this.gpbUnmapping.Visible = false;

            // btnAutoEntry

            this.btnAutoEntry.BackColorInternal = System.Drawing.SystemColors.ControlLight;
            this.btnAutoEntry.Location = new System.Drawing.Point(20, 32);
            this.btnAutoEntry.Name = "btnAutoEntry";
            this.btnAutoEntry.Size = new System.Drawing.Size(80, 27);
            this.btnAutoEntry.TabIndex = 0;
            this.btnAutoEntry.Text = "自動登録";
            this.btnAutoEntry.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
            this.btnAutoEntry.Click += new System.EventHandler(this.btnAutoEntry_Click);

            // frmPckaikeiMasterParamMapping
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.gpbUnmapping);
            this.Controls.Add(this.gpbPackage);
            this.Controls.Add(this.gpbMasterParameter);
            this.Controls.Add(this.gpbSetting);
            this.Name = "frmPckaikeiMasterParamMapping";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = FORMTITLE_TOPMENU;
            this.Controls.SetChildIndex(this.gpbSetting, 0);
            this.Controls.SetChildIndex(this.gpbMasterParameter, 0);
            this.Controls.SetChildIndex(this.gpbPackage, 0);
            this.Controls.SetChildIndex(this.gpbUnmapping, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            this.dgdInput.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtInput)).EndInit();
            this.dgdMasterMapping.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtMasterMapping)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbSetting)).EndInit();
            this.gpbSetting.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gpbMasterParameter)).EndInit();
            this.gpbMasterParameter.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtSearch)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbSelectArea)).EndInit();
            this.gpbSelectArea.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gpbFixedArea)).EndInit();
            this.gpbFixedArea.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtFixedMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackage)).EndInit();
            this.gpbPackage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).EndInit();
            this.gpbShowMode.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbUnmapping)).EndInit();
            this.gpbUnmapping.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
