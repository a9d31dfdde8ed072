/*
 * Carries the outcome of a backup file selection as a ResultData: a folder path, a file path and a
 * button status. Each value sits in a private field behind a plain get/set property with no
 * checks.
 */
using System;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// バックアップファイル情報設定クラスクラスです。
    /// </summary>
    [ClassVersionAttribute("1.0.0")]
    public class BackupFileInfoSettei : ResultData
    {

        #region 定数

        /// <summary>
        /// Status value for OK. A new instance has Status 0, so it reads as OK until a caller sets
        /// it.
        /// </summary>
        public const Int32 OK = 0;
        public const Int32 Cancel = 1;

        #endregion

        #region クラス変数定義
        
        //フォルダパス格納用
        private String m_Document;

        //ファイルパス（チェックボックスON&選択ファイルパス）格納用
        private String m_Entry;

        //ボタンのフラグ格納用（ＯＫ＝０／キャンセル＝１）
        private Int32 m_Status;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BackupFileInfoSettei()
        {
        }
        #endregion

        #region プロパティ

        public String Document
        {
            get { return m_Document; }
            set { m_Document = value; }
        }

        public String Entry
        {
            get { return m_Entry; }
            set { m_Entry = value; }
        }

        /// <summary>
        /// Any Int32 is accepted. Nothing restricts Status to OK or Cancel.
        /// </summary>
        public Int32 Status
        {
            get { return m_Status; }
            set { m_Status = value; }
        }

        #endregion
        
    }
}
