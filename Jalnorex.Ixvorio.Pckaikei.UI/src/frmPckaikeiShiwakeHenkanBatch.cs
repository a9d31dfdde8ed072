using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Net.NetworkInformation;
using System.Threading;

using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.BusinessLogic;
using Jalnorex.Ixvorio.Zai.Sp.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI {
	/// <summary>
	/// 仕訳データ変換画面
	/// </summary>
	public class frmPckaikeiShiwakeHenkanBatch : Jalnorex.Ixvorio.Zai.Fw.UI.frmZaiFwFormBase{
		#region "メンバ変数定義"
		/// <summary>
		/// SaveKanjoKamoku swaps this extension onto the output CSV path to name the account master
		/// file it writes next to the CSV.
		/// </summary>
		private const string KanjoKamokuFileExtension = ".kjm"; 

		/// <summary>
		/// OnLoad replaces this template with its formatted result once, using the client ID and
		/// name, so a client with ID 123 and name ABC gets "123_ABC.csv"; SaveCsvFile appends it to
		/// the chosen folder.
		/// </summary>
		private string shiwakeFileName = "{0}_{1}.csv";
		/// <summary>
		/// Unlike shiwakeFileName, this field keeps its placeholders; OnLoad formats it into a
		/// local title that is handed to the Excel preview object.
		/// </summary>
		private string titleName = "{0}_{1}_仕訳データ変換エラーリスト";

		/// <summary>
		/// 仕訳クエリGW
		/// </summary>
		private Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway.PckaikeiShiwakeQueryLogicGW shiwakeQueryGW = new PckaikeiShiwakeQueryLogicGW();

		/// <summary>
		/// バッチGW
		/// </summary>
		private Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway.PckaikeiShiwakeHenkanBatchGW InstPckaikeiShiwakeHenkanBatchGW;

		/// <summary>
		/// 進捗表示制御
		/// </summary>
		private PckaikeiProgressController progressController;

		/// <summary>
		/// エラーリスト画面との受け渡しデータ
		/// </summary>
		private PckaikeiShiwakeHenkanBatchDataHolder errorDataHolder;

		/// <summary>
		/// ファンクションキーF6の値
		/// </summary>
		private const string F6KEY_TEXT = "Excel  ﾌﾟﾚﾋﾞｭｰ";

		/// <summary>
		/// ファンクションキーF8の値
		/// </summary>
		private const string F8KEY_TEXT = "取込";

		/// <summary>
		/// ファンクションキーF9の値
		/// </summary>
		private const string F9KEY_TEXT = "CSV出力";

		/// <summary>
		///  各シート対象行設定カラム
		/// </summary>
		private const string TARGETROW_COLUMN = "TargetRow";

		/// <summary>
		/// リスト出力テンプレートファイル
		/// </summary>
		private const string TemplateExcelFileName = "ZaiCmmPckaikeiErrorList.xls";

		/// <summary>
		/// EPAPフォルダからの相対的なパス
		/// </summary>
		private const string TemplateFilePath = @"Application2\Zai";

		/// <summary>
		/// SetEnable shows this label on Shift+F8 together with save and import, and the key runs
		/// uclBaseFunction_SF8KeyDown, which deletes the selected rows by their TargetRow value.
		/// </summary>
		private const string SF8KEY_TEXT = "行削除";

		#region UI
		private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbHenkan;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblPackageName;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor txtPackageName;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblFileLoad;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor txtImportFile;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnReference;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnHenkan;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox gpbShowMode;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet opsShowMode;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblPreview;
		private GrapeCity.Win.ElTabelle.WorkBook dgdHenkanData;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtHenkanData;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnSave;
		private System.Windows.Forms.OpenFileDialog ofdFileDialog;
		private System.Windows.Forms.SaveFileDialog sfdFileDialog;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnTorikomi;
		/// <summary>
		/// The two side sheets are built at runtime by CreateSheet in AddOptionalSheets, not by
		/// InitializeComponent, and are appended to dgdHenkanData after the main sheet, so the
		/// show-mode values 1 and 2 select them by index.
		/// </summary>
		private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtRegular;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx shtIrregular;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblTorikomiMonth1;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor cboTorikomiMonthFrom;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblTorikomiMonthFrom;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblTorikomiMonth2;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor cboTorikomiMonthTo;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexLabel lblTorikomiMonthTo;
		private Jalnorex.Ixvorio.Framework.UI.JalnorexButton btnReadFreeeData;
		/// <summary>
		/// The freee authorization window and its browser are created on demand by
		/// btnReadFreeeData_Click and are disposed and set to null when that window closes, so the
		/// next click builds them again.
		/// </summary>
		private Form frmFreee;
		private WebBrowser wbFreee;
		private System.ComponentModel.Container components = null;
		#endregion
		#endregion
		#region "コンストラクタ"
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public frmPckaikeiShiwakeHenkanBatch(){
			//
			// Windows フォーム デザイナ サポートに必要です。
			//
			InitializeComponent();

			progressController = new PckaikeiProgressController();
			InstPckaikeiShiwakeHenkanBatchGW = new PckaikeiShiwakeHenkanBatchGW();

			// Idle is raised once the message queue has been emptied, so buttonProccesing is
			// cleared only after the running handler has returned; a second click already queued
			// from the same double click still sees the flag set and returns.
			Application.Idle += new EventHandler(Application_Idle);
		}
		#endregion
		#region "プロパティ"
		/// <summary>
		/// The values match the option set's DataValue items (all, normal, error) and the sheet
		/// indexes in dgdHenkanData: 0 is the full data, 1 the normal rows and 2 the error rows.
		/// </summary>
		internal enum ShowTypeEnum : int {
			All = 0,
			Normal = 1,
			Error = 2,
		}

		#endregion
		#region "メンバ変数"
		/// <summary>
		/// 現在の仕訳
		/// </summary>
		private PckaikeiShiwakeDefCollection shiwakeMap;

		/// <summary>
		/// 変換定義情報
		/// </summary>
		private PckaikeiHenkanDef henkanDef;

		/// <summary>
		/// 有効データ開始行
		/// </summary>
		private int startRow;

		/// <summary>
		/// カラム数
		/// </summary>
		private int columnCount;
		#region データ系の宣言
		/// <summary>
		/// 作表データ格納メモリ
		/// </summary>
		private DataTable baseData = null;

		/// <summary>
		/// CSV出力用のDTを格納するメモリ
		/// </summary>
		private DataTable trimCsvDT = null;

		/// <summary>
		/// Excelプレビュー
		/// </summary>
		private PckaikeiExcelPreview excelViewer;

		/// <summary>
		/// ボタンをダブルクリックして2回処理が動くのを防止するため
		/// </summary>
		private bool buttonProccesing = false;
		#endregion
		#region freee連携データ
		/// <summary>
		/// freee帳票出力API
		/// </summary>
		private PckaikeiFreeeApi api = null;

		/// <summary>
		/// WebBrowserのイベントが２度動くため、システムのログインページが表示されたときにログイン処理を行わないようにするため
		/// </summary>
		private bool isFreeeLoginClick = false;

		/// <summary>
		/// freee連携が行われたかどうか
		/// </summary>
		private bool isReadFreeeData = false;

		/// <summary>
		/// freee取込開始日付
		/// </summary>
		private DateTime torikomiDateFrom;

		/// <summary>
		/// freee取込終了日付
		/// </summary>
		private DateTime torikomiDateTo;

		/// <summary>
		/// freee仕訳データ
		/// </summary>
		private string freeeShiwakeData;

		/// <summary>
		/// 処理中メッセージ表示画面
		/// </summary>
		private Jalnorex.Ixvorio.Framework.UI.JalnorexProgressDialog prgFrm;

		/// <summary>
		/// 会計パッケージ別ログイン情報取得クラス
		/// </summary>
		private FwkFreeeLogicGW freeeGW;

		/// <summary>
		/// 会計パッケージ別ログイン情報格納クラス
		/// </summary>
		private FreeeLoginData freeeLoginData;
		#endregion
		#endregion
		#region "コンポーネントデザイナで生成されたコード"
		/// <summary>
		/// 使用されているリソースを解放します。
		/// </summary>
		protected override void Dispose(bool disposing) {
			// Only the designer container is disposed here; the sheets and the converted table are
			// released by the Closed handler instead.
			if(disposing && components != null){
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Windows フォーム デザイナ サポートに必要なメソッドです。
		/// このメソッドの内容をコード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiShiwakeHenkanBatch));
			Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
			Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Jalnorex.Ixvorio.Framework.Data.SheetToolTipDataCollection();
			Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance8 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
			Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
			Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.Appearance appearance12 = new Infragistics.Win.Appearance();
			Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
			Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance14 = new Infragistics.Win.Appearance();

			this.ofdFileDialog = new System.Windows.Forms.OpenFileDialog();
			this.btnReference = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.txtImportFile = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
			this.lblFileLoad = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.lblPackageName = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.txtPackageName = new Jalnorex.Ixvorio.Framework.UI.JalnorexTextEditor();
			this.dgdHenkanData = new GrapeCity.Win.ElTabelle.WorkBook();
			this.shtHenkanData = new Jalnorex.Ixvorio.Framework.UI.JalnorexSheetEx();
			this.btnHenkan = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.btnSave = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.lblPreview = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.gpbHenkan = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.cboTorikomiMonthTo = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
			this.lblTorikomiMonth2 = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.btnReadFreeeData = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			this.lblTorikomiMonthTo = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.cboTorikomiMonthFrom = new Jalnorex.Ixvorio.Framework.UI.JalnorexComboEditor();
			this.lblTorikomiMonth1 = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.lblTorikomiMonthFrom = new Jalnorex.Ixvorio.Framework.UI.JalnorexLabel();
			this.sfdFileDialog = new System.Windows.Forms.SaveFileDialog();
			this.gpbShowMode = new Jalnorex.Ixvorio.Framework.UI.JalnorexGroupBox();
			this.opsShowMode = new Jalnorex.Ixvorio.Framework.UI.JalnorexOptionSet();
			this.btnTorikomi = new Jalnorex.Ixvorio.Framework.UI.JalnorexButton();
			((System.ComponentModel.ISupportInitialize)(this.txtImportFile)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).BeginInit();
			this.dgdHenkanData.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.shtHenkanData)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbHenkan)).BeginInit();
			this.gpbHenkan.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.cboTorikomiMonthTo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cboTorikomiMonthFrom)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).BeginInit();
			this.gpbShowMode.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).BeginInit();
			this.SuspendLayout();
			// 
			// uclBaseHeader
			// 
			this.uclBaseHeader.IsDisplayBtnTodokede = true;
			// 
			// staBaseStatusBar
			// 
			this.staBaseStatusBar.TabIndex = 7;
			// 
			// uclBaseFunction
			// 
			this.uclBaseFunction.F10KeyText = "変換";
			this.uclBaseFunction.F6Enabled = false;
			this.uclBaseFunction.F8Enabled = false;
			this.uclBaseFunction.F9Enabled = false;
			this.uclBaseFunction.TabIndex = 0;
			this.uclBaseFunction.F2KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F2KeyDownEventHandler(this.uclBaseFunction_F2KeyDown);
			this.uclBaseFunction.F6KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F6KeyDownEventHandler(this.uclBaseFunction_F6KeyDown);
			this.uclBaseFunction.F8KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F8KeyDownEventHandler(this.uclBaseFunction_F8KeyDown);
			this.uclBaseFunction.F9KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F9KeyDownEventHandler(this.uclBaseFunction_F9KeyDown);
			this.uclBaseFunction.F10KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
			this.uclBaseFunction.F12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
			this.uclBaseFunction.SF8KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.SF8KeyDownEventHandler(this.uclBaseFunction_SF8KeyDown);
			this.uclBaseFunction.SF12KeyDown += new Jalnorex.Ixvorio.Framework.UI.JalnorexFunctionControl.SF12KeyDownEventHandler(this.uclBaseFunction_SF12KeyDown);
			// 
			// btnBaseAffirmation
			// 
			this.btnBaseAffirmation.Location = new System.Drawing.Point(1174, 726);
			// 
			// uclBaseFixGuide
			// 
			this.uclBaseFixGuide.FixGuideString = resources.GetString("uclBaseFixGuide.FixGuideString");
			this.uclBaseFixGuide.TabIndex = 5;
			this.uclBaseFixGuide.UseConfirmArea = false;
			// 
			// ofdFileDialog
			// 
			this.ofdFileDialog.Filter = "テキストファイル(*.txt;*.csv)|*.txt;*.csv";
			// 
			// btnReference
			// 
			this.btnReference.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			this.btnReference.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnReference.Location = new System.Drawing.Point(824, 54);
			this.btnReference.Name = "btnReference";
			this.btnReference.Size = new System.Drawing.Size(72, 27);
			this.btnReference.TabIndex = 5;
			this.btnReference.Text = "参照";
			this.btnReference.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnReference.Click += new System.EventHandler(this.btnReference_Click);
			// 
			// txtImportFile
			// 
			this.txtImportFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.txtImportFile.ControlEffect = GrapeCity.Win.Input.ControlEffect.Rounded;
			this.txtImportFile.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Outside, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
			this.txtImportFile.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.txtImportFile.Location = new System.Drawing.Point(168, 58);
			this.txtImportFile.Name = "txtImportFile";
			this.txtImportFile.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
			"Enter",
			"Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
			GrapeCity.Win.Input.KeyActions.NextControl,
			GrapeCity.Win.Input.KeyActions.PreviousControl});
			this.txtImportFile.Size = new System.Drawing.Size(648, 20);
			this.txtImportFile.TabIndex = 4;
			this.txtImportFile.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
			// 
			// lblFileLoad
			// 
			appearance2.TextVAlignAsString = "Middle";
			this.lblFileLoad.Appearance = appearance2;
			this.lblFileLoad.Location = new System.Drawing.Point(16, 56);
			this.lblFileLoad.Name = "lblFileLoad";
			this.lblFileLoad.Size = new System.Drawing.Size(144, 23);
			this.lblFileLoad.TabIndex = 0;
			this.lblFileLoad.Text = "仕訳データファイル指定";
			// 
			// lblPackageName
			// 
			appearance7.TextVAlignAsString = "Middle";
			this.lblPackageName.Appearance = appearance7;
			this.lblPackageName.Location = new System.Drawing.Point(64, 24);
			this.lblPackageName.Name = "lblPackageName";
			this.lblPackageName.Size = new System.Drawing.Size(96, 23);
			this.lblPackageName.TabIndex = 0;
			this.lblPackageName.Text = "会計パッケージ";
			// 
			// txtPackageName
			// 
			this.txtPackageName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.txtPackageName.ControlEffect = GrapeCity.Win.Input.ControlEffect.Rounded;
			this.txtPackageName.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
			this.txtPackageName.DisabledForeColor = System.Drawing.SystemColors.WindowText;
			this.txtPackageName.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Outside, false, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System);
			this.txtPackageName.Enabled = false;
			this.txtPackageName.Font = new System.Drawing.Font("ＭＳ ゴシック", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.txtPackageName.Location = new System.Drawing.Point(168, 26);
			this.txtPackageName.Name = "txtPackageName";
			this.txtPackageName.ReadOnly = true;
			this.txtPackageName.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
			"Enter",
			"Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
			GrapeCity.Win.Input.KeyActions.NextControl,
			GrapeCity.Win.Input.KeyActions.PreviousControl});
			this.txtPackageName.Size = new System.Drawing.Size(415, 20);
			this.txtPackageName.TabIndex = 0;
			this.txtPackageName.TabStop = false;
			this.txtPackageName.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle;
			// 
			// dgdHenkanData
			// 
			this.dgdHenkanData.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.dgdHenkanData.Controls.Add(this.shtHenkanData);
			this.dgdHenkanData.Location = new System.Drawing.Point(16, 192);
			this.dgdHenkanData.Name = "dgdHenkanData";
			this.dgdHenkanData.ShowTabs = false;
			this.dgdHenkanData.Size = new System.Drawing.Size(984, 323);
			this.dgdHenkanData.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.dgdHenkanData.TabIndex = 6;
			// 
			// shtHenkanData
			// 
			this.shtHenkanData.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.shtHenkanData.CustomToolTipInfo = sheetToolTipDataCollection1;
			this.shtHenkanData.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtHenkanData.Data")));
			this.shtHenkanData.HoldBackColor = System.Drawing.Color.Empty;
			this.shtHenkanData.HoldForeColor = System.Drawing.Color.Empty;
			this.shtHenkanData.Location = new System.Drawing.Point(2, 2);
			this.shtHenkanData.Name = "shtHenkanData";
			this.shtHenkanData.Size = new System.Drawing.Size(963, 302);
			this.shtHenkanData.TabIndex = 7;
			this.shtHenkanData.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
			this.shtHenkanData.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.shtHenkanData_DataConfigColumn);
			this.shtHenkanData.EnteringCell += new GrapeCity.Win.ElTabelle.EnteringCellEventHandler(this.Sheet_EnteringCell);
			this.shtHenkanData.LeaveCell += new GrapeCity.Win.ElTabelle.LeaveCellEventHandler(this.Sheet_LeaveCell);
			this.shtHenkanData.ValueChanged += new GrapeCity.Win.ElTabelle.ValueChangedEventHandler(this.Sheet_ValueChanged);
			this.shtHenkanData.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Sheet_KeyDown);
			// 
			// btnHenkan
			// 
			this.btnHenkan.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			this.btnHenkan.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnHenkan.Location = new System.Drawing.Point(904, 54);
			this.btnHenkan.Name = "btnHenkan";
			this.btnHenkan.Size = new System.Drawing.Size(72, 27);
			this.btnHenkan.TabIndex = 6;
			this.btnHenkan.Text = "変換";
			this.btnHenkan.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnHenkan.Click += new System.EventHandler(this.btnHenkan_Click);
			// 
			// btnSave
			// 
			this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnSave.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnSave.Enabled = false;
			this.btnSave.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnSave.Location = new System.Drawing.Point(920, 524);
			this.btnSave.Name = "btnSave";
			this.btnSave.Size = new System.Drawing.Size(88, 32);
			this.btnSave.TabIndex = 10;
			this.btnSave.Text = "CSV出力";
			this.btnSave.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
			// 
			// lblPreview
			// 
			appearance1.TextVAlignAsString = "Middle";
			this.lblPreview.Appearance = appearance1;
			this.lblPreview.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblPreview.Location = new System.Drawing.Point(24, 168);
			this.lblPreview.Name = "lblPreview";
			this.lblPreview.Size = new System.Drawing.Size(128, 23);
			this.lblPreview.TabIndex = 0;
			this.lblPreview.Text = "変換データプレビュー";
			// 
			// gpbHenkan
			// 
			this.gpbHenkan.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.gpbHenkan.Controls.Add(this.cboTorikomiMonthTo);
			this.gpbHenkan.Controls.Add(this.lblTorikomiMonth2);
			this.gpbHenkan.Controls.Add(this.btnReadFreeeData);
			this.gpbHenkan.Controls.Add(this.lblTorikomiMonthTo);
			this.gpbHenkan.Controls.Add(this.cboTorikomiMonthFrom);
			this.gpbHenkan.Controls.Add(this.lblTorikomiMonth1);
			this.gpbHenkan.Controls.Add(this.lblTorikomiMonthFrom);
			this.gpbHenkan.Controls.Add(this.lblPackageName);
			this.gpbHenkan.Controls.Add(this.txtPackageName);
			this.gpbHenkan.Controls.Add(this.btnReference);
			this.gpbHenkan.Controls.Add(this.lblFileLoad);
			this.gpbHenkan.Controls.Add(this.txtImportFile);
			this.gpbHenkan.Controls.Add(this.btnHenkan);
			this.gpbHenkan.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			appearance5.ForeColor = System.Drawing.Color.Blue;
			this.gpbHenkan.HeaderAppearance = appearance5;
			this.gpbHenkan.Location = new System.Drawing.Point(16, 40);
			this.gpbHenkan.Name = "gpbHenkan";
			this.gpbHenkan.Size = new System.Drawing.Size(984, 96);
			this.gpbHenkan.TabIndex = 1;
			this.gpbHenkan.Text = "会計パッケージ仕訳データファイル指定";
			// 
			// cboTorikomiMonthTo
			// 
			this.cboTorikomiMonthTo.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.cboTorikomiMonthTo.ControlEffect = GrapeCity.Win.Input.ControlEffect.Rounded;
			this.cboTorikomiMonthTo.Cursor = System.Windows.Forms.Cursors.Default;
			this.cboTorikomiMonthTo.Format = new GrapeCity.Win.Input.MaskFormat("(1|2|3|4|5|6|7|8|9|10|11|12)", "", "");
			this.cboTorikomiMonthTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.cboTorikomiMonthTo.Items.AddRange(new GrapeCity.Win.Input.ComboItem[] {
            new GrapeCity.Win.Input.ComboItem(0, null, "1", null, "1", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "2", null, "2", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "3", null, "3", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "4", null, "4", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "5", null, "5", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "6", null, "6", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "7", null, "7", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "8", null, "8", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "9", null, "9", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "10", null, "10", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "11", null, "11", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "12", null, "12", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true)});
			this.cboTorikomiMonthTo.Location = new System.Drawing.Point(752, 25);
			this.cboTorikomiMonthTo.MaxDropDownItems = 12;
			this.cboTorikomiMonthTo.Name = "cboTorikomiMonthTo";
			this.cboTorikomiMonthTo.PromptChar = ' ';
			this.cboTorikomiMonthTo.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
			"Enter",
			"Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
			GrapeCity.Win.Input.KeyActions.NextControl,
			GrapeCity.Win.Input.KeyActions.PreviousControl});
			this.cboTorikomiMonthTo.Size = new System.Drawing.Size(48, 23);
			this.cboTorikomiMonthTo.TabIndex = 2;
			this.cboTorikomiMonthTo.Value = "";
			// 
			// lblTorikomiMonth2
			// 
			this.lblTorikomiMonth2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			appearance14.TextVAlignAsString = "Middle";
			this.lblTorikomiMonth2.Appearance = appearance14;
			this.lblTorikomiMonth2.Font = new System.Drawing.Font("ＭＳ ゴシック", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblTorikomiMonth2.Location = new System.Drawing.Point(730, 25);
			this.lblTorikomiMonth2.Name = "lblTorikomiMonth2";
			this.lblTorikomiMonth2.Size = new System.Drawing.Size(16, 21);
			this.lblTorikomiMonth2.TabIndex = 822;
			this.lblTorikomiMonth2.Text = "～";
			// 
			// btnReadFreeeData
			// 
			this.btnReadFreeeData.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
			this.btnReadFreeeData.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnReadFreeeData.Location = new System.Drawing.Point(824, 20);
			this.btnReadFreeeData.Name = "btnReadFreeeData";
			this.btnReadFreeeData.Size = new System.Drawing.Size(152, 27);
			this.btnReadFreeeData.TabIndex = 3;
			this.btnReadFreeeData.Text = "freeeデータ取込";
			this.btnReadFreeeData.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnReadFreeeData.Click += new System.EventHandler(this.btnReadFreeeData_Click);
			// 
			// lblTorikomiMonthTo
			// 
			this.lblTorikomiMonthTo.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			appearance3.TextVAlignAsString = "Middle";
			this.lblTorikomiMonthTo.Appearance = appearance3;
			this.lblTorikomiMonthTo.Font = new System.Drawing.Font("ＭＳ ゴシック", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblTorikomiMonthTo.Location = new System.Drawing.Point(800, 26);
			this.lblTorikomiMonthTo.Name = "lblTorikomiMonthTo";
			this.lblTorikomiMonthTo.Size = new System.Drawing.Size(24, 21);
			this.lblTorikomiMonthTo.TabIndex = 821;
			this.lblTorikomiMonthTo.Text = "月";
			// 
			// cboTorikomiMonthFrom
			// 
			this.cboTorikomiMonthFrom.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.cboTorikomiMonthFrom.ControlEffect = GrapeCity.Win.Input.ControlEffect.Rounded;
			this.cboTorikomiMonthFrom.Cursor = System.Windows.Forms.Cursors.Default;
			this.cboTorikomiMonthFrom.Format = new GrapeCity.Win.Input.MaskFormat("(1|2|3|4|5|6|7|8|9|10|11|12)", "", "");
			this.cboTorikomiMonthFrom.ImeMode = System.Windows.Forms.ImeMode.Disable;
			this.cboTorikomiMonthFrom.Items.AddRange(new GrapeCity.Win.Input.ComboItem[] {
            new GrapeCity.Win.Input.ComboItem(0, null, "1", null, "1", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "2", null, "2", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "3", null, "3", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "4", null, "4", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "5", null, "5", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "6", null, "6", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "7", null, "7", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "8", null, "8", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "9", null, "9", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "10", null, "10", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "11", null, "11", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true),
            new GrapeCity.Win.Input.ComboItem(0, null, "12", null, "12", System.Drawing.Color.Transparent, true, System.Drawing.Color.Empty, null, true)});
			this.cboTorikomiMonthFrom.Location = new System.Drawing.Point(666, 25);
			this.cboTorikomiMonthFrom.MaxDropDownItems = 12;
			this.cboTorikomiMonthFrom.Name = "cboTorikomiMonthFrom";
			this.cboTorikomiMonthFrom.PromptChar = ' ';
			this.cboTorikomiMonthFrom.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
			"Enter",
			"Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
			GrapeCity.Win.Input.KeyActions.NextControl,
			GrapeCity.Win.Input.KeyActions.PreviousControl});
			this.cboTorikomiMonthFrom.Size = new System.Drawing.Size(48, 23);
			this.cboTorikomiMonthFrom.TabIndex = 1;
			this.cboTorikomiMonthFrom.Value = "";
			// 
			// lblTorikomiMonth1
			// 
			this.lblTorikomiMonth1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			appearance4.TextVAlignAsString = "Middle";
			this.lblTorikomiMonth1.Appearance = appearance4;
			this.lblTorikomiMonth1.Location = new System.Drawing.Point(608, 25);
			this.lblTorikomiMonth1.Name = "lblTorikomiMonth1";
			this.lblTorikomiMonth1.Size = new System.Drawing.Size(58, 23);
			this.lblTorikomiMonth1.TabIndex = 819;
			this.lblTorikomiMonth1.Text = "取込月：";
			// 
			// lblTorikomiMonthFrom
			// 
			this.lblTorikomiMonthFrom.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			appearance6.TextVAlignAsString = "Middle";
			this.lblTorikomiMonthFrom.Appearance = appearance6;
			this.lblTorikomiMonthFrom.Font = new System.Drawing.Font("ＭＳ ゴシック", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.lblTorikomiMonthFrom.Location = new System.Drawing.Point(714, 26);
			this.lblTorikomiMonthFrom.Name = "lblTorikomiMonthFrom";
			this.lblTorikomiMonthFrom.Size = new System.Drawing.Size(24, 21);
			this.lblTorikomiMonthFrom.TabIndex = 818;
			this.lblTorikomiMonthFrom.Text = "月";
			// 
			// sfdFileDialog
			// 
			this.sfdFileDialog.Filter = "CSVファイル(*.csv)|*.csv";
			// 
			// gpbShowMode
			// 
			this.gpbShowMode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.gpbShowMode.Controls.Add(this.opsShowMode);
			this.gpbShowMode.Enabled = false;
			this.gpbShowMode.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			appearance8.ForeColor = System.Drawing.Color.Blue;
			this.gpbShowMode.HeaderAppearance = appearance8;
			this.gpbShowMode.Location = new System.Drawing.Point(736, 136);
			this.gpbShowMode.Name = "gpbShowMode";
			this.gpbShowMode.Size = new System.Drawing.Size(264, 51);
			this.gpbShowMode.TabIndex = 8;
			this.gpbShowMode.Text = "表示切替";
			this.gpbShowMode.EnabledChanged += new System.EventHandler(this.gpbShowMode_EnabledChanged);
			// 
			// opsShowMode
			// 
			this.opsShowMode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			appearance9.BackColorDisabled = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
			appearance9.BackColorDisabled2 = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
			this.opsShowMode.Appearance = appearance9;
			this.opsShowMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
			appearance10.FontData.SizeInPoints = 10F;
			this.opsShowMode.ItemAppearance = appearance10;
			appearance11.FontData.SizeInPoints = 11F;
			valueListItem1.Appearance = appearance11;
			valueListItem1.DataValue = 0;
			valueListItem1.DisplayText = "すべて";
			appearance12.FontData.SizeInPoints = 11F;
			valueListItem2.Appearance = appearance12;
			valueListItem2.DataValue = 1;
			valueListItem2.DisplayText = "正常";
			appearance13.FontData.SizeInPoints = 11F;
			valueListItem3.Appearance = appearance13;
			valueListItem3.DataValue = 2;
			valueListItem3.DisplayText = "異常";
			this.opsShowMode.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2,
            valueListItem3});
			this.opsShowMode.ItemSpacingHorizontal = 20;
			this.opsShowMode.Location = new System.Drawing.Point(16, 22);
			this.opsShowMode.Name = "opsShowMode";
			this.opsShowMode.Size = new System.Drawing.Size(232, 18);
			this.opsShowMode.TabIndex = 9;
			// 
			// btnTorikomi
			// 
			this.btnTorikomi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnTorikomi.BackColorInternal = System.Drawing.SystemColors.ControlLight;
			this.btnTorikomi.Enabled = false;
			this.btnTorikomi.ExecuteEnterClick = false;
			this.btnTorikomi.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnTorikomi.Location = new System.Drawing.Point(824, 524);
			this.btnTorikomi.Name = "btnTorikomi";
			this.btnTorikomi.Size = new System.Drawing.Size(88, 32);
			this.btnTorikomi.TabIndex = 11;
			this.btnTorikomi.Text = "取込";
			this.btnTorikomi.UseHotTracking = Infragistics.Win.DefaultableBoolean.True;
			this.btnTorikomi.Click += new System.EventHandler(this.btnTorikomi_Click);
			// 
			// frmPckaikeiShiwakeHenkanBatch
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
			this.ClientSize = new System.Drawing.Size(1016, 696);
			this.Controls.Add(this.btnTorikomi);
			this.Controls.Add(this.gpbHenkan);
			this.Controls.Add(this.lblPreview);
			this.Controls.Add(this.dgdHenkanData);
			this.Controls.Add(this.btnSave);
			this.Controls.Add(this.gpbShowMode);
			this.Name = "frmPckaikeiShiwakeHenkanBatch";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "仕訳データ変換";
			this.Closed += new System.EventHandler(this.frmPckaikeiShiwakeHenkanBatch_Closed);
			this.Controls.SetChildIndex(this.gpbShowMode, 0);
			this.Controls.SetChildIndex(this.btnSave, 0);
			this.Controls.SetChildIndex(this.dgdHenkanData, 0);
			this.Controls.SetChildIndex(this.lblPreview, 0);
			this.Controls.SetChildIndex(this.gpbHenkan, 0);
			this.Controls.SetChildIndex(this.btnTorikomi, 0);
			this.Controls.SetChildIndex(this.uclBaseHeader, 0);
			this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
			this.Controls.SetChildIndex(this.uclBaseFunction, 0);
			this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
			this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
			((System.ComponentModel.ISupportInitialize)(this.txtImportFile)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).EndInit();
			this.dgdHenkanData.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.shtHenkanData)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbHenkan)).EndInit();
			this.gpbHenkan.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.cboTorikomiMonthTo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cboTorikomiMonthFrom)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).EndInit();
			this.gpbShowMode.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).EndInit();
			this.ResumeLayout(false);
		}
		#endregion
		#region フォーム動作制御（基幹機能）
		#region フォーム表示時
		/// <summary>
		/// 仕訳データ変換バッチ画面ロード処理
		/// </summary>
		/// <param name="e"></param>
		protected override void OnLoad(EventArgs e){
			// Any exception while reading the package settings shows E018 with a log entry and
			// closes the form, and base.OnLoad is then never reached.
			try{
				#region errorDataHolderを初期化
				// The holder is shared with the error list form, which calls back into JumpCell,
				// SaveCsvFile and SetEnable through it and learns through ParentClosed that this
				// form has closed; creating it only when null keeps the Closed handler from being
				// attached twice.
				if(errorDataHolder == null){
					errorDataHolder = new PckaikeiShiwakeHenkanBatchDataHolder();
					errorDataHolder.JumpEvent = new PckaikeiJumpCellEventHandler(JumpCell);
					errorDataHolder.SaveEvent = new PckaikeiShiwakeSaveEventHandler(SaveCsvFile);
					errorDataHolder.SetEnableEvent = new PckaikeiShiwakeSetEnableEventHandler(SetEnable);
					this.Closed += new EventHandler(errorDataHolder.ParentClosed);
				}
				#endregion
				int retCode = 0;
				// The gateway returns a ReturnCode table and a KomonsakiPackage table; a return
				// code of 1 shows E001 and closes the screen before any package setting is read,
				// and all later reads take row 0 of KomonsakiPackage.
				DataSet ret = InstPckaikeiShiwakeHenkanBatchGW.GetKomonsakiPackage(UserContext);
				retCode = (int) ret.Tables["ReturnCode"].Rows[0]["returnCode"];
				if(retCode == 1){
					PckaikeiUIUtil.ShowMessage("E001", MessageState.Error);
					CloseMe();
					return;
				}
				//会計パッケージ名の設定
				txtPackageName.Text = (string) ret.Tables["KomonsakiPackage"].Rows[0]["PackageName"];
				//有効データ開始行の設定
				startRow = ret.Tables["KomonsakiPackage"].Rows[0]["TorikomiKaishiRowNumber"].NInt();
				//csvカラム数の設定
				columnCount = ret.Tables["KomonsakiPackage"].Rows[0]["TorikomiFileColumnCount"].NInt();
				//仕訳マップの設定
				shiwakeMap = shiwakeQueryGW.BuildShiwakeDataCollection(UserContext, ret.Tables["KomonsakiPackage"].Rows[0]["PackageID"].NInt());
				//仕訳ファイル名の設定
				shiwakeFileName = string.Format(shiwakeFileName, UserContext.Komonsaki.KomonsakiID, UserContext.Komonsaki.Name);
				//変換定義情報
				PckaikeiHenkanQueryLogicGW StorageGW = new PckaikeiHenkanQueryLogicGW();
				// The definition collection is built for the same package ID; only its first entry
				// is kept, so with an empty collection henkanDef stays null. The argument is a
				// one-element array holding the enum's default value.
				PckaikeiHenkanDefCollection hencol = StorageGW.BuildHenkanDataCollection(UserContext, ret.Tables["KomonsakiPackage"].Rows[0]["PackageID"].NInt(),
					new PckaikeiInyoMasterKbn[1]);
				if(hencol.Count > 0){
					henkanDef = hencol[0];
				}

				// Formatting into a local leaves titleName itself untouched, unlike
				// shiwakeFileName just above.
				string title = string.Format(titleName, UserContext.Komonsaki.KomonsakiID, UserContext.Komonsaki.Name);

				// EPAPフォルダ（パス情報取得）
				string templateExcelFilePath = Path.Combine(
					RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
					, TemplateFilePath);
				// The template path is built from the ePAPFolder setting, the fixed relative
				// folder and the file name; for example a setting of C:\EPAP gives
				// C:\EPAP\Application2\Zai\ZaiCmmPckaikeiErrorList.xls.
				templateExcelFilePath = Path.Combine(templateExcelFilePath, TemplateExcelFileName);
				
				//　クラウド時のファイルダウンロード
				if (AccessController.Instance.isCloud())
				{
					// In cloud mode the preview is given whatever path FileDownload returns
					// instead of the one built above.
					CloudUtil cloud = new CloudUtil();
					templateExcelFilePath = cloud.FileDownload(templateExcelFilePath);
				}

				//エクセルプレビューオブジェクトの設定
				excelViewer = new PckaikeiExcelPreview(templateExcelFilePath, title
					, new PckaikeiShiwakeChangeF6KeyEnableEventHandler(ChangeF6KeyEnable));
				//freeeデータ取込連携対応-START

				//会計パッケージがfreeeの場合、F2キーにfreeeデータ取込を表示する。
				//会計パッケージがfreee以外の場合、「取込月：」「取込月入力エリア（コンボボックス２つ）」と
				//「freeeデータ取込」ボタンを非表示にして、F2キーを無効にする。
				if (ret.Tables["KomonsakiPackage"].Rows[0]["PackageID"].NInt() == PckaikeiConst.PackageIDfreee)
				{
					//F2キーテキストにfreee表示
					uclBaseFunction.F2KeyText = "freee" + Environment.NewLine + "ﾃﾞｰﾀ取込";					
				}
				else
				{
					// For packages other than freee the month pickers, their labels and the freee
					// button are both hidden and disabled, so neither the mouse nor Tab can reach
					// btnReadFreeeData_Click.
					lblTorikomiMonth1.Visible = false;
					lblTorikomiMonth1.Enabled = false;
					lblTorikomiMonth2.Visible = false;
					lblTorikomiMonth2.Enabled = false;
					lblTorikomiMonthFrom.Visible = false;
					lblTorikomiMonthFrom.Enabled = false;
					lblTorikomiMonthTo.Visible = false;
					lblTorikomiMonthTo.Enabled = false;
					cboTorikomiMonthFrom.Visible = false;
					cboTorikomiMonthFrom.Enabled = false;
					cboTorikomiMonthTo.Visible = false;
					cboTorikomiMonthTo.Enabled = false;
					btnReadFreeeData.Visible = false;
					btnReadFreeeData.Enabled = false;

					uclBaseFunction.F2Enabled = false;
					uclBaseFunction.F2KeyText = string.Empty;
					// Delegate equality compares target and method, so removing a new delegate
					// instance detaches the one InitializeComponent attached; together with the
					// empty text and disabled state, F2 then does nothing.
					uclBaseFunction.F2KeyDown -= new Framework.UI.JalnorexFunctionControl.F2KeyDownEventHandler(uclBaseFunction_F2KeyDown);
				}
				//freeeデータ取込連携対応-END
				base.OnLoad(e);
			} catch(Exception except){
				PckaikeiUIUtil.ShowMessageWithWriteLog("E018", except);
				this.CloseMe();
			}
		}
		#endregion
		#region　画面破棄時の動作コード 
		/// <summary>
		/// F12キー押下時の動作
		/// </summary>
		private void uclBaseFunction_F12KeyDown() {
			// Closing raises Closed, which runs the cleanup handler below and
			// errorDataHolder.ParentClosed attached in OnLoad.
			this.Close();
		}
		/// <summary>
		/// F'12キー押下時の動作
		/// </summary>
		private void uclBaseFunction_SF12KeyDown() {
			// Shift+F12 asks the shared form controller to close every form it manages rather than
			// only this one.
			Framework.UI.FormController.Instance.AllClose();
		}

		/// <summary>
		/// Closed時に必要な動作
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void frmPckaikeiShiwakeHenkanBatch_Closed(object sender, System.EventArgs e) {
			// Each field is released and then set to null, so a repeated Closed or a later null
			// check sees nothing left; the sheets are unbound before disposal so they stop
			// referring to their tables.
			if(baseData != null){
				baseData.Rows.Clear();
				baseData.Clear();
				baseData.Dispose();
				baseData = null;
			}

			if(this.shtHenkanData != null){
				this.shtHenkanData.DataSource = null;
				this.shtHenkanData.Dispose();
				this.shtHenkanData = null;
			}

			if(this.shtRegular != null){
				this.shtRegular.DataSource = null;
				this.shtRegular.Dispose();
				this.shtRegular = null;
			}

			if(this.shtIrregular != null){
				this.shtIrregular.DataSource = null;
				this.shtIrregular.Dispose();
				this.shtIrregular = null;
			}

			// Any freee progress dialog still showing is closed too, and a collection is forced
			// after the large table and sheets have been dropped.
			this.ProgressDialogClose();
			System.GC.Collect();
		}
		#endregion
		#endregion

		#region　フォーム動作制御（固有機能）

		#region　シート作成
		/// <summary>
		/// シートを作成します
		/// </summary>
		/// <returns>作成したシート</returns>
		private JalnorexSheetEx CreateSheet(string sheetName){
			// The new sheet takes its initial SheetData from the same resource entry as the
			// designer's main sheet, so the side sheets start with the main sheet's stored layout.
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmPckaikeiShiwakeHenkanBatch));
			JalnorexSheetEx sht = new JalnorexSheetEx();
			((System.ComponentModel.ISupportInitialize)(sht)).BeginInit();

			#region シートの初期設定
			sht.AllowClipboard = true;
			sht.CellsStyle = ((GrapeCity.Win.ElTabelle.VisualStyle)(GrapeCity.Win.ElTabelle.VisualStyle.DefaultReadOnly));
			sht.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtHenkanData.Data")));
			sht.DisabledBackColor = System.Drawing.Color.Empty;
			sht.HoldBackColor = System.Drawing.Color.Empty;
			sht.HoldForeColor = System.Drawing.Color.Empty;
			sht.Location = new System.Drawing.Point(2, 2);
			// A column is inserted and the count then fixed, and MaxRows is set to zero, so the
			// sheet is empty until AddOptionalSheets binds a table to it.
			sht.InsertColumn(sht.MaxColumns, false);
			sht.MaxColumns = 38;
			sht.MaxRows = 0;
			sht.Name = sheetName;
			sht.Size = new System.Drawing.Size(963, 301);
			sht.TabIndex = 0;
			// The side sheets get the same ValueChanged, KeyDown, EnteringCell, LeaveCell and
			// DataConfigColumn handlers as the main sheet, so edits, Delete and focus colours
			// behave the same on every view.
			sht.ValueChanged += new GrapeCity.Win.ElTabelle.ValueChangedEventHandler(this.Sheet_ValueChanged);
			sht.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Sheet_KeyDown);
			sht.EditType = ((GrapeCity.Win.ElTabelle.EditType)(GrapeCity.Win.ElTabelle.EditType.Hyperlink));
			sht.SelectableArea = ((GrapeCity.Win.ElTabelle.SelectableArea)(GrapeCity.Win.ElTabelle.SelectableArea.EditCell));
			sht.ExitOnArrows = true;

			sht.EnteringCell += new GrapeCity.Win.ElTabelle.EnteringCellEventHandler(this.Sheet_EnteringCell);
			sht.LeaveCell += new GrapeCity.Win.ElTabelle.LeaveCellEventHandler(this.Sheet_LeaveCell);
			sht.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.shtHenkanData_DataConfigColumn);
			#endregion

			((System.ComponentModel.ISupportInitialize)(sht)).EndInit();
			return sht;
		}
		#endregion
		#region　エラーリストのロード処理
		/// <summary>
		/// エラーリストのロード
		/// </summary>
		/// <param name="sheet">表示対象シート</param>
		/// <param name="errList">ロードデータ</param>
		private void SetErrorColor(JalnorexSheetEx sheet, DataTable errList) {
			PckaikeiShiwakeHenkanErrorData data;
			// Each row of the error table holds one error object in column 0; errors whose target
			// is empty are not tied to a cell and colour nothing.
			foreach(DataRow row in errList.Rows){
				data = (PckaikeiShiwakeHenkanErrorData) row[0];
				PckaikeiShiwakeHenkanValidator.ErrorTarget target = data.Target;
				if(!target.IsEmpty){
					// The whole row gets UnMappingColor; other methods treat any row whose
					// BackColor is not Color.Empty as an error row, so this colour is what routes
					// the row to the error sheet and its edits to sheet 2.
					sheet.Rows[data.Target.Row].BackColor = PckaikeiUIUtil.UnMappingColor;
					//　未入力データにはエラーの色を表示しない
					if(sheet[data.Target.Column, data.Target.Row].Text.Length > 0){
						sheet[data.Target.Column, data.Target.Row].ForeColor = Color.Red;
					}    
				}
			}
		}
		#endregion
		#region　入力時の処理
		/// <summary>
		/// セルに入力した場合の処理
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void Sheet_ValueChanged(object sender, GrapeCity.Win.ElTabelle.ValueChangedEventArgs e){
			// Any edited cell turns blue on whichever sheet raised the event.
			JalnorexSheetEx sheet = (JalnorexSheetEx) sender;
			try{
				//　入力変更データの色は青
				sheet.Controller.SetCellForeColor(e.Range.Position, System.Drawing.Color.Blue);

				// エラー訂正対象処理
				if(sheet.Name == this.shtHenkanData.Name && this.dgdHenkanData.Sheets.Count > 1){
					// Only the main sheet mirrors edits, and only while the side sheets exist; a
					// row with no background colour is a normal row, so the value goes to sheet
					// 1's table, and a coloured row's value goes to sheet 2's table.
					if(sheet.Rows[e.Range.Position.Row].BackColor == Color.Empty){
						SetEditValue((DataTable) dgdHenkanData.Sheets[1].DataSource, e.Range.Position.Column, e.Range.Position.Row, sheet[e.Range.Position.Column, e.Range.Position.Row].Value);
					} else{
						SetEditValue((DataTable) dgdHenkanData.Sheets[2].DataSource, e.Range.Position.Column, e.Range.Position.Row, sheet[e.Range.Position.Column, e.Range.Position.Row].Value);
					}
				}

				// UpdateData pushes the cell into the bound DataTable; on a side sheet this raises
				// table_ColumnChanged, which copies the value into baseData by TargetRow.
				sheet.UpdateData();
			} catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion
		#region　DataTable編集時の処理
		/// <summary>
		///　DataTable編集時に行う処理をまとめた処理
		/// </summary>
		/// <param name="table">編集テーブル</param>
		/// <param name="columnIndex">列位置</param>
		/// <param name="rowIndex">行位置</param>
		/// <param name="value">編集値</param>
		private void SetEditValue(DataTable table, int columnIndex, int rowIndex, object value) {
			// table_ColumnChanged is detached while writing so the copy made here into a side
			// table is not copied straight back into baseData, where the edit started; the finally
			// re-attaches it even when no row matches.
			table.ColumnChanged -= new DataColumnChangeEventHandler(table_ColumnChanged);
			try{
				// The hidden last column of the main sheet holds the row's TargetRow, read as a
				// string and built into a filter such as "TargetRow=5", so the matching side-table
				// row is found whatever its position in that table.
				DataRow[] rows = table.Select(String.Format("{0}={1}", TARGETROW_COLUMN, (string) this.shtHenkanData[this.shtHenkanData.MaxColumns - 1, rowIndex].Value));
				if(rows.Length == 0){
					return;
				}
				foreach(DataRow row in rows){
					if(row[columnIndex] != value){
						row[columnIndex] = value;
					}
				}
			}finally{
				table.ColumnChanged += new DataColumnChangeEventHandler(table_ColumnChanged);
			}
		}
		#endregion
		#region　シートキー入力時の処理
		/// <summary>
		/// 変換データプレビューのキー押下時の動作プロセス
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void Sheet_KeyDown(object sender, KeyEventArgs e) {
			JalnorexSheetEx sheet = (JalnorexSheetEx) sender;

			try{
				// An empty sheet ignores every key, so Delete on an empty view does nothing.
				if(sheet.Rows.Count == 0){
					return;
				}

				// These two combined key values are marked handled so the sheet does not act on
				// them.
				if(e.KeyData == (Keys.LButton | Keys.Space | Keys.Control)
					|| e.KeyData == (Keys.RButton | Keys.Space | Keys.Control)){
					e.Handled = true;
				} else if(e.KeyData == Keys.Delete){
					PckaikeiUIUtil.SheetUpdating(sheet, false);
					Range[] ranges = sheet.GetBlocks(BlocksType.Selection);
					// Delete on one single cell is left to the sheet's own handling; several cells
					// or blocks are cleared here block by block.
					if(ranges.Length != 1 || !(ranges[0].ColumnCount == 1 & ranges[0].RowCount == 1)){
						//複数ブロック又は複数セルの場合
						foreach(Range range in ranges){
							//目標行情報カラム位置
							int index = sheet.MaxColumns - 1;
							//目標行情報カラムが含まれている場合は
							if(range.Contains(new Range(index, range.TopRow, index, range.BottomRow))){
								// A block that covers the hidden TargetRow column is cleared one
								// column short so the row keeps its link; with 10 columns, a block
								// over columns 3 to 9 is cleared over 3 to 8.
								Range targetRangeColumn = new Range(range.LeftColumn, range.TopRow, range.RightColumn - 1, range.BottomRow);
								sheet.Clear(targetRangeColumn, DataTransferMode.Delete);
							} else{
								sheet.Clear(range, DataTransferMode.Delete);
							}
						}
						sheet.ActiveCell.Value = null;
					}
					PckaikeiUIUtil.SheetUpdating(sheet, true);
				}
			} catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion

		#region　行整形行為
		/// <summary>
		/// OKボタン押下時の行為
		/// </summary>
		/// <param name="flg">活性・非活性</param>
		private void OnErrorListClosed(bool flg) {
			// Re-points the holder's SetEnableEvent at SetEnable, the same delegate OnLoad
			// assigned, after setting the show-mode group from the flag.
			this.gpbShowMode.Enabled = flg;
			this.errorDataHolder.SetEnableEvent = new PckaikeiShiwakeSetEnableEventHandler(SetEnable);
		}
		#endregion

		#region　F2キー動作
		/// <summary>
		/// F2キー押下時の行為
		/// </summary>
		private void uclBaseFunction_F2KeyDown() {
			// F2 runs the same handler as the freee button; for other packages OnLoad has already
			// detached this handler.
			this.btnReadFreeeData_Click(this.btnReadFreeeData, new EventArgs());
		}
		#endregion

		#region　F6キー動作
		/// <summary>
		/// F6キー押下時の行為
		/// </summary>
		private void uclBaseFunction_F6KeyDown() {
			try {
				// Validate failing shows E022 and stops; SetOutPutData failing only warns with
				// W006 and the preview still runs; DoPreview failing shows E022.
				if(!excelViewer.Validate()) {
					PckaikeiUIUtil.ShowMessage("E022", MessageState.Error);
					return;
				} 
				if(!excelViewer.SetOutPutData(shtHenkanData)) {
					PckaikeiUIUtil.ShowMessage("W006", MessageState.Warning);
				}
				if(!excelViewer.DoPreview()) {
					PckaikeiUIUtil.ShowMessage("E022", MessageState.Error);
					return;
				}
			} catch(Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}

		/// <summary>
		/// The preview object calls this with the flag it wants for F6; because SetEnable does not
		/// turn F6 on while the preview is open, in that state F6 follows only this callback.
		/// </summary>
		private void ChangeF6KeyEnable(bool flg) {
			this.uclBaseFunction.F6Enabled = flg;
			this.uclBaseFunction.F6KeyText = flg ? F6KEY_TEXT : string.Empty;
		}
		#endregion

		#region　F8キー押下時
		/// <summary>
		/// F8キー押下時の動作プロセス
		/// </summary>
		private void uclBaseFunction_F8KeyDown() {
			// F8, F9 and F10 all go through the matching button handlers, so the buttonProccesing
			// guard applies to keys and clicks alike.
			this.btnTorikomi_Click(this.btnTorikomi,new EventArgs());
		}
		#endregion

		#region　F9キー押下時
		/// <summary>
		/// F9キー押下時の動作プロセス
		/// </summary>
		private void uclBaseFunction_F9KeyDown() {
			// F9 writes a CSV through the same path as the save button.
			this.btnSave_Click(this.btnSave, new EventArgs());
		}
		#endregion

		#region　F10キー押下時
		/// <summary>
		/// F10キー押下時の動作プロセス
		/// </summary>
		private void uclBaseFunction_F10KeyDown() {
			// F10 runs the conversion through the convert button handler.
			this.btnHenkan_Click(this.btnHenkan, new EventArgs());
		}
		#endregion

		#region　ファイル整合性チェック
		/// <summary>
		/// ファイルパスの整合性確認
		/// </summary>
		/// <returns>有効・無効</returns>
		private bool ValidateFilePath() {
			// While a freee conversion runs, the data comes from freeeShiwakeData, so the file box
			// is not checked at all; otherwise an empty box gives E006 and a missing file E002,
			// both returning focus to the box.
			if (!isReadFreeeData)
			{
				//仕訳データファイルの入力チェック
				if (this.txtImportFile.Text.Length == 0)
				{
					PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "仕訳データファイル");
					this.txtImportFile.Focus();
					return false;
				}
				//仕訳データの存在チェック
				if (!File.Exists(this.txtImportFile.Text))
				{
					PckaikeiUIUtil.ShowMessage("E002", MessageState.Error);
					this.txtImportFile.Focus();
					return false;
				}
			}
			return true;
		}
		#endregion

		#region　JumpCell
		/// <summary>
		/// エラー内容選択時にフォーカスを移すためのプロパティ
		/// </summary>
		/// <param name="column">移動カラム</param>
		/// <param name="row">移動行</param>
		private void JumpCell(int column, int row) {
			// The error list form calls this through the holder when an error is picked; with no
			// rows there is no cell to move to, and the finally resumes sheet updates however the
			// move ends.
			if(this.shtHenkanData.MaxRows == 0){ return; }
			try{
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, false);
				this.shtHenkanData.ActivePosition = new Position(column, row);
				this.Activate();
				this.shtHenkanData.Focus();
			}finally{
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, true);
			}
		}
		#endregion

		#region　実行行為
		/// <summary>
		/// バッチ実行処理
		/// </summary>
		/// <returns>処理状態</returns>
		private bool RunBatch() {
			// Returns true only when the conversion finished with no validation errors; the caller
			// uses that to decide whether save, import and the function keys come back on.
			bool returnValue = false;
			DataSet ret = null;
			// The validator is declared outside the try so the finally can read it; it is filled
			// only by the gateway's RunBatch call, so early exits leave it without errors.
			PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();

			try {
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, false);
				//　プレビュー表示されている場合初期化
				if(this.shtHenkanData.MaxRows > 0 && baseData != null){
					int col;
					//　アクティブポジションの位置が表示データ修正時の位置として保持させるため、水平方向スクロール防止策として表示末列の1つ手前にアクティブポジションを設定する
					if(this.shtHenkanData.ActivePosition.Column == 0){
						// For example an active column of 5 becomes 4, and column 0 becomes 1.
						col = 1;
					} else{
						col = this.shtHenkanData.ActivePosition.Column - 1;
					}
					this.shtHenkanData.ActivePosition = new Position(col, this.shtHenkanData.ActivePosition.Row);
					// The previous result is dropped before reloading so the old table is not kept
					// alongside the new one.
					baseData.Rows.Clear();
					baseData.Clear();
					baseData = null;
					System.GC.Collect();
				}
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, true);
				// Disabling the show-mode group raises its EnabledChanged, which clears the radio
				// selection without switching sheets.
				this.progressController.ShowProgress(PckaikeiMessage.Message("I001"));
				this.gpbShowMode.Enabled = false;
				//csvファイルロード処理
				DataSet csvBaseData;
				if(!isReadFreeeData) {
					// A file load starts reading at startRow taken from the package settings; the
					// freee path first writes freeeShiwakeData to a work CSV and loads that
					// instead.
					csvBaseData = this.InstPckaikeiShiwakeHenkanBatchGW.LoadCsvData(UserContext, txtImportFile.Text, startRow);
				} else {
					string freeeCsvPath = this.CreateFreeeCsvFile();
					csvBaseData = this.InstPckaikeiShiwakeHenkanBatchGW.LoadCsvData(UserContext, freeeCsvPath, startRow);
					// For freee data the user confirms the row count, formatted "#,0" so 12345
					// reads 12,345; declining returns false before any conversion, and the finally
					// still runs.
					if(PckaikeiUIUtil.ShowMessage("C015", MessageState.Confirm, csvBaseData.Tables[0].Rows.Count.ToString("#,0")) != System.Windows.Forms.DialogResult.Yes) {
						return false;
					}
				}
				//カラム数が正しくない場合
				if(csvBaseData.Tables[0].Columns.Count != this.columnCount){
					// A file whose column count differs from the package's configured count is
					// rejected with E003 naming the package, before conversion.
					PckaikeiUIUtil.ShowMessage("E003", MessageState.Error, txtPackageName.Text);
					this.txtImportFile.Focus();
					return returnValue;
				}

				// The gateway converts the CSV table with the journal map, records errors and
				// values to trim in the validator, and reports progress through the shared
				// progress data.
				ret = this.InstPckaikeiShiwakeHenkanBatchGW.RunBatch(UserContext, csvBaseData.Tables[0], this.shiwakeMap, validator, progressController.ProgressData);
				// The loaded CSV is no longer needed once the converted DataSet exists, so it is
				// cleared and disposed here.
				if(csvBaseData != null){
					csvBaseData.Clear();
					csvBaseData.Dispose();
					csvBaseData = null;
				}
				System.GC.Collect();

				//前回起動時にエラー訂正のためのシートが作成されている場合は削除
				if(this.dgdHenkanData.Sheets.Count > 1){
					// Index 2 is removed before index 1 because removing 1 first would shift the
					// error sheet down to index 1.
					dgdHenkanData.Sheets.RemoveAt(2);
					dgdHenkanData.Sheets.RemoveAt(1);
				}
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, false);
				//データ表示
				//CSVファイルDataSetオブジェクトの解放処理
				//処理に要したメモリ節約のためにDataSetオブジェクトを破棄して
				//　表示用変数に再設定
				baseData = ret.Tables["EPAPShiwakeData"];
				// The sheet is unbound and emptied before the new table is bound, so no rows from
				// the previous run remain.
				this.shtHenkanData.DataSource = null;
				System.GC.Collect();
				this.shtHenkanData.MaxRows = 0;
				//対象行情報に使用するカラムを追加し値を初期化する
				//対象行情報は保存時のエラーチェックにのみ使用するため値は実行都度初期化する
				baseData.Columns.Add(TARGETROW_COLUMN, typeof(int));
				// TargetRow numbers the rows 0 to n-1, so three rows get 0, 1 and 2; this number,
				// not the position, links main-sheet rows to their copies on the side sheets and
				// survives row deletions.
				for(int i = 0; i < baseData.Rows.Count; i++){
					//編集対象の行番号と紐付けるため編集用データに設定
					baseData.Rows[i][TARGETROW_COLUMN] = i;
				}
				
				//シートにデータソースをセット
				this.shtHenkanData.DataSource = baseData;
				//対象行番号カラムは非表示に変更する
				this.shtHenkanData.Columns[this.shtHenkanData.MaxColumns - 1].Hidden = true;

				// With errors, returnValue stays false so the caller leaves save and import off;
				// without errors it becomes true and any open error list is closed together with
				// its side sheets.
				if(validator.IsErrorExist) {
					this.SetErrorColor(this.shtHenkanData, validator.ErrorList);
					this.AddOptionalSheets(validator);
				} else {
					returnValue = true;
					if(this.errorDataHolder.IsOpen) {
						this.errorDataHolder.DoClose(this);
						//前回起動時にエラー訂正のためのシートが作成されている場合は削除
						if(this.dgdHenkanData.Sheets.Count > 1) {
							dgdHenkanData.Sheets.RemoveAt(2);
							dgdHenkanData.Sheets.RemoveAt(1);
						}
					}
				}
				//　小計・合計後に初期化するとデータソース変更時に影響がでるため、処理後にセルの初期化処理を実行
				shtHenkanData.Controller.InitCell();
				//　マイナス金額処理
				if(validator.IsTrimNumberExist){
					// Each listed cell is blanked and then given its old value again, so the row
					// sees two value changes that end at the original value.
					object value;
					foreach(PckaikeiShiwakeHenkanErrorData data in validator.TrimNumberList){
						value = baseData.Rows[data.Target.Row][data.Target.Column];
						baseData.Rows[data.Target.Row][data.Target.Column] = String.Empty;
						baseData.Rows[data.Target.Row][data.Target.Column] = value;
					}
				}
				return returnValue;
			} catch(Exception exc) {
				throw exc;
			} finally {
				// The finally always closes the progress display, brings the form forward and
				// resumes sheet updates, then opens the error list when errors were found, after
				// the sheets have been filled.
				progressController.CloseProgress();
				this.Activate();
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, true);
				if(validator.IsErrorExist) {
					this.ShowErrorList(validator, PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.RunButch);
				}
			}
		}
		#endregion

		#region　追加シート作成
		/// <summary>
		/// 正規データ・異常データシートを作成します
		/// </summary>
		private void AddOptionalSheets(PckaikeiShiwakeHenkanValidator validator) {
			#region 追加オプションシート作成
			#region シートを作る前に作られているシートの解放処理
			// The is-test is false for null, so only side sheets left from an earlier run are
			// disposed before new ones replace them.
			if(this.shtRegular is JalnorexSheetEx) {
				this.shtRegular.Dispose();
			}
			if(this.shtIrregular is JalnorexSheetEx) {
				this.shtIrregular.Dispose();
			}
			#endregion
			// The new sheets are appended after whatever sheets the workbook holds; callers remove
			// the previous pair first so they land at indexes 1 and 2.
			this.shtRegular = this.CreateSheet("shtRegular");
			this.shtIrregular = this.CreateSheet("shtIrregular");

			this.dgdHenkanData.Sheets.Add(shtRegular);
			this.dgdHenkanData.Sheets.Add(shtIrregular);

			#region シートの作成
			try {
			shtRegular.Redraw = false;
			shtIrregular.Redraw = false;

				// Clone copies only the schema, so both tables start empty with baseData's
				// columns, including TargetRow.
				DataTable regularSource = baseData.Clone();
				DataTable irregularSource = regularSource.Clone();
				//編集したデータを保存するためシート編集イベントを作成する
				regularSource.ColumnChanged += new DataColumnChangeEventHandler(table_ColumnChanged);
				irregularSource.ColumnChanged += new DataColumnChangeEventHandler(table_ColumnChanged);

				//正常・異常データセットを登録
				shtRegular.DataSource = regularSource;
				shtIrregular.DataSource = irregularSource;
				//対象行情報は非表示にする
				shtRegular.Columns[shtRegular.MaxColumns - 1].Hidden = true;
				shtIrregular.Columns[shtIrregular.MaxColumns - 1].Hidden = true;

				//データを振分ける前に行データを取得する
				for(int i = 0; i < this.shtHenkanData.MaxRows; i++) {
					// Rows are split by the background colour SetErrorColor gave the main sheet:
					// uncoloured rows go to the normal table, coloured ones to the error table.
					// Each copy's row header shows the original 1-based line, so main rows 0 and 4
					// on the error sheet read 1 and 5.
					GrapeCity.Win.ElTabelle.Row row = this.shtHenkanData.Rows[i];
					object[] rowData = baseData.Rows[i].ItemArray;
					int rowCount = i + 1;

					if(row.BackColor == Color.Empty) {
						regularSource.Rows.Add(rowData);
						this.shtRegular.RowHeaders[regularSource.Rows.Count - 1].Caption = rowCount.ToString();
					} else {
						irregularSource.Rows.Add(rowData);
						this.shtIrregular.RowHeaders[irregularSource.Rows.Count - 1].Caption = rowCount.ToString();
					}
				}

				// The error sheet is coloured in a second pass; the search for each error's row
				// resumes at idx, so the errors are expected in ascending row order, and several
				// errors on the same row find it again.
				int idx = 0;
				PckaikeiShiwakeHenkanErrorData targetError;
				foreach(DataRow row in validator.ErrorList.Rows) {
					targetError = (PckaikeiShiwakeHenkanErrorData) row[0];
					PckaikeiShiwakeHenkanValidator.ErrorTarget target = targetError.Target;
					if(!target.IsEmpty) {  
						int targetRow = -1;
						for(int i = idx; i < irregularSource.Rows.Count; i++) {
							if(irregularSource.Rows[i][TARGETROW_COLUMN].NInt() == targetError.Target.Row) {
								targetRow = i;
								idx = i;
								break;
							}
						}

						if(targetRow >= 0) {
							shtIrregular.Rows[targetRow].BackColor = PckaikeiUIUtil.UnMappingColor;
							//　未入力データにはエラーの色を表示しない
							if(shtIrregular[targetError.Target.Column, targetRow].Text.Length > 0) {
								this.shtIrregular[targetError.Target.Column, targetRow].ForeColor = Color.Red;
							}
						}
					}
				}

				// Cells are initialised only after loading and colouring are complete.
				this.shtRegular.Controller.InitCell();
				this.shtIrregular.Controller.InitCell();
			} finally {
				// Redraw is turned back on in the finally even if filling a sheet throws.
				shtRegular.Redraw = true;
				shtIrregular.Redraw = true;
			}
			#endregion
			#endregion
		}
		#endregion

		#region　変更行動作
		/// <summary>
		/// ソース変更時の動作
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void table_ColumnChanged(object sender, System.Data.DataColumnChangeEventArgs e) {
			// Raised by the side tables; the edited row's TargetRow finds the baseData row, so
			// editing a row whose TargetRow is 7 on the error sheet updates the baseData row
			// numbered 7. Without baseData nothing is copied.
			if(baseData == null){ return; }
			DataTable srcTable = (DataTable) sender;
			try{
				int targetRow = e.Row[TARGETROW_COLUMN].NInt();
				// 対象行番号カラムで編集対象行を検索する
				DataRow[] rows = baseData.Select(String.Format("{0}={1}", TARGETROW_COLUMN, targetRow));
				if (rows.Length == 0) { return; }
				foreach (DataRow row in rows) {
					if (row[e.Column.ColumnName] != e.ProposedValue) {
						row[e.Column.ColumnName] = e.ProposedValue;
					}
				}
			} catch (Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion

		#region　表示方法
		#region　シート表示切替
		/// <summary>
		/// 正常・異常データ表示方法の切替
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void opsShowMode_ValueChanged(object sender, System.EventArgs e) {
			JalnorexOptionSet ops = (JalnorexOptionSet) sender;

			try{
				this.gpbShowMode.Enabled = true;
				PckaikeiUIUtil.SheetUpdating(this.dgdHenkanData.ActiveSheet, false);
				// The chosen item's DataValue is used directly as the sheet index: 0 all rows, 1
				// normal rows, 2 error rows.
				this.dgdHenkanData.ActiveSheetIndex = (int) ops.CheckedItem.DataValue;
				// Save, import and their keys are enabled only on the all-rows view, since saving
				// reads the main sheet's bound table.
				SetEnable(ops.CheckedIndex == 0);
				if(this.dgdHenkanData.ActiveSheet.TopLeft.Row >= 0){
					this.dgdHenkanData.ActiveSheet.ActivePosition = this.dgdHenkanData.ActiveSheet.TopLeft;
				}
			} catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			} finally{
				PckaikeiUIUtil.SheetUpdating(this.dgdHenkanData.ActiveSheet, true);
			}
		}
		#endregion
		#region　ラジオボタン表示切替制御
		/// <summary>
		/// ラジオボタンイベント設定
		/// </summary>
		private void SetRadioEvent() {
			// The value handler is attached only here, so radio changes have no effect until the
			// group box's enabled state has changed at least once.
			this.opsShowMode.ValueChanged +=new EventHandler(opsShowMode_ValueChanged);
		}

		/// <summary>
		/// ラジオボタンイベント解除
		/// </summary>
		private void ResetRadioEvent() {
			// Detaching is paired with SetRadioEvent so that setting the value in code does not
			// switch sheets.
			this.opsShowMode.ValueChanged -= new EventHandler(opsShowMode_ValueChanged);
		}
		#endregion
		#region　グループボックス活性・非活性動作プロセス
		/// <summary>
		/// 正常・異常表示切替モードの活性状態が変更されたときの処理
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void gpbShowMode_EnabledChanged(object sender, System.EventArgs e) {
			JalnorexGroupBox gpb = (JalnorexGroupBox)sender;
			try {
				// With the handler detached, selecting all rows on enable or clearing the
				// selection on disable does not switch the active sheet.
				ResetRadioEvent();
				if (gpb.Enabled) {
					this.opsShowMode.CheckedIndex = 0;
				}
				else {
					this.opsShowMode.Value = null;
				}
				SetRadioEvent();
			}
			catch (Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion

		#endregion

		#region　ボタン押下時の動作制御
		#region　参照ボタン押下時
		/// <summary>
		/// 参照ボタン押下時の動作
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void btnReference_Click(object sender, System.EventArgs e) {
			// Cancelling the dialog changes nothing; choosing a file fills the box and starts the
			// conversion at once.
			if(this.ofdFileDialog.ShowDialog() != DialogResult.OK){
				return;
			}
			this.txtImportFile.Text = this.ofdFileDialog.FileName;
			this.Refresh();
			// Refresh repaints first so the chosen path shows before the conversion runs.
			btnHenkan_Click(sender, e);
		}
		#endregion
		#region　変換ボタン押下時
		#region 「変換ボタン押下時の動作」イベント
		/// <summary>
		/// 変換ボタン押下時の動作
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void btnHenkan_Click(object sender, System.EventArgs e) {
			try {
				// A second click while a handler is still running returns here; Application_Idle
				// clears the flag afterwards.
				if (buttonProccesing) { return; }
				buttonProccesing = true;

				// When the file check fails, any open error list and its side sheets are removed
				// so the screen does not show results that no longer match the file box.
				if(!ValidateFilePath()) {
					//　エラーリストを表示している場合は閉じる
					if(this.errorDataHolder.IsOpen){
						this.errorDataHolder.DoClose(this);
						//前回起動時にエラー訂正のためのシートが作成されている場合は削除
						if(this.dgdHenkanData.Sheets.Count > 1) {
							dgdHenkanData.Sheets.RemoveAt(2);
							dgdHenkanData.Sheets.RemoveAt(1);
						}
					}
					return;
				}

				// Save, import and their keys go off before the run and come back only when
				// RunBatch reports a run without errors.
				SetEnable(false);
				if(RunBatch()) {
					SetEnable(true);
				}
			} catch(Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion
		#endregion
		#region　保存ボタン押下時
		#region「保存ボタン押下時の動作」イベント
		/// <summary>
		/// 保存ボタン押下時の動作
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void btnSave_Click(object sender, System.EventArgs e) {
			try {
				if (buttonProccesing) { return; }
				buttonProccesing = true;

				// Save and import share SaveCsvFileImple; the call method chosen here decides
				// where SaveCsvFile writes.
				SaveCsvFileImple(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Save);
		    } catch(Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion
		#endregion

		#region　取込ボタン押下時
		#region「取込ボタン押下時の動作」イベント
		/// <summary>
		/// 取込ボタン押下時の動作
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void btnTorikomi_Click(object sender, System.EventArgs e) {
			try {
				if (buttonProccesing) { return; }
				buttonProccesing = true;

				// Import validates and writes the CSV to the work folder and then replaces this
				// screen with the import screen.
				SaveCsvFileImple(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Torikomi);
			} catch(Exception exc) {
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}
		#endregion
		#region「取込ボタン押下時動作プロセス」関数
		/// <summary>
		/// CSV出力ファイルの作成を行う
		/// </summary>
		/// <param name="method">処理開始座標</param>
		private void SaveCsvFileImple(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod method) {
			try {
				SetEnable(false);
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, false);
				//　バリデーションを行う前に対象行情報を削除した複製DTを作る
				trimCsvDT = ((DataTable)this.shtHenkanData.DataSource).Copy();
				// The validated copy is stored in trimCsvDT without TargetRow, and SaveCsvFile
				// writes that copy, so the output file has no row-number column.
				if(trimCsvDT.Columns.IndexOf(TARGETROW_COLUMN) != -1){
					trimCsvDT.Columns.Remove(TARGETROW_COLUMN);
				}
				PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();
				// Validation runs on the copy, so baseData is not changed by it; the trailing flag
				// is true here and false in the Shift+F8 path.
				InstPckaikeiShiwakeHenkanBatchGW.ValidateSaveData(this.UserContext, trimCsvDT, validator, true);
				//　データ再表示前に1件もエラーが存在しなかったのか判定し、登録可能時の前処理
				/* ↓データ再表示行為↓ */
				this.shtHenkanData.DataSource = null;
				// The main sheet is unbound and emptied before baseData is bound again, so any
				// colouring from the previous run is cleared.
				System.GC.Collect();
				
				shtHenkanData.MaxRows = 0;
				//対象カラム情報を再度カラム再度追加する
				if(baseData.Columns.IndexOf(TARGETROW_COLUMN) == -1){
					// TargetRow is restored and renumbered only if missing; when it is present the
					// existing numbers are kept.
					baseData.Columns.Add(TARGETROW_COLUMN, typeof(int));
					//対象カラム設定
					for(int i = 0; i < baseData.Rows.Count; i++){
						baseData.Rows[i][TARGETROW_COLUMN] = i;
					}
				}
				//行を再設定
				this.shtHenkanData.DataBindingMode = DataBindingMode.Synchronous;
				this.shtHenkanData.DataSource = baseData;
				this.shtHenkanData.DataBindingMode = DataBindingMode.Bound;
				//対象行情報は非表示にする
				this.shtHenkanData.Columns[this.shtHenkanData.MaxColumns - 1].Hidden = true;
				//　再度エラーリストを表示する
				if(validator.IsErrorExist) {
					//　エラーが1件以上存在した場合は画面にエラーで色付けを行う
					this.SetErrorColor(this.shtHenkanData, validator.ErrorList);
					//　異常データ・正常データ行の追加
					this.AddOptionalSheets(validator);
					//　小計・合計後に初期化するとデータソース変更時に影響がでるため、処理後にセルの初期化処理を実行
					this.shtHenkanData.Controller.InitCell();
					this.gpbShowMode.Enabled = false;
					//　エラーリストを表示する
					this.ShowErrorList(validator, method);
					// With errors the rows are coloured, side sheets rebuilt and the error list
					// opened with this call method; returning here leaves the controls disabled by
					// SetEnable(false) above.
					return;
				}

				//エラーが1件もなかった場合は表示切替を無効にする
				this.shtHenkanData.Controller.InitCell();// ソートボタン押下時にシートの色が反映されないため追加
				this.gpbShowMode.Enabled = false;

				// With no errors, any open error list and its side sheets are removed before the
				// file is written.
				if(this.errorDataHolder.IsOpen) {
					this.errorDataHolder.DoClose(this);
					if(this.dgdHenkanData.Sheets.Count > 1) {
						dgdHenkanData.Sheets.RemoveAt(2);
						dgdHenkanData.Sheets.RemoveAt(1);
					}
				}

				//　CSV出力
				this.SaveCsvFile(method);
				// Reached only after SaveCsvFile has returned; on import that call has already
				// replaced this screen.
				SetEnable(true);
			} finally {
				// Sheet updates resume in the finally whether validation or writing succeeds or
				// throws.
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, true);
			}
		}
		#endregion
		#endregion
		#region　ボタンの押下制御
		#region　コントロールのEnable制御
		/// <summary>
		/// コントロールのEnableを制御する
		/// </summary>
		/// <param name="flg">活性・非活性</param>
		public void SetEnable(bool flg) {
			// Save, import, F8, F9 and Shift+F8 follow the flag together, and disabled keys get an
			// empty label.
			this.btnSave.Enabled = flg;
			this.btnTorikomi.Enabled = flg;

			this.uclBaseFunction.F8Enabled = flg;
			this.uclBaseFunction.F8KeyText = flg ? F8KEY_TEXT : string.Empty;
			this.uclBaseFunction.F9Enabled = flg;
			this.uclBaseFunction.F9KeyText = flg ? F9KEY_TEXT : string.Empty;
			this.uclBaseFunction.SF8Enabled = flg;
			this.uclBaseFunction.SF8KeyText = flg ? SF8KEY_TEXT : string.Empty;	// 行削除

			// The show-mode group follows the flag only while the error list is open, since the
			// side sheets exist only then.
			if(this.errorDataHolder.IsOpen){
				this.gpbShowMode.Enabled = flg;
			}

			// Enabling does not touch F6 while the preview is open; disabling always turns it off.
			if(flg && excelViewer.IsOpen) {
				return;
			}

			this.uclBaseFunction.F6Enabled = flg;
			this.uclBaseFunction.F6KeyText = flg ? F6KEY_TEXT : string.Empty;
		}
		#endregion
		#endregion
		#region　画面間連携
		#region　エラーリスト画面の表示
		/// <summary>
		/// エラーリスト画面を表示する
		/// </summary>
		/// <param name="validator">エラーリスト</param>
		/// <param name="callFrom">バリデーション実行状態</param>
		private void ShowErrorList(PckaikeiShiwakeHenkanValidator validator, PckaikeiShiwakeHenkanBatchDataHolder.CallMethod callFrom) {
			// Any open list is closed first so only one is open; the holder then carries the call
			// origin and the error table to the new list.
			if(this.errorDataHolder.IsOpen) {
				this.errorDataHolder.DoClose(this);
			}

			// The call origin tells the list which action produced the errors.
			this.errorDataHolder.Call = callFrom;
			this.errorDataHolder.ErrorList = validator.ErrorList;
			this.errorDataHolder.IsOpen = FormController.Instance.OpenAppend("frmPckaikeiShiwakeHenkanErrorList", this, this.errorDataHolder);
		}
		#endregion
		#region serviceGWで行う処理

		/// <summary>
		/// Csv書出し処理
		/// </summary>
		/// <param name="method">Csv出力オペレータ</param>
		private void SaveCsvFile(PckaikeiShiwakeHenkanBatchDataHolder.CallMethod method) {
			try{
				string filePath;
				// The written table is trimCsvDT whenever it differs from the bound table, so the
				// output never has the TargetRow column.
				DataTable copyCsvData = (DataTable)this.shtHenkanData.DataSource;
				// 登録時と取込時でCSVを作成する間にメモリに何らかの理由で置き換わってしまうため
				if(copyCsvData != trimCsvDT){
					copyCsvData = trimCsvDT;
				}
				
				switch(method){
					case PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Save:
						// For save, the gateway's export folder is used if it exists, otherwise
						// the desktop, and the file name is prefilled.
						filePath = InstPckaikeiShiwakeHenkanBatchGW.GetExportFolderPath(UserContext);

						if(!Directory.Exists(filePath)){
							filePath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
						}

						// For example folder D:\Out with the formatted name gives
						// D:\Out\123_ABC.csv.
						filePath = filePath + @"\" + shiwakeFileName;
						this.sfdFileDialog.FileName = filePath;

						// Cancelling the dialog writes nothing and brings an open error list back
						// to the front.
						if(this.sfdFileDialog.ShowDialog(this) != DialogResult.OK){
							if(errorDataHolder.IsOpen){
								errorDataHolder.DoActivate(this);
							}
							return;
						}
						filePath = this.sfdFileDialog.FileName;
						break;
					case PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Torikomi:
						// Import writes to a fixed work folder under the roaming application data
						// folder without asking, so each import overwrites the previous file of
						// the same name.
						filePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\JalnorexSoftware\ePAP\Temp\Work\" + shiwakeFileName;
						break;
					// Any other call method returns without writing a file.
					default:
						return;
				}
				
				// The search skips the last column; when no column is named 金額, the index stays 0
				// and the first column is processed instead.
				int indexPosition = 0;

				for(int i = 0; i < copyCsvData.Columns.Count - 1; i++){
					if(copyCsvData.Columns[i].ColumnName.NStr().Equals("金額")){
						indexPosition = i;
						break;
					}
				}

				// Thousands separators are removed in that column only, so 1,234,000 is written as
				// 1234000; this changes the table being written itself.
				foreach(DataRow row in copyCsvData.Rows) {
					row[indexPosition] = row[indexPosition].ToString().Replace(",","");
				}

				// The gateway writes the prepared table to the chosen path, and any open error
				// list is closed afterwards.
				InstPckaikeiShiwakeHenkanBatchGW.SaveShiwakeCSV(UserContext, copyCsvData, filePath);

				if(this.errorDataHolder.IsOpen) {
					this.errorDataHolder.DoClose(this);
				}

				//仕訳データ取込ボタン押下の場合は、そのまま仕訳登込画面に進む
				if(method == PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.Torikomi){
					// For import the written path is passed in the holder, and the import screen
					// replaces this one.
					var torikomiHolder = new Jalnorex.Ixvorio.Zai.Sp.UI.ZaiSpShiwakeDataImportHolder();
					torikomiHolder.IsShiwakeDataConvertMode = true;
					torikomiHolder.ShiwakeDataConvertFilePath = filePath;
					FormController.Instance.OpenReplace("frmZaiSpShiwakeDataImport", this, torikomiHolder);
				} else {
					
					// For save, completion is reported and the controls come back on.
					PckaikeiUIUtil.ShowMessage("I002", MessageState.Information);
					SetEnable(true);
				}
			} catch(Exception exc) {
				// Any failure is wrapped in a message about journal output and shown; the controls
				// keep their current state.
				PckaikeiUIUtil.ShowErrorMessage(new Exception("仕訳データ出力処理でエラーが発生しました。", exc));
			}
		}

		/// <summary>
		/// Csvに基づき勘定科目マスタファイル書出し処理
		/// </summary>
		/// <param name="csvFilePath"></param>
		private void SaveKanjoKamoku(string csvFilePath){
			// ChangeExtension replaces only the last extension, so C:\Out\123_ABC.csv becomes
			// C:\Out\123_ABC.kjm; henkanDef must have been set by OnLoad.
			string kanjoKamokuFilePath = Path.ChangeExtension(csvFilePath, KanjoKamokuFileExtension);
			InstPckaikeiShiwakeHenkanBatchGW.SaveKanjoKamoku(UserContext, henkanDef.DataSource, kanjoKamokuFilePath);
		}

		#endregion
		#endregion
		#endregion
		#endregion
		#region"freee連携処理"
		/// <summary>
		/// freeeボタン押下処理
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void btnReadFreeeData_Click(object sender, System.EventArgs e){
			try{
				// The button and F2 are disabled for the whole flow; every early return and error
				// path below turns both back on.
				this.btnReadFreeeData.Enabled = false;
				this.uclBaseFunction.F2Enabled = false;

				//月数計算ロジック
				ZaiFwTsukisuCalcLogic logic = new ZaiFwTsukisuCalcLogic();

				//ネットワークの有効チェック
				if (!System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()) {
					// No network connection shows E033 before anything is contacted.
					PckaikeiUIUtil.ShowMessage("E033", MessageState.Error);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				//freee取込対象月の有効チェック処理
				if(String.IsNullOrEmpty(this.cboTorikomiMonthFrom.Value) || String.IsNullOrEmpty(this.cboTorikomiMonthTo.Value)){
					// Both months are required; focus goes to the From box if it is empty,
					// otherwise to the To box.
					PckaikeiUIUtil.ShowMessage("E031", MessageState.Error, "取込月");
					if(String.IsNullOrEmpty(this.cboTorikomiMonthFrom.Value)) {
						this.cboTorikomiMonthFrom.Focus();
					} else {
						this.cboTorikomiMonthTo.Focus();
					}
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				//freee取込日付の有効チェック処理
				this.torikomiDateFrom = logic.GetTsukiFromDate(UserContext, 1, int.Parse(this.cboTorikomiMonthFrom.Value));
				// The month numbers are turned into dates by the month-count logic, and a To date
				// earlier than the From date is rejected with E032.
				this.torikomiDateTo = logic.GetTsukiToDate(UserContext, 1, int.Parse(this.cboTorikomiMonthTo.Value));
				if(torikomiDateTo < torikomiDateFrom){
					PckaikeiUIUtil.ShowMessage("E032", MessageState.Error, "取込月");
					this.cboTorikomiMonthFrom.Focus();
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}

				// The gateway and login settings are fetched for the current user; a missing mail
				// address or password stops with E028 before any API call.
				if(freeeGW == null) {
					freeeGW = new FwkFreeeLogicGW();
				}
				this.freeeLoginData = freeeGW.GetLoginSetting(UserContext, UserContext.User.UserID);
				if(String.IsNullOrEmpty(this.freeeLoginData.FreeeMailAddress) || String.IsNullOrEmpty(this.freeeLoginData.FreeePassword)) {
					PckaikeiUIUtil.ShowMessage("E028", MessageState.Error);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}

				if(this.api == null) {
					// The API object is created once and reused; the fixed redirect value is the
					// OAuth 2.0 out-of-band form, under which the authorization code is shown on a
					// page that wb_DocumentCompleted reads.
					this.api = new PckaikeiFreeeApi(this.freeeLoginData.FreeeAppID, this.freeeLoginData.FreeeSecret, "urn:ietf:wg:oauth:2.0:oob");
				}
				// The refresh token is reloaded from the stored settings on every click, so a
				// token cleared by an earlier failure forces authorization again.
				this.api.RefreshToken = this.freeeLoginData.FreeeRefreshToken;

				// The progress dialog is created only if none is showing; ProgressDialogClose sets
				// it back to null.
				if(this.prgFrm == null) {
					this.prgFrm = new Jalnorex.Ixvorio.Framework.UI.JalnorexProgressDialog();
					this.prgFrm.Title = "freee連携";
					this.prgFrm.TextVisible = true;
					this.prgFrm.UseWaitMessage = true;
					this.prgFrm.Message = "freeeにアクセスしています。";
					this.prgFrm.Show();
				}

				// With no stored refresh token the authorization page is loaded into a hidden
				// browser, and wb_DocumentCompleted continues the flow later, leaving the button
				// disabled until that flow ends; with a token the data is fetched straight away.
				if(String.IsNullOrEmpty(this.freeeLoginData.FreeeRefreshToken)) {

					//認証コード取得ページのURLを取得する
					string path = this.api.GetOAuth2CodeUrl();
					//アクセストークンを取得していない場合、freee認証コード取得ページを開く
					#region freee認証コード取得ページ作成
					//freee認証フォーム作成
					if(this.frmFreee == null) {
						// The window is owned by this form and starts hidden; it is shown only
						// when a page needs the user.
						this.frmFreee = new Form();
						this.frmFreee.FormClosing += new FormClosingEventHandler(frmfreee_FormClosing);
						this.frmFreee.Owner = this;
						this.frmFreee.Visible = false;
						this.frmFreee.Width = 1000;
						this.frmFreee.Height = 600;
						this.frmFreee.Text = "freee";
					}
					//WebBrowserオブジェクト作成
					if(this.wbFreee == null) {
						// Script errors are suppressed and new windows are cancelled, so pop-ups
						// from the login page cannot leave the embedded browser.
						this.wbFreee = new WebBrowser();
						this.wbFreee.ScriptErrorsSuppressed = true;
						this.wbFreee.NewWindow += new System.ComponentModel.CancelEventHandler(this.wb_NewWindow);
						this.wbFreee.Navigating += new WebBrowserNavigatingEventHandler(wb_Navigating);
						this.wbFreee.DocumentCompleted += new WebBrowserDocumentCompletedEventHandler(wb_DocumentCompleted);
						this.wbFreee.Dock = DockStyle.Fill;
						this.wbFreee.Name = "WbFreee";
						this.frmFreee.Controls.Add(wbFreee);
					}
					//URLを表示
					this.wbFreee.Navigate(path);
					#endregion
				} else {
					GetFreeeData();
				}
			} catch(Exception ex) {
				// Any failure clears the stored refresh token, so the next attempt starts again
				// from authorization.
				ProgressDialogClose();
				PckaikeiUIUtil.ShowErrorMessage(ex);
				this.SetRefreshToken(string.Empty);
				this.btnReadFreeeData.Enabled = true;
				this.uclBaseFunction.F2Enabled = true;
			}
		}

		/// <summary>
		/// freee認証コード取得Webページが閉じられる際の処理
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void frmfreee_FormClosing(object sender, System.ComponentModel.CancelEventArgs e){
			//使用した場合はオブジェクトを破棄
			if(this.wbFreee!=null) {
				// Both objects are disposed and set to null, so the next freee click builds them
				// again, and the button and F2 come back on.
				this.wbFreee.Dispose();
				this.wbFreee = null;
			}
			this.frmFreee.Dispose();
			this.frmFreee = null;
				this.btnReadFreeeData.Enabled = true;
				this.uclBaseFunction.F2Enabled = true;
		}

		/// <summary>
		/// freeeログイン画面でリンクを押下すると新規ウィンドウで別ページに飛ぶため、キャンセル
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void wb_NewWindow(object sender, System.ComponentModel.CancelEventArgs e) {
			// Cancelling keeps links that would open a new window inside nothing; the page stays
			// in the embedded browser.
			e.Cancel = true;
		}

		/// <summary>
		/// ロード前の動作
		/// </summary>
		private void wb_Navigating(object sender, WebBrowserNavigatingEventArgs e){
		}

		/// <summary>
		/// ロード後自動的にログイン処理を行う
		/// </summary>
		/// <param name="sender">処理オーナー</param>
		/// <param name="e">イベントパラメータ</param>
		private void wb_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e){
			try{
				WebBrowser wb = (WebBrowser)sender;
				string token = "";

				// Comparing the event URL with the browser's URL keeps only the completion of the
				// top-level page, since this event also fires for each frame.
				if(e.Url == wb.Url){	
					if(this.prgFrm == null) {
						this.prgFrm = new Jalnorex.Ixvorio.Framework.UI.JalnorexProgressDialog();
						this.prgFrm.Title = "freee連携";
						this.prgFrm.TextVisible = true;
						this.prgFrm.UseWaitMessage = true;
						this.prgFrm.Message = "freeeにアクセスしています。";
						this.prgFrm.Show();
					}
					// On the login page the first visit fills the mail address and password from
					// the stored settings and presses commit; returning to the login page with the
					// flag already set means the sign-in did not pass, which shows E029 and clears
					// the token.
					if(e.Url.AbsoluteUri.Equals(PckaikeiFreeeApi.Url("https://accounts.secure.freee.co.jp/login"))){
						this.prgFrm.Message = "freeeにログインしています。";
						//ログイン有効なアカウントの場合、すぐに認証コードが渡されて、下記の処理に飛ばされてinviewがクリック出来ないためクリックされたフラグを確認する
						if(!this.isFreeeLoginClick){
							HtmlDocument doc = wb.Document;
							HtmlElementCollection it = doc.GetElementsByTagName("input");
							HtmlElement username = it["email"];
							username.SetAttribute("value", this.freeeLoginData.FreeeMailAddress);
							HtmlElement password = it["password"];
							password.SetAttribute("value", this.freeeLoginData.FreeePassword);
							it.GetElementsByName("commit")[0].InvokeMember("click");
							this.isFreeeLoginClick = true;// このイベントが２度動くため、１度はログインページが表示されてログインするため
						} else{
							ProgressDialogClose();
							PckaikeiUIUtil.ShowMessage("E029", MessageState.Error);
							this.isFreeeLoginClick = false;
							SetRefreshToken(string.Empty);
							this.btnReadFreeeData.Enabled = true;
							this.uclBaseFunction.F2Enabled = true;
							return;
						}
					}else if(e.Url.AbsoluteUri.Contains(PckaikeiFreeeApi.Url("https://accounts.secure.freee.co.jp/public_api/authorize/"))){
						//アクセストークンと更新トークンを取得する
						this.frmFreee.Visible = false;
						// On the authorize page the code is read from the clipboard-target
						// element, exchanged for tokens by GetRefreshToken, and the data is then
						// fetched; an empty code shows E013.
						this.prgFrm.Message = "freeeから認証コードを取得しています。";
						this.isFreeeLoginClick = false;
						token = wb.Document.GetElementById("clipboard-target").GetAttribute("value");
						if(!String.IsNullOrEmpty(token)){
							this.api.GetRefreshToken(token);
							GetFreeeData();
						} else {
							ProgressDialogClose();
							PckaikeiUIUtil.ShowMessage("E013", MessageState.Error, "認証コード", "取得");
							SetRefreshToken(string.Empty);
							this.btnReadFreeeData.Enabled = true;
							this.uclBaseFunction.F2Enabled = true;
							return;
						}
					}else{
						// Any other page needs the user, so the progress dialog is closed and the
						// browser window is shown.
						ProgressDialogClose();
						//ログインが必要な場合自動的にログインします、WebBrowserが不可視の状態なので表示させる
						this.frmFreee.Visible = true;
					}
				}
			}catch(Exception ex){
				ProgressDialogClose();
				PckaikeiUIUtil.ShowErrorMessage(ex);
				this.SetRefreshToken(string.Empty);
				this.btnReadFreeeData.Enabled = true;
				this.uclBaseFunction.F2Enabled = true;
			}
		}

		/// <summary>
		/// freeeからデータを取得する処理
		/// </summary>
		private void GetFreeeData() {
			#region ユーザ情報・事業所情報の取得
			try {
				this.prgFrm.Message = "freeeからユーザー情報を取得しています。";
				//ユーザー情報取得
				PckaikeiFreeeApiData.User user = this.api.GetUser();
				// A failed or empty user reply stops with E030; the signed-in mail address must
				// also equal the stored one, otherwise E034.
				if(user == null || !user.status || user.user == null) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeのユーザ情報取得", "仕訳データCSV", "参照");
					SetRefreshToken(string.Empty);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				if(!user.user.email.Equals(this.freeeLoginData.FreeeMailAddress)) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E034", MessageState.Error);
					SetRefreshToken(string.Empty);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				//事業所情報取得
				prgFrm.Message = "freeeから事業所情報を取得しています。";
				// A failed reply or an empty company list stops with E030 and clears the token.
				PckaikeiFreeeApiData.Companies company = this.api.GetCompanies();
				int companyId = 0;
				if(company == null || !company.status || company.companies == null || company.companies.Count <= 0) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの事業所情報取得", "仕訳データCSV", "参照");
					SetRefreshToken(string.Empty);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				//事業所IDの設定
				if(company.companies.Count > 1) {
					//事業所選択処理
					//事業所情報リスト作成
					DataTable jigyoshoList = new DataTable();
					// With several companies the user picks one from an id and display_name table;
					// cancelling keeps the current refresh token and ends the flow.
					jigyoshoList.Columns.Add("id", typeof(int));
					jigyoshoList.Columns.Add("display_name", typeof(string));
					foreach(PckaikeiFreeeApiData.Companies.company com in company.companies) {
						DataRow row = jigyoshoList.NewRow();
						row["id"] = com.id;
						row["display_name"] = com.display_name;
						jigyoshoList.Rows.Add(row);
					}
					//事業所選択画面へ受け渡し
					PckaikeiFreeeJigyoshoDataHolder jigyoshoHolder = new PckaikeiFreeeJigyoshoDataHolder();
					jigyoshoHolder.JigyoshoList = jigyoshoList;
					// The progress dialog is closed before the modal selection dialog and a new
					// one is created after it.
					this.ProgressDialogClose();
					using(frmPckaikeiFreeeJigyoshoList frm = new frmPckaikeiFreeeJigyoshoList()) {
						if(FormController.Instance.ShowDialog(frm, this, jigyoshoHolder) != DialogResult.OK){
							this.ProgressDialogClose();
							SetRefreshToken(this.api.RefreshToken);
							this.btnReadFreeeData.Enabled = true;
							this.uclBaseFunction.F2Enabled = true;
							return;
						}
						companyId = frm.CompanyId;
					}
					this.prgFrm = new Jalnorex.Ixvorio.Framework.UI.JalnorexProgressDialog();
					this.prgFrm.Title = "freee連携";
					this.prgFrm.TextVisible = true;
					this.prgFrm.UseWaitMessage = true;
					this.prgFrm.Message = "freeeから仕訳データを取得しています。";
					this.prgFrm.Show();
				} else {
					// A single company is used directly without asking.
					companyId = company.companies[0].id;
				}
				#endregion
				#region 仕訳データの取得
				// The export is requested for the chosen company over the From and To dates in
				// yyyy-MM-dd form; a failed reply or a journal id of 0 stops with E030.
				prgFrm.Message = "freeeから仕訳データを取得しています。";
				//仕訳データ取得要求
				PckaikeiFreeeApiData.RequestCsv requestCsv = this.api.RequestCsv(companyId, "csv"
					, this.torikomiDateFrom.ToString("yyyy-MM-dd"), this.torikomiDateTo.ToString("yyyy-MM-dd"));
				if(requestCsv == null || !requestCsv.status || requestCsv.journals == null || requestCsv.journals.id == 0) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの仕訳データ要求", "仕訳データCSV", "参照");
					SetRefreshToken(string.Empty);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				//仕訳データ取得状況確認
				bool flag = false;
				// The deadline is ten minutes from the request, so at five seconds a poll there
				// are at most about 120 waits before E030.
				DateTime pollLimit = DateTime.Now.AddMinutes(10);
				// The status is polled every 5 seconds until it reads "uploaded". The UI thread
				// blocks during the wait, and polling stops once the time limit has passed.
				do {
					// A failed reply or missing status at any poll ends the wait with E030 and
					// clears the token.
					PckaikeiFreeeApiData.CsvStatus csvStatus = this.api.ConfirmCsvStatus(requestCsv.journals.id, companyId);
					if(csvStatus == null || !csvStatus.status
						|| csvStatus.journals == null || String.IsNullOrEmpty(csvStatus.journals.status)) {
						ProgressDialogClose();
						PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeのステータス確認", "仕訳データCSV", "参照");
						SetRefreshToken(string.Empty);
						this.btnReadFreeeData.Enabled = true;
						this.uclBaseFunction.F2Enabled = true;
						return;
					}

					if(csvStatus.journals.status.Equals("uploaded")) {
						flag = true;
					} else if(DateTime.Now > pollLimit) {
						// Running out of time keeps the current refresh token, unlike the failures
						// above that clear it.
						ProgressDialogClose();
						PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeのステータス確認", "仕訳データCSV", "参照");
						SetRefreshToken(this.api.RefreshToken);
						this.btnReadFreeeData.Enabled = true;
						this.uclBaseFunction.F2Enabled = true;
						return;
					} else {
						//アップロード完了までループする
						Thread.Sleep(5000);
					}
				} while(!flag);
				//仕訳データ取得
				PckaikeiFreeeApiData.DownloadCsv dlCsv = this.api.DownloadCsv(requestCsv.journals.id, companyId);
				//仕訳データ取込要求
				this.isReadFreeeData = true;
				// isReadFreeeData is set before this check and reset in the finally, so it is true
				// only while btnHenkan_Click runs below; that is how ValidateFilePath and RunBatch
				// know to use freeeShiwakeData.
				if(dlCsv == null || !dlCsv.status) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの仕訳データ取得", "仕訳データCSV", "参照");
					SetRefreshToken(string.Empty);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				// An empty CSV means nothing in the chosen period; E010 is shown and the token is
				// kept.
				if(String.IsNullOrEmpty(dlCsv.csv_data)) {
					ProgressDialogClose();
					PckaikeiUIUtil.ShowMessage("E010", MessageState.Error, "指定された期間内のfreeeの仕訳データ");
					SetRefreshToken(this.api.RefreshToken);
					this.btnReadFreeeData.Enabled = true;
					this.uclBaseFunction.F2Enabled = true;
					return;
				}
				#endregion
				this.freeeShiwakeData = null;
				this.freeeShiwakeData = dlCsv.csv_data;
				// The possibly renewed refresh token is stored before the conversion starts.
				SetRefreshToken(this.api.RefreshToken);
				ProgressDialogClose();
				// The conversion runs through the convert button handler, so it goes through the
				// same buttonProccesing guard and file check as a click.
				btnHenkan_Click(this.btnHenkan, new EventArgs());

				this.btnReadFreeeData.Enabled = true;
				this.uclBaseFunction.F2Enabled = true;
			} catch(Exception ex) {
				throw ex;
			} finally {
				// The flag is reset on every exit, including errors and early returns.
				this.isReadFreeeData = false;
			}
		}

		/// <summary>
		/// freee仕訳データを作業フォルダのCSVファイルに書き出す
		/// </summary>
		/// <returns>作成したCSVファイルのパス</returns>
		private string CreateFreeeCsvFile() {
			string workFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\JalnorexSoftware\ePAP\Temp\Work\";
			// For a path ending in a backslash, DirectoryName is the folder itself, so
			// CreateDirectory builds the whole Temp\Work chain when it is missing.
			FileInfo info = new FileInfo(workFolder);
			if(!Directory.Exists(info.DirectoryName)){
				Directory.CreateDirectory(info.DirectoryName);
			}
			string csvPath = workFolder + "freeeShiwakeData.csv";
			// The file has a fixed name and is deleted first, so each freee run replaces the
			// previous file.
			if(File.Exists(csvPath)){
				File.Delete(csvPath);
			}
			// The text is written in Shift_JIS, which the CSV loader then reads from this path.
			using(StreamWriter writer = new StreamWriter(csvPath, false, Encoding.GetEncoding("Shift_JIS"))){
				writer.Write(freeeShiwakeData);
			}
			return csvPath;
		}

		#region その他メソッド
		/// <summary>
		/// リフレッシュトークン格納処理
		/// </summary>
		/// <param name="refreshToken">リフレッシュトークン</param>
		private void SetRefreshToken(string refreshToken) {
			// The token is stored in the cached settings and saved through the gateway; an empty
			// value makes the next click go through browser authorization again.
			this.freeeLoginData.FreeeRefreshToken = refreshToken;
			this.freeeGW.SetLoginSetting(this.UserContext, this.UserContext.User.UserID, this.freeeLoginData);
		}
		#endregion
		#endregion
		/// <summary>
		/// 処理中メッセージ表示フォーム制御メソッド
		/// </summary>
		public void ProgressDialogClose(){
			// Safe to call when no dialog is showing; the field is set to null so a later click
			// creates a new dialog.
			if(this.prgFrm != null){
				this.prgFrm.Close();
				this.prgFrm.Dispose();
				this.prgFrm = null;
			}
		}

		/// <summary>
		/// アイドル時の動作
		/// </summary>
		private void Application_Idle(object sender, EventArgs e){
			// Cleared after each handler finishes, this reopens the buttons guarded by
			// buttonProccesing.
			buttonProccesing = false;
		}

		/// <summary>
		/// Applies the shared row height rule whenever a column is set up from the bound data.
		/// </summary>
		private void shtHenkanData_DataConfigColumn(object sender, GrapeCity.Win.ElTabelle.DataConfigColumnEventArgs e) {
			PckaikeiUIUtil.SetSheetRowHeight(sender, e);
		}
		
		private void Sheet_EnteringCell(object sender, GrapeCity.Win.ElTabelle.EnteringCellEventArgs e){
			JalnorexSheetEx sheet = (JalnorexSheetEx)sender;
			try{
				// The focused cell keeps the cell's own text colour, so red error text and blue
				// edited text stay visible while selected.
				if(sheet[e.NewPosition.Column, e.NewPosition.Row].ForeColor != SystemColors.WindowText) {
					sheet.FocusForeColor = sheet[e.NewPosition.Column, e.NewPosition.Row].ForeColor;
				}
			} catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}

		private void Sheet_LeaveCell(object sender, GrapeCity.Win.ElTabelle.LeaveCellEventArgs e) {
			JalnorexSheetEx sheet = (JalnorexSheetEx) sender;
			try{
				// Leaving the cell returns the focus colour to the normal window text colour.
				if(sheet.FocusForeColor != SystemColors.WindowText) {
					sheet.FocusForeColor = SystemColors.WindowText;
				}
			} catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}
		}

		/// <summary>
		/// Shift+F8キー押下時の動作プロセス
		/// </summary>
		private void uclBaseFunction_SF8KeyDown() {
			try{
				// With no rows there is nothing to delete, so no confirmation is shown.
				if(this.shtHenkanData.MaxRows == 0){
					return;
				}

				// 行削除確認メッセージ
				if(PckaikeiUIUtil.ShowMessage("C002", MessageState.Confirm, "仕訳データ") != System.Windows.Forms.DialogResult.Yes) {
					return;
				}
				
				// 対象行情報格納リスト
				ArrayList targetRows = new ArrayList();
				// TargetRow values from every selected block are gathered without duplicates, so
				// blocks over rows 2–4 and 3–5 give four rows, each deleted once.
				foreach(Range range in shtHenkanData.GetBlocks(BlocksType.Selection)){
					// 選択ブロックの各行
					for(int i = range.TopRow; i <= range.BottomRow; i++){
						// 対象行番号取得
						string targetRow = (string) shtHenkanData[shtHenkanData.MaxColumns-1,i].Value;
						if(targetRows.IndexOf(targetRow) == -1){
							targetRows.Add(targetRow);
						}
					}
				}

				//変更前の正常・異常・全表示時の保持位置を退避
				Position activePosition = shtHenkanData.ActivePosition;
				// The active cell and visible range are saved before deletion so the view can be
				// restored afterwards.
				Position topLeft = shtHenkanData.TopLeft;
				Position bottomRight = shtHenkanData.BottomRight;

				int minRow = Int32.MaxValue;
				// Rows are deleted by their TargetRow value rather than by index, because each
				// deletion shifts the positions of the rows after it.
				foreach(string t in targetRows){
					PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, false);
					int rowIndex = DeleteTargetRow(shtHenkanData, t);
					//　最小行取得
					if(rowIndex != -1 && rowIndex < minRow){
						minRow = rowIndex;
					}
					// 正常表示・異常表示行削除
					if(dgdHenkanData.Sheets.Count > 1){
						// The same row is removed from the normal and error sheets while they
						// exist.
						DeleteTargetRow(shtRegular, t);
						DeleteTargetRow(shtIrregular, t);
					}
				}
				//　分割カーソルを見やすくするため、先頭の削除行にアクティブポジションを移動しておく
				if(minRow != Int32.MaxValue){
					// The active cell moves to the first deleted position, keeping its column.
					activePosition = new Position(activePosition.Column, minRow);
				}

				DataTable dt = (DataTable) shtHenkanData.DataSource;
				// TargetRow is removed from baseData before validation and then added back
				// numbered 0 to n-1, so deleting row 1 of rows 0, 1, 2 leaves rows numbered 0 and
				// 1.
				if(dt.Columns.IndexOf(TARGETROW_COLUMN) != -1){
					dt.Columns.Remove(TARGETROW_COLUMN);
				}
				PckaikeiShiwakeHenkanValidator validator = new PckaikeiShiwakeHenkanValidator();
				// Validation runs on the table itself here, with the trailing flag false, unlike
				// the save path.
				InstPckaikeiShiwakeHenkanBatchGW.ValidateSaveData(this.UserContext, dt, validator, false);

				// The sheet is unbound and emptied before baseData is bound again with the
				// restored TargetRow column.
				shtHenkanData.DataSource = null;
				System.GC.Collect();
				
				shtHenkanData.MaxRows = 0;
				//対象カラム情報を再度カラム再度追加する
				if(baseData.Columns.IndexOf(TARGETROW_COLUMN) == -1){
					baseData.Columns.Add(TARGETROW_COLUMN, typeof(int));
					//対象カラム設定
					for(int i = 0; i < baseData.Rows.Count; i++){
						baseData.Rows[i][TARGETROW_COLUMN] = i;
					}
				}
				//行を再設定
				this.shtHenkanData.DataBindingMode = DataBindingMode.Synchronous;
				this.shtHenkanData.DataSource = baseData;
				this.shtHenkanData.DataBindingMode = DataBindingMode.Bound;
				//対象行情報は非表示にする
				this.shtHenkanData.Columns[this.shtHenkanData.MaxColumns-1].Hidden = true;
				
				// When every row has been deleted, the side sheets are removed and all output
				// controls go off.
				if(this.shtHenkanData.MaxRows == 0) {
					//　シートを全表示に戻す
					this.gpbShowMode.Enabled = false;
					//前回起動時にエラー訂正のためのシートが作成されている場合は削除
					if(this.dgdHenkanData.Sheets.Count > 1){
						dgdHenkanData.Sheets.RemoveAt(2);
						dgdHenkanData.Sheets.RemoveAt(1);
					}
					SetEnable(false);
					return;
				}

				// With errors remaining, the rows are coloured, side sheets rebuilt, the error
				// list reopened and the output controls left off; with none, the side sheets are
				// removed and the controls turned on.
				if(validator.IsErrorExist) {
					//　エラーが1件以上存在した場合は画面にエラーで色付けを行う
					this.SetErrorColor(this.shtHenkanData, validator.ErrorList);
					//　異常データ・正常データ行の追加
					this.AddOptionalSheets(validator);
					//　小計・合計後に初期化するとデータソース変更時に影響がでるため、処理後にセルの初期化処理を実行
					this.shtHenkanData.Controller.InitCell();
					this.gpbShowMode.Enabled = false;
					//　エラーリストを表示する
					this.ShowErrorList(validator, PckaikeiShiwakeHenkanBatchDataHolder.CallMethod.RunButch);
					// ファンクションキーは全除去とみなす
					SetEnable(false);
				} else {
					//エラーが1件もなかった場合は表示切替を無効にする
					this.shtHenkanData.Controller.InitCell();// ソートボタン押下時にシートの色が反映されないため追加
					this.gpbShowMode.Enabled = false;

					if(this.dgdHenkanData.Sheets.Count > 1){
						dgdHenkanData.Sheets.RemoveAt(2);
						dgdHenkanData.Sheets.RemoveAt(1);
					}

					SetEnable(true);
				}
				
				// 表示範囲調整
				{
					// 行数チェック
					if(this.shtHenkanData.MaxRows -1 < activePosition.Row){
						// An active row past the new last row is moved to the last row.
						activePosition = new Position(activePosition.Column, this.shtHenkanData.MaxRows - 1);
					}

					// 現在表示範囲行数
					int wkCount = bottomRight.Row - topLeft.Row + 1;

					// 表示範囲現有行数
					if(this.shtHenkanData.MaxRows < wkCount){
						// wkCount is the number of rows that were visible; if fewer rows remain
						// than that, the view starts at row 0.
						topLeft = new Position(topLeft.Column, 0);
					}else{
						// 対象行が表示範囲上部の場合
						if(activePosition.Row < topLeft.Row){
							// With a visible range of rows 10–29, 20 rows, 25 rows left and the
							// active row 5 above it, 24 < 25 so the top becomes 25 − 20 = 5;
							// otherwise the top becomes the active row.
							if(this.shtHenkanData.MaxRows -1 < activePosition.Row + wkCount){
								topLeft = new Position(topLeft.Column, this.shtHenkanData.MaxRows - wkCount);
							}else{
								topLeft = new Position(topLeft.Column, activePosition.Row);
							}
						}else if(bottomRight.Row < activePosition.Row){
							// 対象行が表示範囲下部の場合
							if(activePosition.Row + 1 - wkCount < 0){
								// With the active row 40 below a view of rows 10–29, the top
								// becomes 40 + 1 − 20 = 21, putting row 40 at the bottom; a
								// negative result is raised to 0.
								topLeft = new Position(topLeft.Column, 0);
							}else{
								topLeft = new Position(topLeft.Column, activePosition.Row + 1 - wkCount);
							}
						}
					}

					// The active cell is set before the top-left so the view keeps the top-left
					// chosen here.
					shtHenkanData.ActivePosition = activePosition;
					shtHenkanData.TopLeft = topLeft;
				}
			}catch(Exception exc){
				PckaikeiUIUtil.ShowErrorMessage(exc);
			}finally{
				PckaikeiUIUtil.SheetUpdating(this.shtHenkanData, true);
			}
		}

		/// <summary>
		/// 指定された対象行を持つ行を削除とする
		/// </summary>
		/// <param name="sheet">処理シート</param>
		/// <param name="targetRow">検索対象行番号</param>
		/// <returns>削除した行位置</returns>
		private int DeleteTargetRow(JalnorexSheetEx sheet, string targetRow){
			// Returns the index of the deleted row, or −1 for an empty sheet or no match; only the
			// first row carrying the value is deleted.
			int rowIndex = -1;
			if(sheet.MaxRows == 0){
				return rowIndex;
			}
			//目標行情報カラム位置
			int index = sheet.MaxColumns - 1;
			for(int i = 0; i < sheet.MaxRows; i++){
				// The hidden last column holds TargetRow on the main sheet and on both side sheets
				// alike, so the same string finds the row on each of them.
				if((string)sheet[index,i].Value == targetRow){
					sheet.Controller.DeleteLine(i);
					rowIndex = i;
					break;
				}
			}
			return rowIndex;
		}
	}
}
