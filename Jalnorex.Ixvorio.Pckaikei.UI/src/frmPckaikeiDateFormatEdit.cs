/*
 * Shows an editable sheet of user-defined date formats, bound to the DataTable that the caller
 * supplies through DataFormatTable. OnLoad gives column 1 a fixed two-item drop-down, binds the
 * table and initializes the sheet. The Add and Delete buttons change rows through the sheet's
 * controller. Set validates every row, numbers column 0 upward from
 * PckaikeiDateFormatDictionary.DefaultMaxFormatKbn + 1 and closes with DialogResult.OK. Cancel
 * just closes. OnClosed detaches the table from the sheet.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text.RegularExpressions;
using System.Windows.Forms;

using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.ElTabelle.Editors;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.UI;

using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Pckaikei.UI;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 日付フォーマット編集画面クラスです。
    /// </summary>
    [ClassVersion("10.0.0")]
    public partial class frmPckaikeiDateFormatEdit : FormBase
    {
        #region フィールド

        /// <summary>
        /// Must be assigned before the form loads, because OnLoad binds it to the sheet only once;
        /// assigning it later does not rebind the sheet.
        /// </summary>
        private System.Data.DataTable m_DataFormatTable;

        /// <summary>
        /// 日付フォーマットデータテーブルを取得、設定します。(オプションで指定できるようにします）
        /// </summary>
        public System.Data.DataTable DataFormatTable
        {
            get { return m_DataFormatTable; }
            set { m_DataFormatTable = value; }
        }

        private readonly PckaikeiPackageQueryLogicGW PackageGW = new PckaikeiPackageQueryLogicGW();

        #endregion

        #region コンストラクタ

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public frmPckaikeiDateFormatEdit()
        {
            InitializeComponent();
        }

        #endregion

        #region イベント処理

        #region 画面起動時

        /// <summary>
        /// 画面起動時処理を行います。
        /// </summary>
        /// <param name="e"></param>
        protected override void OnLoad(EventArgs e)
        {
            try
            {
                // The base load runs first, then the sheet is set up. If any step in this block
                // throws, message E018 is shown and logged, and the form closes rather than
                // staying half initialized.
                base.OnLoad(e);

                // The editor is not editable, so column 1 can only hold one of the two listed
                // items or stay empty; Validate rejects the empty case.
                this.combo = new ComboBoxEditor();
                this.combo.Items.Add("西暦");
                this.combo.Items.Add("和暦");
                this.combo.Editable = false;

                // Column 1 is the column that Validate checks for an empty value, reporting it as
                // "形式".
                this.shtFormat.Columns[1].Editor = this.combo;

                //行の高さを変更
                this.shtFormat.Rows.SetAllRowsHeight(20);

                //データソース設定
                this.shtFormat.DataSource = this.m_DataFormatTable;

                //シートを初期化する
                this.shtFormat.Controller.InitSheet();
            }
            catch (Exception ex)
            {
                // E018 covers every failure during setup, whether in binding, the editor or
                // InitSheet.
                PckaikeiUIUtil.ShowMessageWithWriteLog("E018", ex);

                this.CloseMe();
            }
        }

        #endregion

        #region 画面終了時

        /// <summary>
        /// 画面終了時処理を行います。
        /// </summary>
        protected override void OnClosed(EventArgs e)
        {
            base.OnClosed(e);

            // Runs after the base close handling and unbinds the sheet; the table itself is still
            // reachable through DataFormatTable.
            this.shtFormat.DataSource = null;
        }

        #endregion

        #endregion

        #region ボタンイベント処理

        #region 追加ボタン押下時

        /// <summary>
        /// 追加ボタン押下時処理を行います。
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">イベントデータ</param>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            //ActiveBookに指定できるFocus可能オブジェクトは、1つだけです。
            //先に 'シート' を活性させると、処理の真ん中で処理が勝手に動いて処理がまだ終わっていない事になる。
            //1つ前にフォーカスがあったオブジェクトのイベントが走る。
            PckaikeiUIUtil.SheetUpdating(this.shtFormat, false);

            // Sheet updating is switched off before the try block and switched back on in finally,
            // so the sheet is re-enabled even when AddLine throws. Focus then moves to column 1 of
            // the last row, where the new line is expected to be: with 3 rows before the add,
            // MaxRows is 4 and the position is (1, 3).
            try
            {
                //行を追加する
                this.shtFormat.Controller.AddLine();

                //フォーカスを設定
                this.shtFormat.ActivePosition = new Position(1, this.shtFormat.MaxRows - 1);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(this.shtFormat, true);
            }
        }

        #endregion

        #region 削除ボタン押下時

        /// <summary>
        /// 削除ボタン押下時処理を行います。
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">イベントデータ</param>
        private void btnDel_Click(object sender, EventArgs e)
        {
            //ActiveBookに指定できるFocus可能オブジェクトは、1つだけです。
            //先に 'シート' を活性させると、処理の真ん中で処理が勝手に動いて処理がまだ終わっていない事になる。
            //1つ前にフォーカスがあったオブジェクトのイベントが走る。
            PckaikeiUIUtil.SheetUpdating(this.shtFormat, false);

            // The early return on an empty sheet still passes through finally, so updating is
            // restored. Otherwise the row at the active position is deleted only after the user
            // confirms.
            try
            {
                //シート上の行数が0行の場合
                if (this.shtFormat.MaxRows == 0)
                {
                    //抜ける
                    return;
                }

                /* メッセージを表示する */
                //メッセージコードを作成します
                string msgCode = "C002";

                //メッセージタイプを作成します
                MessageState msgState = MessageState.Confirm;

                // Fills the {0} placeholder of confirmation message C002.
                var param = new string[] { "フォーマット" };

                //"この{0}を削除します。よろしいでしょうか?" のメッセージを表示
                if (PckaikeiUIUtil.ShowMessage(msgCode, msgState, param) != DialogResult.Yes)
                {
                    // Any answer other than Yes leaves the sheet unchanged.
                    return;
                }

                //削除する
                this.shtFormat.Controller.DeleteLine(this.shtFormat.ActivePosition.Row);
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
            finally
            {
                PckaikeiUIUtil.SheetUpdating(this.shtFormat, true);
            }
        }

        #endregion

        #region 設定ボタン押下時

        /// <summary>
        /// 設定ボタン押下時処理を行います。
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">イベントデータ</param>
        private void btnSet_Click(object sender, EventArgs e)
        {
            // Errors thrown while numbering or closing are shown to the user, and the form stays
            // open.
            try
            {
                //入力チェック
                if (this.Validate() == false)
                {
                    // On a validation failure, column 0 is not renumbered and the form stays open
                    // with focus on the offending cell.
                    return;
                }

                // Keys are renumbered on every Set in the current row order, so a deleted row
                // leaves no gap. For example, if DefaultMaxFormatKbn is 10, three rows get 11, 12
                // and 13.
                int keyCount = PckaikeiDateFormatDictionary.DefaultMaxFormatKbn + 1;

                //書式区分を採番
                for (int i = 0; i < this.shtFormat.MaxRows; i++)
                {
                    this.shtFormat[0, i].Value = keyCount++;
                }

                // Setting DialogResult before Close lets the caller tell a confirmed edit apart
                // from Cancel, whose button carries DialogResult.Cancel.
                this.DialogResult = DialogResult.OK;

                this.Close();
            }
            catch (Exception ex)
            {
                PckaikeiUIUtil.ShowErrorMessage(ex);
            }
        }

        #endregion

        #region キャンセルボタン押下時

        /// <summary>
        /// キャンセルボタン押下時処理を行います。
        /// </summary>
        /// <param name="sender">イベントソース</param>
        /// <param name="e">イベントデータ</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion
        #endregion

        #region #1.Validate()メソッド

        /// <summary>
        /// 単票入力時の入力チェックを行います。
        /// </summary>
        /// <returns>True:入力チェックOK、False:入力チェックエラー</returns>
        private Boolean Validate()
        {
            //入力エラーのセルを設定するための変数
            var errPos = Position.Empty;
            bool result;
            
            // Every failing branch sets errPos just before it returns false, and the finally block
            // then moves focus to that cell. When all rows pass, errPos stays Empty and focus is
            // left alone.
            try
            {
                // Rows are checked in order and checking stops at the first error. Within a row
                // the order is: column 1 empty, column 2 empty, column 2 only whitespace, column 2
                // containing '#', then column 2 made only of letters but not 8 characters long.
                for (int i = 0; i < this.shtFormat.MaxRows; i++)
                {
                    if (this.shtFormat[1, i].Text == string.Empty)
                    {
                        /* 入力エラーメッセージを表示 */
                        //パラメータの設定
                        var param = new string[] { "形式" };
                        PckaikeiUIUtil.ShowMessage("E007", param);
                        errPos = new Position(1, i);
                        result = false;
                        return result;
                    }

                    if (this.shtFormat[2, i].Text == string.Empty)
                    {
                        /* 入力エラーメッセージを表示 */
                        //パラメータの設定
                        var param = new string[] { "フォーマット" };
                        PckaikeiUIUtil.ShowMessage("E006", param);
                        errPos = new Position(2, i);
                        result = false;
                        return result;
                    }

                    // Reached only for non-empty text, so this branch catches values such as "   "
                    // that passed the empty check.
                    if (PckaikeiUIUtil.IsWhiteSpaceOnly(this.shtFormat[2, i].Text) == true)
                    {
                        /* 入力エラーメッセージを表示 */
                        //パラメータの設定
                        var param = new string[] { "フォーマット" };
                        PckaikeiUIUtil.ShowMessage("E011", param);
                        errPos = new Position(2, i);
                        result = false;
                        return result;
                    }

                    // The character class "[#]" matches a '#' anywhere in the text, so "yy#mm" is
                    // rejected with E025 and '#' as its parameter.
                    if (Regex.IsMatch(this.shtFormat[2, i].Text, "[" + '#' + "]"))
                    {
                        //パラメータの設定
                        var param = new string[] { "\"" + '#' + "\"" };

                        /* エラーメッセージ表示 */
                        PckaikeiUIUtil.ShowMessage("E025", param);

                        //エラーが発生したセルの場所を保存
                        errPos = new Position(2, i);

                        result = false;
                        return result;
                    }

                    // The length rule applies only to text made entirely of ASCII letters. For
                    // example, "yyyymmdd" (8 letters) passes, "yymmdd" (6) fails with E024, and
                    // "yyyy/mm/dd" contains '/' and skips this check.
                    if (Regex.IsMatch(this.shtFormat[2, i].Text, @"^[a-zA-Z]+$"))
                    {
                        if (this.shtFormat[2, i].Text.Length != 8)
                        {
                            //パラメータの設定
                            var param = new string[] { "フォーマット" };

                            /* エラーメッセージ表示 */
                            PckaikeiUIUtil.ShowMessage("E024", param);

                            //エラーが発生したセルの場所を保存
                            errPos = new Position(2, i);

                            result = false;
                            return result;
                        }
                    }
                }

                // Also reached when the sheet has no rows, so an empty list validates
                // successfully.
                result = true;
                return result;
            }
            finally
            {
                //入力エラーのセルに移動
                if (errPos != Position.Empty)
                {
                    //編集をロック
                    PckaikeiUIUtil.SheetUpdating(this.shtFormat, false);

                    //エラーが発生したセルにフォーカスをセット
                    this.shtFormat.ActivePosition = errPos;

                    //フォーカス移動
                    this.shtFormat.Focus();

                    //編集をロック解除
                    PckaikeiUIUtil.SheetUpdating(this.shtFormat, true);
                }
            }
        }
        #endregion
    }
}
