/*
 * Signs in to freee through an embedded browser, exchanges the authorization code for a token, and
 * loads the names of the chosen company's wallets and account items into the left-hand input sheet
 * as code/name rows. wb_DocumentCompleted reacts to each finished page load: it fills in and
 * submits the login form once, reads the code from the authorize page, and otherwise shows the
 * browser window to the user. After a successful exchange it calls GetFreeeData, which checks the
 * signed-in user, picks a company, fetches the lists and rebinds the sheet. The fields prgFrm,
 * isFreeeLoginClick, freeeLoginData and api carry state between these page loads. When the flow
 * ends, by success, cancel or error, the read button and F2 are enabled again and a refresh token
 * is saved through SetRefreshToken: the API's current one on success or cancel, an empty one on
 * failure.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using System.ServiceModel.Web;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.Misc;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;
using Jalnorex.Ixvorio.Pckaikei.UI.ServiceGateway;
using Jalnorex.Ixvorio.Zai.Fw.UI;
using Jalnorex.Ixvorio.Zai.Fw.BusinessLogic;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.ElTabelle.DataModels;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 会計ソフトマスタ上書きメンテナンス
    /// </summary>
    public partial class frmPckaikeiMasterParamMapping : frmZaiFwFormBase
    {
        public enum FormMode
        {
            NomalMode,
            FocusMode,
            ComboBoxMode
        }

        /// <summary>
        /// マスターの履歴を保存するための項目定義
        /// </summary>
        #region 指定日の履歴作成
        private DataSet MakeHistoryMasterData()
        {
            // Builds only an empty schema for the history table; no rows are added here.
            DataSet ds = new DataSet();
            // String comparisons in this DataSet's tables treat upper and lower case as different.
            ds.CaseSensitive = true;

            ds.Tables.Add("M_ZaiHistoryMaster");
            // The DataSet is new, so index 0 is the table that was just added.
            DataTable dt = ds.Tables[0];
            dt.Columns.Add("JimushoID", typeof(string));
            dt.Columns.Add("NaibuID", typeof(int));
            dt.Columns.Add("MasterKbn", typeof(string));
            dt.Columns.Add("ActionKbn", typeof(string));
            dt.Columns.Add("UserID", typeof(string));
            dt.Columns.Add("KamokuNaibuID", typeof(int));
            dt.Columns.Add("HojoNaibuID", typeof(int));
            dt.Columns.Add("BumonNaibuID", typeof(int));
            dt.Columns.Add("Code", typeof(string));
            dt.Columns.Add("Name", typeof(string));
            dt.Columns.Add("LastUpdateTime", typeof(DateTime));
            dt.Columns.Add("LastUpdateUserID", typeof(string));
            return ds;
        }

        #endregion

        /// <summary>
        ///会計ソフトマスタ上書きメンテナンスのfreeeブラウザー読込完了処理
        /// </summary>
        #region wb_DocumentCompleted

        /// <summary>
        /// freeeブラウザー読込完了処理
        /// </summary>
        /// <param name="sender">イベントの送信者</param>
        /// <param name="e">イベント変数</param>
        private void wb_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            try
            {
                WebBrowser wb = (WebBrowser)sender;
                string cc = "";
                // WebBrowser raises DocumentCompleted for frames as well, so only the load whose
                // URL matches the browser's own URL, the top-level page, is handled.
                if (e.Url == wb.Url)
                {
                    // The dialog is created only when none exists, so later page loads in the same
                    // sign-in reuse it.
                    if (prgFrm == null)
                    {
                        prgFrm = new JalnorexProgressDialog();
                        prgFrm.Title = "freee連携";
                        prgFrm.TextVisible = true;
                        prgFrm.UseWaitMessage = true;
                        prgFrm.Message = "freeeにアクセスしています。";
                        prgFrm.Show();
                    }
                    
                    // ログインページ判定
                    if (e.Url.AbsoluteUri.Equals(PckaikeiFreeeApi.Url(@"https://accounts.secure.freee.co.jp/login")))
                    {
                        // ブラウザログインページ表示中
                        prgFrm.Message = "freeeにログインしています。";
                        // The first time the login page appears, the stored credentials are filled
                        // in and submitted. If the login page appears again after that click, the
                        // sign-in was not accepted, and the else branch ends the flow with an
                        // error.
                        if (!isFreeeLoginClick)
                        {
                            HtmlDocument doc = wb.Document;
                            HtmlElementCollection col = doc.GetElementsByTagName("input");
                            // The input collection is indexed by element name or id; if either
                            // field is missing, the null element throws and the catch below
                            // handles it.
                            HtmlElement elm0 = col["email"];
                            elm0.SetAttribute("value", freeeLoginData.FreeeMailAddress);
                            HtmlElement elm = col["password"];
                            elm.SetAttribute("value", freeeLoginData.FreeePassword);
                            // Submits the form by clicking the first element named commit.
                            col.GetElementsByName("commit")[0].InvokeMember("click");
                            // クリックした時にクリック済みとするフラグを変える
                            isFreeeLoginClick = true;
                        }
                        else
                        {
                            // ログインボタンクリック後はエラーとする
                            ProgressDialogClose();
                            PckaikeiUIUtil.ShowMessage("E029", MessageState.Error);
                            // Resets the flag so that a later attempt fills in the form again.
                            isFreeeLoginClick = false;

                            // トークン情報の更新
                            SetRefreshToken(string.Empty);

                            btnReadFreeeData.Enabled = true;
                            this.uclBaseFunction.F2Enabled = true;
                            return;
                        }
                    }
                    else if (e.Url.AbsoluteUri.Contains(PckaikeiFreeeApi.Url(@"https://accounts.secure.freee.co.jp/public_api/authorize/")))
                    {
                        // The browser window is hidden while the code is read and exchanged.
                        frmFreee.Visible = false;
                        prgFrm.Message = "freeeから認証コードを取得しています。";
                        // クリック済みフラグを戻す
                        isFreeeLoginClick = false;
                        // The authorization code is taken from the value attribute of the element
                        // with id clipboard-target; if that element is absent, the null reference
                        // is handled by the catch below.
                        cc = wb.Document.GetElementById("clipboard-target").GetAttribute("value");

                        if (!string.IsNullOrEmpty(cc))
                        {
                            // 認証コードを使ってリフレッシュトークンを取得
                            api.GetRefreshToken(cc);

                            // freeeから勘定科目情報を取得して処理する
                            GetFreeeData();
                        }
                        else
                        {
                            ProgressDialogClose();
                            PckaikeiUIUtil.ShowMessage("E013", MessageState.Error, "認証コード", "取得");

                            // トークン情報の更新
                            SetRefreshToken(string.Empty);

                            btnReadFreeeData.Enabled = true;
                            this.uclBaseFunction.F2Enabled = true;
                            return;
                        }
                    }
                    else
                    {
                        // Any other page is left to the user: the progress dialog closes and the
                        // browser window is shown.
                        ProgressDialogClose();
                        frmFreee.Visible = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Also handles exceptions that GetFreeeData rethrows, so every failure clears the
                // saved token and enables the controls again.
                ProgressDialogClose();
                PckaikeiUIUtil.ShowErrorMessage(ex);
                SetRefreshToken(string.Empty);

                btnReadFreeeData.Enabled = true;
                this.uclBaseFunction.F2Enabled = true;
                return;
            }
        }

        /// <summary>
        /// freeeからUserを取得して処理する
        /// </summary>
        private void GetFreeeData()
        {
            try
            {
                prgFrm.Message = "freeeからユーザー情報を取得しています。";

                // freeeからUserを取得する
                PckaikeiFreeeApiData.User resultUser = api.GetUser();
                // A null result, a false status or a missing user all count as failure.
                if (resultUser == null ||
                    resultUser.status == false || resultUser.user == null)
                {
                    ProgressDialogClose();
                    PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeのユーザ情報取得", "勘定科目CSV", "会計パッケージ取込");

                    // トークン情報の更新
                    SetRefreshToken(string.Empty);

                    btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }
                else if (!resultUser.user.email.Equals(freeeLoginData.FreeeMailAddress))
                {
                    ProgressDialogClose();
                    PckaikeiUIUtil.ShowMessage("E034", MessageState.Error);

                    // トークン情報の更新
                    SetRefreshToken(string.Empty);

                    btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }

                prgFrm.Message = "freeeから事業所情報を取得しています。";

                // 事業所取得
                PckaikeiFreeeApiData.Companies resultCompany = api.GetCompanies();
                // Stays 0 until a company is chosen below.
                int companyId = 0;
                if (resultCompany == null ||
                    resultCompany.status == false || resultCompany.companies == null || resultCompany.companies.Count <= 0)
                {
                    ProgressDialogClose();
                    PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの事業所情報取得", "勘定科目CSV", "会計パッケージ取込");

                    // トークン情報の更新
                    SetRefreshToken(string.Empty);

                    btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }
                else
                {
                    // 事業所が複数の場合、事業所リストの待ち表示したのち
                    // 事業所入力ダイアログを起動して、OKだったら処理を続行する
                    if (resultCompany.companies.Count > 1)
                    {
                        // With several companies, their ids and display names are put into a table
                        // that the picker dialog receives through the data holder.
                        DataTable jigyoList = new DataTable();
                        jigyoList.Columns.Add("id", typeof(int));
                        jigyoList.Columns.Add("display_name", typeof(string));

                        foreach (PckaikeiFreeeApiData.Companies.company c in resultCompany.companies)
                        {
                            DataRow dr = jigyoList.NewRow();
                            dr["id"] = c.id;
                            dr["display_name"] = c.display_name;
                            jigyoList.Rows.Add(dr);
                        }

                        PckaikeiFreeeJigyoshoDataHolder dh = new PckaikeiFreeeJigyoshoDataHolder();
                        dh.JigyoshoList = jigyoList;

                        // プログレス停止
                        ProgressDialogClose();

                        // 事業所入力ダイアログ起動
                        using (frmPckaikeiFreeeJigyoshoList f = new frmPckaikeiFreeeJigyoshoList())
                        {
                            // Cancelling saves the API's current refresh token instead of clearing
                            // it as the error paths do.
                            if (FormController.Instance.ShowDialog(f, this, dh) != DialogResult.OK)
                            {
                                // プログレス停止
                                ProgressDialogClose();

                                // トークン情報の更新
                                SetRefreshToken(api.RefreshToken);

                                // 画面制御
                                btnReadFreeeData.Enabled = true;
                                this.uclBaseFunction.F2Enabled = true;
                                return;
                            }

                            // The id the user picked in the dialog.
                            companyId = f.CompanyId;
                        }

                        // プログレス表示再開
                        prgFrm = new JalnorexProgressDialog();
                        prgFrm.Title = "freee連携";
                        prgFrm.TextVisible = true;
                        prgFrm.UseWaitMessage = true;
                        prgFrm.Message = "freeeから勘定科目情報を取得しています。";
                        prgFrm.Show();
                    }
                    else
                    {
                        // A single company is used without asking.
                        companyId = resultCompany.companies[0].id;
                    }
                }

                prgFrm.Message = "freeeから勘定科目情報を取得しています。";

                // 口座取得
                PckaikeiFreeeApiData.Walletables walletables = api.GetWalletables(companyId);
                // An empty wallet list is treated as an error, so a company with no wallets stops
                // here even if it has account items.
                if (walletables == null ||
                    walletables.status == false || walletables.walletables == null || walletables.walletables.Count <= 0)
                {
                    ProgressDialogClose();
                    PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの勘定科目一覧取得", "勘定科目CSV", "会計パッケージ取込");

                    // トークン情報の更新
                    SetRefreshToken(string.Empty);

                    btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }

                // 勘定科目取得
                PckaikeiFreeeApiData.AccountItems accountItems = api.GetAccountItems(companyId);
                if (accountItems == null ||
                    accountItems.status == false || accountItems.account_items == null || accountItems.account_items.Count <= 0)
                {
                    ProgressDialogClose();
                    PckaikeiUIUtil.ShowMessage("E030", MessageState.Error, "freeeの勘定科目一覧取得", "勘定科目CSV", "会計パッケージ取込");

                    // トークン情報の更新
                    SetRefreshToken(string.Empty);

                    btnReadFreeeData.Enabled = true;
                    this.uclBaseFunction.F2Enabled = true;
                    return;
                }

                // 口座、勘定科目のデータを合わせて、freeeから取得するデータとする
                List<string> freeeData = new List<string>();
                foreach (PckaikeiFreeeApiData.Walletables.Walletable w in walletables.walletables)
                {
                    freeeData.Add(w.name);
                }
                foreach (PckaikeiFreeeApiData.AccountItems.AccountItem account in accountItems.account_items)
                {
                    freeeData.Add(account.name);
                }

                // 格納用
                Hashtable excludeList = new Hashtable();

                // 自勘定科目のデータテーブル生成
                DataTable dtWork = new DataTable();
                dtWork.Columns.Add("code");
                dtWork.Columns.Add("name");
                // Case-sensitive, so in the Select below "Cash" and "cash" count as different
                // codes.
                dtWork.CaseSensitive = true;
                dtWork.BeginLoadData();

                // 勘定科目の読込
                for (int i = 0; i < freeeData.Count; i++)
                {
                    object[] objAry = new object[2];
                    objAry[0] = freeeData[i];
                    // The same name fills both the code and the name column.
                    objAry[1] = freeeData[i];

                    // コードと科目名が両方空白の場合は取り込まない
                    if (objAry[0].ToString().Length > 0 && objAry[1].ToString().Length > 0)
                    {
                        // コードが重複していた場合、
                        if (dtWork.Select("code = '" + Strings.EscapeQ(objAry[0].ToString(), false) + "'").Length > 0)
                        {
                            // 同じ代表コードの場合、2つ目以降は取込対象外
                            if (!excludeList.ContainsKey(objAry[0].ToString()))
                            {
                                // 代入するのみにする
                                excludeList[objAry[0].ToString()] = null;
                                PckaikeiLog.Instance.WriteLog(LogLevel.Warn,
                                        PckaikeiMessage.Message("W005", objAry[0].ToString()));
                            }
                        }
                        else
                        {
                            dtWork.Rows.Add(objAry);
                        }
                    }
                }

                dtWork.EndLoadData();

                // 左側Sheet読み込み処理
                #region SheetのDataSourceに値を設定
                PckaikeiUIUtil.SheetUpdating(shtInput, false);
                //シート表示をクリアしないとdatasourceに値を設定できない
                shtInput.DataSource = null;
                // Clears the old rows after the data source is unbound and before the new table is
                // bound.
                shtInput.MaxRows = 0;

                //Sheetにデータを表示する
                shtInput.DataSource = dtWork;

                //シートを初期化
                shtInput.Controller.InitCell();

                //列毎の入力状況の色付けする
                this.SetColorAll();

                //Sheetアップデーティング開始
                PckaikeiUIUtil.SheetUpdating(shtInput, true);
                #endregion

                //表示モードを全件表示に
                if (shtMasterMapping.MaxRows > 0 && this.opsShowMode.CheckedIndex != (int)ShowTypeEnum.All)
                    this.opsShowMode.CheckedIndex = (int)ShowTypeEnum.All;

                // トークン情報の更新
                SetRefreshToken(api.RefreshToken);

                // プログレスダイアログ停止
                ProgressDialogClose();

                btnReadFreeeData.Enabled = true;
                this.uclBaseFunction.F2Enabled = true;
            }
            catch (Exception ex)
            {
                // Passes the exception up to wb_DocumentCompleted, whose catch shows it and resets
                // the token and controls.
                throw ex;
            }
        }

        /// <summary>
        /// freeeから取得したリフレッシュトークンを保存する
        /// </summary>
        /// <param name="refreshToken">リフレッシュトークン</param>
        private void SetRefreshToken(string refreshToken)
        {
            // Overwrites only the token in freeeLoginData and then saves the whole login setting
            // for the current user through the gateway; an empty string clears the stored token.
            freeeLoginData.FreeeRefreshToken = refreshToken;
            freeeGW.SetLoginSetting(this.UserContext, this.UserContext.User.UserID, freeeLoginData);
        }

        /// <summary>
        /// Values are cast to int and used as the opsShowMode option index, so All selects index 0;
        /// reordering the members changes which option gets checked.
        /// </summary>
        internal enum ShowTypeEnum
        {
            All,
            HasMapping,
            Nothing
        }
        #endregion
    }
}
