/*
 * Wraps the framework exclusion controller to take and release an exclusive lock for the given
 * user context. The constructor builds one parameter set from a fresh GUID, IDs from the context
 * and the fixed subsystem values. Only when the context's subsystem is "Zai" does it add
 * fiscal-year ranges and four level flags. DoExclusion registers with these parameters and shows a
 * message on conflict; ReleaseExclusion checks and then releases with the same parameters and
 * level.
 */
using System;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using Jalnorex.Ixvorio.Pckaikei.Data;
using Jalnorex.Ixvorio.Pckaikei.BusinessLogic;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public class PckaikeiExclusionController
    {
        #region static読取専用フィールド
        /// <summary>自事業所で他者排他が発生した場合に使用するメッセージのID</summary>        
        private const string MESSAGE_ID_JIMUSHO = "Exclusion_Err_Jimusho";
        /// <summary>他事業所で他者排他が発生した場合に使用するメッセージのID</summary>        
        private const string MESSAGE_ID_KOMONSAKI = "Exclusion_Err_Komonsaki";
        /// <summary>メッセージ取得用ゲートウェイ</summary>
        private readonly FwkMessageInfoLogicGW MessageGW = new FwkMessageInfoLogicGW();
        #endregion

        #region フィールド
        /// <summary>フレームワークのユーザコンテキスト</summary>
        private UserContextData userContextData;
        /// <summary>フレームワークの排他制御用コントローラ</summary>
        private ExclusionController controller;
        /// <summary>排他情報を呼ぶパラメータ</summary>
        private ExclusionResultData.ExclusionParameters param;
        /// <summary>排他レベル</summary>
        private ExclusionResultData.ExclusionLevel level;
        #endregion

        /// <summary>コンストラクタ</summary>
        public PckaikeiExclusionController(UserContextData userContext)
        {
            // Each instance gets its own controller and, below, its own GUID. DoExclusion and
            // ReleaseExclusion therefore share parameters only when called on the same object.
            this.controller = new ExclusionController();
            this.userContextData = userContext;
            // パラメータを作る
            this.param.ExclusionGuid = Guid.NewGuid().ToString();
            this.param.JimushoID = userContext.JimushoID;
            this.param.NaibuID = userContext.Komonsaki.NaibuID;
            this.param.UserID = userContext.User.UserID;
            this.param.SubSystemID = "Zai";
            this.param.DetailesFuncID = "ZaiF";

            // Outside "Zai" the year fields stay unset and level keeps its default value, with no
            // flags combined.
            if (userContext.SubSystemID == "Zai")
            {
                this.param.FromNendo = userContext.Komonsaki.FromBasicJigyoNendo;
                this.param.ToNendo = userContext.Komonsaki.ToBasicJigyoNendo;
                this.param.SystemFromNendo = userContext.Komonsaki.FromJigyoNendo;
                this.param.SystemToNendo = userContext.Komonsaki.ToJigyoNendo;

                // 排他レベルの設定をする
                this.level |= ExclusionResultData.ExclusionLevel.NAIBUID;   // 内部コード
                this.level |= ExclusionResultData.ExclusionLevel.JIMUSHOID; // 事務所コード
                this.level |= ExclusionResultData.ExclusionLevel.KAIKEINENDO; // 基本事業年度
                this.level |= ExclusionResultData.ExclusionLevel.SYSTEMKAIKEINENDO; // 事業年度
            }


        }

        #region メソッド
        /// <summary> 
        /// 排他オブジェクトを動かす
        /// </summary>
        /// <returns> 排他に成功した場合に true を返す </returns>
        public bool DoExclusion()
        {
            ExclusionResultData result = this.controller.ExclusionRegister(
                this.userContextData,
                this.param,
                this.level,
                true);

            // On failure the message ID depends on the subsystem: "Zai" selects
            // MESSAGE_ID_KOMONSAKI, and anything else keeps MESSAGE_ID_JIMUSHO. The six empty
            // strings are passed as the remaining arguments.
            if (!result.CheckResult)
            {
                string messageId = PckaikeiExclusionController.MESSAGE_ID_JIMUSHO;

                if (this.userContextData.SubSystemID == "Zai")
                {
                    messageId = MESSAGE_ID_KOMONSAKI;
                }

                // メッセージを表示する
                UIUtil.ShowMessage(this.userContextData, messageId, "", "", "", "", "", "");
            }

            // The caller gets the same flag that decided whether a message was shown.
            return result.CheckResult;
        }

        /// <summary> 排他解除処理 </summary>
        public void ReleaseExclusion()
        {
            ExclusionResultData resultData = this.controller.ExclusionCheck(
                this.userContextData,
                this.param,
                this.level,
                true);

            // Release runs only when the check result is false; a true result leaves the
            // registration as it is.
            if (!resultData.CheckResult)
            {
                this.controller.ExclusionRelease(
                    this.userContextData,
                    this.param,
                    true);
            }
        }
        #endregion
    }
}
