/*
 * Client for an OAuth2-protected accounting web API. GetOAuth2CodeUrl gives the authorization
 * address, and the code sent back to the redirect URI goes to GetRefreshToken, which stores the
 * refresh token. Every data call first runs GetAccessToken on the stored token: it posts to the
 * token endpoint, keeps the new refresh token and returns an access token for the bearer header.
 * Responses are deserialized from JSON, or read as Shift_JIS text for CSV downloads. Errors are
 * not thrown but come back as status false with the exception message, and each request
 * temporarily switches the process-wide TLS setting.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Runtime.Serialization.Json;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class PckaikeiFreeeApi
    {
        #region パラメータ
        /// <summary>
        /// 有効とするプロトコル（TLS1.1,1.2）
        /// </summary>
        private SecurityProtocolType tls11_12Protocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        /// <summary>
        /// クライアントID
        /// </summary>
        protected string CLIENT_ID;
        /// <summary>
        /// クライアントシークレット
        /// </summary>
        protected string CLIENT_SECRET;
        /// <summary>
        /// コールバックURL
        /// </summary>
        protected string REDIRECT_URI;

        /// <summary>
        /// リフレッシュトークン
        /// </summary>
        public string RefreshToken
        {
            // GetRefreshToken and GetAccessToken overwrite this on success, so read it back after
            // calls to keep the latest value.
            get { return refreshToken; }
            set { refreshToken = value; }
        }
        /// <summary>
        /// Empty until GetRefreshToken succeeds or the property is set.
        /// </summary>
        private string refreshToken = "";
        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="client_id">クライアントID</param>
        /// <param name="client_secret">クライアントシークレット</param>
        /// <param name="redirect_uri">コールバックURI</param>
        public PckaikeiFreeeApi(string client_id, string client_secret, string redirect_uri)
        {
            // Stored as given and sent with every token request; CLIENT_ID and REDIRECT_URI also
            // go into the authorization address.
            CLIENT_ID = client_id;
            CLIENT_SECRET = client_secret;
            REDIRECT_URI = redirect_uri;
        }

        #endregion

        #region メソッド

        /// <summary>
        /// 認可ＵＲＬ
        /// </summary>
        /// <returns>URL</returns>
        public string GetOAuth2CodeUrl()
        {
            // Only the fixed prefix goes through Url; the client ID, redirect URI and
            // response_type=code are appended after it as given. Opening the result lets the user
            // grant access, after which the redirect carries the code that GetRefreshToken takes.
            return Url("https://accounts.secure.freee.co.jp/public_api/authorize?client_id=") + CLIENT_ID + "&redirect_uri=" + REDIRECT_URI + "&response_type=code";
        }

        /// <summary>
        /// 認可ＵＲＬ認可時のトークンを取得
        /// </summary>
        /// <param name="code">認可した場合に返却されるcode</param>
        /// <returns>空文字（リフレッシュトークンはRefreshTokenに保持）</returns>
        public string GetRefreshToken(string code)
        {
            // Authorization-code grant: the body carries the code, the client credentials and the
            // redirect URI as a form-encoded string. An empty token is passed to PostResponse, so
            // no Authorization header is added.
            var data = "code=" + code + "&grant_type=authorization_code&client_id=" + CLIENT_ID + "&client_secret=" + CLIENT_SECRET + "&redirect_uri=" + REDIRECT_URI;
            var responseData = PostResponse(Url("https://accounts.secure.freee.co.jp/public_api/token"), data, "");
            // On failure refreshToken keeps its previous value. The return value is always empty
            // either way, so callers read RefreshToken instead.
            if (responseData.status)
            {
                refreshToken = responseData.refresh_token;
            }
            return "";
        }
        /// <summary>
        /// アクセストークンを取得
        /// </summary>
        /// <param name="refreshToken">アクセス権の有効期限を延長するリフレッシュトークン</param>
        /// <returns>アクセストークン</returns>
        public string GetAccessToken(string refreshToken)
        {
            // Refresh grant using the token passed in. The data methods pass the field itself, so
            // a successful call both returns an access token and replaces the field with the
            // refresh token from the response.
            var data = "refresh_token=" + refreshToken + "&grant_type=refresh_token&client_id=" + CLIENT_ID + "&client_secret=" + CLIENT_SECRET + "&redirect_uri=" + REDIRECT_URI;
            var responseData = PostResponse(Url("https://accounts.secure.freee.co.jp/public_api/token"), data, "");
            if (responseData.status)
            {
                this.refreshToken = responseData.refresh_token;
                return responseData.access_token;
            }
            // An empty string means the token request failed; refreshToken is then left unchanged.
            return "";
        }

        /// <summary>
        /// Post API呼出処理
        /// </summary>
        /// <param name="uri">URI</param>
        /// <param name="postStr">データ</param>
        /// <param name="refreshToken">リフレッシュトークン</param>
        /// <returns></returns>
        protected PckaikeiFreeeApiData.Token PostResponse(string uri, string postStr, string refreshToken)
        {
            HttpWebRequest request = null;
            HttpWebResponse response = null;
            Stream requestStream = null;
            Stream responseStream = null;
            StreamReader reader = null;
            var postData = new PckaikeiFreeeApiData.Token();
            // The process-wide protocol setting is saved before the try so that finally can put it
            // back on any path. Nested calls save and restore in the same way, so the outermost
            // call still restores the first value.
            SecurityProtocolType rollbackProtocol = ServicePointManager.SecurityProtocol;
            try
            {
                // TLS1.1,1.2を有効に保存前のプロトコルを保持する
                ServicePointManager.SecurityProtocol = tls11_12Protocol;
                byte[] postDatabytes = Encoding.UTF8.GetBytes(postStr);
                request = (HttpWebRequest)WebRequest.Create(uri);
                request.Method = "POST";
                // ContentLength must match the UTF-8 byte count written below, not the string
                // length; for example, each multi-byte character adds more than one.
                request.ContentLength = postDatabytes.Length;
                request.KeepAlive = true;
                // With a non-empty token, an access token is fetched first through GetAccessToken.
                // That call comes back here with an empty token, so the nesting is only one level
                // deep. Both branches use the form-encoded content type.
                if (refreshToken != null && !string.IsNullOrEmpty(refreshToken))
                {
                    request.ContentType = "application/x-www-form-urlencoded";
                    var accessToken = GetAccessToken(refreshToken);
                    request.Headers.Set("Authorization", "bearer " + accessToken);
                }
                else
                {
                    request.ContentType = "application/x-www-form-urlencoded";
                }
                request.Headers.Set("X-Api-Version", "2020-06-15");
                request.UserAgent = @"Mozilla/5.0 (Windows NT 6.3; WOW64; Trident/7.0; Touch; rv:11.0) like Gecko";
                requestStream = request.GetRequestStream();
                requestStream.Write(postDatabytes, 0, postDatabytes.Length);
                // The request stream is closed before GetResponse, so the body is complete when
                // the request is sent.
                requestStream.Close();
                // GetResponse throws for error status codes, which lands in the catch below.
                response = (HttpWebResponse)request.GetResponse();
                responseStream = response.GetResponseStream();
                reader = new StreamReader(responseStream, System.Text.Encoding.GetEncoding("UTF-8"));
                // Deserialization replaces postData with a new instance, so status must be set
                // after it. status and message carry no DataMember, so they are filled here rather
                // than read from JSON.
                postData = SerializeJsonData<PckaikeiFreeeApiData.Token>(reader.ReadToEnd());
                postData.status = true;
            }
            catch (Exception ex)
            {
                // If anything above throws, including deserialization, the instance created at the
                // start is returned with the exception message and status false.
                postData.message = ex.Message;
                postData.status = false;
            }
            finally
            {
                // 保存前のプロトコルへ戻す
                ServicePointManager.SecurityProtocol = rollbackProtocol;
                // The reader, response stream and response are closed in reverse order of opening,
                // each only if it was created.
                if (reader != null)
                {
                    reader.Close();
                }
                if (responseStream != null)
                {
                    responseStream.Close();
                }
                if (response != null)
                {
                    response.Close();
                }
            }

            return postData;
        }


        /// <summary>
        /// Get API呼出処理
        /// </summary>
        /// <typeparam name="T">取得する情報</typeparam>
        /// <param name="uri">URI</param>
        /// <param name="refreshToken">リフレッシュトークン</param>
        /// <returns></returns>
        protected T GetResponse<T>(string uri, string refreshToken) where T : PckaikeiFreeeApiDataBranch
        {
            HttpWebRequest request = null;
            HttpWebResponse response = null;
            Stream responseStream = null;
            StreamReader reader = null;
            // Activator creates an empty T, so a failure still returns an object of the requested
            // type carrying status and message.
            var responseData = System.Activator.CreateInstance<T>();
            SecurityProtocolType rollbackProtocol = ServicePointManager.SecurityProtocol;
            try
            {
                // TLS1.1,1.2を有効に保存前のプロトコルを保持する
                ServicePointManager.SecurityProtocol = tls11_12Protocol;
                request = (HttpWebRequest)WebRequest.Create(uri);

                // The access token is fetched anew on every call, which also rotates the stored
                // refresh token when the refresh succeeds. If the refresh fails, the header is
                // built from the empty string it returns.
                var accessToken = GetAccessToken(refreshToken);
                request.Headers.Set("Authorization", "Bearer " + accessToken);
                request.Headers.Set("X-Api-Version", "2020-06-15");

                request.ContentType = "application/json";
                request.KeepAlive = true;
                request.UserAgent = @"Mozilla/5.0 (Windows NT 6.3; WOW64; Trident/7.0; Touch; rv:11.0) like Gecko";
                response = (HttpWebResponse)request.GetResponse();
                responseStream = response.GetResponseStream();
                reader = new StreamReader(responseStream, System.Text.Encoding.GetEncoding("UTF-8"));
                // Same replace-then-set order for status as in PostResponse.
                responseData = SerializeJsonData<T>(reader.ReadToEnd());
                responseData.status = true;
            }
            catch (Exception ex)
            {
                responseData.message = ex.Message;
                responseData.status = false;
            }
            finally
            {
                // 保存前のプロトコルへ戻す
                ServicePointManager.SecurityProtocol = rollbackProtocol;
                if (reader != null)
                {
                    reader.Close();
                }
                if (responseStream != null)
                {
                    responseStream.Close();
                }
                if (response != null)
                {
                    response.Close();
                }
            }

            return responseData;
        }

        /// <summary>
        /// CSV取得処理
        /// </summary>
        /// <param name="uri">URI</param>
        /// <param name="refreshToken">リフレッシュトークン</param>
        /// <returns></returns>
        protected PckaikeiFreeeApiData.DownloadCsv GetResponse(string uri, string refreshToken)
        {
            HttpWebRequest request = null;
            HttpWebResponse response = null;
            // This non-generic overload is chosen when no type argument is given, and it returns
            // raw CSV text instead of parsed JSON.
            var responseData = new PckaikeiFreeeApiData.DownloadCsv();
            SecurityProtocolType rollbackProtocol = ServicePointManager.SecurityProtocol;
            try
            {
                // TLS1.1,1.2を有効に保存前のプロトコルを保持する
                ServicePointManager.SecurityProtocol = tls11_12Protocol;
                request = (HttpWebRequest)WebRequest.Create(uri);

                var accessToken = GetAccessToken(refreshToken);
                request.Headers.Set("Authorization", "Bearer " + accessToken);
                request.Headers.Set("X-Api-Version", "2020-06-15");
                request.ContentType = "text/comma-separated-values";
                request.KeepAlive = true;
                request.UserAgent = @"Mozilla/5.0 (Windows NT 6.3; WOW64; Trident/7.0; Touch; rv:11.0) like Gecko";
                response = (HttpWebResponse)request.GetResponse();
                using (var responseStream = response.GetResponseStream())
                {
                    using (var memoryStream = new System.IO.MemoryStream())
                    {
                        // The body is copied in 4096-byte chunks until Read returns 0 or less, so
                        // the whole download is in memory before decoding.
                        var buf = new byte[4096];
                        int readSize;
                        while (true)
                        {
                            readSize = responseStream.Read(buf, 0, buf.Length);
                            if (readSize <= 0) break;
                            memoryStream.Write(buf, 0, readSize);
                        }
                        // The full byte array is decoded as Shift_JIS in one pass, so multi-byte
                        // characters that straddle chunk boundaries stay intact.
                        responseData.csv_data = System.Text.Encoding.GetEncoding("shift_jis").GetString(memoryStream.ToArray());
                    }
                }
                responseData.status = true;
            }
            catch (Exception ex)
            {
                responseData.message = ex.Message;
                responseData.status = false;
            }
            finally
            {
                // 保存前のプロトコルへ戻す
                ServicePointManager.SecurityProtocol = rollbackProtocol;
                // The using blocks already closed the response stream; only the response itself is
                // closed here.
                if (response != null)
                {
                    response.Close();
                }
            }

            return responseData;
        }

        /// <summary>
        /// ユーザー情報取得
        /// </summary>
        /// <returns>ユーザー情報</returns>
        public PckaikeiFreeeApiData.User GetUser()
        {
            // Each public data method passes the current refreshToken field, so RefreshToken must
            // hold a usable token beforehand; the call may replace the stored token.
            var responseData = GetResponse<PckaikeiFreeeApiData.User>(Url("https://api.freee.co.jp/api/1/users/me?companies=false"), refreshToken);

            return responseData;
        }

        /// <summary>
        /// 会社情報取得
        /// </summary>
        /// <returns>会社情報</returns>
        public PckaikeiFreeeApiData.Companies GetCompanies()
        {
            // Same pattern as GetUser, with no query values.
            var responseData = GetResponse<PckaikeiFreeeApiData.Companies>(Url("https://api.freee.co.jp/api/1/companies"), refreshToken);

            return responseData;
        }

        /// <summary>
        /// 取引口座情報取得
        /// </summary>
        /// <param name="companyId">取得対象会社ＩＤ</param>
        /// <returns>取引口座情報</returns>
        public PckaikeiFreeeApiData.Walletables GetWalletables(int companyId)
        {
            // The company ID is appended after Url, as with the other query values.
            var responseData = GetResponse<PckaikeiFreeeApiData.Walletables>(Url("https://api.freee.co.jp/api/1/walletables?company_id=") + companyId, refreshToken);

            return responseData;
        }

        /// <summary>
        /// 勘定科目情報取得
        /// </summary>
        /// <param name="companyId">取得対象会社ＩＤ</param>
        /// <returns>勘定科目情報</returns>
        public PckaikeiFreeeApiData.AccountItems GetAccountItems(int companyId)
        {
            // Same as GetWalletables, but for the account-items path.
            var responseData = GetResponse<PckaikeiFreeeApiData.AccountItems>(Url("https://api.freee.co.jp/api/1/account_items?company_id=") + companyId, refreshToken);

            return responseData;
        }


        /// <summary>
        /// CSV生成
        /// </summary>
        /// <param name="companyId">取得対象会社ＩＤ</param>
        /// <param name="downloadType">仕訳情報の種別。</param>
        ///     journal: 振替伝票（出金伝票、入金伝票含む）
        ///     general_ledger: 総勘定元帳
        ///     trial_balance_bs: 貸借対照表
        ///     trial_balance_pl: 損益計算書
        /// <param name="startDate">出力対象とする日付範囲の開始日。</param>
        /// <param name="endDate">出力対象とする日付範囲の終了日。</param>
        /// <returns>CSV要求情報</returns>
        public PckaikeiFreeeApiData.RequestCsv RequestCsv(int companyId, string downloadType, string startDate, string endDate)
        {
            // Format runs on the result of Url. Placeholders {0} to {3} are filled with the
            // company ID, the download type and the start and end dates, all as given.
            var responseData = GetResponse<PckaikeiFreeeApiData.RequestCsv>(
                string.Format(Url("https://api.freee.co.jp/api/1/journals?company_id={0}&download_type={1}&start_date={2}&end_date={3}"),
                    companyId, downloadType, startDate, endDate),
                refreshToken);

            return responseData;
        }

        /// <summary>
        /// CSVステート確認
        /// </summary>
        /// <param name="receptionId">受付ＩＤ</param>
        /// <param name="companyId">取得対象会社ＩＤ</param>
        /// <returns>CSVステート情報</returns>
        public PckaikeiFreeeApiData.CsvStatus ConfirmCsvStatus(int receptionId, int companyId)
        {
            // Puts the reception ID into the report path and the company ID into the query. The
            // result's journals.status holds the state string.
            var responseData = GetResponse<PckaikeiFreeeApiData.CsvStatus>(
                string.Format(Url("https://api.freee.co.jp/api/1/journals/reports/{0}/status?company_id={1}"),
                    receptionId, companyId),
                refreshToken);

            return responseData;
        }

        /// <summary>
        /// CSVダウンロード
        /// </summary>
        /// <param name="receptionId">受付ＩＤ</param>
        /// <param name="companyId">取得対象会社ＩＤ</param>
        /// <returns>CSV情報</returns>
        public PckaikeiFreeeApiData.DownloadCsv DownloadCsv(int receptionId, int companyId)
        {
            // Calls the non-generic GetResponse overload, so the body comes back as Shift_JIS text
            // in csv_data.
            var responseData = GetResponse(
                string.Format(Url("https://api.freee.co.jp/api/1/journals/reports/{0}/download?company_id={1}"),
                    receptionId, companyId),
                refreshToken);

            return responseData;
        }

        /// <summary>
        /// Deserializes despite its name. The string is re-encoded as UTF-16 bytes, an encoding the
        /// JSON reader detects, and read into T; members without DataMember keep their defaults.
        /// </summary>
        private T SerializeJsonData<T>(string strJsonData)
        {
            var serializer = new DataContractJsonSerializer(typeof(T));
            byte[] bytesJsonData = Encoding.Unicode.GetBytes(strJsonData);
            MemoryStream memoryStream = new MemoryStream(bytesJsonData);
            return (T)serializer.ReadObject(memoryStream);
        }

        #endregion
    }

    /// <summary>
    /// Result containers for the API calls. DataContract members map to JSON keys by property name,
    /// while status and message, which lack DataMember, are set by the client methods.
    /// </summary>
    [ClassVersion("10.1.2")]
    public class PckaikeiFreeeApiData
    {
        /// <summary>
        /// トークンクラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class Token:PckaikeiFreeeApiDataBranch
        {
            /// <summary>
            /// access_token and refresh_token are what GetRefreshToken and GetAccessToken take from
            /// this; expires_in is read as an int.
            /// </summary>
            [System.Runtime.Serialization.DataMember]
            public string token_type { get; set; }
            [System.Runtime.Serialization.DataMember]
            public string scope { get; set; }
            [System.Runtime.Serialization.DataMember]
            public int expires_in { get; set; }
            [System.Runtime.Serialization.DataMember]
            public string access_token { get; set; }
            [System.Runtime.Serialization.DataMember]
            public string refresh_token { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// ユーザークラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class User : PckaikeiFreeeApiDataBranch
        {
            /// <summary>
            /// Filled from the object under the response's user key.
            /// </summary>
            [System.Runtime.Serialization.DataContract]
            public class UserInfo
            {
                [System.Runtime.Serialization.DataMember]
                public string email { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string display_name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string first_name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string last_name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string first_name_kana { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string last_name_kana { get; set; }

            }

            [System.Runtime.Serialization.DataMember]
            public UserInfo user { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// 事業所クラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class Companies : PckaikeiFreeeApiDataBranch
        {
            /// <summary>
            /// Element type of the companies list, one entry per item in that JSON array.
            /// </summary>
            [System.Runtime.Serialization.DataContract]
            public class company
            {
                [System.Runtime.Serialization.DataMember]
                public int id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string name_kana { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string display_name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string role { get; set; }
            }

            [System.Runtime.Serialization.DataMember]
            public System.Collections.Generic.List<company> companies { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// 勘定科目情報クラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class AccountItems : PckaikeiFreeeApiDataBranch
        {
            [System.Runtime.Serialization.DataContract]
            public class AccountItem
            {
                [System.Runtime.Serialization.DataMember]
                public int id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string shortcut { get; set; }
                /// <summary>
                /// Read as an int; a missing key leaves 0.
                /// </summary>
                [System.Runtime.Serialization.DataMember]
                public int default_tax_id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string[] categories { get; set; }
            }

            [System.Runtime.Serialization.DataMember]
            public System.Collections.Generic.List<AccountItem> account_items { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// 取引口座クラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class Walletables : PckaikeiFreeeApiDataBranch
        {
            [System.Runtime.Serialization.DataContract]
            public class Walletable
            {
                [System.Runtime.Serialization.DataMember]
                public int id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string name { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string type { get; set; }
            }

            [System.Runtime.Serialization.DataMember]
            public System.Collections.Generic.List<Walletable> walletables { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// CSV要求クラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class RequestCsv : PckaikeiFreeeApiDataBranch
        {
            [System.Runtime.Serialization.DataContract]
            public class JournalsInfo
            {
                [System.Runtime.Serialization.DataMember]
                public int id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string[] messages { get; set; }
                [System.Runtime.Serialization.DataMember]
                public int company_id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string download_type { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string start_date { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string end_date { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string status_url { get; set; }
            }

            [System.Runtime.Serialization.DataMember]
            public JournalsInfo journals { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// CSVステートクラス
        /// </summary>
        [System.Runtime.Serialization.DataContract]
        public class CsvStatus : PckaikeiFreeeApiDataBranch
        {
            /// <summary>
            /// Same name as RequestCsv.JournalsInfo but with status and download_url in place of
            /// messages and status_url. Each is nested in its own class, so the two do not clash.
            /// </summary>
            [System.Runtime.Serialization.DataContract]
            public class JournalsInfo
            {
                [System.Runtime.Serialization.DataMember]
                public int id { get; set; }
                /// <summary>
                /// Holds the report state string from JSON, separate from the outer bool status
                /// that the client sets.
                /// </summary>
                [System.Runtime.Serialization.DataMember]
                public string status { get; set; }
                [System.Runtime.Serialization.DataMember]
                public int company_id { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string download_type { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string start_date { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string end_date { get; set; }
                [System.Runtime.Serialization.DataMember]
                public string download_url { get; set; }
            }

            [System.Runtime.Serialization.DataMember]
            public JournalsInfo journals { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }


        /// <summary>
        /// Has no DataContract because it is filled by hand from the raw CSV body, not
        /// deserialized.
        /// </summary>
        public class DownloadCsv : PckaikeiFreeeApiDataBranch
        {
            public string csv_data { get; set; }
            public Int64 file_size { get; set; }
            public bool status { get; set; }
            public string message { get; set; }
        }

    }
}
