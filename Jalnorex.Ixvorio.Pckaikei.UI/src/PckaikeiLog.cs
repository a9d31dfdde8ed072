/*
 * Writes log entries through one shared instance, created on first use of Instance, that forwards
 * every message to Logger.Instance. WriteErrLog turns an exception and its chain of inner
 * exceptions into text, outermost first, puts any extra information lines before it, and logs the
 * result at ERROR level.
 */
using System;
using System.Text;
using System.Collections;
using Jalnorex.Ixvorio.Framework.Library;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// 買掛金システムのログクラスです。
    /// </summary>
    public class PckaikeiLog
    {
        #region 定数
        /// <summary>
        /// Despite the name, this holds CR+LF and separates every line of an error entry.
        /// </summary>
        private static readonly string LF = "\r\n";
        #endregion 定数

        #region メンバ変数
        private static PckaikeiLog instance;
        #endregion

        #region プロパティ
        /// <summary>
        /// シングルトンなインスタンスを取得します。
        /// </summary>
        public static PckaikeiLog Instance
        {
            get
            {
                if (instance == null)
                {
                    instance = new PckaikeiLog();
                }
                return instance;
            }
        }
        #endregion プロパティ


        #region メソッド
        /// <summary>
        /// PckaikeiLogクラスのデフォルトコンストラクタです。
        /// </summary>
        private PckaikeiLog()
        {
        }

        /// <summary>
        /// ログの出力を行う
        /// </summary>
        /// <param name="level">ログのレベル</param>
        /// <param name="format">ログの文章</param>
        public void WriteLog(LogLevel level, string format)
        {
            Logger.Instance.WriteLine(level, format);
        }

        /// <summary>
        /// 例外発生時にログを出力します。
        /// </summary>
        /// <param name="ex">Logに出力するException</param>
        /// <param name="addInfo">追加でログに記録する情報</param>
        public void WriteErrLog(Exception ex, params string[] addInfo)
        {
            StringBuilder log = new StringBuilder();
            log.Append(CreateInnerExceptionInfo(ex));
            if (addInfo.Length > 0)
            {
                // The separator goes in first so that the joined extra lines, inserted at 0
                // afterwards, end up in front of it; for addInfo {"a","b"} the entry starts
                // "a\r\nb\r\n" followed by the exception text.
                log.Insert(0, LF);
                log.Insert(0, string.Join(LF, addInfo));
            }
            Logger.Instance.WriteLine(LogLevel.ERROR, log.ToString());
        }

        /// <summary>
        /// 引数で指定された例外に含まれるすべての情報を文字列情報にして返します。
        /// </summary>
        /// <param name="ex">エラー情報</param>
        /// <returns>エラーメッセージ</returns>
        private string CreateInnerExceptionInfo(Exception ex)
        {
            ArrayList errList = new ArrayList();

            return this.CreateInnerExceptionInfo(ex, ref errList);
        }

        /// <summary>
        /// 引数で指定された例外に含まれるすべての情報を文字列情報にして返します。
        /// </summary>
        /// <param name="ex">エラー情報</param>
        /// <param name="list">情報を格納するリスト</param>
        /// <returns>エラーメッセージ</returns>
        private string CreateInnerExceptionInfo(Exception ex, ref ArrayList list)
        {
            // Each exception adds two entries: "full type name : message", then its stack trace.
            list.Add(ex.GetType().FullName + " : " + ex.Message);
            // A null stack trace stays in the list and string.Join renders it as an empty line.
            list.Add(ex.StackTrace);
            if (ex.InnerException != null)
            {
                // The same list is passed down, so the innermost call joins the entries of the
                // whole chain and that text is returned up unchanged.
                return this.CreateInnerExceptionInfo(ex.InnerException, ref list);
            }
            return string.Join(LF, (string[])(list.ToArray(typeof(string))));
        }
        #endregion
    }
}
