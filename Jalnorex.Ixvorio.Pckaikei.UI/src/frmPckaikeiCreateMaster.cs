/*
 * Runs the dialog that creates one new master-import definition and adds it to the definition
 * collection the caller hands in. Before the dialog is shown, the caller sets HenkanDefList and
 * HenkanGW through their setters, and may set KamokuTaikeiNaibuID; OnLoad and btnOK_Click read
 * these values without checking them. OnLoad fetches the available masters as a DataSet and lists
 * each table in the combo box. Ticking the checkbox enables the combo box, and unticking it clears
 * the selection. On OK the name is validated and a PckaikeiHenkanDef is built, either from the
 * selected table or from an empty table. The definition is stored through the gateway when needed,
 * appended to the collection, and the dialog closes with DialogResult.OK.
 */
using System;
using System.Windows.Forms;
using System.Data;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using GrapeCity.Win.Input;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;


namespace Jalnorex.Ixvorio.Pckaikei.UI
{
	[ClassVersionAttribute("1.3.0")]
	public partial class frmPckaikeiCreateMaster : FormBase
	{ 
		/// <summary>
		/// -1 is the default. A value above 0 sets the help ID and hides masters already used in
		/// OnLoad. A value below 0 makes OK store the new definition through the gateway. A value
		/// of 0 does neither.
		/// </summary>
		private int kamokuTaikeiNaibuID = -1;
	
		#region パブリック メソッド

		/// <summary>
        /// ( 試算表 ) ⇔ EPAPの変換定義を設定します。
		/// </summary>
		public PckaikeiHenkanDefCollection HenkanDefList
		{
			// btnOK_Click adds the new definition to this same collection, so the caller sees it
			// there after OK. Its PackageID becomes the package of the new definition.
			set { this.henkanDefList = value; }
		}

        /// <summary>
        /// 変換定義情報取得サービスゲートウェイを設定します。
        /// </summary>
        public PckaikeiHenkanQueryLogicGW HenkanGW
        {
            // btnOK_Click uses this gateway both to get a new definition code and to store the
            // definition.
            set { this.henkanGW = value; }
        }

		/// <summary>
		/// 科目体系内部ID を設定します。
		/// </summary>
		public int KamokuTaikeiNaibuID
		{
			set{ this.kamokuTaikeiNaibuID = value; }
		}

		#endregion

		#region コンストラクタ・デストラクタ
		
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public frmPckaikeiCreateMaster()
		{
			//
			// Windows フォーム デザイナ サポートに必要です。
			//
			InitializeComponent();
			
		}

		#endregion

		#region フォームイベントハンドラ

        /// <summary>
        /// フォームロードイベント
        /// </summary>
        /// <param name="e">イベント情報を保持しているオブジェクト</param>
        protected override void OnLoad(EventArgs e)
        {
            // If anything fails while loading, message E018 is shown and written to the log, then
            // the dialog closes.
            try
            {
                base.OnLoad(e);

                PckaikeiLoadJalnorexMasterBusinessLogicGW jalnorexMasterSyuturyokuGW = new PckaikeiLoadJalnorexMasterBusinessLogicGW();
                ComboItem cboitem;

                //科目体系IDが設定されている場合
                if (this.kamokuTaikeiNaibuID > 0)
                {
                    //ヘルプIDを設定
                    base.HelpID = base.FormID + "_Cmm";
                    //EPAPマスタ情報を取得
                    this.dsJalnorexMaster = jalnorexMasterSyuturyokuGW.SelectOtherJalnorexMaster(this.UserContext, this.kamokuTaikeiNaibuID);
                }
                //科目体系IDが設定されていない場合
                else
                {
                    //EPAPマスタ情報を取得
                    this.dsJalnorexMaster = jalnorexMasterSyuturyokuGW.SelectOtherJalnorexMaster(this.UserContext);
                }


                //EPAPマスタ情報をコンボボックスに設定
                foreach (DataTable tbl in this.dsJalnorexMaster.Tables)
                {
                    // Example: with ID -1 every table is listed. With ID 5, a table whose
                    // InyoMasterKbn is KanjoKamoku is skipped when any existing definition has
                    // InyoKamokuKbn KanjoKamoku.
                    if (this.kamokuTaikeiNaibuID <= 0 || !IsExistMaster(tbl))
                    {
                        // The item shows the table name, and its Value holds the DataTable itself.
                        // btnOK_Click casts it back and reads its InyoMasterKbn extended property.
                        cboitem = new ComboItem();
                        cboitem.Content = tbl.TableName;
                        cboitem.Value = tbl;
                        this.cboJalnorexMaster.Items.Add(cboitem);
                    }
                }
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);
                this.CloseMe();
            }
        }

        /// <summary>
        /// 変換定義に同じ引用元マスタ（科目/補助/部門）が存在するか調査します。
        /// </summary>
        /// <param name="table">EPAPマスタ情報</param>
        /// <returns></returns>
        private bool IsExistMaster(DataTable table)
        {
            //EPAPマスタ情報の引用元EPAP定義コードを判定
            PckaikeiInyoMasterKbn inyoMasterKbn =
                (PckaikeiInyoMasterKbn)(table.ExtendedProperties["InyoMasterKbn"]);

            //取込情報引用設定に引用しない[9]がセットされている場合
            if (inyoMasterKbn == PckaikeiInyoMasterKbn.Other)
            {
                // A table of kind Other is never treated as already used, so it is always listed.
                return false;
            }
            //取込情報引用設定に引用しない[9]以外がセットされている場合
            else
            {
                // Returns true at the first definition whose quoted kind matches. If no definition
                // matches, or the list is empty, it returns false.
                foreach (PckaikeiHenkanDef def in this.henkanDefList)
                {
                    if (def.InyoKamokuKbn == inyoMasterKbn)
                    {
                        return true;
                    }
                }
                return false;
            }
        }

		#endregion

		#region インスタンス変数

        /// <summary>
        /// 変換定義情報格納
        /// </summary>
        private PckaikeiHenkanDefCollection henkanDefList = null;

        /// <summary>
        /// ＥＰＡＰマスタの情報格納
        /// </summary>
        private DataSet dsJalnorexMaster = null;
        /// <summary>
        /// 試算表EPAP変換定義サービスゲートウェイ
        /// </summary>
        private PckaikeiHenkanQueryLogicGW henkanGW = null;
        

        #endregion

        #region コントロールイベントハンドラ

        /// <summary>
        /// コンボボックスのEnabledChangedイベント 
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">このイベントに関連するデータを持っているオブジェクト</param>
        private void ComboBox_EnabledChanged(object sender, EventArgs e)
        {
            //コンボボックスのEnabledChanged   
            JalnorexComboEditor cbo = (JalnorexComboEditor)sender;

            //非活性にする時にコントロールをクリア
            if (!cbo.Enabled)
            {
                // Unticking the checkbox therefore drops any selection, so no stale table remains
                // behind a disabled combo.
                cbo.Clear();
            }
        }

        /// <summary>
        /// コンボボックスのTextChangingイベント 
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">このイベントに関連するデータを持っているオブジェクト</param>
        private void ComboBox_TextChanging(object sender, TextChangingEventArgs e)
        {
            //コンボボックスのTextChanging   
            JalnorexComboEditor cbo = (JalnorexComboEditor)sender;

            // The check runs only while the combo is enabled, so the Clear from
            // ComboBox_EnabledChanged is never cancelled.
            if (cbo.Enabled)
            {
                //入力されたテキストが項目と一致するかを判定
                if (!PckaikeiUIUtil.ComboEditorTextChangeIsSelected(cbo, e.Result))
                {
                    //テキストが合わない場合はテキスト変更をキャンセル
                    e.Cancel = true;
                    return;
                }
            }

            //名称が選択中のテキストと同じ場合、新しいテキストを名称に表示する
            if (this.txtMasterName.Text == cbo.SelectedText)
            {
                // The name keeps following the combo until the user types something else. Example:
                // name empty and nothing selected, so picking "X" fills the name with "X".
                this.txtMasterName.Text = e.Result;
            }

            //非活性の場合、名称が選択中のテキストと同じならクリア
            if (!cbo.Enabled && this.txtMasterName.Text == cbo.SelectedText)
            {
                // When the combo is cleared because it was disabled, a name that still matched the
                // old selection is removed as well.
                this.txtMasterName.Clear();
            }

        }

        /// <summary>
        /// チェックボックスのCheckedChangedイベント ( マスタ取込情報を引用する。)
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">このイベントに関連するデータを持っているオブジェクト</param>
        private void chkUseBaseMaster_CheckedChanged(object sender, EventArgs e)
        {
            // This handler is the only link between the checkbox and the combo box's enabled
            // state.
            JalnorexCheckEditor chk = (JalnorexCheckEditor)sender;

            //チェック状態に合わせてコンボボックスの活性を切り替える
            this.cboJalnorexMaster.Enabled = chk.Checked;
        }

        /// <summary>
        /// OKボタンのクリックイベント
        /// </summary>
        /// <param name="sender">イベントを発生させたオブジェクト</param>
        /// <param name="e">このイベントに関連するデータを持っているオブジェクト</param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Any exception from validation or the gateway is shown as an error message, and the
            // dialog stays open.
            try
            {
                //マスタ取込情報名称必須チェック
                if (this.txtMasterName.Text.Length == 0)
                {
                    // E006 means the name is empty. Focus returns to the name box so the user can
                    // correct it.
                    PckaikeiUIUtil.ShowMessage("E006", MessageState.Error, "マスタ取込情報名称");
                    this.txtMasterName.Focus();
                    return;
                }

                //空白のみチェック
                if (PckaikeiUIUtil.IsWhiteSpaceOnly(this.txtMasterName.Text))
                {
                    // E011 rejects a name that has length but holds only white space.
                    PckaikeiUIUtil.ShowMessage("E011", MessageState.Error, "マスタ取込情報名称");
                    this.txtMasterName.Focus();
                    return;
                }

                //マスタ取込情報名称重複チェック
                foreach (PckaikeiHenkanDef def in this.henkanDefList)
                {
                    // The compare is exact and case-sensitive against every existing definition
                    // name, so the duplicate check depends on the caller's collection being
                    // complete.
                    if (def.HenkanName == this.txtMasterName.Text)
                    {
                        PckaikeiUIUtil.ShowMessage("E008", MessageState.Error, "マスタ取込情報名称");
                        this.txtMasterName.Focus();
                        return;
                    }
                }


                
                    //新しい定義コードを取得
                    int henkanCode = this.henkanGW.GetNewHenkanCode(this.UserContext, this.henkanDefList.PackageID);
                    // The new code is fetched before the combo check. When quoting a KanjoKamoku,
                    // HojoKamoku or Bumon table, the code is then replaced.
                    PckaikeiHenkanDef def2 = null;

                
                        //マスタ取込情報を引用するチェックボックスがチェックされている場合
                        if (this.chkUseBaseMaster.Checked)
                        {
                            //コンボボックスチェック
                            if (this.cboJalnorexMaster.SelectedIndex < 0)
                            {
                                //引用先のマスタ取込情報名称必須チェック
                                PckaikeiUIUtil.ShowMessage("E007", MessageState.Error, "引用先のマスタ取込情報");
                                // E007 means the checkbox is ticked but no master is selected.
                                this.cboJalnorexMaster.Focus();
                                return;
                            }

                            
                            //EPAP定義IDに科目・部門・補助のいずれかを選んでいた時の処理
                            PckaikeiInyoMasterKbn inyoMasterKbn =
                                (PckaikeiInyoMasterKbn)(((DataTable)this.cboJalnorexMaster.SelectedItem.Value).ExtendedProperties["InyoMasterKbn"]);

                            //取込EPAP定義IDの設定値は、EPAPマスタ定義IDによって異なる
                            if (inyoMasterKbn == PckaikeiInyoMasterKbn.KanjoKamoku)
                            {
                                // Example: quoting a HojoKamoku table always gives code 2,
                                // whatever the gateway returned. Quoting an Other table keeps the
                                // fetched code.
                                henkanCode = 1;
                            }
                            else if (inyoMasterKbn == PckaikeiInyoMasterKbn.HojoKamoku)
                            {
                                henkanCode = 2;
                            }
                            else if (inyoMasterKbn == PckaikeiInyoMasterKbn.Bumon)
                            {
                                henkanCode = 3;
                            }
                            // The definition takes the kind of the selected table and uses that
                            // DataTable as its data source.
                            def2 = new PckaikeiHenkanDef(this.henkanDefList.PackageID, henkanCode, this.txtMasterName.Text, inyoMasterKbn);
                            def2.DataSource = (DataTable)this.cboJalnorexMaster.SelectedItem.Value;
                        }
                        else
                        {
                            // Without quoting, the kind is Other and the data source is an empty
                            // table.
                            def2 = new PckaikeiHenkanDef(this.henkanDefList.PackageID, henkanCode, this.txtMasterName.Text, PckaikeiInyoMasterKbn.Other);
                            //引用しない場合
                            def2.DataSource = new DataTable();
                            //引用しない場合、以降の変換定義データ検索で不備が出ないように必要最低限のスキーマを追加
                            def2.DataSource.Columns.Add("HenkanMotoCode");
                            // As the existing comment says, these columns give later searches the
                            // schema they need even when the table has no rows.
                            def2.DataSource.Columns.Add("HenkanMotoName");
                            def2.DataSource.Columns.Add("EPAPCode");
                            def2.DataSource.Columns.Add("EPAPName");
                            def2.DataSource.Columns.Add("YosoKbn");
                            // Comparisons on this table will treat codes that differ only in case
                            // as different.
                            def2.DataSource.CaseSensitive = true;
                        }

                        //科目体系内部IDが未設定(-1)の場合、変換定義を登録
                        if (this.kamokuTaikeiNaibuID < 0)
                        {
                            // With an ID of 0 or above, the definition is only added to the
                            // in-memory collection, and saving it is left to the caller.
                            this.henkanGW.InsertHenkanAll(this.UserContext, def2);
                        }

                        //各情報を変換定義情報に登録
                        this.henkanDefList.Add(def2);

                        // DialogResult.OK tells the caller that the collection now holds the new
                        // definition.
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                    
                
            }
            catch (Exception ex)
            {
                //例外メッセージを表示
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }
        #endregion
    }
}
