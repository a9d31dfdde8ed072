/*
 * Collects client information for a create or edit flow. It holds the client DataSet, an access
 * control collection, the client processing function DataSet, the system control master DataSet
 * and a list of subsystem IDs in use. It also holds the values typed into the input window (ID,
 * name, kana name, search key and corporation/individual kind) and an internal ID. Only the
 * subsystem list is given a value in the constructor. Every other reference member starts null,
 * and the two Int32 members start at 0. None of the properties validate or copy what they receive.
 */
using System;
using System.Collections;
using System.Data;

using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.ExceptionManager;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Backup.Data
{
    /// <summary>
    /// CmmKomonsakiInfoData の概要の説明です。
    /// </summary>
    /// <remarks>
    /// 備　考：なし
    /// </remarks>
    [ClassVersionAttribute("1.0.0")]
    public partial class CmmKomonsakiInfoData : ResultData
    {

        #region フィールド
        /// <summary>顧問先情報DataSet格納変数</summary>
        private System.Data.DataSet m_CmmKomonsakiInfoDataDS;
        /// <summary>アクセスコントロール情報コレクションDataSet格納変数</summary>
        private Framework.Data.AccessControllerInfoCollection m_CmmAccessControlDS;
        /// <summary>顧問先処理機能情報DataSet格納変数</summary>
        private System.Data.DataSet m_CmmKomonsakiShoriKbnDataDS;
        /// <summary>使用サブシステム登録情報ArrayList格納変数</summary>
        private ArrayList m_CmmUseSubsystemIDDataLIST;
        /// <summary>システム制御管理マスタ DataSet格納変数</summary>
        private System.Data.DataSet m_CmmSystemControlDS;
        /// <summary>処理区分（新規・修正）格納変数</summary>
        private string m_CmmCreateType;
        
        /// <summary>窓入力顧問先ID格納変数</summary>
        private string m_InputKomonsakiID;
        
        /// <summary>窓入力顧問先名格納変数</summary>
        private string m_InputKomonsakiName;
        
        /// <summary>窓入力法人個人区分格納変数</summary>
        private Int32 m_InputHojinKojinKbn;
        
        /// <summary>窓入力顧問先カナ名格納変数</summary>
        private string m_InputKomonsakiNameFurigana;
        
        /// <summary>窓入力検索キー格納変数</summary>
        private string m_InputKensakukey;
        /// <summary>顧問先内部ID格納変数</summary>
        private Int32 m_CmmShinNaibuID;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CmmKomonsakiInfoData()
        {
           // Starts the list empty so that callers can add to it without a null check.
           this.m_CmmUseSubsystemIDDataLIST = new ArrayList();
        }
        #endregion

        #region プロパティ

        /// <summary>
        /// 使用サブシステム登録情報ArrayList格納取得用
        /// </summary>
        public ArrayList CmmUseSubsystemIdDataLIST
        {
            // The setter can replace the list with another instance or with null, discarding the
            // empty one made in the constructor. ArrayList is untyped, so elements are whatever
            // the caller adds.
            set
            {
                m_CmmUseSubsystemIDDataLIST = value;

            }
            get
            {
                return m_CmmUseSubsystemIDDataLIST;
            }
        }
    
        /// <summary>
        /// 顧問先情報DataSet格納取得用
        /// </summary>
        public DataSet CmmKomonsakiInfoDataDs
        {
            // Client data set, held by reference and null until assigned.
            set
            {
                m_CmmKomonsakiInfoDataDS = value;

            }
            get
            {
                return m_CmmKomonsakiInfoDataDS;
            }
        }
        /// <summary>
        /// アクセスコントロール情報コレクションDataSet格納取得用
        /// </summary>
        public AccessControllerInfoCollection CmmAccessControlDs
        {
            // Holds an AccessControllerInfoCollection rather than a DataSet.
            set
            {
                m_CmmAccessControlDS = value;

            }
            get
            {
                return m_CmmAccessControlDS;
            }
        }
        /// <summary>
        /// 顧問先処理機能情報DataSet格納取得用
        /// </summary>
        public DataSet CmmKomonsakiShoriKbnDataDs
        {
            // Independent of CmmKomonsakiShoriKbnData's set. Any copying between the two is left
            // to the caller.
            set
            {
                m_CmmKomonsakiShoriKbnDataDS = value;

            }
            get
            {
                return m_CmmKomonsakiShoriKbnDataDS;
            }
        }
        /// <summary>
        /// システム制御管理マスタ DataSet格納取得用
        /// </summary>
        public DataSet CmmSystemControlDS
        {
            // Null until a caller assigns the system control master data.
            set
            {
                m_CmmSystemControlDS = value;

            }
            get
            {
                return m_CmmSystemControlDS;
            }
        }
        /// <summary>
        /// 処理区分（新規・修正）格納取得用
        /// </summary>
        public string CmmCreateType
        {
            // Kept as a string with no fixed set of values. The field comment names new and edit
            // as its cases.
            set { m_CmmCreateType = value; }
            get { return m_CmmCreateType; }
        }
        /// <summary>
        /// 窓入力顧問先ID格納取得用
        /// </summary>
        public string InputKomonsakiID
        {
            // The Input values are raw window entries. Nothing here trims them, validates them or
            // compares them with the DataSets above.
            set { m_InputKomonsakiID = value; }
            get { return m_InputKomonsakiID; }
        }


        /// <summary>
        /// 窓入力顧問先名格納取得用
        /// </summary>
        public string InputKomonsakiName
        {
            set { m_InputKomonsakiName = value; }
            get { return m_InputKomonsakiName; }
        }


        /// <summary>
        /// 窓入力法人個人区分格納取得用
        /// </summary>
        public Int32 InputHojinKojinKbn
        {
            // Defaults to 0 when never set, so 0 cannot be told apart from an unset kind.
            set { m_InputHojinKojinKbn = value; }
            get { return m_InputHojinKojinKbn; }
        }

        /// <summary>
        /// 窓入力顧問先カナ名格納取得用
        /// </summary>
        public string InputKomonsakiNameFurigana
        {
            // The kana name is stored exactly as entered, with no conversion.
            set { m_InputKomonsakiNameFurigana = value; }
            get { return m_InputKomonsakiNameFurigana; }
        }

        /// <summary>
        /// 窓入力検索キー格納取得用
        /// </summary>
        public string InputKensakukey
        {
            set { m_InputKensakukey = value; }
            get { return m_InputKensakukey; }
        }

        /// <summary>
        /// 顧問先内部ID格納取得用
        /// </summary>
        public Int32 CmmShinNaibuID
        {
            // Also 0 by default, which reads the same as an unset internal ID.
            set { m_CmmShinNaibuID = value; }
            get { return m_CmmShinNaibuID; }
        }
        #endregion
    }
}
