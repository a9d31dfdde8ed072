/*
 * Lets the user map the fields of an accounting package's journal voucher (the input sheet) onto
 * the fixed list of e-PAP journal fields (the output sheet), and saves the mapping. It runs in one
 * of two modes, chosen by IsTopMenuCall. In the first, every package is loaded into caches keyed
 * by PackageID and the user picks one from cboPackage. In the second, only the single package
 * registered for the client is loaded. OnLoad takes an exclusion lock and binds both sheets, and
 * ChildFormClosed redraws a row after a child form edits its mapping. cboPackage_TextChanging
 * swaps the current package after confirmation, and the Closing handler asks whether to save,
 * validates, writes through DatabaseAccess and releases the lock. Output row i always stands for
 * dictionary property i+1 and for currentShiwakeList[i], and the colouring, validation and
 * show-mode code all rely on that order.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.Drawing;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using Infragistics.Win;
using GrapeCity.Win.Input;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	/// <summary>
	/// frmPckaikeiShiwakeMapping の概要の説明です。
	/// </summary>
	[ClassVersionAttribute("11.2.0")]
	public partial class frmPckaikeiShiwakeMapping : Zai.Fw.UI.frmZaiFwFormBase
	{
		#region <CommonData>

		#region <CONST>

		/// <summary>
		/// Window title used when IsTopMenuCall is true; FORMTITLE_ZAIMUMENU is used in the "Zai"
		/// mode.
		/// </summary>
		private const string FORMTITLE_TOPMENU = "仕訳情報原本作成";
		private const string FORMTITLE_ZAIMUMENU = "仕訳情報設定";

		#endregion

		#region <Control>

		/// <summary>
		/// Input workbook; its sheet shtInput is bound to packageDef.DataSource, and input row i
		/// stands for import file column i+1.
		/// </summary>
		private GrapeCity.Win.ElTabelle.WorkBook dgdInputItem;
		private Framework.UI.JalnorexSheetEx shtInput;
		/// <summary>
		/// Output workbook; its sheet shtOutput has the six columns built by
		/// CreateOutputDataSource, with column 4 holding the buttons and column 5 the mapping text.
		/// </summary>
		private GrapeCity.Win.ElTabelle.WorkBook dgdOutPutItem;
		private Framework.UI.JalnorexSheetEx shtOutput;
		private Framework.UI.JalnorexGroupBox gpbPackage;
		private Framework.UI.JalnorexGroupBox gpbShiwake;
		private Framework.UI.JalnorexTextEditor txtPackageName;
		private Framework.UI.JalnorexComboEditor cboPackage;
		private Framework.UI.JalnorexGroupBox gpbShowMode;
		private Framework.UI.JalnorexOptionSet opsShowMode;
		private System.ComponentModel.Container components;

		#endregion

		#region <ServiceGateway>

		/// <summary>
		/// Gateways for journal definitions, conversion definitions and package definitions; every
		/// call passes base.UserContext.
		/// </summary>
		private readonly PckaikeiShiwakeQueryLogicGW ShiwakeGW = new PckaikeiShiwakeQueryLogicGW();
		private readonly PckaikeiHenkanQueryLogicGW HenkanGW = new PckaikeiHenkanQueryLogicGW();
		private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();

		#endregion

		#region <Variable>

		/// <summary>
		/// Reading this returns null when the base holder is not a PckaikeiSettingDataHolder,
		/// because of the "as" cast.
		/// </summary>
		public PckaikeiSettingDataHolder DataHolder
		{
			get{return base.DataHolder as PckaikeiSettingDataHolder;}
			set{base.DataHolder = value;}
		}

		private bool IsTopMenuCall
		{
			// Any subsystem other than "Zai" opens the template editor with the package combo;
			// "Zai" edits the one package registered for the client.
			get { return (base.UserContext.SubSystemID != "Zai"); }
		}

		/// <summary>
		/// Caches of per-package journal and conversion definitions keyed by PackageID; they are
		/// filled only in OnLoad's package-combo mode.
		/// </summary>
		private System.Collections.Hashtable henkanList = new System.Collections.Hashtable();
		private System.Collections.Hashtable shiwakeList = new System.Collections.Hashtable();

		/// <summary>
		/// The package being edited; in package-combo mode it stays null until a package is chosen
		/// in the combo.
		/// </summary>
		private PckaikeiPackageDef packageDef;
		/// <summary>
		/// Working lists for the current package; currentShiwakeList is what the colouring,
		/// Validate and DatabaseAccess read.
		/// </summary>
		private PckaikeiHenkanDefCollection currentHenkanList;
		private PckaikeiShiwakeDefCollection currentShiwakeList;

		/// <summary>
		/// Field properties numbered from 1; its count fixes the number of output rows.
		/// </summary>
		private PckaikeiShiwakeDataDictionary shiwakeDictionary;

		/// <summary>
		/// State shared with the preview window, including the IsOpen flag used by F9.
		/// </summary>
		private PckaikeiPackagePreviewDataHolder previewData = new PckaikeiPackagePreviewDataHolder();

		private PckaikeiExclusionController exclusion;

		/// <summary>
		/// Per-package date-format tables keyed by PackageID (package-combo mode only);
		/// currentPackageDateFormat points at one of these tables or, in the "Zai" mode, at the
		/// table returned by GetDateFormat.
		/// </summary>
		private System.Collections.Hashtable dateFormatList = new System.Collections.Hashtable();
		private DataTable currentPackageDateFormat;

		#endregion

		#endregion

		#region <Method>

		#region <Constractor>
		public frmPckaikeiShiwakeMapping()
		{
			InitializeComponent();
		}

		#endregion

		#region <DisposeClass>

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#endregion

		#region <MethodList>

		#region "OnLoad・OnClose・OnChildFormClosed・OnClosed"

		/// <summary>
		/// OnLoad
		/// </summary>
		protected override void OnLoad(System.EventArgs e) 
		{
			try
			{
				// The exclusion lock is taken first; every early exit after this point releases it
				// before closing.
				exclusion = new PckaikeiExclusionController(base.UserContext);
				// When the lock cannot be taken, the form closes without ReleaseExclusion and
				// without attaching the Closing handler.
				if (!exclusion.DoExclusion())
				{
					base.CloseMe();
					return;
				}

				// Built before any BuildShiwake or CreateOutputDataSource call, since both read
				// the dictionary.
				this.shiwakeDictionary = PckaikeiBLUtil.CreateShiwakeDataDictionary(base.UserContext, PckaikeiShiwakeDataProperty.ShiwakeKbn.EPAPShiwake);

				// コンボボックスの初期化
				if(this.IsTopMenuCall) 
				{
					// The "_Cmm" help topic is used only in package-combo mode.
					base.HelpID = this.FormID + "_Cmm";
					this.Text = FORMTITLE_TOPMENU;

					// 不使用のコントロールを破棄する
					this.txtPackageName.Dispose();
					// The client header info is hidden in this mode.
					this.uclBaseHeader.IsDisplayKomonInfo = false;

					// Every package's data is read in one batch here, and the loop below splits it
					// per package through the DataSet overloads of BuildShiwake and BuildHenkan.
					PckaikeiPackageDefCollection pckaikeiPackageDefs = this.PackageGW.BuildPackageDefDataCollection(base.UserContext);
					DataSet henkanDefDs = this.HenkanGW.SelectTemplateHenkanDefAll(base.UserContext);
					DataSet henkanDtlDs = this.HenkanGW.SelectTemplateHenkanDtlAll(base.UserContext);
					
					DataSet defDs = this.ShiwakeGW.SelectTemplateShiwakeColAll(base.UserContext);
					DataSet dtlDs = this.ShiwakeGW.SelectTemplateShiwakeColDtlAll(base.UserContext);

					DataTable dateFormatDs = this.PackageGW.GetDateFormatAll(base.UserContext);

					foreach(PckaikeiPackageDef def in pckaikeiPackageDefs)
					{
						ComboItem ci = new ComboItem();
						ci.Content = def.PackageName;
						ci.Value = def;
						this.cboPackage.Items.Add(ci);

						// Hashtable.Add throws on a repeated PackageID; that exception ends in the
						// catch below, which releases the lock and closes the form.
						this.shiwakeList.Add(def.PackageID,this.BuildShiwake(def.PackageID,defDs,dtlDs));
						this.henkanList.Add(def.PackageID,this.BuildHenkan(def.PackageID,henkanDefDs,henkanDtlDs));

						// Each package gets its own copy of the date-format rows without the
						// PackageID column. Columns 1 to 3 of the source row are copied, so
						// PackageID is expected in column 0 and three value columns after it.
						DataTable table = dateFormatDs.Clone();
						table.Columns.Remove("PackageID");
						// For PackageID 7 the filter is PackageID='7'.
						foreach (DataRow r in dateFormatDs.Select(string.Format("{0}='{1}'", "PackageID", def.PackageID)))
						{
							table.Rows.Add(new object[] {r[1], r[2], r[3]});
						}
						// AcceptChanges makes GetChanges return null until the user edits
						// something, which the unsaved-change checks depend on.
						table.AcceptChanges();
						this.dateFormatList.Add(def.PackageID, table);
					}

					// SheetUpdatingを止める
					PckaikeiUIUtil.SheetUpdating( shtInput,  false );
					// Updating stays off while the output source is bound and cells are
					// initialised, and is switched back on afterwards.
					PckaikeiUIUtil.SheetUpdating( shtOutput,  false );

					// 出力シートのセットアップ
					this.shtOutput.DataSource = CreateOutputDataSource(null);

					// InitCell runs after DataSource is set so the cell setup applies to the bound
					// rows.
					this.shtInput.Controller.InitCell();
					this.shtOutput.Controller.InitCell();

					// SheetUpdatingを動かす
					PckaikeiUIUtil.SheetUpdating( shtInput,  true );
					PckaikeiUIUtil.SheetUpdating( shtOutput,  true );

					// The TextChanging handler is attached only after the combo items are added
					// and the sheets are set up.
					this.SetComboEvent();
				}
				else
				{
					// In this mode packageDef, the current lists and the date format are filled
					// once here and never change while the form is open.
					this.Text = FORMTITLE_ZAIMUMENU;

					// 不使用のコントロールを破棄する
					this.cboPackage.Dispose();

					Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway.PckaikeiKomonsakiPackageSelectLogicGW komonsakiGW = new PckaikeiKomonsakiPackageSelectLogicGW();
					// Asks for the PackageID registered for the current client.
					int packageID = komonsakiGW.SelectKomonsakiPckaikei(base.UserContext);
					// Zero means no package is registered for this client, so the form closes with
					// E001.
					if(packageID == 0) 
					{
						// パッケージが登録されていないときは終了
						this.exclusion.ReleaseExclusion();
						PckaikeiUIUtil.ShowMessage("E001", MessageState.Error);
						base.CloseMe();
						return;
					}

					// The single-argument overloads pass null DataSets, and in this mode they go
					// to the non-template gateway methods.
					this.packageDef = this.PackageGW.BuildPackageDefData(base.UserContext, packageID);
					this.txtPackageName.Text = this.packageDef.PackageName;
					this.currentPackageDateFormat = this.PackageGW.GetDateFormat(base.UserContext, this.packageDef.PackageID);
					this.currentShiwakeList = this.BuildShiwake(packageID);
					this.currentHenkanList = this.BuildHenkan(packageID);

					// SheetUpdatingを止める
					PckaikeiUIUtil.SheetUpdating( this.shtInput, false );
					PckaikeiUIUtil.SheetUpdating( this.shtOutput, false );

					// The output rows get their mapping text from currentShiwakeList, which is why
					// packageDef must be set before this call.
					this.shtInput.DataSource = this.packageDef.DataSource;
					this.shtOutput.DataSource = this.CreateOutputDataSource(currentShiwakeList);

					// InitCell runs before the button and colour setup, which then overwrite cell
					// state.
					this.shtInput.Controller.InitCell();
					this.shtOutput.Controller.InitCell();

					// ボタン列の更新可可を設定
					this.SetButtonColumnEnable();
					// 出力シートの色をセットアップ
					this.SetOutPutSheetColor();
					// The group box starts disabled; index 1 is the "主要項目のみ" item.
					this.gpbShowMode.Enabled = true;
					this.opsShowMode.CheckedIndex = 1;

					// SheetUpdatingを動かす
					PckaikeiUIUtil.SheetUpdating( this.shtInput, true );
					PckaikeiUIUtil.SheetUpdating( this.shtOutput, true );
				}

				// Set after both branches, since each one binds a new data source to the output
				// sheet first.
				this.shtOutput.Columns[4].Font = new Font("MS UI Gothic", 8, FontStyle.Regular, GraphicsUnit.Point, ((Byte)(128)));

				// Attached only on the success path, so an early exit or a failed load closes
				// without these handlers.
				this.Closing += new System.ComponentModel.CancelEventHandler(this.frmPckaikeiShiwakeMapping_Closing);
				this.Closed += new System.EventHandler(this.previewData.OnClose);
				
				// The base OnLoad runs only when everything above has succeeded.
				base.OnLoad(e);
			} 
			catch (System.Exception excp)
			{
				// Releases the lock taken at the start of OnLoad when any later step throws.
				this.exclusion.ReleaseExclusion();
				// E018 is shown and logged with the exception.
				PckaikeiUIUtil.ShowMessageWithWriteLog("E018", excp);
				base.CloseMe();
			}
		}

		/// <summary>
		/// Overload for the "Zai" mode and single-package loads.
		/// </summary>
		private PckaikeiShiwakeDefCollection BuildShiwake(int packageID)
		{
			return this.BuildShiwake(packageID,null,null);
		}

		/// <summary>
		/// Picks the gateway by mode. When the gateway returns no definitions, one default
		/// definition per dictionary property is created. For example, properties typed "1", "2"
		/// and "3" give a text, a number and a date definition for column numbers 1, 2 and 3.
		/// </summary>
		private PckaikeiShiwakeDefCollection BuildShiwake(int packageID,DataSet shiwakeColDs,DataSet shiwakeColDtlDs)
		{
			PckaikeiShiwakeDefCollection defs = null;
			if(this.IsTopMenuCall)
				defs = this.ShiwakeGW.BuildTemplateShiwakeDataCollection(base.UserContext,packageID,shiwakeColDs,shiwakeColDtlDs);
			else
				defs = this.ShiwakeGW.BuildShiwakeDataCollection(base.UserContext,packageID);
			
			// 仕訳伝票データが登録されていない場合
			if(defs.Count == 0)
			{
				// The hashtable is used only for its count; the properties are then fetched by
				// number from 1 upward.
				System.Collections.Hashtable prop = this.shiwakeDictionary.GetAllProperty();
				for (int  i = 0 ;  i < prop.Count ;  i++ )
				{
					PckaikeiShiwakeDataProperty p = this.shiwakeDictionary.GetProperty(i+1);
					PckaikeiShiwakeDefBase d = null;
					switch (p.Type)
					{
						case "1"	: d = new PckaikeiShiwakeDefText(packageID,i+1);	break;
						case "2"	: d = new PckaikeiShiwakeDefNumber(packageID,i+1);	break;
						case "3"	: d = new PckaikeiShiwakeDefDate(packageID,i+1);	break;
						default		: break;
					}
					defs.Add(d);
				}
			}

			// A copy is returned rather than the collection from the gateway.
			return defs.Copy();
		}

		/// <summary>
		/// Overload passing null DataSets.
		/// </summary>
		private PckaikeiHenkanDefCollection BuildHenkan(int packageID)
		{
			return this.BuildHenkan(packageID,null,null);
		}

		/// <summary>
		/// In package-combo mode the DataSets loaded in OnLoad are passed through.
		/// </summary>
		private PckaikeiHenkanDefCollection BuildHenkan(int packageID,DataSet henkanDs,DataSet henkanDtlDs)
		{
			if(this.IsTopMenuCall)
				return this.HenkanGW.BuildTemplateHenkanDataCollectionAllDBLess(base.UserContext,packageID,henkanDs,henkanDtlDs);

			// An empty kind array is passed to the gateway in client mode.
			return this.HenkanGW.BuildHenkanDataCollection(base.UserContext,packageID,new PckaikeiInyoMasterKbn[]{});
		}
		
		/// <summary>
		/// 子画面が閉じた時
		/// </summary>
		/// <param name="ChildFormName">子画面名</param>
		public override void ChildFormClosed(string ChildFormName)
		{
			// The data holder filled by the child form carries the edited row index, the package
			// and the journal definition.
			PckaikeiSettingDataHolder holder = (PckaikeiSettingDataHolder)this.DataHolder;

			try 
			{
				// A null holder or a cancelled child leaves the sheets unchanged, but the finally
				// block still re-enables the form.
				if(holder == null || holder.Cancel)
					return;

				// SheetUpdatingを止める
				PckaikeiUIUtil.SheetUpdating(this.shtOutput, false);
				PckaikeiUIUtil.SheetUpdating(this.shtInput, false);

				// 変換式を更新する
				this.shtOutput[5, holder.RowIndex].Value = this.CreateMappingText(holder.PackageDef, holder.ShiwakeDef);

				// Uses the same three-way colour rule as SetOutPutSheetColor, but for the single
				// row the child form edited.
				if(holder.ShiwakeDef.DtlList.Count == 0)
				{
					this.shtOutput.Controller.SetCellBackColor(new Position(0, holder.RowIndex), PckaikeiUIUtil.UnMappingColor);
				}
				// 削除不可として管理されているか
				else if(this.shiwakeDictionary.GetProperty(holder.ShiwakeDef.EPAPShiwakeColumnNumber).InputType == "1"
						&& holder.ShiwakeDef.EPAPShiwakeColumnNumber != 1
						&& this.shtOutput[5, holder.RowIndex].Text.Length == 0)
				{
					this.shtOutput.Controller.SetCellBackColor(new Position(0, holder.RowIndex), PckaikeiUIUtil.UnMappingColor);
				}
				else
				{
					this.shtOutput.Controller.SetCellBackColor(new Position(0, holder.RowIndex), Color.Empty);
				}

				// Recolours every input row, since an edited mapping can add or remove uses of any
				// import column.
				this.SetInputSheetColor();
				
			}
			catch(System.Exception excp) 
			{
                PckaikeiUIUtil.ShowErrorMessage(excp);
			}
			finally
			{
				// SheetUpdatingを戻す
				PckaikeiUIUtil.SheetUpdating(this.shtOutput, true);
				PckaikeiUIUtil.SheetUpdating(this.shtInput, true);

				// Re-enables the sheets and buttons; the Closing handler refuses to close while
				// F12 is disabled.
				this.SetEnable(true);

				this.Activate();
				this.shtOutput.Select();

				// The base call runs last, after the form is active again.
				base.ChildFormClosed(ChildFormName);
			}
		}

		#endregion

		#region Windows フォーム デザイナで生成されたコード
        /// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
            Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection1 = new Framework.Data.SheetToolTipDataCollection();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPckaikeiShiwakeMapping));
            Framework.Data.SheetToolTipDataCollection sheetToolTipDataCollection2 = new Framework.Data.SheetToolTipDataCollection();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            this.dgdInputItem = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtInput = new Framework.UI.JalnorexSheetEx();
            this.dgdOutPutItem = new GrapeCity.Win.ElTabelle.WorkBook();
            this.shtOutput = new Framework.UI.JalnorexSheetEx();
            this.gpbPackage = new Framework.UI.JalnorexGroupBox();
            this.cboPackage = new Framework.UI.JalnorexComboEditor();
            this.txtPackageName = new Framework.UI.JalnorexTextEditor();
            this.gpbShiwake = new Framework.UI.JalnorexGroupBox();
            this.gpbShowMode = new Framework.UI.JalnorexGroupBox();
            this.opsShowMode = new Framework.UI.JalnorexOptionSet();
            this.dgdInputItem.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtInput)).BeginInit();
            this.dgdOutPutItem.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.shtOutput)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackage)).BeginInit();
            this.gpbPackage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboPackage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbShiwake)).BeginInit();
            this.gpbShiwake.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).BeginInit();
            this.gpbShowMode.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).BeginInit();
            this.SuspendLayout();
            // 
            // uclBaseHeader
            // 
            this.uclBaseHeader.GyomuName = "仕訳情報原本作成";
            this.uclBaseHeader.IsDisplayBtnTodokede = true;
            // 
            // uclBaseFunction
            // 
            this.uclBaseFunction.F10KeyText = "確認へ";
            this.uclBaseFunction.F3Enabled = false;
            this.uclBaseFunction.F9KeyText = "ﾌﾟﾚﾋﾞｭｰ";
            this.uclBaseFunction.F9KeyDown += new Framework.UI.JalnorexFunctionControl.F9KeyDownEventHandler(this.uclBaseFunction_F9KeyDown);
            this.uclBaseFunction.F10KeyDown += new Framework.UI.JalnorexFunctionControl.F10KeyDownEventHandler(this.uclBaseFunction_F10KeyDown);
            this.uclBaseFunction.F12KeyDown += new Framework.UI.JalnorexFunctionControl.F12KeyDownEventHandler(this.uclBaseFunction_F12KeyDown);
            this.uclBaseFunction.SF12KeyDown += new Framework.UI.JalnorexFunctionControl.SF12KeyDownEventHandler(this.uclBaseFunction_SF12KeyDown);
            // 
            // btnBaseAffirmation
            // 
            this.btnBaseAffirmation.Location = new System.Drawing.Point(912, 586);
            this.btnBaseAffirmation.TabIndex = 10;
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
            // dgdInputItem
            // 
            this.dgdInputItem.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left));
            this.dgdInputItem.Controls.Add(this.shtInput);
            this.dgdInputItem.Location = new System.Drawing.Point(16, 80);
            this.dgdInputItem.Name = "dgdInputItem";
            this.dgdInputItem.ShowTabs = false;
            this.dgdInputItem.Size = new System.Drawing.Size(246, 419);
            this.dgdInputItem.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdInputItem.TabIndex = 3;
            this.dgdInputItem.TabsAreaWidth = 0;
            // 
            // shtInput
            // 
            this.shtInput.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtInput.CustomToolTipInfo = sheetToolTipDataCollection1;
            this.shtInput.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtInput.Data")));
            this.shtInput.HoldBackColor = System.Drawing.Color.Empty;
            this.shtInput.HoldForeColor = System.Drawing.Color.Empty;
            this.shtInput.Location = new System.Drawing.Point(2, 2);
            this.shtInput.Name = "shtInput";
            this.shtInput.Size = new System.Drawing.Size(225, 398);
            this.shtInput.TabIndex = 4;
            this.shtInput.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtInput.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            // 
            // dgdOutPutItem
            // 
            this.dgdOutPutItem.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right));
            this.dgdOutPutItem.Controls.Add(this.shtOutput);
            this.dgdOutPutItem.Location = new System.Drawing.Point(16, 80);
            this.dgdOutPutItem.Name = "dgdOutPutItem";
            this.dgdOutPutItem.ShowTabs = false;
            this.dgdOutPutItem.Size = new System.Drawing.Size(685, 419);
            this.dgdOutPutItem.TabFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.dgdOutPutItem.TabIndex = 8;
            this.dgdOutPutItem.TabsAreaWidth = 0;
            // 
            // shtOutput
            // 
            this.shtOutput.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.shtOutput.CustomToolTipInfo = sheetToolTipDataCollection2;
            this.shtOutput.Data = ((GrapeCity.Win.ElTabelle.SheetData)(resources.GetObject("shtOutput.Data")));
            this.shtOutput.HelpKind = Framework.Data.FwkConst.SheetHelpKind.Down;
            this.shtOutput.HoldBackColor = System.Drawing.Color.Empty;
            this.shtOutput.HoldForeColor = System.Drawing.Color.Empty;
            this.shtOutput.Location = new System.Drawing.Point(2, 2);
            this.shtOutput.Name = "shtOutput";
            this.shtOutput.Size = new System.Drawing.Size(664, 398);
            this.shtOutput.TabIndex = 9;
            this.shtOutput.ToolTipDisplayPositionLowerRate = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.shtOutput.CellNotify += new GrapeCity.Win.ElTabelle.CellNotifyEventHandler(this.shtOutput_CellNotify);
            this.shtOutput.DataConfigColumn += new GrapeCity.Win.ElTabelle.DataConfigColumnEventHandler(this.Sheet_DataConfigColumn);
            this.shtOutput.EnterEdit += new GrapeCity.Win.ElTabelle.EnterEditEventHandler(this.shtOutput_EnterEdit);
            this.shtOutput.KeyDown += new System.Windows.Forms.KeyEventHandler(this.shtOutput_KeyDown);
            // 
            // gpbPackage
            // 
            this.gpbPackage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbPackage.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched;
            this.gpbPackage.Controls.Add(this.dgdInputItem);
            this.gpbPackage.Controls.Add(this.cboPackage);
            this.gpbPackage.Controls.Add(this.txtPackageName);
            this.gpbPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance1.ForeColor = System.Drawing.Color.Blue;
            this.gpbPackage.HeaderAppearance = appearance1;
            this.gpbPackage.Location = new System.Drawing.Point(736, 48);
            this.gpbPackage.Name = "gpbPackage";
            this.gpbPackage.Size = new System.Drawing.Size(264, 520);
            this.gpbPackage.TabIndex = 1;
            this.gpbPackage.Text = "会計パッケージ仕訳伝票";
            // 
            // cboPackage
            // 
            this.cboPackage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.cboPackage.ControlEffect = GrapeCity.Win.Input.ControlEffect.Standard;
            this.cboPackage.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.cboPackage.Location = new System.Drawing.Point(16, 40);
            this.cboPackage.MaxDropDownItems = 15;
            this.cboPackage.MenuCenterEnabled = true;
            this.cboPackage.MenuLeftEnabled = true;
            this.cboPackage.MenuRightEnabled = true;
            this.cboPackage.Name = "cboPackage";
            this.cboPackage.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.MoveToNextControl,
            GrapeCity.Win.Input.KeyActions.MoveToPreviousControl});
            this.cboPackage.Size = new System.Drawing.Size(248, 20);
            this.cboPackage.TabIndex = 2;
            this.cboPackage.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center;
            this.cboPackage.Value = "";
            // 
            // txtPackageName
            // 
            this.txtPackageName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtPackageName.ControlEffect = GrapeCity.Win.Input.ControlEffect.Standard;
            this.txtPackageName.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(210)))), ((int)(((byte)(255)))));
            this.txtPackageName.DisabledForeColor = System.Drawing.SystemColors.WindowText;
            this.txtPackageName.DropDown = new GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.None, false, GrapeCity.Win.Input.Visibility.Automatic, System.Windows.Forms.FlatStyle.System);
            this.txtPackageName.Enabled = false;
            this.txtPackageName.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.txtPackageName.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.txtPackageName.Location = new System.Drawing.Point(16, 40);
            this.txtPackageName.Name = "txtPackageName";
            this.txtPackageName.ReadOnly = true;
            this.txtPackageName.Shortcuts = new GrapeCity.Win.Input.ShortcutCollection(new string[] {
            "Enter",
            "Shift+Enter"}, new GrapeCity.Win.Input.KeyActions[] {
            GrapeCity.Win.Input.KeyActions.MoveToNextControl,
            GrapeCity.Win.Input.KeyActions.MoveToPreviousControl});
            this.txtPackageName.Size = new System.Drawing.Size(248, 20);
            this.txtPackageName.TabIndex = 0;
            this.txtPackageName.TabStop = false;
            this.txtPackageName.TextVAlign = GrapeCity.Win.Input.AlignVertical.Center;
            // 
            // gpbShiwake
            // 
            this.gpbShiwake.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbShiwake.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched;
            this.gpbShiwake.Controls.Add(this.gpbShowMode);
            this.gpbShiwake.Controls.Add(this.dgdOutPutItem);
            this.gpbShiwake.Font = new System.Drawing.Font("MS UI Gothic", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            appearance2.ForeColor = System.Drawing.Color.Blue;
            this.gpbShiwake.HeaderAppearance = appearance2;
            this.gpbShiwake.Location = new System.Drawing.Point(16, 48);
            this.gpbShiwake.Name = "gpbShiwake";
            this.gpbShiwake.Size = new System.Drawing.Size(704, 509);
            this.gpbShiwake.TabIndex = 5;
            this.gpbShiwake.Text = "e-PAP仕訳伝票";
            // 
            // gpbShowMode
            // 
            this.gpbShowMode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.gpbShowMode.Controls.Add(this.opsShowMode);
            this.gpbShowMode.Enabled = false;
            appearance3.ForeColor = System.Drawing.Color.Blue;
            this.gpbShowMode.HeaderAppearance = appearance3;
            this.gpbShowMode.Location = new System.Drawing.Point(437, 16);
            this.gpbShowMode.Name = "gpbShowMode";
            this.gpbShowMode.Size = new System.Drawing.Size(264, 48);
            this.gpbShowMode.TabIndex = 6;
            this.gpbShowMode.Text = "表示切替";
            // 
            // opsShowMode
            // 
            appearance4.BackColorDisabled = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            appearance4.BackColorDisabled2 = System.Drawing.Color.FromArgb(((int)(((byte)(237)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
            this.opsShowMode.Appearance = appearance4;
            this.opsShowMode.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            appearance5.FontData.SizeInPoints = 10F;
            this.opsShowMode.ItemAppearance = appearance5;
            appearance6.FontData.SizeInPoints = 11F;
            valueListItem1.Appearance = appearance6;
            valueListItem1.DataValue = false;
            valueListItem1.DisplayText = "すべて";
            appearance7.FontData.SizeInPoints = 11F;
            valueListItem2.Appearance = appearance7;
            valueListItem2.DataValue = true;
            valueListItem2.DisplayText = "主要項目のみ";
            this.opsShowMode.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2});
            this.opsShowMode.ItemSpacingHorizontal = 30;
            this.opsShowMode.Location = new System.Drawing.Point(16, 20);
            this.opsShowMode.Name = "opsShowMode";
            this.opsShowMode.Size = new System.Drawing.Size(232, 20);
            this.opsShowMode.TabIndex = 7;
            this.opsShowMode.ValueChanged += new System.EventHandler(this.opsShowMode_ValueChanged);
            // 
            // frmPckaikeiShiwakeMapping
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 12);
            this.ClientSize = new System.Drawing.Size(1016, 696);
            this.Controls.Add(this.gpbShiwake);
            this.Controls.Add(this.gpbPackage);
            this.Name = "frmPckaikeiShiwakeMapping";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "仕訳情報原本作成";
            this.Controls.SetChildIndex(this.gpbPackage, 0);
            this.Controls.SetChildIndex(this.gpbShiwake, 0);
            this.Controls.SetChildIndex(this.uclBaseHeader, 0);
            this.Controls.SetChildIndex(this.staBaseStatusBar, 0);
            this.Controls.SetChildIndex(this.uclBaseFunction, 0);
            this.Controls.SetChildIndex(this.uclBaseFixGuide, 0);
            this.Controls.SetChildIndex(this.btnBaseAffirmation, 0);
            this.dgdInputItem.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtInput)).EndInit();
            this.dgdOutPutItem.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.shtOutput)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbPackage)).EndInit();
            this.gpbPackage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.cboPackage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPackageName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gpbShiwake)).EndInit();
            this.gpbShiwake.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gpbShowMode)).EndInit();
            this.gpbShowMode.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.opsShowMode)).EndInit();
            this.ResumeLayout(false);

		}
		#endregion

		#region <CreateOutputDataSource>

		/// <summary>
		/// 出力列の変換項目データソースを作成する
		/// </summary>
		private DataTable CreateOutputDataSource(PckaikeiShiwakeDefCollection shiwakeList)
		{
			// Builds one row per dictionary property with the columns name, requre, type, length,
			// buttons and mapping, in that order, which gives the indices 0 to 5 the sheet code
			// uses.
			DataTable ds = new DataTable();
			// 列の作成
			ds.Columns.Add( "name" );
			ds.Columns.Add( "requre" );
			ds.Columns.Add( "type" );
			ds.Columns.Add( "length" );
			ds.Columns.Add( "buttons", typeof( Boolean ) );	// ボタンは Boolean の入力
			ds.Columns.Add( "mapping" );
			// 元を反映
			ds.CaseSensitive = true;
			// Row count comes from the dictionary, not from shiwakeList.
			System.Collections.Hashtable prop = this.shiwakeDictionary.GetAllProperty();
			for (int  i = 0 ;  i < prop.Count ;  i++ )
			{
				// Rows with no details get a null mapping instead of an empty string.
				string mapping = null;
				// Output row i is filled from shiwakeList[i] and property i+1, so the list must be
				// in column-number order and as long as the dictionary.
				if ( shiwakeList == null || shiwakeList[i].DtlList.Count == 0 )
					mapping = null;
				else
					mapping = this.CreateMappingText( this.packageDef, shiwakeList[i] );
				// Property i+1 fills the descriptive columns of row i.
				PckaikeiShiwakeDataProperty p = this.shiwakeDictionary.GetProperty(i+1);
				// 長さに小数点があるときはカンマ区切りにする
				object LengthWork = p.LengthB;
				// A length such as 5.2 is shown as "5,2".
				if (LengthWork.ToString().IndexOf(".") > 0)
				{
					LengthWork = p.LengthB;
					LengthWork = LengthWork.ToString().Replace(".", ",");
				}
				// The button column is true only when a mapping list is given;
				// SetButtonColumnEnable reads this value to enable the button.
				ds.Rows.Add(new object[]{p.Name,p.InputTypeText,p.TypeText,LengthWork,shiwakeList != null,mapping});
			}

			// The caller binds this table directly as the sheet's DataSource.
			return ds;
		}

		#endregion

		#region <SetButtonColumnEnable>

		/// <summary>
		/// 変換式ボタン列の更新可可を設定
		/// </summary>
		private void SetButtonColumnEnable()
		{
			// A null or false button value disables the cell, so when no list was passed to
			// CreateOutputDataSource every button stays off.
			for (int i = 0; i < this.shtOutput.MaxRows; i++)
			{
				this.shtOutput[4, i].Enabled = this.shtOutput[4, i].Value != null && NullReplace.NBool(this.shtOutput[4, i].Value);
			}
		}

		#endregion

		#region <EnterEdit (Output)>

		/// <summary>
		/// セル編集開始時実行
		/// </summary>
		private void shtOutput_EnterEdit(object sender, EnterEditEventArgs e)
		{
			// Columns 0 to 3 never enter edit, column 4 enters edit only when its button is on,
			// and column 5 is not cancelled here.
			Framework.UI.JalnorexSheetEx sht = (Framework.UI.JalnorexSheetEx)sender;
			Position pos = sht.ActivePosition;

			// ボタン列の場合
			if(pos.Column == 4)
			{
				// The bound Boolean reads back as the string "False", so editing is refused for
				// rows whose button is off.
				if(sht.ActiveCell.Value.Equals(bool.FalseString))
					e.Cancel = true;
			}
			// 入力できないセルのとき
			else if(sht.ActivePosition.Column < 4)
			{
				e.Cancel = true;
			}
		}

		#endregion

		#region <SetOutPutSheetColor>

		/// <summary>
		/// 出力シートの未マッピングセル色をセットする
		/// </summary>
		private void SetOutPutSheetColor()
		{
			// A row is marked unmapped when it has no details, or when it is a required field
			// (InputType "1") other than column 1 whose mapping text is empty, for example when
			// every detail renders as an empty string.
			for (int i = 0; i < this.shtOutput.MaxRows; i++)
			{
				// マッピングがないとき
				if(currentShiwakeList[i].DtlList.Count == 0)
				{
					// Same rule as ChildFormClosed uses for a single row, applied to every output
					// row.
					this.shtOutput.Controller.SetCellBackColor(new Position(0, i), PckaikeiUIUtil.UnMappingColor);
				}
				// 削除不可として管理されているか
				else if(this.shiwakeDictionary.GetProperty(currentShiwakeList[i].EPAPShiwakeColumnNumber).InputType == "1" 
						&& currentShiwakeList[i].EPAPShiwakeColumnNumber != 1
						&& this.shtOutput[5, i].Text.Length == 0)
				{
					this.shtOutput.Controller.SetCellBackColor(new Position(0, i), PckaikeiUIUtil.UnMappingColor);
				}
				else
				{
					this.shtOutput.Controller.SetCellBackColor(new Position(0, i), Color.Empty);
				}
			}

			// The input sheet colours are refreshed after the output sheet.
			this.SetInputSheetColor();
		}

		#endregion

		#region <SetInputSheetColor>

		/// <summary>
		/// 入力シートの未マッピングセル色をセットする
		/// </summary>
		private void SetInputSheetColor()
		{
			// Redraw is off while every row is checked, and is turned back on after the loop.
			this.shtInput.Redraw = false;
			for (int i = 0; i < this.shtInput.MaxRows; i++)
			{
				// Input row i is coloured as mapped if any detail of any definition uses import
				// column i+1, and as unmapped otherwise.
				bool mapping = false;

				// マッピングされているかチェック
				foreach (PckaikeiShiwakeDefBase d in this.currentShiwakeList)
				{
					foreach (PckaikeiShiwakeDtl itemd in d.DtlList)
					{
						// Input sheet row i stands for import file column i+1, the numbering used
						// by TorikomiFileColumnNumber.
						if(i + 1 == itemd.TorikomiFileColumnNumber)
						{
							mapping = true;
							break;
						}
					}
					if(mapping)
						break;
				}

				if(mapping)
					this.shtInput.Controller.SetCellBackColor(new Position(0, i), Color.Empty);
				else
					this.shtInput.Controller.SetCellBackColor(new Position(0, i), PckaikeiUIUtil.UnMappingColor);
			}
			this.shtInput.Redraw = true;
		}

		#endregion

		#region <CreateMappingText>

		/// <summary>
		/// Builds the text shown in output column 5. A text definition with an input detail for a
		/// column named 科目 and a fixed detail "X" gives 「科目」 &amp; "X". A number definition whose
		/// details have the codes "1" then "2" and the inputs A and B gives 「A」 － 「B」, because the
		/// second detail's operator is the one written. Null arguments return null.
		/// </summary>
		private string CreateMappingText(PckaikeiPackageDef packageDef,PckaikeiShiwakeDefBase shiwakeDef)
		{
			if(packageDef == null || shiwakeDef == null)
				return null;

			StringBuilder sb = new StringBuilder();
			// Text and date fields join their parts with " & "; number fields use the operator of
			// each detail.
			string plus = " & ";
			for (int i = 0 ;  i < shiwakeDef.DtlList.Count ;  i++ )
			{
				PckaikeiShiwakeDtl dtl = shiwakeDef.DtlList[i];

				if(shiwakeDef is PckaikeiShiwakeDefNumber)
				{
					// The operator of detail i is written before that detail, so it joins detail
					// i-1 and detail i, and the operator of the first detail is not shown. An
					// unknown code keeps the previous operator.
					switch(dtl.FugouKbn)
					{
						case "1" 	: plus = " ＋ ";	break;
						case "2" 	: plus = " － ";	break;
						case "3" 	: plus = " × ";	break;
						case "4" 	: plus = " ÷ ";	break;
					}
				}
				if(i > 0)
					sb.Append(plus);

				string str = string.Empty;
				// Fixed values and the system date are wrapped in double quotes; input columns use
				// 「」 instead.
				string kaisiKakko = "\"";
				string syuryoKakko = "\"";

				// 固定値区分が入力の時
				if(dtl.KoteiKbn == "1")
				{
					kaisiKakko = "「";
					syuryoKakko = "」";
					// The detail's import column number is turned into that column's name in the
					// package.
					str = packageDef.GetPackageDtlName(dtl.TorikomiFileColumnNumber);
				}
				// 固定値区分が固定値の時
				else if(dtl.KoteiKbn == "2")
				{
					if(shiwakeDef is PckaikeiShiwakeDefText)
					{
						str = dtl.KoteiText;
					}
					else if(shiwakeDef is PckaikeiShiwakeDefNumber)
					{
						PckaikeiShiwakeDataProperty prop = this.shiwakeDictionary.GetProperty(shiwakeDef.EPAPShiwakeColumnNumber);
						// A length of 5.2 gives CreateDecimalFormat(5, 2) for formatting the fixed
						// number; a length without a point uses plain ToString.
						string[] splitStr = prop.LengthB.ToString().Split(new char[]{'.'});
						if (splitStr.Length > 1)
						{
							// The digits before and after the point are passed as separate
							// integers to CreateDecimalFormat.
							str = dtl.KoteiNumber.ToString(PckaikeiBLUtil.CreateDecimalFormat(NullReplace.NInt(splitStr[0]), NullReplace.NInt(splitStr[1])));
						}
						else
						{
							str = dtl.KoteiNumber.ToString();
						}
					}
					else if(shiwakeDef is PckaikeiShiwakeDefDate)
					{
						// The short date pattern of the current culture is used.
						str = dtl.KoteiDate.ToShortDateString();
					}
				}
				// 固定値区分がシステム日付の時
				else if(dtl.KoteiKbn == "3")
				{
					str = "システム日付";
				}

				// Empty parts are not written, but the separator for them has already been added.
				if(str != null && str.Length > 0)
					sb.Append(kaisiKakko + str + syuryoKakko);
			}

			// An empty string means the definition has details but none of them produced any text.
			return sb.ToString();
		}

		#endregion

		#region <SetEnable>

		/// <summary>
		/// cboPackage is touched only in package-combo mode, because in the other mode it was
		/// disposed in OnLoad.
		/// </summary>
		private void SetEnable(bool flg)
		{
			this.shtInput.Enabled = flg;
			this.shtOutput.Enabled = flg;
			this.btnBaseAffirmation.Enabled = flg;
			this.uclBaseFunction.F12Enabled = flg;
			this.uclBaseFunction.SF12Enabled = flg;
			if(this.IsTopMenuCall) this.cboPackage.Enabled = flg;
		}

		#endregion

		#region <OnClick>

		#region btnBaseAffirmation.OnClick

		/// <summary>
		/// Closing the form runs the Closing handler, which may save or cancel.
		/// </summary>
		private void btnBaseAffirmation_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		#endregion

		#region uclBaseFunction.OnClick

		private void uclBaseFunction_F10KeyDown()
		{
			// F10 only moves the focus; the close happens when the button is clicked.
			this.btnBaseAffirmation.Focus();
		}

		private void uclBaseFunction_F12KeyDown()
		{
			this.Close();
		}

		private void uclBaseFunction_SF12KeyDown()
		{
			// Shift+F12 asks FormController to close all forms.
			FormController.Instance.AllClose();
		}

		private void uclBaseFunction_F9KeyDown()
		{
			// Only one preview window at a time; IsOpen is cleared by previewData.OnClose, which
			// is hooked to Closed in OnLoad.
			if(this.previewData.IsOpen) return;
			
			this.previewData.IsOpen = true;
			// The form opens as a child of this one and shares previewData.
			FormController.Instance.OpenAppend("frmPckaikeiPackagePreview",this,previewData);
		}

		#endregion

		#endregion

		#region <Event>

		private void Sheet_DataConfigColumn(object sender, DataConfigColumnEventArgs e)
		{
			// Both sheets use this handler to set row heights as columns are configured.
			PckaikeiUIUtil.SetSheetRowHeight(sender, e);
		}

		#region <Close>

		/// <summary>
		/// Called only from the Closing handler after the user agrees to save. It returns false on
		/// the first required row that is unmapped or has empty mapping text.
		/// </summary>
		private bool Validate()
		{
			// マッピングを行っているかのチェック
			for (int  i = 0 ;  i < this.currentShiwakeList.Count ;  i++ )
			{
				PckaikeiShiwakeDefBase d = currentShiwakeList[i];
				// 削除不可として管理されているか
				PckaikeiShiwakeDataProperty prop = this.shiwakeDictionary.GetProperty(currentShiwakeList[i].EPAPShiwakeColumnNumber);
				// Uses the same rule as the red marking on the output sheet, so saving is blocked
				// exactly for rows marked unmapped. The first failing row is made active.
				if((d.DtlList.Count == 0 && prop.InputType == "1")
					|| (prop.InputType == "1" && currentShiwakeList[i].EPAPShiwakeColumnNumber != 1 && this.CreateMappingText(this.packageDef, currentShiwakeList[i]).Length == 0))
				{
					// E005 names the field that failed.
					PckaikeiUIUtil.ShowMessage("E005", MessageState.Error, prop.Name );
					this.shtOutput.ActivePosition = new Position(0,i);
					return false;
				}
			}

			return true;
		}

		/// <summary>
		/// The write order is: definition insert or update, then pending detail deletes, then
		/// detail inserts and updates, one definition at a time.
		/// </summary>
		private void DatabaseAccess()
		{
			// 全データ削除
			if(this.currentShiwakeList.IsDeleteAll)
			{
				// On the delete-all path the method returns before ResetDataState and
				// SaveDateFormat run.
				this.ShiwakeGW.DeleteShiwakeAll(base.UserContext, this.packageDef.PackageID);
				return;
			}

			// 各テーブルのデータ更新
			foreach (PckaikeiShiwakeDefBase holder in this.currentShiwakeList)
			{
				// 新規
				if((holder.DataState & PckaikeiDataStateEnum.Insert) > 0)
				{
					// Insert is tested as a bit flag, so a state that combines Insert with other
					// flags is inserted, while Update must match exactly.
					this.ShiwakeGW.InsertShiwakeCol(base.UserContext, holder);
				}
				// 更新
				else if(holder.DataState == PckaikeiDataStateEnum.Update)
				{
					this.ShiwakeGW.UpdateShiwakeCol(base.UserContext, holder);
				}

				// 削除リスト内のデータ削除
				if(holder.DtlList.HasDeleteList)
				{
					foreach (PckaikeiShiwakeDtl item in holder.DtlList.DeleteList)
					{
						// Deleted details are removed before the remaining details are inserted or
						// updated.
						this.ShiwakeGW.DeleteShiwakeColDtl(base.UserContext, item);
					}
					// The delete list is cleared so a later save does not delete the same details
					// again.
					holder.DtlList.DeleteList.Clear();
				}

				// 各テーブルのデータ更新
				foreach (PckaikeiShiwakeDtl item in holder.DtlList)
				{
					// 新規
					if(item.DataState == PckaikeiDataStateEnum.Insert)
					{
						this.ShiwakeGW.InsertShiwakeColDtl(base.UserContext, item);
					}
					// 更新
					else if(item.DataState == PckaikeiDataStateEnum.Update)
					{
						this.ShiwakeGW.UpdateShiwakeColDtl(base.UserContext, item);
					}
				}
			}

			// States are reset only after every write, so IsEditing stays true if any write
			// throws.
			this.currentShiwakeList.ResetDataState();

			// The date format is saved under the PackageID of the journal list.
			this.PackageGW.SaveDateFormat(base.UserContext, currentShiwakeList.PackageID, this.currentPackageDateFormat);
		}

		/// <summary>
		/// 表示切替
		/// </summary>
		private void opsShowMode_ValueChanged(object sender, System.EventArgs e)
		{
			// The option set's checked item supplies the value used to hide rows.
			Framework.UI.JalnorexOptionSet opt = (Framework.UI.JalnorexOptionSet)sender;
			try
			{
				// SheetUpdatingを止める
				PckaikeiUIUtil.SheetUpdating(this.shtOutput, false);
				// Only rows whose property has InputType "3" are changed; the other rows keep
				// their visibility.
				for (int i = 0; i < this.shtOutput.MaxRows; i++)
				{
					PckaikeiShiwakeDataProperty prop = this.shiwakeDictionary.GetProperty(i + 1);
					// Rows with InputType "3" are hidden when "主要項目のみ" (DataValue true) is chosen
					// and shown again for "すべて".
					if(prop.InputType == "3")
						this.shtOutput.Rows[i].Hidden = (bool)opt.CheckedItem.DataValue;
				}
			}
			catch(System.Exception excp) 
			{
				PckaikeiUIUtil.ShowErrorMessage(excp);
			}
			finally
			{
				// SheetUpdatingを戻す
				PckaikeiUIUtil.SheetUpdating(this.shtOutput, true);
			}

		}

		#endregion

		#region <MapComboBox>
		private void SetComboEvent()
		{
			this.cboPackage.TextChanging += new GrapeCity.Win.Input.TextChangingEventHandler(this.cboPackage_TextChanging);
		}

		private void ResetComboEvent()
		{
			this.cboPackage.TextChanging -= new GrapeCity.Win.Input.TextChangingEventHandler(this.cboPackage_TextChanging);
		}

		/// <summary>
		/// Runs when the combo text changes. It cancels invalid text, asks C003 whenever a package
		/// is shown, and asks C009 only when there are unsaved edits. It then rebuilds the sheets
		/// for the new package.
		/// </summary>
		private void cboPackage_TextChanging(object sender, TextChangingEventArgs e) 
		{
			Framework.UI.JalnorexComboEditor cbo = (Framework.UI.JalnorexComboEditor)sender;
			try 
			{
				// ここで仕訳情報マッピング画面用のコードを実行
				if(!PckaikeiUIUtil.ComboEditorTextChangeIsSelected(cbo, e.Result)) 
				{
					// The change is refused when the new text does not select a combo item.
					e.Cancel = true;
					return;
				}

				// The pending date-format changes are read before the first dialog, so the C009
				// check below sees the state of the package being left.
				DataTable dateFormatChanges = (this.currentPackageDateFormat != null) ? this.currentPackageDateFormat.GetChanges() : null;

				// C003 is asked even when nothing was edited.
				if(this.currentShiwakeList != null)
				{
					// 追加・変更チェック（現在表示されているパッケージ）
					if(PckaikeiUIUtil.ShowMessage("C003", MessageState.Confirm, e.Result ) != DialogResult.Yes) 
					{
						// On No, the combo is put back on the item whose text matches the current
						// selection before the change is cancelled.
						foreach (GrapeCity.Win.Input.ComboItem ci in ((GrapeCity.Win.Input.Combo)cbo).Items)
						{
							if (ci.Content.ToString() == ((GrapeCity.Win.Input.Combo)cbo).SelectedText)
							{
								((GrapeCity.Win.Input.Combo)cbo).SelectedItem = ci;
								break;
							}
						}
						e.Cancel = true;
						return;
					}
				}

				// A段データの追加・変更チェック（以前A段表示したパッケージに変更があるか調べる）
				if((dateFormatChanges != null) || ((this.currentShiwakeList != null) && (this.currentShiwakeList.IsEditing)))
				{
					// 追加・変更チェック（以前A段表示したパッケージ）
					if(PckaikeiUIUtil.ShowMessage("C009", MessageState.Confirm, this.packageDef.PackageName) != DialogResult.Yes)
					{
						// Cancelling on C009 leaves the combo as it is, without the restore done
						// for C003.
						e.Cancel = true;
						return;
					}
				}

				// A copy of the definition stored in the combo item becomes packageDef.
				PckaikeiPackageDef pckaikeiPackageDef = (PckaikeiPackageDef)((GrapeCity.Win.Input.Combo)cbo).SelectedItem.Value;
				this.packageDef = pckaikeiPackageDef.Copy();
				// A copy of the cached list is edited, so discarding changes by switching packages
				// leaves the cache as it was loaded.
				this.currentShiwakeList = ((PckaikeiShiwakeDefCollection)this.shiwakeList[pckaikeiPackageDef.PackageID]).Copy();
				// The conversion list is taken from the cache without copying.
				this.currentHenkanList = (PckaikeiHenkanDefCollection)this.henkanList[pckaikeiPackageDef.PackageID];

				if(this.currentPackageDateFormat != null)
				{
					// The cached table in dateFormatList is the same instance as
					// currentPackageDateFormat, so unsaved date-format edits are rolled back here
					// and the package starts clean when it is chosen again.
					this.currentPackageDateFormat.RejectChanges();
				}
				// The new package's cached table becomes current, so its later edits also show in
				// the cache.
				this.currentPackageDateFormat = ((DataTable)this.dateFormatList[pckaikeiPackageDef.PackageID]);

				// SheetUpdatingを止める
				PckaikeiUIUtil.SheetUpdating(this.shtInput,false);
				PckaikeiUIUtil.SheetUpdating(this.shtOutput,false);

				// Each sheet is unbound and cleared to zero rows before rebinding, so no rows from
				// the previous package are left behind.
				this.shtInput.DataSource = null;
				this.shtInput.MaxRows = 0;

				this.shtInput.DataSource = this.packageDef.DataSource;
				this.shtOutput.DataSource = null;
				this.shtOutput.MaxRows = 0;
				this.shtOutput.DataSource = this.CreateOutputDataSource(this.currentShiwakeList);

				this.shtInput.Controller.InitCell();
				this.shtOutput.Controller.InitCell();

				// ボタン列の更新可可を設定
				this.SetButtonColumnEnable();
				// 出力シートの色をセットアップ
				this.SetOutPutSheetColor();
				// The group box is enabled on the first package choice.
				if(!this.gpbShowMode.Enabled) this.gpbShowMode.Enabled = true;
				// Setting CheckedIndex to the value it already has raises no ValueChanged, so in
				// that case the handler is called directly to hide the rows of the new package
				// again.
				if(this.opsShowMode.CheckedIndex != 1)
					this.opsShowMode.CheckedIndex = 1;
				else
					opsShowMode_ValueChanged(this.opsShowMode,new System.EventArgs());

				// SheetUpdatingを動かす
				PckaikeiUIUtil.SheetUpdating(this.shtOutput,true);
				PckaikeiUIUtil.SheetUpdating(this.shtInput,true);
			} 
			catch (System.Exception excp)
			{
				PckaikeiUIUtil.ShowErrorMessage(excp);
			}
		}
		#endregion

		/// <summary>
		/// Runs for every way of closing. Answering No to C012 closes without saving; a failed
		/// validation or an exception cancels the close.
		/// </summary>
		private void frmPckaikeiShiwakeMapping_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			try 
			{
			// 切替関係の操作をすべて行えないときは閉じれない
			if(!this.uclBaseFunction.F12Enabled)
			{
				e.Cancel = true;
				return;
			}

			DataTable dateFormatChanges = (this.currentPackageDateFormat != null) ? this.currentPackageDateFormat.GetChanges() : null;

			// Unsaved edits are either date-format changes or an IsEditing journal list.
			if((dateFormatChanges != null) || ((this.currentShiwakeList != null) && (this.currentShiwakeList.IsEditing)))
			{
				if(PckaikeiUIUtil.ShowMessage("C012", MessageState.Confirm, "仕訳情報") != DialogResult.Yes)
				{
					return;
				}
				// When the whole mapping is flagged for deletion, validation is skipped, since
				// DatabaseAccess only deletes everything for the package.
				if(!currentShiwakeList.IsDeleteAll)
				{
					// 「確認」ダイアログで「はい」を押した時のチェック処理
					if(!this.Validate())
					{
						e.Cancel = true;
						return;
					}
				}

				// DB更新
				this.DatabaseAccess();
			}
			}
			catch (System.Exception excp) 
			{
				// Any error during save keeps the form open, and the finally block then keeps the
				// lock.
				e.Cancel = true;
				PckaikeiUIUtil.ShowErrorMessage(excp);
			} 
			finally
			{
				// The exclusion lock is released only when the close really goes ahead; a
				// cancelled close keeps the lock for the form that stays open.
				if(!e.Cancel)
				{
					this.exclusion.ReleaseExclusion();
				}
			}
		}

		#endregion

		#region "CellSelect・KeyDown"

		/// <summary>
		/// KeyDownの処理
		/// </summary>
		private void shtOutput_KeyDown(object sender, KeyEventArgs e)
		{
			// Back and Delete are marked handled, so they do not clear cells on the output sheet.
			Framework.UI.JalnorexSheetEx sht = (Framework.UI.JalnorexSheetEx)sender;

			try 
			{
				// 変換式クリア操作
				if(e.KeyCode == Keys.Back || e.KeyCode == Keys.Delete)
				{
					e.Handled = true;
				}
			} 
			catch (System.Exception excp)
			{
				PckaikeiUIUtil.ShowErrorMessage(excp);
			}
		}

		#endregion

		#endregion

		#endregion

	}
}
